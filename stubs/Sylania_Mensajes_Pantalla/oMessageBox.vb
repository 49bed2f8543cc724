' Stand-in for oMessageBox of Sylania_Mensajes_Pantalla, the maker's message-box library (not to be had).
' Written from its caller (TelvoRo oDatosLicencia, which imports the class and calls MostrarError with four
' arguments); it shows a plain WinForms message box.
Imports System.Windows.Forms

Public Class oMessageBox

    ''' <summary>
    ''' objeto is what the caller hands as fourth argument: Nothing or an exception.
    ''' </summary>
    Public Shared Sub MostrarError(ByVal mensaje As String, Optional ByVal titulo As String = "", Optional ByVal sugerencia As String = "", Optional ByVal objeto As Object = Nothing)
        Dim texto As String = mensaje
        If TypeOf objeto Is Exception Then texto &= vbCrLf & vbCrLf & CType(objeto, Exception).Message
        If sugerencia <> "" Then texto &= vbCrLf & vbCrLf & sugerencia
        MessageBox.Show(texto, If(titulo = "", "ATENCION", titulo), MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

End Class
