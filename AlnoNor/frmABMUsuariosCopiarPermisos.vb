Imports TelvoRo.mDB

''' <summary>
''' Picks the group whose permissions frmABMUsuarios copies into the group selected there.
''' CANCELADO stays True unless Aceptar is pressed.
''' </summary>
Public Class frmABMUsuariosCopiarPermisos
    ''' <summary>
    ''' Stays True when the form is closed from its title bar as well, because only cmdAceptar
    ''' clears it.
    ''' </summary>
    Public CANCELADO As Boolean = True

    ''' <summary>
    ''' The list is rebuilt from SEGURIDAD_GRUPOS on every load, so groups added since the last
    ''' opening appear too.
    ''' </summary>
    Private Sub frmABMUsuariosCopiarPermisos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' GRUPOS
        txtGrupos.Items.Clear()

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT * FROM SEGURIDAD_GRUPOS", cn)
                Dim dataReader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                Do While dataReader.Read()
                    ' Each row's grupo is added in the order the server returns it, with no sort.
                    txtGrupos.Items.Add(dataReader("grupo").ToString)
                Loop
            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Nothing is written to the database here; the form only closes.
    ''' </summary>
    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        CANCELADO = False
        Me.Close()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        CANCELADO = True
        Me.Close()
    End Sub

End Class
