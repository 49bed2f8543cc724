Imports TelvoRo

''' <summary>
''' Checks the credentials typed at the login against SEGURIDAD_USUARIOS. Passwords are kept there
''' in their EncriptaPassword form (the seeded SUPERVISOR in the same form, by Fenix EncriptaDES
''' with KeyDES), so the typed password is encrypted the same way and compared.
''' </summary>
Public Module SeguridadSQLServerModule1

    Public Function UsuarioValido(ByVal usuario As String, ByVal password As String) As Boolean
        If Not oSEGURIDAD_USUARIOS.EXISTE_SEGURIDAD_USUARIOS(usuario) Then Return False
        Return oSEGURIDAD_USUARIOS.SELECT_SEGURIDAD_USUARIOS_PASSWORD(usuario) = Sylania_Encripta_Lib.Module1.EncriptaPassword(password)
    End Function

End Module
