' Stand-in for oMessageBox of Sylania_Mensajes_Pantalla_GT, the maker's message-box library (not to be had).
' Written from its callers (TelvoRo oLicenciaGT, ELVEDOR frmConfiguracionhARDKey, frmParametros_numero_bascula,
' frmMovimientos_tiques_internos_pesaje_final); each call shows a plain WinForms message box.
Imports System.Windows.Forms

Public Class oMessageBox

    ''' <summary>
    ''' objeto is what the callers hand as fourth argument: Nothing or an exception.
    ''' </summary>
    Public Shared Sub MostrarError(ByVal mensaje As String, Optional ByVal titulo As String = "", Optional ByVal sugerencia As String = "", Optional ByVal objeto As Object = Nothing)
        Dim texto As String = mensaje
        If TypeOf objeto Is Exception Then texto &= vbCrLf & vbCrLf & CType(objeto, Exception).Message
        If sugerencia <> "" Then texto &= vbCrLf & vbCrLf & sugerencia
        MessageBox.Show(texto, If(titulo = "", "ATENCION", titulo), MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Public Shared Sub MostrarInformacion(ByVal mensaje As String, ByVal titulo As String)
        MessageBox.Show(mensaje, If(titulo = "", "ATENCION", titulo), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
