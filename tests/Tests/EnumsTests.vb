Imports System.Data.SqlClient
Imports TelvoRo
Imports Xunit

''' <summary>
''' The scale tickets' TIPO_* enums and their TIPOS_* lookup tables: every value a form can store
''' (each member but Nulo) is a row the table's CREATE seeds, so the combos offer it.
''' </summary>
Public Class EnumsTests

   <Fact>
   Public Sub Cada_valor_que_un_formulario_graba_esta_en_su_tabla_de_tipos()
      ' Each test works on a database of its own, so these tables hold only the rows their CREATE
      ' calls seed, and any TIPO found below came from those calls.
      BaseDatos.Nueva("ELVEDOR_TEST_ENUMS")
      BaseDatos.EnTransaccion(Sub(trs)
                                 oTIPOS_PRECIO_MATERIA_PRIMA.CREATE(trs)
                                 oTIPOS_PRODUCTOR_MATERIA_PRIMA.CREATE(trs)
                                 oTIPOS_COSECHADOR.CREATE(trs)
                                 oTIPOS_COSTO_CUADRILLERO.CREATE(trs)
                                 oTIPOS_DESTINO_TIQUE_BASCULA.CREATE(trs)
                                 oTIPOS_PROCEDENCIA_TIQUES_BASCULA.CREATE(trs)
                                 oTIPOS_LIQUIDACION_MATERIA_PRIMA.CREATE(trs)
                                 oTIPOS_CONTROL_FACTURACION_TIQUES_BASCULA.CREATE(trs)
                              End Sub)
      ' Each enum is paired with its table by hand: the procedencia table is named TIQUES in the
      ' plural, and the last enum lives in mTiposGeneral rather than Module2.
      Ofrece(GetType(Module2.TiposPrecioMateriaPrimaENUM), "TIPOS_PRECIO_MATERIA_PRIMA")
      Ofrece(GetType(Module2.TiposProductorMateriaPrimaENUM), "TIPOS_PRODUCTOR_MATERIA_PRIMA")
      Ofrece(GetType(Module2.TiposCosechadorENUM), "TIPOS_COSECHADOR")
      Ofrece(GetType(Module2.TiposCostoCuadrilleroENUM), "TIPOS_COSTO_CUADRILLERO")
      Ofrece(GetType(Module2.TiposDestinoTiqueBasculaENUM), "TIPOS_DESTINO_TIQUE_BASCULA")
      Ofrece(GetType(Module2.TiposProcedenciaTiqueBasculaENUM), "TIPOS_PROCEDENCIA_TIQUES_BASCULA")
      Ofrece(GetType(Module2.TiposLiquidacionMateriaPrimaENUM), "TIPOS_LIQUIDACION_MATERIA_PRIMA")
      Ofrece(GetType(mTiposGeneral.TiposControlFacturacionTiquesBasculaENUM), "TIPOS_CONTROL_FACTURACION_TIQUES_BASCULA")
   End Sub

   ''' <summary>
   ''' Reads every TIPO of the table into a set, then asserts that each enum member's number is in
   ''' it. A missing one fails with the table, member and value in the message.
   ''' </summary>
   Private Shared Sub Ofrece(tipo As Type, tabla As String)
      Dim filas As New HashSet(Of Integer)
      Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
         cnn.Open()
         ' SQL parameters cannot stand for a table name, so the name is joined into the text; only
         ' the fixed names in the test above reach here.
         Using cmd As New SqlCommand("SELECT TIPO FROM " & tabla, cnn)
            Using dr = cmd.ExecuteReader()
               While dr.Read()
                  ' CInt turns whatever integer width the column has into an Integer, so the set
                  ' compares with the enum values as plain numbers.
                  filas.Add(CInt(dr(0)))
               End While
            End Using
         End Using
      End Using
      For Each nombre In [Enum].GetNames(tipo)
         ' Nulo is the empty choice, which no table row needs to offer.
         If nombre = "Nulo" Then Continue For
         ' Enum.Parse gives a boxed member; Convert.ToInt32 yields its number whatever the
         ' underlying type, so a Byte-backed member of value 2 becomes 2.
         Dim valor = Convert.ToInt32([Enum].Parse(tipo, nombre))
         Assert.True(filas.Contains(valor), tabla & " no ofrece " & tipo.Name & "." & nombre & " (" & valor & ")")
      Next
   End Sub

End Class
