' Declares the handler delegate types for the asynchronous completion events of the wsLLAVES SOAP
' proxy, one per service operation. Each handler's event-args type is named after its operation
' and carries that operation's result.
Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsLLAVES
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub SELECT_TABLA_LLAVES_DATATABLECompletedEventHandler(ByVal sender As Object, ByVal e As SELECT_TABLA_LLAVES_DATATABLECompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub SELECT_TABLA_LLAVES_DATAROWCompletedEventHandler(ByVal sender As Object, ByVal e As SELECT_TABLA_LLAVES_DATAROWCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub SELECT_TABLA_LLAVES_FECHA_VENCE_LICENCIA_USOCompletedEventHandler(ByVal sender As Object, ByVal e As SELECT_TABLA_LLAVES_FECHA_VENCE_LICENCIA_USOCompletedEventArgs)
    
    ''' <summary>
    ''' INSERT and DELETE return no value, so their handlers take the base AsyncCompletedEventArgs,
    ''' which holds only error and cancellation state.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub INSERT_TABLA_LLAVESCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub EXISTE_TABLA_LLAVESCompletedEventHandler(ByVal sender As Object, ByVal e As EXISTE_TABLA_LLAVESCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub DELETE_TABLA_LLAVESCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
End Namespace
