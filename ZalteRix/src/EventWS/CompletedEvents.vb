' Declares the handler signatures that EventWS asynchronous completions use: each delegate takes
' the sending object and one argument object, and only methods with exactly that shape can be
' attached. Option Strict Off allows implicit narrowing and late binding in this file, while
' Option Explicit On still requires every variable to be declared.
Option Strict Off
Option Explicit On

' Completion delegates and event arguments of the EventWS proxy that its generated pieces lack,
' written as the proxy generator writes them.
Namespace EventWS
    ''' <summary>
    ''' Handlers of this type read the call's outcome from the argument object; the GeneratedCode
    ''' attribute only tags the declaration for tools and changes nothing at run time.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub registerAlertEventSubscriberCompletedEventHandler(ByVal sender As Object, ByVal e As registerAlertEventSubscriberCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub getNextAlertEventCompletedEventHandler(ByVal sender As Object, ByVal e As getNextAlertEventCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub registerAgentEventSubscriberCompletedEventHandler(ByVal sender As Object, ByVal e As registerAgentEventSubscriberCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub getNextAgentEventCompletedEventHandler(ByVal sender As Object, ByVal e As getNextAgentEventCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub getNextAgentEventAckCompletedEventHandler(ByVal sender As Object, ByVal e As getNextAgentEventAckCompletedEventArgs)
    
    ''' <summary>
    ''' Unregister completions carry no result, so handlers get the base AsyncCompletedEventArgs and
    ''' can read only Error, Cancelled and UserState.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub unregisterAlertEventSubscriberCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub unregisterAgentEventSubscriberCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub registerAllAgentEventSubscriberCompletedEventHandler(ByVal sender As Object, ByVal e As registerAllAgentEventSubscriberCompletedEventArgs)
    
End Namespace
