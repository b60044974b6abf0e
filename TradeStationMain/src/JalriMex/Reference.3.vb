' Defines the callback signatures that a SOAP web service client in this namespace uses to report
' that an asynchronous call to a service operation has finished. Each delegate takes the sender
' and an event-arguments object, and a handler attached to the matching completion event receives
' both. Only the connection-activation callback uses the plain AsyncCompletedEventArgs, while
' every other callback takes an arguments type named after its own operation. The file holds no
' state and no code that runs. Option Strict Off allows implicit narrowing conversions and late
' binding in this file.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace JalriMex
    
    ''' <summary>
    ''' AsyncCompletedEventArgs exposes only Error, Cancelled and UserState, so a handler can tell
    ''' that activation succeeded only when Error is Nothing and Cancelled is False.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ToMakeConnectionActiveCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' Each operation has its own arguments type, so a handler written for one operation's event
    ''' can't be attached to another operation's event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub TransPasswordCompletedEventHandler(ByVal sender As Object, ByVal e As TransPasswordCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub UpdateClientProfileDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateClientProfileDetailsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub UpdateConnectionCountCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateConnectionCountCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub UpdateContractTypeCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateContractTypeCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub UploadFileCompletedEventHandler(ByVal sender As Object, ByVal e As UploadFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub UserProfileCompletedEventHandler(ByVal sender As Object, ByVal e As UserProfileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ValidateMobileClientCompletedEventHandler(ByVal sender As Object, ByVal e As ValidateMobileClientCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub VerifyClientDuplicateInfoCompletedEventHandler(ByVal sender As Object, ByVal e As VerifyClientDuplicateInfoCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub VerifyClientToPlaceOrderCompletedEventHandler(ByVal sender As Object, ByVal e As VerifyClientToPlaceOrderCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub WhatISMyIPCompletedEventHandler(ByVal sender As Object, ByVal e As WhatISMyIPCompletedEventArgs)
    
    ''' <summary>
    ''' The lower-case name has to match its arguments type and event exactly, because Visual Basic
    ''' binds handlers by delegate type and not by name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub getClientCategoryCompletedEventHandler(ByVal sender As Object, ByVal e As getClientCategoryCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub getNewlyAddScripCompletedEventHandler(ByVal sender As Object, ByVal e As getNewlyAddScripCompletedEventArgs)
    
End Namespace
