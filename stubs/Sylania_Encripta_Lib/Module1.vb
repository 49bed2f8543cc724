' Stand-in for Module1 of Sylania_Encripta_Lib, the maker's encryption library (not to be had). Written from
' its callers: ZenlaNix oConfiguracionLocal (passwords kept in CONFIGURACION.XML, EncriptaDES/DesencriptaDES
' with KeyDES as key and vector) and AlnoNor (EncriptaPassword for SEGURIDAD_USUARIOS.CONTRASENIA).
' A plain DES round trip (CBC, PKCS7) with the framework's cryptography: UTF-8 text in, Base64 text out.
' KeyDES is this stand-in's own key, not the maker's.
Imports System.Security.Cryptography
Imports System.Text

Public Module Module1

    Public Const KeyDES As String = "B4scUl4s"

    Public Function EncriptaDES(ByVal texto As String, ByVal clave As String, ByVal vector As String) As String
        Using des As DES = DES.Create(), cifrador As ICryptoTransform = des.CreateEncryptor(Encoding.ASCII.GetBytes(clave), Encoding.ASCII.GetBytes(vector))
            Dim datos() As Byte = Encoding.UTF8.GetBytes(texto)
            Return Convert.ToBase64String(cifrador.TransformFinalBlock(datos, 0, datos.Length))
        End Using
    End Function

    ''' <summary>
    ''' An empty setting (a CONFIGURACION.XML written by hand) reads back as empty.
    ''' </summary>
    Public Function DesencriptaDES(ByVal cifrado As String, ByVal clave As String, ByVal vector As String) As String
        If cifrado = "" Then Return ""
        Using des As DES = DES.Create(), descifrador As ICryptoTransform = des.CreateDecryptor(Encoding.ASCII.GetBytes(clave), Encoding.ASCII.GetBytes(vector))
            Dim datos() As Byte = Convert.FromBase64String(cifrado)
            Return Encoding.UTF8.GetString(descifrador.TransformFinalBlock(datos, 0, datos.Length))
        End Using
    End Function

    ''' <summary>
    ''' The same text as Fenix_Encripta_Lib.Module1.EncriptaDES(password, KeyDES, KeyDES), which seeds the
    ''' SUPERVISOR user, so one check in the login serves every user. Passwords of up to 31 UTF-8 bytes give
    ''' at most 44 characters and fit CONTRASENIA NVARCHAR(50).
    ''' </summary>
    Public Function EncriptaPassword(ByVal password As String) As String
        Return EncriptaDES(password, KeyDES, KeyDES)
    End Function

End Module
