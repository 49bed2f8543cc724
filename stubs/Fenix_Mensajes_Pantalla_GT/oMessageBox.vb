' Stand-in for oMessageBox of Fenix_Mensajes_Pantalla_GT, the maker's message-box library (not to be had).
' Written from its callers in TelvoRo and ELVEDOR; each call shows a plain WinForms message box.
Imports System.Windows.Forms

Public Class oMessageBox

    ''' <summary>
    ''' objeto is what the callers hand as fourth argument: Nothing, the calling form (Me) or an exception.
    ''' </summary>
    Public Shared Sub MostrarError(ByVal mensaje As String, Optional ByVal titulo As String = "", Optional ByVal sugerencia As String = "", Optional ByVal objeto As Object = Nothing)
        Dim texto As String = mensaje
        If TypeOf objeto Is Exception Then texto &= vbCrLf & vbCrLf & CType(objeto, Exception).Message
        If sugerencia <> "" Then texto &= vbCrLf & vbCrLf & sugerencia
        MessageBox.Show(TryCast(objeto, IWin32Window), texto, If(titulo = "", "ATENCION", titulo), MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Public Shared Sub MostrarExepcion(ByVal mensaje As String, ByVal modulo As String, ByVal ex As Exception, Optional ByVal sugerencia As String = "")
        Dim texto As String = mensaje & vbCrLf & vbCrLf & "Módulo: " & modulo
        If ex IsNot Nothing Then texto &= vbCrLf & "Error: " & ex.Message
        If sugerencia <> "" Then texto &= vbCrLf & vbCrLf & sugerencia
        MessageBox.Show(texto, "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Public Shared Sub MostrarInformacion(ByVal mensaje As String, ByVal titulo As String)
        MessageBox.Show(mensaje, If(titulo = "", "ATENCION", titulo), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' A Yes/No question; the callers compare the answer with DialogResult.No.
    ''' </summary>
    Public Shared Function MostrarPregunta(ByVal mensaje As String, ByVal titulo As String, ByVal botonPredeterminado As MessageBoxDefaultButton, ByVal icono As MessageBoxIcon) As DialogResult
        Return MessageBox.Show(mensaje, If(titulo = "", "ATENCION", titulo), MessageBoxButtons.YesNo, icono, botonPredeterminado)
    End Function

End Class
