' Keeps the VAT rate table TIPOS_PORCENTAJE_IVA, where each internal TIPO carries a description, a
' percentage and a TIPO_AFIP code, and converts between these columns. CREATE and INICIALIZA build
' and seed the table on the caller's transaction, and INSERT and DELETE edit single rows on that
' transaction. Each SELECT_ function opens its own connection for one lookup. The two SELECT_TIPO
' overloads map back to the internal type, one from a percentage and one from an AFIP code, and
' both return Nulo when nothing matches.
Imports System.Data.SqlClient
Public Class oTIPOS_PORCENTAJE_IVA

    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        Dim sSQL As String = ""
        ' PORCENTAJE is REAL, a binary float; the seeded rates 0, 2.5, 5, 10.5, 21 and 27 are all
        ' exact in it, which lets SELECT_TIPO compare them with equality.
        sSQL = "CREATE TABLE TIPOS_PORCENTAJE_IVA (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(40), PORCENTAJE REAL, TIPO_AFIP INT, CONSTRAINT PK_TIPOS_PORCENTAJE_IVA PRIMARY KEY (TIPO))"
        Using cmdCREATE As New SqlCommand(sSQL, trs.Connection, trs)
            cmdCREATE.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal tipo As Byte, ByVal descripcion As String, ByVal porcentaje As Decimal, ByVal tipo_afip As Byte)
        Using cmd As New SqlCommand("INSERT INTO TIPOS_PORCENTAJE_IVA (TIPO, DESCRIPCION, PORCENTAJE, TIPO_AFIP) VALUES (@TIPO, @DESCRIPCION, @PORCENTAJE, @TIPO_AFIP)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            ' Decimal.MinValue marks an unknown rate: passing it stores NULL in PORCENTAJE instead
            ' of a number.
            If porcentaje <> Decimal.MinValue Then
                cmd.Parameters.AddWithValue("@PORCENTAJE", porcentaje)
            Else
                cmd.Parameters.AddWithValue("@PORCENTAJE", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@TIPO_AFIP", tipo_afip)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Removes one rate by key; no rows are touched if tipo is absent.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal tipo As Byte)
        Using cmd As New SqlCommand("DELETE FROM TIPOS_PORCENTAJE_IVA WHERE TIPO = @TIPO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_PORCENTAJE(ByVal tipo As mTiposGeneral.TiposPorcentajeIvaENUM) As Decimal
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT PORCENTAJE FROM TIPOS_PORCENTAJE_IVA WHERE TIPO = @TIPO", cn)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                Dim rdr As SqlDataReader = cmd.ExecuteReader()
                rdr.Read()
                ' CDec needs a value, so the row must exist and its PORCENTAJE must not be NULL
                ' (which INSERT writes for Decimal.MinValue); otherwise this line throws.
                Dim porcentaje As Decimal = CDec(rdr(0))
                rdr.Close()
                Return porcentaje
            End Using
        End Using
    End Function
    Public Shared Function SELECT_TIPO(ByVal porcentaje_iva As Decimal) As mTiposGeneral.TiposPorcentajeIvaENUM
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            ' Several seeded rows share the rate 0 (TIPO 0, 4, 5 and 6) and the query has no ORDER
            ' BY, so for 0 the result is whichever of those rows the server yields first; for 21
            ' the result is TIPO 1.
            Using cmd As New SqlCommand("SELECT TIPO FROM TIPOS_PORCENTAJE_IVA WHERE PORCENTAJE = @PORCENTAJE", cn)
                cmd.Parameters.AddWithValue("@PORCENTAJE", porcentaje_iva)
                Dim rdr As SqlDataReader = cmd.ExecuteReader()
                Dim tipo As mTiposGeneral.TiposPorcentajeIvaENUM
                If rdr.Read() Then
                    tipo = CType(CByte(rdr(0)), mTiposGeneral.TiposPorcentajeIvaENUM)
                Else
                    tipo = mTiposGeneral.TiposPorcentajeIvaENUM.Nulo
                End If
                rdr.Close()
                Return tipo
            End Using
        End Using
    End Function
    ''' <summary>
    ''' This overload is chosen when the argument is a TiposPorcentajeIvaAFIPENUM; with the seed,
    ''' AFIP code 5 maps back to TIPO 1 and code 9 maps to TIPO 7.
    ''' </summary>
    Public Shared Function SELECT_TIPO(ByVal tipo_porcentaje_iva_afip As mTiposGeneral.TiposPorcentajeIvaAFIPENUM) As mTiposGeneral.TiposPorcentajeIvaENUM
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT TIPO FROM TIPOS_PORCENTAJE_IVA WHERE TIPO_AFIP = @TIPO_AFIP", cn)
                cmd.Parameters.AddWithValue("@TIPO_AFIP", tipo_porcentaje_iva_afip)
                Dim rdr As SqlDataReader = cmd.ExecuteReader()
                Dim tipo As mTiposGeneral.TiposPorcentajeIvaENUM
                If rdr.Read() Then
                    tipo = CType(CByte(rdr(0)), mTiposGeneral.TiposPorcentajeIvaENUM)
                Else
                    tipo = mTiposGeneral.TiposPorcentajeIvaENUM.Nulo
                End If
                rdr.Close()
                Return tipo
            End Using
        End Using
    End Function

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As mTiposGeneral.TiposPorcentajeIvaENUM) As String
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT DESCRIPCION FROM TIPOS_PORCENTAJE_IVA WHERE TIPO = @TIPO", cn)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                Dim rdr As SqlDataReader = cmd.ExecuteReader()
                Dim descripcion As String
                ' Unlike SELECT_DESCRIPCION in the other tables, a missing row and a NULL
                ' description both give "" here instead of throwing.
                If rdr.Read Then
                    If rdr(0) IsNot DBNull.Value Then
                        descripcion = rdr(0).ToString()
                    Else
                        descripcion = ""
                    End If
                Else
                    descripcion = ""
                End If
                rdr.Close()
                Return descripcion
            End Using
        End Using
    End Function

    Public Shared Function SELECT_TIPO_AFIP(ByVal tipo As mTiposGeneral.TiposPorcentajeIvaENUM) As Byte
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT TIPO_AFIP FROM TIPOS_PORCENTAJE_IVA WHERE TIPO = @TIPO", cn)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                Dim rdr As SqlDataReader = cmd.ExecuteReader()
                Dim tipo_AFIP As Byte
                If rdr.Read Then
                    tipo_AFIP = CByte(rdr(0))
                Else
                    ' Returning 0 on a missing row matches the TIPO_AFIP seeded for TIPO 0
                    ' (OTROS), so a result of 0 alone does not tell the two cases apart.
                    tipo_AFIP = 0
                End If
                rdr.Close()
                Return tipo_AFIP
            End Using
        End Using
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlTransaction)
        Using cmd As New SqlCommand("DELETE FROM TIPOS_PORCENTAJE_IVA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' Each row gives TIPO, description, rate and AFIP code; for example, TIPO 2 is 10.5% with
        ' AFIP code 4.
        INSERT(trs, 0, "OTROS", 0D, 0)
        INSERT(trs, 1, "21%", 21D, 5)
        INSERT(trs, 2, "10.5%", 10.5D, 4)
        INSERT(trs, 3, "27%", 27D, 6)
        INSERT(trs, 4, "0%", 0D, 3)
        INSERT(trs, 5, "EXENTO", 0D, 2)
        INSERT(trs, 6, "NO GRAVADO", 0D, 1)
        INSERT(trs, 7, "2.5%", 2.5D, 9)
        INSERT(trs, 8, "5%", 5D, 8)
    End Sub
End Class
