' Client-side calls to a remote SOAP trading service, one block per operation, built on
' SoapHttpClientProtocol. A blocking method sends the arguments through Invoke and casts the first
' element of the returned array. A pair of Async overloads sends the same arguments through
' InvokeAsync. On first use each async path stores a completion delegate in a per-operation field;
' the base class later calls it, and the private On...Completed handler wraps the
' InvokeCompletedEventArgs in an operation-specific event-args object and raises the matching
' event. The operation name string passed to Invoke or InvokeAsync selects the attributed method,
' so the blocking and async paths share one SOAP action, namespace and header setup.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TLService
    
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Starts a non-blocking GetLatestScripChanges request. It returns at once; the reply, or
        ''' the error, arrives later through the GetLatestScripChangesCompleted event, together with
        ''' userState so the caller can match replies to requests.
        ''' </summary>
        Public Overloads Sub GetLatestScripChangesAsync(ByVal LastChangeDt As Date, ByVal sExch As String, ByVal sExchType As String, ByVal userState As Object)
            ' The completion delegate is created only once and reused by later calls, so repeated
            ' async calls do not allocate a new delegate each time.
            If (Me.GetLatestScripChangesOperationCompleted Is Nothing) Then
                Me.GetLatestScripChangesOperationCompleted = AddressOf Me.OnGetLatestScripChangesOperationCompleted
            End If
            ' The argument array is positional. Its order must match the parameter list of the
            ' method the name "GetLatestScripChanges" resolves to. Swapping sExch and sExchType
            ' here would send each value under the other's element name.
            Me.InvokeAsync("GetLatestScripChanges", New Object() {LastChangeDt, sExch, sExchType}, Me.GetLatestScripChangesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when InvokeAsync finishes. The base class delivers arg as an
        ''' InvokeCompletedEventArgs holding the result array, any exception, the cancelled flag and
        ''' the caller's userState.
        ''' </summary>
        Private Sub OnGetLatestScripChangesOperationCompleted(ByVal arg As Object)
            ' GetLatestScripChangesCompletedEvent is the hidden backing field Visual Basic creates
            ' for the GetLatestScripChangesCompleted event. When no handler is attached it is
            ' Nothing and the result is dropped without building event args.
            If (Not (Me.GetLatestScripChangesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed through unchanged. A failed
                ' call therefore still raises the event, and handlers must check Error before
                ' reading the result.
                RaiseEvent GetLatestScripChangesCompleted(Me, New GetLatestScripChangesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The header attribute makes the framework send the value of the SecuredHeaderValue member
        ''' as a SOAP header on this call. The document/literal wrapped style puts the request
        ''' inside an element named after the operation in the given request namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/WhatISMyIP", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WhatISMyIP() As String
            ' New Object(-1) {} is an array whose upper bound is -1, meaning zero elements. It
            ' sends a wrapper element with no children, since this operation takes no arguments.
            Dim results() As Object = Me.Invoke("WhatISMyIP", New Object(-1) {})
            ' Invoke places the return value at index 0 of the results array. A SOAP fault is
            ' raised as an exception by Invoke, so this cast is reached only on a successful
            ' reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState, for callers that never need to
        ''' tell concurrent replies apart.
        ''' </summary>
        Public Overloads Sub WhatISMyIPAsync()
            Me.WhatISMyIPAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy-delegate and InvokeAsync pattern as the other async methods. The name
        ''' "WhatISMyIP" makes the call pick up the header and SOAP action declared on the blocking
        ''' WhatISMyIP.
        ''' </summary>
        Public Overloads Sub WhatISMyIPAsync(ByVal userState As Object)
            If (Me.WhatISMyIPOperationCompleted Is Nothing) Then
                Me.WhatISMyIPOperationCompleted = AddressOf Me.OnWhatISMyIPOperationCompleted
            End If
            ' An empty argument array, as in the blocking call.
            Me.InvokeAsync("WhatISMyIP", New Object(-1) {}, Me.WhatISMyIPOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the base-class completion data into a WhatISMyIPCompletedEventArgs. Handlers
        ''' read the string result from that object.
        ''' </summary>
        Private Sub OnWhatISMyIPOperationCompleted(ByVal arg As Object)
            If (Not (Me.WhatISMyIPCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WhatISMyIPCompleted(Me, New WhatISMyIPCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The byte-array parameter and return value carry DataType base64Binary, so they travel as
        ''' base64 text inside XML elements. A 3-byte order payload becomes 4 characters on the
        ''' wire; 5 bytes become 8 characters, with padding.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/OrderEntryRequest", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrderEntryRequest(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The five arguments go out in signature order. p_lLocalOrderID is a 32-bit Integer,
            ' so any local order number above 2147483647 cannot be passed.
            Dim results() As Object = Me.Invoke("OrderEntryRequest", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd})
            ' The reply payload is returned as raw bytes. Interpreting them is up to the caller.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards to the six-argument overload with a Nothing userState.
        ''' </summary>
        Public Overloads Sub OrderEntryRequestAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean)
            Me.OrderEntryRequestAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues the order request without blocking. The reply bytes arrive in
        ''' OrderEntryRequestCompletedEventArgs on the OrderEntryRequestCompleted event.
        ''' </summary>
        Public Overloads Sub OrderEntryRequestAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal userState As Object)
            If (Me.OrderEntryRequestOperationCompleted Is Nothing) Then
                Me.OrderEntryRequestOperationCompleted = AddressOf Me.OnOrderEntryRequestOperationCompleted
            End If
            ' Must keep the same argument order as the blocking OrderEntryRequest, because both
            ' resolve the operation by the same name.
            Me.InvokeAsync("OrderEntryRequest", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd}, Me.OrderEntryRequestOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The completion handler for OrderEntryRequest. It raises the event only when a handler is
        ''' attached.
        ''' </summary>
        Private Sub OnOrderEntryRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrderEntryRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OrderEntryRequestCompleted(Me, New OrderEntryRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same transport rules as OrderEntryRequest, plus a trailing Short sent as a 16-bit value.
        ''' Its range is -32768 to 32767.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/OrderEntryRequestNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OrderEntryRequestNew(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Six positional arguments. Adding or reordering parameters on the method requires the
            ' same change in this array and in the async array below.
            Dim results() As Object = Me.Invoke("OrderEntryRequestNew", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType})
            ' Index 0 holds the base64-decoded reply bytes.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards to the seven-argument overload with a Nothing userState.
        ''' </summary>
        Public Overloads Sub OrderEntryRequestNewAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short)
            Me.OrderEntryRequestNewAsync(p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType, Nothing)
        End Sub
        
        ''' <summary>
        ''' Sends the extended order request asynchronously. The result is reported through
        ''' OrderEntryRequestNewCompleted.
        ''' </summary>
        Public Overloads Sub OrderEntryRequestNewAsync(ByVal p_sClientCode As String, ByVal p_lLocalOrderID As Integer, ByVal p_OrdBytes() As Byte, ByVal p_sLocalIP As String, ByVal p_bPropriteryOrd As Boolean, ByVal p_iOrderRequesterType As Short, ByVal userState As Object)
            If (Me.OrderEntryRequestNewOperationCompleted Is Nothing) Then
                Me.OrderEntryRequestNewOperationCompleted = AddressOf Me.OnOrderEntryRequestNewOperationCompleted
            End If
            ' The argument order mirrors the blocking OrderEntryRequestNew.
            Me.InvokeAsync("OrderEntryRequestNew", New Object() {p_sClientCode, p_lLocalOrderID, p_OrdBytes, p_sLocalIP, p_bPropriteryOrd, p_iOrderRequesterType}, Me.OrderEntryRequestNewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the completion data for OrderEntryRequestNew and raises its event when a
        ''' subscriber exists.
        ''' </summary>
        Private Sub OnOrderEntryRequestNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.OrderEntryRequestNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OrderEntryRequestNewCompleted(Me, New OrderEntryRequestNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a single Date that is serialized as an XML dateTime element. The reply is a
        ''' base64-encoded byte array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/HOCallRequest", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HOCallRequest(ByVal p_dFromDT As Date) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The one-element array carries p_dFromDT under its parameter name.
            Dim results() As Object = Me.Invoke("HOCallRequest", New Object() {p_dFromDT})
            ' The reply bytes are returned undecoded beyond base64.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards to the overload with a Nothing userState.
        ''' </summary>
        Public Overloads Sub HOCallRequestAsync(ByVal p_dFromDT As Date)
            Me.HOCallRequestAsync(p_dFromDT, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous form of HOCallRequest. The byte result is delivered via
        ''' HOCallRequestCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub HOCallRequestAsync(ByVal p_dFromDT As Date, ByVal userState As Object)
            If (Me.HOCallRequestOperationCompleted Is Nothing) Then
                Me.HOCallRequestOperationCompleted = AddressOf Me.OnHOCallRequestOperationCompleted
            End If
            ' The operation name and single date argument match the blocking method.
            Me.InvokeAsync("HOCallRequest", New Object() {p_dFromDT}, Me.HOCallRequestOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises HOCallRequestCompleted with the wrapped completion data, or does nothing when
        ''' there are no handlers.
        ''' </summary>
        Private Sub OnHOCallRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.HOCallRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent HOCallRequestCompleted(Me, New HOCallRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' bIsCompress is ByRef, so it is sent in the request and also comes back in the reply. The
        ''' blocking call writes the returned value into the caller's variable.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/HOCallRequestNew", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HOCallRequestNew(ByVal p_dFromDT As Date, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The current value of bIsCompress is sent as the second argument.
            Dim results() As Object = Me.Invoke("HOCallRequestNew", New Object() {p_dFromDT, bIsCompress})
            ' With a ByRef parameter, Invoke's results array holds the return value at index 0 and
            ' the out value at index 1. For example, a reply of {bytes, True} sets the caller's
            ' flag to True. This assignment runs before the return, so the flag is updated even
            ' though the function returns the bytes.
            bIsCompress = CType(results(1),Boolean)
            ' The returned bytes are read only after the ByRef flag has been copied back.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Here bIsCompress is ByVal. The async path cannot write back into the caller's variable,
        ''' so any returned flag is available only from the completion event args.
        ''' </summary>
        Public Overloads Sub HOCallRequestNewAsync(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean)
            Me.HOCallRequestNewAsync(p_dFromDT, bIsCompress, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues HOCallRequestNew with the date and flag. Completion goes through
        ''' OnHOCallRequestNewOperationCompleted.
        ''' </summary>
        Public Overloads Sub HOCallRequestNewAsync(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.HOCallRequestNewOperationCompleted Is Nothing) Then
                Me.HOCallRequestNewOperationCompleted = AddressOf Me.OnHOCallRequestNewOperationCompleted
            End If
            ' The same two-element argument order as the blocking call.
            Me.InvokeAsync("HOCallRequestNew", New Object() {p_dFromDT, bIsCompress}, Me.HOCallRequestNewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Passes the whole Results array into HOCallRequestNewCompletedEventArgs, which is where
        ''' the returned bytes and the returned flag both end up.
        ''' </summary>
        Private Sub OnHOCallRequestNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.HOCallRequestNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent HOCallRequestNewCompleted(Me, New HOCallRequestNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Has the same shape as HOCallRequestNew: a date in, a ByRef compression flag in and out,
        ''' and base64 bytes back. Only the operation name and SOAP action differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/HOCallRequestNew1", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HOCallRequestNew1(ByVal p_dFromDT As Date, ByRef bIsCompress As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The name string "HOCallRequestNew1" must match this method exactly, or Invoke would
            ' resolve a different operation.
            Dim results() As Object = Me.Invoke("HOCallRequestNew1", New Object() {p_dFromDT, bIsCompress})
            ' Copies the returned flag from index 1 back to the caller, as in HOCallRequestNew.
            bIsCompress = CType(results(1),Boolean)
            ' Index 0 is the byte payload.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState. The flag is passed ByVal here.
        ''' </summary>
        Public Overloads Sub HOCallRequestNew1Async(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean)
            Me.HOCallRequestNew1Async(p_dFromDT, bIsCompress, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous HOCallRequestNew1. Its results, including the flag, reach
        ''' HOCallRequestNew1Completed handlers.
        ''' </summary>
        Public Overloads Sub HOCallRequestNew1Async(ByVal p_dFromDT As Date, ByVal bIsCompress As Boolean, ByVal userState As Object)
            If (Me.HOCallRequestNew1OperationCompleted Is Nothing) Then
                Me.HOCallRequestNew1OperationCompleted = AddressOf Me.OnHOCallRequestNew1OperationCompleted
            End If
            ' The same two-argument array as the blocking method.
            Me.InvokeAsync("HOCallRequestNew1", New Object() {p_dFromDT, bIsCompress}, Me.HOCallRequestNew1OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises HOCallRequestNew1Completed only when at least one handler is attached.
        ''' </summary>
        Private Sub OnHOCallRequestNew1OperationCompleted(ByVal arg As Object)
            If (Not (Me.HOCallRequestNew1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent HOCallRequestNew1Completed(Me, New HOCallRequestNew1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the response content as an XmlElement rather than a typed object. The caller
        ''' must walk the XML itself.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/HoCallForBcastServer", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HoCallForBcastServer(ByVal HoCallID As Integer) As System.Xml.XmlElement
            ' HoCallID is sent as a 32-bit integer.
            Dim results() As Object = Me.Invoke("HoCallForBcastServer", New Object() {HoCallID})
            ' The cast yields the raw XmlElement node from the reply.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub HoCallForBcastServerAsync(ByVal HoCallID As Integer)
            Me.HoCallForBcastServerAsync(HoCallID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous form. The XmlElement result is carried by
        ''' HoCallForBcastServerCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub HoCallForBcastServerAsync(ByVal HoCallID As Integer, ByVal userState As Object)
            If (Me.HoCallForBcastServerOperationCompleted Is Nothing) Then
                Me.HoCallForBcastServerOperationCompleted = AddressOf Me.OnHoCallForBcastServerOperationCompleted
            End If
            ' The single-argument array matches the blocking call.
            Me.InvokeAsync("HoCallForBcastServer", New Object() {HoCallID}, Me.HoCallForBcastServerOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises HoCallForBcastServerCompleted when subscribers exist.
        ''' </summary>
        Private Sub OnHoCallForBcastServerOperationCompleted(ByVal arg As Object)
            If (Not (Me.HoCallForBcastServerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent HoCallForBcastServerCompleted(Me, New HoCallForBcastServerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A parameterless operation whose reply is handed back as untyped XML.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetIndices", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetIndices() As System.Xml.XmlElement
            ' Sends an empty argument array, which has zero elements.
            Dim results() As Object = Me.Invoke("GetIndices", New Object(-1) {})
            ' Index 0 carries the XmlElement built from the response.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetIndicesAsync()
            Me.GetIndicesAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous GetIndices, reporting through GetIndicesCompleted.
        ''' </summary>
        Public Overloads Sub GetIndicesAsync(ByVal userState As Object)
            If (Me.GetIndicesOperationCompleted Is Nothing) Then
                Me.GetIndicesOperationCompleted = AddressOf Me.OnGetIndicesOperationCompleted
            End If
            ' An empty argument array, as in the blocking call.
            Me.InvokeAsync("GetIndices", New Object(-1) {}, Me.GetIndicesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the results for GetIndicesCompleted handlers.
        ''' </summary>
        Private Sub OnGetIndicesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetIndicesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetIndicesCompleted(Me, New GetIndicesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends one client code and gets a Boolean back. What the service does with the code is
        ''' decided server-side.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/SetSelectedClientCode", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetSelectedClientCode(ByVal p_sClientCode As String) As Boolean
            ' The string is sent as the only child of the request wrapper.
            Dim results() As Object = Me.Invoke("SetSelectedClientCode", New Object() {p_sClientCode})
            ' Under Option Strict Off, CType on an Object holding a Boolean is a plain unboxing. A
            ' fault surfaces earlier as an exception from Invoke, not as False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub SetSelectedClientCodeAsync(ByVal p_sClientCode As String)
            Me.SetSelectedClientCodeAsync(p_sClientCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous SetSelectedClientCode. The Boolean result arrives via
        ''' SetSelectedClientCodeCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub SetSelectedClientCodeAsync(ByVal p_sClientCode As String, ByVal userState As Object)
            If (Me.SetSelectedClientCodeOperationCompleted Is Nothing) Then
                Me.SetSelectedClientCodeOperationCompleted = AddressOf Me.OnSetSelectedClientCodeOperationCompleted
            End If
            ' The argument array matches the blocking method.
            Me.InvokeAsync("SetSelectedClientCode", New Object() {p_sClientCode}, Me.SetSelectedClientCodeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SetSelectedClientCodeCompleted when handlers are attached.
        ''' </summary>
        Private Sub OnSetSelectedClientCodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetSelectedClientCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetSelectedClientCodeCompleted(Me, New SetSelectedClientCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a single string of names and receives a single string. Any list format inside
        ''' those strings is defined by the caller and the service, not by this code.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/CheckDLLsVersionForManager", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckDLLsVersionForManager(ByVal sDLLNames As String) As String
            ' The string is passed through as is.
            Dim results() As Object = Me.Invoke("CheckDLLsVersionForManager", New Object() {sDLLNames})
            ' Index 0 is the service's string reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub CheckDLLsVersionForManagerAsync(ByVal sDLLNames As String)
            Me.CheckDLLsVersionForManagerAsync(sDLLNames, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous CheckDLLsVersionForManager, completed through its own event.
        ''' </summary>
        Public Overloads Sub CheckDLLsVersionForManagerAsync(ByVal sDLLNames As String, ByVal userState As Object)
            If (Me.CheckDLLsVersionForManagerOperationCompleted Is Nothing) Then
                Me.CheckDLLsVersionForManagerOperationCompleted = AddressOf Me.OnCheckDLLsVersionForManagerOperationCompleted
            End If
            ' The one-argument array matches the blocking method.
            Me.InvokeAsync("CheckDLLsVersionForManager", New Object() {sDLLNames}, Me.CheckDLLsVersionForManagerOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises CheckDLLsVersionForManagerCompleted when someone is listening.
        ''' </summary>
        Private Sub OnCheckDLLsVersionForManagerOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckDLLsVersionForManagerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckDLLsVersionForManagerCompleted(Me, New CheckDLLsVersionForManagerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Has the same shape as CheckDLLsVersionForManager, with a separate SOAP action and
        ''' operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/CheckDLLsVersion", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckDLLsVersion(ByVal sDLLNames As String) As String
            ' The name string must stay "CheckDLLsVersion", because the ForManager variant shares
            ' a prefix but is a different operation.
            Dim results() As Object = Me.Invoke("CheckDLLsVersion", New Object() {sDLLNames})
            ' Returns the service's string reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub CheckDLLsVersionAsync(ByVal sDLLNames As String)
            Me.CheckDLLsVersionAsync(sDLLNames, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous CheckDLLsVersion.
        ''' </summary>
        Public Overloads Sub CheckDLLsVersionAsync(ByVal sDLLNames As String, ByVal userState As Object)
            If (Me.CheckDLLsVersionOperationCompleted Is Nothing) Then
                Me.CheckDLLsVersionOperationCompleted = AddressOf Me.OnCheckDLLsVersionOperationCompleted
            End If
            ' The argument array matches the blocking call.
            Me.InvokeAsync("CheckDLLsVersion", New Object() {sDLLNames}, Me.CheckDLLsVersionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises CheckDLLsVersionCompleted when handlers exist.
        ''' </summary>
        Private Sub OnCheckDLLsVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckDLLsVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckDLLsVersionCompleted(Me, New CheckDLLsVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments and returns base64-decoded bytes, unlike GetIndices, which returns
        ''' XML.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetIndiceValue", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetIndiceValue() As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' An empty argument array.
            Dim results() As Object = Me.Invoke("GetIndiceValue", New Object(-1) {})
            ' Index 0 is the decoded byte array.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetIndiceValueAsync()
            Me.GetIndiceValueAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous GetIndiceValue.
        ''' </summary>
        Public Overloads Sub GetIndiceValueAsync(ByVal userState As Object)
            If (Me.GetIndiceValueOperationCompleted Is Nothing) Then
                Me.GetIndiceValueOperationCompleted = AddressOf Me.OnGetIndiceValueOperationCompleted
            End If
            ' An empty argument array, as in the blocking call.
            Me.InvokeAsync("GetIndiceValue", New Object(-1) {}, Me.GetIndiceValueOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetIndiceValueCompleted with the wrapped results.
        ''' </summary>
        Private Sub OnGetIndiceValueOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetIndiceValueCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetIndiceValueCompleted(Me, New GetIndiceValueCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation carries no SoapHeaderAttribute, so SecuredHeaderValue is not sent with
        ''' it. It also has no return value, so the reply carries nothing to read.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/CheckService", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub CheckService()
            ' The results array is ignored. The call succeeds when Invoke returns and fails by
            ' throwing.
            Me.Invoke("CheckService", New Object(-1) {})
        End Sub
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub CheckServiceAsync()
            Me.CheckServiceAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous CheckService. Completion reports only success, failure or cancellation.
        ''' </summary>
        Public Overloads Sub CheckServiceAsync(ByVal userState As Object)
            If (Me.CheckServiceOperationCompleted Is Nothing) Then
                Me.CheckServiceOperationCompleted = AddressOf Me.OnCheckServiceOperationCompleted
            End If
            ' An empty argument array.
            Me.InvokeAsync("CheckService", New Object(-1) {}, Me.CheckServiceOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' With no result to carry, this handler uses the plain AsyncCompletedEventArgs rather than
        ''' an operation-specific type.
        ''' </summary>
        Private Sub OnCheckServiceOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckServiceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is not passed on. Handlers see only Error, Cancelled and UserState.
                RaiseEvent CheckServiceCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Four arguments, the last a Long sent as a 64-bit value. The reply is untyped XML.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("SecuredHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tradeservice.example/GetOrderWarningMessage", RequestNamespace:="http://tradeservice.example/", ResponseNamespace:="http://tradeservice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOrderWarningMessage(ByVal p_ClientCode As String, ByVal p_Exch As String, ByVal P_ExchType As String, ByVal p_ScripCode As Long) As System.Xml.XmlElement
            ' The argument order is client code, exchange, exchange type, then scrip code. It must
            ' match the method signature.
            Dim results() As Object = Me.Invoke("GetOrderWarningMessage", New Object() {p_ClientCode, p_Exch, P_ExchType, p_ScripCode})
            ' Returns the response as an XmlElement for the caller to inspect.
            Return CType(results(0),System.Xml.XmlElement)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetOrderWarningMessageAsync(ByVal p_ClientCode As String, ByVal p_Exch As String, ByVal P_ExchType As String, ByVal p_ScripCode As Long)
            Me.GetOrderWarningMessageAsync(p_ClientCode, p_Exch, P_ExchType, p_ScripCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous GetOrderWarningMessage, reporting through GetOrderWarningMessageCompleted.
        ''' </summary>
        Public Overloads Sub GetOrderWarningMessageAsync(ByVal p_ClientCode As String, ByVal p_Exch As String, ByVal P_ExchType As String, ByVal p_ScripCode As Long, ByVal userState As Object)
            If (Me.GetOrderWarningMessageOperationCompleted Is Nothing) Then
                Me.GetOrderWarningMessageOperationCompleted = AddressOf Me.OnGetOrderWarningMessageOperationCompleted
            End If
            ' The same four-argument order as the blocking method.
            Me.InvokeAsync("GetOrderWarningMessage", New Object() {p_ClientCode, p_Exch, P_ExchType, p_ScripCode}, Me.GetOrderWarningMessageOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetOrderWarningMessageCompleted when handlers are attached, passing Error and
        ''' Cancelled along with the XML result.
        ''' </summary>
        Private Sub OnGetOrderWarningMessageOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetOrderWarningMessageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetOrderWarningMessageCompleted(Me, New GetOrderWarningMessageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
