' Stand-in for mensajeBox of Fenix_Mensajes_Pantalla_GT (not to be had). Its one caller, TelvoRo
' oSeguridad.INICIALIZA_SEGURIDAD_USUARIOS, seeds the SUPERVISOR user with this first password.
' The value is not in the code: whoever installs gives it, in the environment variable
' FENIX_SUPERVISOR_PASSWORD or, when that is unset, on the first line of SUPERVISOR_PASSWORD.TXT
' in the program's folder. Up to 31 characters (UTF-8 bytes) fit the column once encrypted.

Public Class mensajeBox

    Public Shared ReadOnly Property SUPERVISOR As String
        Get
            Dim password As String = Environment.GetEnvironmentVariable("FENIX_SUPERVISOR_PASSWORD")
            Dim archivo As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SUPERVISOR_PASSWORD.TXT")
            If String.IsNullOrEmpty(password) AndAlso IO.File.Exists(archivo) Then
                password = IO.File.ReadAllLines(archivo).FirstOrDefault()
            End If
            If String.IsNullOrEmpty(password) Then
                Throw New InvalidOperationException("Falta la contraseña inicial del usuario SUPERVISOR: indíquela en la variable de entorno FENIX_SUPERVISOR_PASSWORD o en el archivo " & archivo & ".")
            End If
            Return password
        End Get
    End Property

End Class
