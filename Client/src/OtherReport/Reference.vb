' Declares the delegate types for the completion events of asynchronous web service calls in the
' OtherReport namespace. Each handler receives the sender and an event-args object of its
' like-named CompletedEventArgs type. Option Strict Off lets this file use implicit narrowing
' conversions and late binding.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace OtherReport
    
    ''' <summary>
    ''' Every delegate here has the same shape, a sender plus its own event-args type, so a handler
    ''' written for one event matches another only if it takes that event's args type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub CheckBlockSellCompletedEventHandler(ByVal sender As Object, ByVal e As CheckBlockSellCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub CheckBlockSellNewCompletedEventHandler(ByVal sender As Object, ByVal e As CheckBlockSellNewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub CheckIWINLoginCompletedEventHandler(ByVal sender As Object, ByVal e As CheckIWINLoginCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub ClientActiCheckNewIdCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiCheckNewIdCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub ClientActiDBvalidatePANByDefaultCompletedEventHandler(ByVal sender As Object, ByVal e As ClientActiDBvalidatePANByDefaultCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub BodrahvttCompletedEventHandler(ByVal sender As Object, ByVal e As BodrahvttCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub BodrahvttNewCompletedEventHandler(ByVal sender As Object, ByVal e As BodrahvttNewCompletedEventArgs)
    
End Namespace
