' Stores carrier records in a SQL Server table keyed by the pair (REGISTRO_CUIT, NUMERO), and
' every statement except the shared SQL text filters on the current mDB.REGISTRO_CUIT, so each
' company registration sees only its own carriers. CREATE, INSERT and UPDATE run on a transaction
' the caller supplies, and INSERT and UPDATE also commit it, so that transaction is finished when
' they return. DELETE and the lookup functions each open their own connection from
' mDB.CADENA_CONEXION_SQLSERVER, run one statement and dispose it. Short.MinValue is the "no
' province" marker on write and is stored as NULL.
Imports System.Data.SqlClient
Public Class oTABLA_TRANSPORTISTAS

   ''' <summary>
   ''' Selects every column for every REGISTRO_CUIT; unlike the methods below it applies no
   ''' registration filter, so a caller that needs one must add it.
   ''' </summary>
   Public Shared SQL As String = "SELECT * FROM TABLA_TRANSPORTISTAS"

   Public Shared Sub CREATE(ByVal trs As SqlTransaction)

      ' The composite key lets the same NUMERO repeat under different REGISTRO_CUIT values but not
      ' within one. F_MODI starts NULL and is only set by UPDATE.
      Dim sql_table_create As String = "CREATE TABLE TABLA_TRANSPORTISTAS (REGISTRO_CUIT INTEGER NOT NULL, NUMERO INTEGER NOT NULL, NOMBRE NVARCHAR(50), CUIT NVARCHAR(15), TIPO_CONDICION_IVA TINYINT, DOMICILIO NVARCHAR(50), LOCALIDAD NVARCHAR(50), CP NVARCHAR(6), CODIGO_PROVINCIA SMALLINT, TE NVARCHAR(50), MAIL NVARCHAR(255), F_ALTA DATETIME, F_MODI DATETIME, USUARIO NVARCHAR(30), CONSTRAINT PK_TABLA_TRANSPORTISTAS PRIMARY KEY (REGISTRO_CUIT, NUMERO))"

      ' Runs on the transaction's own connection, so the table becomes permanent only when the
      ' caller commits trs.
      Using cmdSQL As New SqlCommand(sql_table_create, trs.Connection, trs)
         cmdSQL.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Adds one carrier under the current mDB.REGISTRO_CUIT, with NUMERO chosen by the caller. A
   ''' NUMERO already used for this registration violates the primary key, so ExecuteNonQuery throws
   ''' and the commit below is never reached, leaving the caller to roll back.
   ''' </summary>
   Public Shared Sub INSERT(ByVal trs As SqlTransaction,
                            ByVal numero As Integer,
                            ByVal nombre As String,
                            ByVal cuit As String,
                            ByVal tipo_condicion_iva As mTiposGeneral.TiposCondicionIvaEmpresasENUM,
                            ByVal domicilio As String,
                            ByVal localidad As String,
                            ByVal cp As String,
                            ByVal codigo_provincia As Short,
                            ByVal te As String,
                            ByVal mail As String)

      Using cmdSQL As New SqlCommand("INSERT INTO TABLA_TRANSPORTISTAS (REGISTRO_CUIT, NUMERO, NOMBRE, CUIT, TIPO_CONDICION_IVA, DOMICILIO, LOCALIDAD, CP, CODIGO_PROVINCIA, TE, MAIL, F_ALTA, USUARIO) VALUES (@REGISTRO_CUIT, @NUMERO, @NOMBRE, @CUIT, @TIPO_CONDICION_IVA, @DOMICILIO, @LOCALIDAD, @CP, @CODIGO_PROVINCIA, @TE, @MAIL, @F_ALTA, @USUARIO)", trs.Connection, trs)

         cmdSQL.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmdSQL.Parameters.AddWithValue("@NUMERO", numero)
         cmdSQL.Parameters.AddWithValue("@NOMBRE", nombre)
         cmdSQL.Parameters.AddWithValue("@CUIT", cuit)
         ' AddWithValue takes the enum's underlying integer type, which fits the TINYINT column.
         cmdSQL.Parameters.AddWithValue("@TIPO_CONDICION_IVA", tipo_condicion_iva)
         cmdSQL.Parameters.AddWithValue("@DOMICILIO", domicilio)
         cmdSQL.Parameters.AddWithValue("@LOCALIDAD", localidad)
         cmdSQL.Parameters.AddWithValue("@CP", cp)
         ' Short.MinValue means "no province": passing -32768 writes NULL, while 0 is written as
         ' 0.
         If codigo_provincia <> Short.MinValue Then
            cmdSQL.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
         Else
            cmdSQL.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
         End If

         cmdSQL.Parameters.AddWithValue("@TE", te)
         cmdSQL.Parameters.AddWithValue("@MAIL", mail)
         ' The timestamp comes from the client machine's clock, not the server's.
         cmdSQL.Parameters.AddWithValue("@F_ALTA", DateTime.Now)
         cmdSQL.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)

         cmdSQL.ExecuteNonQuery()

      End Using

      ' Committing here makes the row permanent as soon as INSERT returns, and the caller can run
      ' nothing more on trs afterwards.
      trs.Commit()

   End Sub

   ''' <summary>
   ''' Overwrites every editable column of the row matching the current REGISTRO_CUIT and numero;
   ''' REGISTRO_CUIT, NUMERO and F_ALTA keep their values. If no row matches, nothing changes, no
   ''' error is raised, and the transaction is still committed.
   ''' </summary>
   Public Shared Sub UPDATE(ByVal trs As SqlTransaction,
                            ByVal numero As Integer,
                            ByVal nombre As String,
                            ByVal CUIT As String,
                            ByVal tipo_condicion_iva As mTiposGeneral.TiposCondicionIvaEmpresasENUM,
                            ByVal domicilio As String,
                            ByVal localidad As String,
                            ByVal cp As String,
                            ByVal codigo_provincia As Short,
                            ByVal te As String,
                            ByVal mail As String)

      ' The key is written into the WHERE text: with mDB.REGISTRO_CUIT of 5 and numero 12 the
      ' filter reads "REGISTRO_CUIT = 5 AND NUMERO = 12".
      Using cmdSQL As New SqlCommand("UPDATE TABLA_TRANSPORTISTAS SET NOMBRE = @NOMBRE, CUIT = @CUIT, TIPO_CONDICION_IVA = @TIPO_CONDICION_IVA, DOMICILIO = @DOMICILIO, LOCALIDAD = @LOCALIDAD, CP = @CP, CODIGO_PROVINCIA = @CODIGO_PROVINCIA, TE = @TE, MAIL = @MAIL, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, trs.Connection, trs)

         cmdSQL.Parameters.AddWithValue("@NOMBRE", nombre)
         cmdSQL.Parameters.AddWithValue("@CUIT", CUIT)
         cmdSQL.Parameters.AddWithValue("@TIPO_CONDICION_IVA", tipo_condicion_iva)
         cmdSQL.Parameters.AddWithValue("@DOMICILIO", domicilio)
         cmdSQL.Parameters.AddWithValue("@LOCALIDAD", localidad)
         cmdSQL.Parameters.AddWithValue("@CP", cp)
         ' Same NULL marker as INSERT, so clearing the province means passing Short.MinValue.
         If codigo_provincia <> Short.MinValue Then
            cmdSQL.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
         Else
            cmdSQL.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
         End If
         cmdSQL.Parameters.AddWithValue("@TE", te)
         cmdSQL.Parameters.AddWithValue("@MAIL", mail)
         ' Only F_MODI is stamped, so F_ALTA keeps the creation time.
         cmdSQL.Parameters.AddWithValue("@F_MODI", DateTime.Now)
         cmdSQL.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)

         cmdSQL.ExecuteNonQuery()

      End Using

      ' Commits just as INSERT does; trs cannot be reused after this.
      trs.Commit()

   End Sub

   ''' <summary>
   ''' Runs outside any transaction, so the delete takes effect at once. A number with no row
   ''' affects zero rows and raises no error.
   ''' </summary>
   Public Shared Sub DELETE(ByVal numero As Long)

      Using cnSQL As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER())
         cnSQL.Open()

         Using cmdSQL As New SqlCommand("DELETE FROM TABLA_TRANSPORTISTAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cnSQL)
            cmdSQL.ExecuteNonQuery()
         End Using

      End Using

   End Sub

   ''' <summary>
   ''' True when the current registration has a row with that NUMERO; because the pair is the
   ''' primary key, the count can only be 0 or 1.
   ''' </summary>
   Public Shared Function EXISTE(ByVal numero As Long) As Boolean

      Using cnSQL As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
         cnSQL.Open()

         Using cmdSQL As New SqlCommand("SELECT COUNT(*) FROM TABLA_TRANSPORTISTAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cnSQL)
            ' COUNT(*) comes back as a boxed Integer, and CLng converts it for the comparison.
            If CLng(cmdSQL.ExecuteScalar) > 0 Then
               Return True
            Else
               Return False
            End If
         End Using

      End Using

   End Function

   ''' <summary>
   ''' Looks up by CUIT text rather than by number. CUIT has no unique constraint, so the count may
   ''' exceed 1. A Nothing cuit is sent as empty text, which matches rows whose CUIT is empty but
   ''' not rows where it is NULL.
   ''' </summary>
   Public Shared Function EXISTE(ByVal cuit As String) As Boolean

      Using cnSQL As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
         cnSQL.Open()

         Using cmdSQL As New SqlCommand("SELECT COUNT(*) FROM TABLA_TRANSPORTISTAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CUIT = @CUIT", cnSQL)
            cmdSQL.Parameters.AddWithValue("@CUIT", If(cuit, ""))
            If CInt(cmdSQL.ExecuteScalar) > 0 Then
               Return True
            Else
               Return False
            End If
         End Using

      End Using

   End Function

   ''' <summary>
   ''' Returns the NUMERO of the first row read for that CUIT, or 0 when none matches. With
   ''' duplicate CUITs there is no ORDER BY, so which number comes back is up to the server.
   ''' </summary>
   Public Shared Function SELECT_NUMERO(ByVal cuit As String) As Integer
      Using cnSQL As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
         cnSQL.Open()

         Using cmdSQL As New SqlCommand("SELECT NUMERO FROM TABLA_TRANSPORTISTAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CUIT = @CUIT", cnSQL)
            cmdSQL.Parameters.AddWithValue("@CUIT", If(cuit, ""))
            Dim dtrSQL As SqlDataReader = cmdSQL.ExecuteReader
            If dtrSQL.Read Then
               Return Convert.ToInt32(dtrSQL.Item(0))
            Else
               Return 0
            End If
         End Using
      End Using

   End Function

   ''' <summary>
   ''' Highest NUMERO for the current registration, or 0 when it has no carriers. MAX over no rows
   ''' still yields one row holding NULL, so on an empty table the IsDBNull branch is the one that
   ''' returns 0.
   ''' </summary>
   Public Shared Function SELECT_ULTIMO_NUMERO() As Long

      Using cnSQL As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
         cnSQL.Open()

         Using cmdSQL As New SqlCommand("SELECT MAX(NUMERO) AS MAX_NUMERO FROM TABLA_TRANSPORTISTAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT, cnSQL)
            Dim dtrSQL As SqlDataReader = cmdSQL.ExecuteReader
            If dtrSQL.Read Then
               If Not IsDBNull(dtrSQL.Item(0)) Then
                  ' The boxed Integer is widened to the Long return type by VB's implicit
                  ' conversion.
                  Return dtrSQL.Item(0)
               Else
                  Return 0
               End If
            Else
               Return 0
            End If
         End Using
      End Using

   End Function

   ''' <summary>
   ''' Returns "" for a missing carrier, and also for a NULL NOMBRE, because DBNull.ToString gives
   ''' an empty string.
   ''' </summary>
   Public Shared Function SELECT_NOMBRE(ByVal numero As Integer) As String

      Using cnSQL As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

         cnSQL.Open()
         Using cmdSQL As New SqlCommand("SELECT NOMBRE FROM TABLA_TRANSPORTISTAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cnSQL)
            Dim drdSQL As SqlDataReader = cmdSQL.ExecuteReader()

            If drdSQL.Read Then
               Return drdSQL.Item(0).ToString
            Else
               Return ""
            End If
         End Using
      End Using

   End Function

   ''' <summary>
   ''' Returns 0 both for a missing carrier and for a NULL province. The Short.MinValue marker that
   ''' INSERT and UPDATE accept therefore never comes back from here; callers see 0.
   ''' </summary>
   Public Shared Function SELECT_CODIGO_PROVINCIA(ByVal numero As Long) As Short
      Using cnSQL As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

         cnSQL.Open()
         Using cmdSQL As New SqlCommand("SELECT CODIGO_PROVINCIA FROM TABLA_TRANSPORTISTAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cnSQL)
            Dim drdSQL As SqlDataReader = cmdSQL.ExecuteReader()

            If drdSQL.Read Then
               If Not IsDBNull(drdSQL.Item(0)) Then
                  Return drdSQL.Item(0)
               Else
                  Return 0
               End If
            Else
               Return 0
            End If
         End Using
      End Using
   End Function

   ''' <summary>
   ''' Same single-column pattern as SELECT_NOMBRE: a missing row and a NULL value both become "".
   ''' </summary>
   Public Shared Function SELECT_DOMICILIO(ByVal numero As Long) As String

      Using cnSQL As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

         cnSQL.Open()
         Using cmdSQL As New SqlCommand("SELECT DOMICILIO FROM TABLA_TRANSPORTISTAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cnSQL)
            Dim drdSQL As SqlDataReader = cmdSQL.ExecuteReader()

            If drdSQL.Read Then
               Return drdSQL.Item(0).ToString
            Else
               Return ""
            End If
         End Using
      End Using

   End Function

   ''' <summary>
   ''' CP is NVARCHAR(6) and is read back as text, so leading zeros survive.
   ''' </summary>
   Public Shared Function SELECT_CODIGO_POSTAL(ByVal numero As Long) As String

      Using cnSQL As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

         cnSQL.Open()
         Using cmdSQL As New SqlCommand("SELECT CP FROM TABLA_TRANSPORTISTAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cnSQL)
            Dim drdSQL As SqlDataReader = cmdSQL.ExecuteReader()

            If drdSQL.Read Then
               Return drdSQL.Item(0).ToString
            Else
               Return ""
            End If
         End Using
      End Using

   End Function

   ''' <summary>
   ''' Returns the CUIT exactly as stored, with no formatting added or removed.
   ''' </summary>
   Public Shared Function SELECT_CUIT(ByVal numero As Long) As String

      Using cnSQL As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

         cnSQL.Open()
         Using cmdSQL As New SqlCommand("SELECT CUIT FROM TABLA_TRANSPORTISTAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cnSQL)
            Dim drdSQL As SqlDataReader = cmdSQL.ExecuteReader()

            If drdSQL.Read Then
               Return drdSQL.Item(0).ToString
            Else
               Return ""
            End If
         End Using
      End Using

   End Function

   Public Shared Function SELECT_LOCALIDAD(ByVal numero As Long) As String

      Using cnSQL As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

         cnSQL.Open()
         Using cmdSQL As New SqlCommand("SELECT LOCALIDAD FROM TABLA_TRANSPORTISTAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cnSQL)
            Dim drdSQL As SqlDataReader = cmdSQL.ExecuteReader()

            If drdSQL.Read Then
               Return drdSQL.Item(0).ToString
            Else
               Return ""
            End If
         End Using
      End Using

   End Function
      ''' <summary>
      ''' Reads one MAIL value of up to 255 characters; a missing row and NULL both give "".
      ''' </summary>
      Public Shared Function SELECT_MAIL(ByVal numero As Long) As String

      Using cnSQL As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

         cnSQL.Open()
         Using cmdSQL As New SqlCommand("SELECT MAIL FROM TABLA_TRANSPORTISTAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cnSQL)
            Dim drdSQL As SqlDataReader = cmdSQL.ExecuteReader()

            If drdSQL.Read Then
               Return drdSQL.Item(0).ToString
            Else
               Return ""
            End If
         End Using
      End Using

   End Function

   ''' <summary>
   ''' Counts carriers for the current registration; on an empty table the result is 0, and the
   ''' boxed Integer is converted implicitly to the return type.
   ''' </summary>
   Public Shared Function SELECT_COUNT() As Integer

      Using cnSQL As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
         cnSQL.Open()

         Using cmdSQL As New SqlCommand("SELECT COUNT(*) FROM TABLA_TRANSPORTISTAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT, cnSQL)
            Return cmdSQL.ExecuteScalar
         End Using

      End Using

   End Function

End Class
