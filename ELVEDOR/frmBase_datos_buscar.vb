Imports ZenlaNix
Imports TelvoRo
Imports Fenix_Mensajes_Pantalla_GT

''' <summary>
''' Where the database of this station is: server, instance, login, password and database name.
''' Aceptar tests the connection and, when the database does not exist yet, creates it in the
''' server's data folder with every table of the program. The values are saved in
''' oConfiguracionLocalBascula and set in mDB, so Sub Main goes on with them. A failure says why
''' and the form stays open; Cancelar sets cancelado.
''' </summary>
Public Class frmBase_datos_buscar
    Public cancelado As Boolean = True
    Private nombre_modulo As String = "Archivos - ubicación de la base de datos"

    Private Sub frmBase_datos_buscar_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        txtServidor.Text = oConfiguracionLocalBascula.SERVIDOR_SQLSERVER
        txtInstancia.Text = oConfiguracionLocalBascula.INSTANCIA_SQLSERVER
        txtLogin_name.Text = oConfiguracionLocalBascula.LOGIN_NAME_SQLSERVER
        txtPassword.Text = oConfiguracionLocalBascula.PASSWORD_SQLSERVER
        txtNombre_base_datos.Text = oConfiguracionLocalBascula.NOMBRE_BASE_DATOS

    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click

        If txtServidor.Text = "" OrElse txtLogin_name.Text = "" OrElse txtNombre_base_datos.Text = "" Then
            oMessageBox.MostrarError("Indique el servidor, el usuario y el nombre de la base de datos.", nombre_modulo, "", Nothing)
            Exit Sub
        End If

        Try

            ' Reaching master tests the server, the login and the password.
            If Not oSQLServerManagement.EXISTE_DATABASE(txtServidor.Text, txtInstancia.Text, txtNombre_base_datos.Text, txtLogin_name.Text, txtPassword.Text) Then

                If txtCarpeta_datos.Text = "" Then
                    oMessageBox.MostrarError("La base de datos " & txtNombre_base_datos.Text & " no existe.", nombre_modulo, "Indique la carpeta de datos del servidor para crearla.", Nothing)
                    Exit Sub
                End If

                oSQLServerManagement.CREATE_DATABASE(txtServidor.Text, txtInstancia.Text, txtNombre_base_datos.Text, txtCarpeta_datos.Text, txtLogin_name.Text, txtPassword.Text)
                mDB.ParametrosConexionBaseDatos(txtServidor.Text, txtInstancia.Text, txtLogin_name.Text, txtPassword.Text, txtNombre_base_datos.Text)
                oARMADO_BASE_DATOS.CREATE()

            End If

        Catch ex As Exception
            oMessageBox.MostrarExepcion("No fue posible conectar con la base de datos " & txtNombre_base_datos.Text & " o crearla.", nombre_modulo, ex, "Verifique los datos de conexión y reintente.")
            Exit Sub
        End Try

        oConfiguracionLocalBascula.SERVIDOR_SQLSERVER = txtServidor.Text
        oConfiguracionLocalBascula.INSTANCIA_SQLSERVER = txtInstancia.Text
        oConfiguracionLocalBascula.LOGIN_NAME_SQLSERVER = txtLogin_name.Text
        oConfiguracionLocalBascula.PASSWORD_SQLSERVER = txtPassword.Text
        oConfiguracionLocalBascula.NOMBRE_BASE_DATOS = txtNombre_base_datos.Text
        oConfiguracionLocalBascula.Grabar()

        mDB.ParametrosConexionBaseDatos(txtServidor.Text, txtInstancia.Text, txtLogin_name.Text, txtPassword.Text, txtNombre_base_datos.Text)

        cancelado = False
        Me.Close()

    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        cancelado = True
        Me.Close()
    End Sub

End Class
