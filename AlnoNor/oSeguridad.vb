' Handles login, password change, user maintenance and permission checks through shared methods
' that talk to SQL Server and show modal forms. Login fills the login form's user list from
' SEGURIDAD_USUARIOS, shows the form and checks the entry through
' SeguridadSQLServerModule1.UsuarioValido. It stores the name in TelvoRo.mDB.USUARIO, which
' CambiarPassword later reads, so that value must be set before a password change. The five
' permission functions run the same query and differ only in the flag column they test. Each shows
' its own denial message, so callers only need to branch on the Boolean result.
Imports System.Data.SqlClient

Public Class oSeguridad

    ''' <summary>
    ''' Returns True only after a successful login; if the user cancels, the result stays False. The
    ''' optional _usuario is passed to the form before it is shown.
    ''' </summary>
    Public Shared Function Login(Optional ByVal _usuario As String = "") As Boolean
        Login = False

        ' The whole dialog repeats until a login succeeds or is cancelled, so a failed attempt or
        ' an abandoned forced password change brings the form back.
        Do While Login = False
            ' A new form is built on each pass, and its user list is reloaded from the database
            ' every time.
            Dim frm As New frmLogin
            frm.PARAMETRO_USUARIO = _usuario

            Using cn As New SqlConnection(TelvoRo.mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cn.Open()
                Using cmd As New SqlCommand("SELECT * FROM SEGURIDAD_USUARIOS", cn)
                    Dim rs As SqlDataReader = cmd.ExecuteReader()
                    Do While rs.Read
                        ' The name is compared in upper case, so SOPORTE is left out of the list
                        ' in any mix of letter cases.
                        If rs("USUARIO").ToString.ToUpper <> "SOPORTE" Then
                            frm.txtUsuario.Items.Add(rs("USUARIO").ToString)
                        End If

                    Loop
                End Using
            End Using

            frm.ShowDialog()

            ' Cancelling leaves the loop with Login still False. The form is disposed here because
            ' the disposal at the end of the loop is skipped.
            If frm.CANCELADO = True Then
                frm.Dispose()
                Exit Do
            End If

            If SeguridadSQLServerModule1.UsuarioValido(frm.txtUsuario.Text, frm.txtPassword.Text) Then
                ' The name is stored before the policy check because CambiarPassword reads
                ' TelvoRo.mDB.USUARIO to decide whose password to update.
                TelvoRo.mDB.USUARIO = frm.txtUsuario.Text
                '-------------------------------------------------
                ' valida si existe password
                '-------------------------------------------------
                If frm.txtPassword.Text = "" And TelvoRo.oGT_META_DATOS.SELECT_SEGURIDAD_PASSWORD_OBLIGATORIO = True Then
                    'poriamo mandar mensaje que la politica de negocio
                    'fue cambiada y todos los usuarios debe peder un 
                    'password
                    MessageBox.Show("La política de seguridad ha sido modificada y todo usuario debe contar con una contraseña." &
                            vbCrLf & vbCrLf & "Seguidamente se le solicitará ingresar contraseña.",
                             "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' If the forced change is cancelled, Login stays False and the loop starts
                    ' again. So while the policy flag is on, a user with an empty password only
                    ' gets past this point by saving a new one.
                    If CambiarPassword() = False Then
                        Login = False
                    Else
                        Login = True
                    End If

                Else
                    Login = True
                End If
                '-------------------------------------------------
            Else
                ' The typed name is stored even when validation fails, and then the loop shows the
                ' form again.
                TelvoRo.mDB.USUARIO = frm.txtUsuario.Text
                MessageBox.Show("Nombre de usuario y/o contraseña no válidos.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Login = False

            End If


            frm.Dispose()
            frm = Nothing

        Loop

    End Function

    ''' <summary>
    ''' Shows the user maintenance form modally and disposes it once it closes; nothing is returned.
    ''' </summary>
    Public Shared Sub AbmUsuarios()
        Dim frm As New frmABMUsuarios
        frm.ShowDialog()

        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Returns True only when the dialog is confirmed and the new password has been committed. If
    ''' TelvoRo.mDB.USUARIO is empty, it returns False at once without showing the dialog.
    ''' </summary>
    Public Shared Function CambiarPassword() As Boolean
        ' Holds the result: it is set to True once the password is saved and False when the dialog
        ' is cancelled.
        Dim canceled As Boolean = False
        If TelvoRo.mDB.USUARIO = "" Then
            MessageBox.Show("Seleccione un Usuario.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Dim frm As New frmSeguridadCambiarPassword

        frm.ShowDialog()
        If Not frm.cancelado Then

            Using cn As New SqlConnection(TelvoRo.mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cn.Open()
                ' The single UPDATE_PASSWORD call runs inside a transaction that is committed
                ' right after it. The text from txtPassword1 goes through EncriptaPassword before
                ' it is handed over.
                Dim t As SqlTransaction = cn.BeginTransaction
                TelvoRo.oSEGURIDAD_USUARIOS.UPDATE_PASSWORD(t, TelvoRo.mDB.USUARIO, Sylania_Encripta_Lib.Module1.EncriptaPassword(frm.txtPassword1.Text))

                t.Commit()
            End Using
            MessageBox.Show("La contraseña ha sido cambiada.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)

            canceled = True
        Else
            canceled = False
        End If

        frm.Dispose()
        frm = Nothing

        CambiarPassword = canceled
    End Function

    ''' <summary>
    ''' Returns True when at least one group the user belongs to has MODIFICAR = 1 for the given
    ''' system, menu and module. For example, if the user is in groups A and B and only A's row for
    ''' that triple has the flag set, COUNT(*) is 1 and the result is True. With no matching row the
    ''' count is 0, the result is False and the denial message is shown.
    ''' </summary>
    Public Shared Function MODIFICAR(usuario As String, sistema As String, menu As String, modulo As String) As Boolean
        Using cn As New SqlConnection(TelvoRo.mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Dim s As String = "SELECT COUNT(*) FROM SEGURIDAD_PERMISOS WHERE MODIFICAR = 1 AND SISTEMA = @sistema AND MENU = @menu AND MODULO = @modulo " _
                & "AND EXISTS (SELECT * FROM SEGURIDAD_USUARIOS_GRUPOS WHERE GRUPO = SEGURIDAD_PERMISOS.GRUPO AND USUARIO = @usuario)"

            Using cmd As New SqlCommand(s, cn)
                ' Arguments that are Nothing are sent as empty strings, so they match only rows
                ' whose column holds an empty string.
                cmd.Parameters.AddWithValue("@sistema", If(sistema, ""))
                cmd.Parameters.AddWithValue("@menu", If(menu, ""))
                cmd.Parameters.AddWithValue("@modulo", If(modulo, ""))
                cmd.Parameters.AddWithValue("@usuario", If(usuario, ""))
                If CInt(cmd.ExecuteScalar()) > 0 Then
                    MODIFICAR = True
                Else
                    MODIFICAR = False
                End If

            End Using
        End Using

        ' The denial is reported to the user here, so callers only check the return value.
        If MODIFICAR = False Then
            MessageBox.Show("No tiene permisos para realizar esta operación.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Function

    ''' <summary>
    ''' Same group-based check as MODIFICAR, but it tests the BORRAR flag column; a zero count gives
    ''' False and shows the same message.
    ''' </summary>
    Public Shared Function BORRAR(usuario As String, sistema As String, menu As String, modulo As String) As Boolean
        Using cn As New SqlConnection(TelvoRo.mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Dim s As String = "SELECT COUNT(*) FROM SEGURIDAD_PERMISOS WHERE BORRAR = 1 AND SISTEMA = @sistema AND MENU = @menu AND MODULO = @modulo " _
                & "AND EXISTS (SELECT * FROM SEGURIDAD_USUARIOS_GRUPOS WHERE GRUPO = SEGURIDAD_PERMISOS.GRUPO AND USUARIO = @usuario)"

            Using cmd As New SqlCommand(s, cn)
                cmd.Parameters.AddWithValue("@sistema", If(sistema, ""))
                cmd.Parameters.AddWithValue("@menu", If(menu, ""))
                cmd.Parameters.AddWithValue("@modulo", If(modulo, ""))
                cmd.Parameters.AddWithValue("@usuario", If(usuario, ""))
                If CInt(cmd.ExecuteScalar()) > 0 Then
                    BORRAR = True
                Else
                    BORRAR = False
                End If

            End Using
        End Using

        If BORRAR = False Then
            MessageBox.Show("No tiene permisos para realizar esta operación.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Function

    ''' <summary>
    ''' Same check against the INGRESO flag. A user with no group membership always gets a count of
    ''' 0 from the EXISTS filter and is denied.
    ''' </summary>
    Public Shared Function INGRESO(usuario As String, sistema As String, menu As String, modulo As String) As Boolean
        Using cn As New SqlConnection(TelvoRo.mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Dim s As String = "SELECT COUNT(*) FROM SEGURIDAD_PERMISOS WHERE INGRESO = 1 AND SISTEMA = @sistema AND MENU = @menu AND MODULO = @modulo " _
                  & "AND EXISTS (SELECT * FROM SEGURIDAD_USUARIOS_GRUPOS WHERE GRUPO = SEGURIDAD_PERMISOS.GRUPO AND USUARIO = @usuario)"

            Using cmd As New SqlCommand(s, cn)
                cmd.Parameters.AddWithValue("@sistema", If(sistema, ""))
                cmd.Parameters.AddWithValue("@menu", If(menu, ""))
                cmd.Parameters.AddWithValue("@modulo", If(modulo, ""))
                cmd.Parameters.AddWithValue("@usuario", If(usuario, ""))
                If CInt(cmd.ExecuteScalar()) > 0 Then
                    INGRESO = True
                Else
                    INGRESO = False
                End If

            End Using
        End Using

        If INGRESO = False Then
            MessageBox.Show("No tiene permisos para realizar esta operación.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Function

    ''' <summary>
    ''' Same check against the IMPRIMIR flag. Several matching group rows still give True, because
    ''' only a count above zero matters.
    ''' </summary>
    Public Shared Function IMPRIMIR(usuario As String, sistema As String, menu As String, modulo As String) As Boolean
        Using cn As New SqlConnection(TelvoRo.mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Dim s As String = "SELECT COUNT(*) FROM SEGURIDAD_PERMISOS WHERE IMPRIMIR = 1 AND SISTEMA = @sistema AND MENU = @menu AND MODULO = @modulo " _
                & "AND EXISTS (SELECT * FROM SEGURIDAD_USUARIOS_GRUPOS WHERE GRUPO = SEGURIDAD_PERMISOS.GRUPO AND USUARIO = @usuario)"

            Using cmd As New SqlCommand(s, cn)
                cmd.Parameters.AddWithValue("@sistema", If(sistema, ""))
                cmd.Parameters.AddWithValue("@menu", If(menu, ""))
                cmd.Parameters.AddWithValue("@modulo", If(modulo, ""))
                cmd.Parameters.AddWithValue("@usuario", If(usuario, ""))
                If CInt(cmd.ExecuteScalar()) > 0 Then
                    IMPRIMIR = True
                Else
                    IMPRIMIR = False
                End If

            End Using
        End Using

        If IMPRIMIR = False Then
            MessageBox.Show("No tiene permisos para realizar esta operación.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Function

    ''' <summary>
    ''' Same check against the AGREGAR flag. Each call opens its own connection, so every check
    ''' reads the current permission rows.
    ''' </summary>
    Public Shared Function AGREGAR(usuario As String, sistema As String, menu As String, modulo As String) As Boolean
        Using cn As New SqlConnection(TelvoRo.mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim sSql As String = "SELECT COUNT(*) FROM SEGURIDAD_PERMISOS WHERE AGREGAR = 1 AND SISTEMA = @sistema AND MENU = @menu AND MODULO = @modulo " _
                & "AND EXISTS (SELECT * FROM SEGURIDAD_USUARIOS_GRUPOS WHERE GRUPO = SEGURIDAD_PERMISOS.GRUPO AND USUARIO = @usuario)"
            Using cmd As New SqlCommand(sSql, cn)
                cmd.Parameters.AddWithValue("@sistema", If(sistema, ""))
                cmd.Parameters.AddWithValue("@menu", If(menu, ""))
                cmd.Parameters.AddWithValue("@modulo", If(modulo, ""))
                cmd.Parameters.AddWithValue("@usuario", If(usuario, ""))
                If CInt(cmd.ExecuteScalar()) > 0 Then
                    AGREGAR = True
                Else
                    AGREGAR = False
                End If
            End Using
        End Using

        ' As in the other checks, a False result has already been shown to the user when the
        ' function returns.
        If AGREGAR = False Then
            MessageBox.Show("No tiene permisos para realizar esta operación.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Function

End Class
