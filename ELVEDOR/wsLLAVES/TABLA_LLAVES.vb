' Client of the licence web service TABLA_LLAVES (the maker's licence server, not to be had), in the shape
' the web-reference generator gives to the classes of Reference.vb and Reference.2.vb. It holds the one
' operation the program calls (frmHabilitacionLicenciausoRemota). Its address is the setting
' ELVEDOR_wsLLAVES_TABLA_LLAVES (My Project\Settings.settings, ELVEDOR.exe.config); no server answers
' there, so the call fails and the licence stays as it is.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace wsLLAVES

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="TABLA_LLAVESSoap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class TABLA_LLAVES
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        Private SELECT_TABLA_LLAVES_FECHA_VENCE_LICENCIA_USOOperationCompleted As System.Threading.SendOrPostCallback

        Public Sub New()
            MyBase.New
            Me.Url = Global.ELVEDOR.My.MySettings.Default.ELVEDOR_wsLLAVES_TABLA_LLAVES
        End Sub

        Public Event SELECT_TABLA_LLAVES_FECHA_VENCE_LICENCIA_USOCompleted As SELECT_TABLA_LLAVES_FECHA_VENCE_LICENCIA_USOCompletedEventHandler

        ''' <summary>
        ''' The licence expiry date the service holds for the key with this serial number.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SELECT_TABLA_LLAVES_FECHA_VENCE_LICENCIA_USO", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SELECT_TABLA_LLAVES_FECHA_VENCE_LICENCIA_USO(ByVal serial As String) As Date
            Dim results() As Object = Me.Invoke("SELECT_TABLA_LLAVES_FECHA_VENCE_LICENCIA_USO", New Object() {serial})
            Return CType(results(0),Date)
        End Function

        Public Overloads Sub SELECT_TABLA_LLAVES_FECHA_VENCE_LICENCIA_USOAsync(ByVal serial As String)
            Me.SELECT_TABLA_LLAVES_FECHA_VENCE_LICENCIA_USOAsync(serial, Nothing)
        End Sub

        Public Overloads Sub SELECT_TABLA_LLAVES_FECHA_VENCE_LICENCIA_USOAsync(ByVal serial As String, ByVal userState As Object)
            If (Me.SELECT_TABLA_LLAVES_FECHA_VENCE_LICENCIA_USOOperationCompleted Is Nothing) Then
                Me.SELECT_TABLA_LLAVES_FECHA_VENCE_LICENCIA_USOOperationCompleted = AddressOf Me.OnSELECT_TABLA_LLAVES_FECHA_VENCE_LICENCIA_USOOperationCompleted
            End If
            Me.InvokeAsync("SELECT_TABLA_LLAVES_FECHA_VENCE_LICENCIA_USO", New Object() {serial}, Me.SELECT_TABLA_LLAVES_FECHA_VENCE_LICENCIA_USOOperationCompleted, userState)
        End Sub

        Private Sub OnSELECT_TABLA_LLAVES_FECHA_VENCE_LICENCIA_USOOperationCompleted(ByVal arg As Object)
            If (Not (Me.SELECT_TABLA_LLAVES_FECHA_VENCE_LICENCIA_USOCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SELECT_TABLA_LLAVES_FECHA_VENCE_LICENCIA_USOCompleted(Me, New SELECT_TABLA_LLAVES_FECHA_VENCE_LICENCIA_USOCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Completion callbacks of the two queries whose arguments Reference.vb holds and Reference.2.vb
    ''' gives no delegate.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub SELECT_TABLA_LLAVES_NUMERO_CLIENTECompletedEventHandler(ByVal sender As Object, ByVal e As SELECT_TABLA_LLAVES_NUMERO_CLIENTECompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub SELECT_TABLA_LLAVES_OBSERVACIONESCompletedEventHandler(ByVal sender As Object, ByVal e As SELECT_TABLA_LLAVES_OBSERVACIONESCompletedEventArgs)

End Namespace
