' Calls the remote operations of a SOAP web service over HTTP, giving each one a blocking function
' plus two Async subs whose outcome arrives later as an event. A blocking call puts its arguments
' into an object array in parameter order, passes that array to Invoke with the operation's name,
' and casts the first element of the reply array to the declared return type. Operations that take
' a ByRef flag also read the flag back from the reply's second element. The async path creates one
' completion delegate per operation on first use, keeps it in a field, and hands it to InvokeAsync
' together with the caller's userState. That delegate later wraps the framework's
' InvokeCompletedEventArgs in an operation-specific args object and raises the matching event.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace JalriMex
    
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Shorter overload for callers that don't need to tell concurrent calls apart; it forwards
        ''' Nothing as userState, so the completion event's UserState will be Nothing.
        ''' </summary>
        Public Overloads Sub FnooutStandingAsync(ByVal sClientCode As String)
            Me.FnooutStandingAsync(sClientCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the request and returns at once; the reply is delivered later by raising
        ''' FnooutStandingCompleted, never as a return value.
        ''' </summary>
        Public Overloads Sub FnooutStandingAsync(ByVal sClientCode As String, ByVal userState As Object)
            ' The completion delegate is built on the first async call and reused afterwards, so
            ' repeated calls don't allocate a new delegate each time.
            If (Me.FnooutStandingOperationCompleted Is Nothing) Then
                Me.FnooutStandingOperationCompleted = AddressOf Me.OnFnooutStandingOperationCompleted
            End If
            ' The name string must match the name of a proxy method that carries the SOAP method
            ' attribute, because the framework looks up the wire metadata by that name. The
            ' userState given here comes back unchanged in the completion event's args.
            Me.InvokeAsync("FnooutStanding", New Object() {sClientCode}, Me.FnooutStandingOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the async call ends, whether it succeeded, failed or was cancelled. The
        ''' framework invokes it through the synchronization context captured when InvokeAsync was
        ''' called, so in a UI application it runs on the thread that started the call.
        ''' </summary>
        Private Sub OnFnooutStandingOperationCompleted(ByVal arg As Object)
            ' Reads the hidden backing field of the VB event. When no handler is attached the
            ' reply is simply dropped, and any error it carried goes unreported.
            If (Not (Me.FnooutStandingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies all four pieces of the framework args across. Error is set when the call
                ' failed and Cancelled when it was cancelled; in either case Results should not be
                ' relied on.
                RaiseEvent FnooutStandingCompleted(Me, New FnooutStandingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Literal use with Wrapped style means the request body is one element named after the
        ''' operation, with one child element per parameter named after that parameter. Renaming a
        ''' parameter therefore changes what goes on the wire. The first string is the SOAPAction
        ''' header value the service routes on.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/FnooutStandingNew", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FnooutStandingNew(ByVal sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Blocks the calling thread until the HTTP reply arrives. A SOAP fault from the
            ' service surfaces here as an exception rather than as a return value.
            Dim results() As Object = Me.Invoke("FnooutStandingNew", New Object() {sClientCode})
            ' Element 0 of the reply array is always the operation's return value. The bytes were
            ' sent as base64 text in the XML and are decoded back to raw bytes by the serializer
            ' before this cast.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Convenience form; passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub FnooutStandingNewAsync(ByVal sClientCode As String)
            Me.FnooutStandingNewAsync(sClientCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Follows the same lazy-delegate pattern as the other Async subs, but with its own field
        ''' and handler, so completions of FnooutStanding and FnooutStandingNew never reach each
        ''' other's events.
        ''' </summary>
        Public Overloads Sub FnooutStandingNewAsync(ByVal sClientCode As String, ByVal userState As Object)
            If (Me.FnooutStandingNewOperationCompleted Is Nothing) Then
                Me.FnooutStandingNewOperationCompleted = AddressOf Me.OnFnooutStandingNewOperationCompleted
            End If
            ' Argument order in the array must match the parameter order of FnooutStandingNew,
            ' because the serializer maps array positions onto parameters.
            Me.InvokeAsync("FnooutStandingNew", New Object() {sClientCode}, Me.FnooutStandingNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnFnooutStandingNewOperationCompleted(ByVal arg As Object)
            ' If nothing has subscribed to FnooutStandingNewCompleted, the reply is discarded.
            If (Not (Me.FnooutStandingNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FnooutStandingNewCompleted(Me, New FnooutStandingNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same binding settings as the other operations; only the SOAPAction value and the element
        ''' names differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/ExerciseHistory", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExerciseHistory(ByVal sClientCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Sends a single client-code argument and waits for the base64 reply.
            Dim results() As Object = Me.Invoke("ExerciseHistory", New Object() {sClientCode})
            ' Yields the decoded byte array; how to interpret its contents is up to the caller.
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub ExerciseHistoryAsync(ByVal sClientCode As String)
            Me.ExerciseHistoryAsync(sClientCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Each call starts an independent request. Callers that issue several requests at once can
        ''' use userState to match each completion event to its request.
        ''' </summary>
        Public Overloads Sub ExerciseHistoryAsync(ByVal sClientCode As String, ByVal userState As Object)
            If (Me.ExerciseHistoryOperationCompleted Is Nothing) Then
                Me.ExerciseHistoryOperationCompleted = AddressOf Me.OnExerciseHistoryOperationCompleted
            End If
            ' The operation name here and the one in ExerciseHistory must stay identical so that
            ' both paths use the same SOAP metadata.
            Me.InvokeAsync("ExerciseHistory", New Object() {sClientCode}, Me.ExerciseHistoryOperationCompleted, userState)
        End Sub
        
        Private Sub OnExerciseHistoryOperationCompleted(ByVal arg As Object)
            ' Only builds the event args when someone is listening.
            If (Not (Me.ExerciseHistoryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExerciseHistoryCompleted(Me, New ExerciseHistoryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes three inputs, a Date and two strings, sent as sibling child elements of the
        ''' request wrapper in declaration order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/GetLatestScripChanges", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLatestScripChanges(ByVal LastChangeDt As Date, ByVal sExch As String, ByVal sExchType As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The Date is written by the XML serializer as an xsd:dateTime value. The two strings
            ' are passed through untouched, with no validation on this side.
            Dim results() As Object = Me.Invoke("GetLatestScripChanges", New Object() {LastChangeDt, sExch, sExchType})
            ' Element 0 is the base64-decoded reply payload.
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetLatestScripChangesAsync(ByVal LastChangeDt As Date, ByVal sExch As String, ByVal sExchType As String)
            Me.GetLatestScripChangesAsync(LastChangeDt, sExch, sExchType, Nothing)
        End Sub
        
        ''' <summary>
        ''' LastChangeDt, sExch and sExchType are captured into the array now, so changing the
        ''' caller's variables after this call does not affect the request already sent.
        ''' </summary>
        Public Overloads Sub GetLatestScripChangesAsync(ByVal LastChangeDt As Date, ByVal sExch As String, ByVal sExchType As String, ByVal userState As Object)
            If (Me.GetLatestScripChangesOperationCompleted Is Nothing) Then
                Me.GetLatestScripChangesOperationCompleted = AddressOf Me.OnGetLatestScripChangesOperationCompleted
            End If
            ' Same three-element argument order as the blocking call. Reordering either array
            ' without the other would break one of the two paths.
            Me.InvokeAsync("GetLatestScripChanges", New Object() {LastChangeDt, sExch, sExchType}, Me.GetLatestScripChangesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLatestScripChangesOperationCompleted(ByVal arg As Object)
            ' Skipped entirely when GetLatestScripChangesCompleted has no handlers.
            If (Not (Me.GetLatestScripChangesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLatestScripChangesCompleted(Me, New GetLatestScripChangesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' An operation with no inputs; the request wrapper element is sent with no children.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/WhatISMyIP", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WhatISMyIP() As String
            ' New Object(-1) {} gives an array whose upper bound is -1, which means zero elements,
            ' matching an operation that takes no parameters.
            Dim results() As Object = Me.Invoke("WhatISMyIP", New Object(-1) {})
            ' Unlike the byte-returning operations, this reply element is plain text and is cast
            ' straight to String.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub WhatISMyIPAsync()
            Me.WhatISMyIPAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Also passes an empty argument array; userState is the only thing the caller supplies.
        ''' </summary>
        Public Overloads Sub WhatISMyIPAsync(ByVal userState As Object)
            If (Me.WhatISMyIPOperationCompleted Is Nothing) Then
                Me.WhatISMyIPOperationCompleted = AddressOf Me.OnWhatISMyIPOperationCompleted
            End If
            ' Uses a zero-length array again; passing Nothing instead would not match the blocking
            ' call's shape.
            Me.InvokeAsync("WhatISMyIP", New Object(-1) {}, Me.WhatISMyIPOperationCompleted, userState)
        End Sub
        
        Private Sub OnWhatISMyIPOperationCompleted(ByVal arg As Object)
            ' Raises WhatISMyIPCompleted only when a handler is attached.
            If (Not (Me.WhatISMyIPCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WhatISMyIPCompleted(Me, New WhatISMyIPCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation returns a DataSet instead of a byte array; the framework deserializes the
        ''' schema and rows carried in the reply into a new DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/GetCashPLSummary", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCashPLSummary(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String) As System.Data.DataSet
            ' StartDT and EndDT are strings, so whatever date format the service expects must be
            ' produced by the caller. Nothing here converts or checks them.
            Dim results() As Object = Me.Invoke("GetCashPLSummary", New Object() {ClientCode, StartDT, EndDT})
            ' Casts element 0 to DataSet; a reply with no DataSet element yields Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetCashPLSummaryAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String)
            Me.GetCashPLSummaryAsync(ClientCode, StartDT, EndDT, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes the same three strings as the blocking form, plus userState.
        ''' </summary>
        Public Overloads Sub GetCashPLSummaryAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal userState As Object)
            If (Me.GetCashPLSummaryOperationCompleted Is Nothing) Then
                Me.GetCashPLSummaryOperationCompleted = AddressOf Me.OnGetCashPLSummaryOperationCompleted
            End If
            ' Array order is ClientCode, StartDT, EndDT, matching the blocking call.
            Me.InvokeAsync("GetCashPLSummary", New Object() {ClientCode, StartDT, EndDT}, Me.GetCashPLSummaryOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCashPLSummaryOperationCompleted(ByVal arg As Object)
            ' Discards the DataSet when GetCashPLSummaryCompleted has no subscribers.
            If (Not (Me.GetCashPLSummaryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCashPLSummaryCompleted(Me, New GetCashPLSummaryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' bIsCompress is ByRef, so it appears in both the request and the response. It is sent
        ''' with its current value and overwritten with the value the service returns.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/GetCashPLSummaryNew", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCashPLSummaryNew(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByRef bIsCompress As Boolean, ByVal p_ConnectionType As Global.Client.JalriMex.ClientConnectionTypes) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The flag goes out as the fourth element, and p_ConnectionType as an enum is written
            ' using its XML enumeration name.
            Dim results() As Object = Me.Invoke("GetCashPLSummaryNew", New Object() {ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType})
            ' The reply array holds the return value at index 0, followed by ByRef parameters in
            ' declaration order, so the returned flag is at index 1. For example, a caller passing
            ' False gets True back in its variable if the service answers True.
            bIsCompress = CType(results(1),Boolean)
            ' The return value is read after the flag has been written back, but both come from
            ' the same reply array, so the order of these two lines does not matter.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' The async forms take bIsCompress ByVal, so the caller's variable is never updated; the
        ''' returned flag only travels in the Results array handed to the completion event.
        ''' </summary>
        Public Overloads Sub GetCashPLSummaryNewAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal bIsCompress As Boolean, ByVal p_ConnectionType As Global.Client.JalriMex.ClientConnectionTypes)
            Me.GetCashPLSummaryNewAsync(ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType, Nothing)
        End Sub
        
        Public Overloads Sub GetCashPLSummaryNewAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal bIsCompress As Boolean, ByVal p_ConnectionType As Global.Client.JalriMex.ClientConnectionTypes, ByVal userState As Object)
            If (Me.GetCashPLSummaryNewOperationCompleted Is Nothing) Then
                Me.GetCashPLSummaryNewOperationCompleted = AddressOf Me.OnGetCashPLSummaryNewOperationCompleted
            End If
            ' Five arguments in the same order as the blocking call, including the initial flag
            ' value.
            Me.InvokeAsync("GetCashPLSummaryNew", New Object() {ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType}, Me.GetCashPLSummaryNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCashPLSummaryNewOperationCompleted(ByVal arg As Object)
            ' Raises GetCashPLSummaryNewCompleted only when a handler is attached; otherwise both
            ' the payload and the returned flag are lost.
            If (Not (Me.GetCashPLSummaryNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCashPLSummaryNewCompleted(Me, New GetCashPLSummaryNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Has the same signature and reply layout as GetCashPLSummaryNew, but targets a separate
        ''' service operation with its own SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/GetCashPLSummaryNew1", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCashPLSummaryNew1(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByRef bIsCompress As Boolean, ByVal p_ConnectionType As Global.Client.JalriMex.ClientConnectionTypes) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The request array is laid out identically to GetCashPLSummaryNew; only the operation
            ' name differs.
            Dim results() As Object = Me.Invoke("GetCashPLSummaryNew1", New Object() {ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType})
            ' Writes the echoed flag from index 1 back into the caller's variable.
            bIsCompress = CType(results(1),Boolean)
            ' Element 0 holds the decoded payload bytes.
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetCashPLSummaryNew1Async(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal bIsCompress As Boolean, ByVal p_ConnectionType As Global.Client.JalriMex.ClientConnectionTypes)
            Me.GetCashPLSummaryNew1Async(ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses its own cached delegate field, separate from the GetCashPLSummaryNew one.
        ''' </summary>
        Public Overloads Sub GetCashPLSummaryNew1Async(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal bIsCompress As Boolean, ByVal p_ConnectionType As Global.Client.JalriMex.ClientConnectionTypes, ByVal userState As Object)
            If (Me.GetCashPLSummaryNew1OperationCompleted Is Nothing) Then
                Me.GetCashPLSummaryNew1OperationCompleted = AddressOf Me.OnGetCashPLSummaryNew1OperationCompleted
            End If
            ' The flag is sent but cannot be written back to the caller here.
            Me.InvokeAsync("GetCashPLSummaryNew1", New Object() {ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType}, Me.GetCashPLSummaryNew1OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCashPLSummaryNew1OperationCompleted(ByVal arg As Object)
            ' Forwards to GetCashPLSummaryNew1Completed only when it has handlers.
            If (Not (Me.GetCashPLSummaryNew1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCashPLSummaryNew1Completed(Me, New GetCashPLSummaryNew1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Futures-and-options counterpart in name only; structurally it matches GetCashPLSummary,
        ''' returning a deserialized DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/GetFOPLSummary", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFOPLSummary(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String) As System.Data.DataSet
            ' Sends the client code and two date strings as given, with no parsing on this side.
            Dim results() As Object = Me.Invoke("GetFOPLSummary", New Object() {ClientCode, StartDT, EndDT})
            ' Element 0 becomes the DataSet, or Nothing if the reply carried none.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetFOPLSummaryAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String)
            Me.GetFOPLSummaryAsync(ClientCode, StartDT, EndDT, Nothing)
        End Sub
        
        ''' <summary>
        ''' Shares the lazy delegate pattern; the field is set on the first call and reused
        ''' afterwards.
        ''' </summary>
        Public Overloads Sub GetFOPLSummaryAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal userState As Object)
            If (Me.GetFOPLSummaryOperationCompleted Is Nothing) Then
                Me.GetFOPLSummaryOperationCompleted = AddressOf Me.OnGetFOPLSummaryOperationCompleted
            End If
            ' Argument order must match GetFOPLSummary exactly.
            Me.InvokeAsync("GetFOPLSummary", New Object() {ClientCode, StartDT, EndDT}, Me.GetFOPLSummaryOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFOPLSummaryOperationCompleted(ByVal arg As Object)
            ' No handler on GetFOPLSummaryCompleted means the result is dropped silently.
            If (Not (Me.GetFOPLSummaryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFOPLSummaryCompleted(Me, New GetFOPLSummaryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same byte-array-plus-flag reply layout as the GetCashPLSummaryNew operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/GetFOPLSummaryNew", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFOPLSummaryNew(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByRef bIsCompress As Boolean, ByVal p_ConnectionType As Global.Client.JalriMex.ClientConnectionTypes) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The flag is sent as the fourth element and the connection type as the fifth.
            Dim results() As Object = Me.Invoke("GetFOPLSummaryNew", New Object() {ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType})
            ' Index 1 holds the ByRef flag returned by the service.
            bIsCompress = CType(results(1),Boolean)
            ' Index 0 holds the decoded payload bytes.
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetFOPLSummaryNewAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal bIsCompress As Boolean, ByVal p_ConnectionType As Global.Client.JalriMex.ClientConnectionTypes)
            Me.GetFOPLSummaryNewAsync(ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType, Nothing)
        End Sub
        
        ''' <summary>
        ''' bIsCompress is passed ByVal here, so any returned value only appears in the event's
        ''' Results.
        ''' </summary>
        Public Overloads Sub GetFOPLSummaryNewAsync(ByVal ClientCode As String, ByVal StartDT As String, ByVal EndDT As String, ByVal bIsCompress As Boolean, ByVal p_ConnectionType As Global.Client.JalriMex.ClientConnectionTypes, ByVal userState As Object)
            If (Me.GetFOPLSummaryNewOperationCompleted Is Nothing) Then
                Me.GetFOPLSummaryNewOperationCompleted = AddressOf Me.OnGetFOPLSummaryNewOperationCompleted
            End If
            ' Same five-element order as the blocking call.
            Me.InvokeAsync("GetFOPLSummaryNew", New Object() {ClientCode, StartDT, EndDT, bIsCompress, p_ConnectionType}, Me.GetFOPLSummaryNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFOPLSummaryNewOperationCompleted(ByVal arg As Object)
            ' Raises GetFOPLSummaryNewCompleted only when it has handlers.
            If (Not (Me.GetFOPLSummaryNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFOPLSummaryNewCompleted(Me, New GetFOPLSummaryNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' p_OrdBytes carries its own base64Binary attribute, so the order bytes are encoded as
        ''' base64 text in the request and the reply bytes are decoded the same way.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/OrderEntryRequest", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrderEntryRequest(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Five arguments go out in declaration order. The framework does not inspect or
            ' validate the order bytes; they are sent exactly as the caller built them.
            Dim results() As Object = Me.Invoke("OrderEntryRequest", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd})
            ' Element 0 is the service's byte reply to the order request.
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub OrderEntryRequestAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean)
            Me.OrderEntryRequestAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, Nothing)
        End Sub
        
        ''' <summary>
        ''' The p_OrdBytes array reference is put into the request array as is. Changing its
        ''' contents before the request is serialized would change what gets sent.
        ''' </summary>
        Public Overloads Sub OrderEntryRequestAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal userState As Object)
            If (Me.OrderEntryRequestOperationCompleted Is Nothing) Then
                Me.OrderEntryRequestOperationCompleted = AddressOf Me.OnOrderEntryRequestOperationCompleted
            End If
            ' Same five-element layout as OrderEntryRequest.
            Me.InvokeAsync("OrderEntryRequest", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd}, Me.OrderEntryRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnOrderEntryRequestOperationCompleted(ByVal arg As Object)
            ' With no handler on OrderEntryRequestCompleted, the reply and any error go unseen.
            If (Not (Me.OrderEntryRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OrderEntryRequestCompleted(Me, New OrderEntryRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Extends OrderEntryRequest with a sixth parameter of type Short appended at the end. The
        ''' wire request is a different operation, not an overload of the older one.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/OrderEntryRequestNew", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrderEntryRequestNew(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' p_iOrderRequesterType is the last element of the array. Inserting it anywhere else
            ' would shift the mapping of every later value.
            Dim results() As Object = Me.Invoke("OrderEntryRequestNew", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType})
            ' Element 0 holds the decoded reply bytes.
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub OrderEntryRequestNewAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short)
            Me.OrderEntryRequestNewAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches its own completion delegate separately from OrderEntryRequest's.
        ''' </summary>
        Public Overloads Sub OrderEntryRequestNewAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal userState As Object)
            If (Me.OrderEntryRequestNewOperationCompleted Is Nothing) Then
                Me.OrderEntryRequestNewOperationCompleted = AddressOf Me.OnOrderEntryRequestNewOperationCompleted
            End If
            ' Six arguments, in the same order as the blocking call.
            Me.InvokeAsync("OrderEntryRequestNew", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType}, Me.OrderEntryRequestNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnOrderEntryRequestNewOperationCompleted(ByVal arg As Object)
            ' Raises OrderEntryRequestNewCompleted only when a handler is attached.
            If (Not (Me.OrderEntryRequestNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OrderEntryRequestNewCompleted(Me, New OrderEntryRequestNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the other order operations, this one takes no local order ID, so the request
        ''' carries four elements: client code, order bytes, local IP and the Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradingservice.example/OrderEntryRequestForXmitted", RequestNamespace:="http://tradingservice.example/", ResponseNamespace:="http://tradingservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrderEntryRequestForXmitted(ByVal p_sClientCode As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The four-element array must keep this order to match the parameter list above.
            Dim results() As Object = Me.Invoke("OrderEntryRequestForXmitted", New Object() {p_sClientCode, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd})
            ' Element 0 holds the decoded reply bytes.
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub OrderEntryRequestForXmittedAsync(ByVal p_sClientCode As String, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean)
            Me.OrderEntryRequestForXmittedAsync(p_sClientCode, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses the same lazy delegate setup as every other Async sub, with its own field.
        ''' </summary>
        Public Overloads Sub OrderEntryRequestForXmittedAsync(ByVal p_sClientCode As String, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal userState As Object)
            If (Me.OrderEntryRequestForXmittedOperationCompleted Is Nothing) Then
                Me.OrderEntryRequestForXmittedOperationCompleted = AddressOf Me.OnOrderEntryRequestForXmittedOperationCompleted
            End If
            ' Like the other async calls, it returns immediately; the outcome is delivered through
            ' the cached OrderEntryRequestForXmittedOperationCompleted delegate.
            Me.InvokeAsync("OrderEntryRequestForXmitted", New Object() {p_sClientCode, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd}, Me.OrderEntryRequestForXmittedOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
