' Declares one callback signature per asynchronous web service operation, used by whatever raises
' that operation's completion event. Every handler takes the sender plus an event-args object
' typed for its own operation, so a handler written for one operation cannot be attached to
' another's event. Option Strict Off permits late binding and implicit narrowing conversions in
' this file.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MFWeb
    
    ''' <summary>
    ''' The PlaceOrder_NewCompletedEventArgs parameter fixes which result a subscriber can read for
    ''' this operation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440")>  _
    Public Delegate Sub PlaceOrder_NewCompletedEventHandler(ByVal sender As Object, ByVal e As PlaceOrder_NewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440")>  _
    Public Delegate Sub PlaceOrderNSE_MF_New_V2CompletedEventHandler(ByVal sender As Object, ByVal e As PlaceOrderNSE_MF_New_V2CompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440")>  _
    Public Delegate Sub PlaceOrder_Demat_PhysicalNSECompletedEventHandler(ByVal sender As Object, ByVal e As PlaceOrder_Demat_PhysicalNSECompletedEventArgs)
    
    ''' <summary>
    ''' The BSE and NSE demat/physical variants use distinct args types and need separate handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440")>  _
    Public Delegate Sub PlaceOrder_Demat_PhysicalBSECompletedEventHandler(ByVal sender As Object, ByVal e As PlaceOrder_Demat_PhysicalBSECompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440")>  _
    Public Delegate Sub PlaceOrder_New_V2CompletedEventHandler(ByVal sender As Object, ByVal e As PlaceOrder_New_V2CompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440")>  _
    Public Delegate Sub TLSecurityCheckCompletedEventHandler(ByVal sender As Object, ByVal e As TLSecurityCheckCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440")>  _
    Public Delegate Sub TLSecurityQuestionCompletedEventHandler(ByVal sender As Object, ByVal e As TLSecurityQuestionCompletedEventArgs)
    
    ''' <summary>
    ''' UpdateInsert follows the same sender-plus-typed-args shape as every other delegate here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440")>  _
    Public Delegate Sub UpdateInsertCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateInsertCompletedEventArgs)
    
End Namespace
