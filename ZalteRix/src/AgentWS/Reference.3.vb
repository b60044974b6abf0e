' Defines plain data classes that carry the fields exchanged with the AgentWS SOAP service: agent
' settings, personal greetings, an IM server configuration, knowledge-base answers, monitor
' classes, logged-in user lists and skills. Each class pairs private backing fields with public
' read/write properties, and the properties do nothing but store and return the value.
' XmlSerializer reads and writes only those public properties, in SOAP-encoded form. It takes each
' element name from the property name and each type namespace from the SoapType attribute on the
' class. No class holds a reference to another, nothing is shared between instances, and any
' property may be set in any order.
Namespace AgentWS

    ''' <summary>
    ''' Serializable lets runtime formatters copy the private fields directly. DebuggerStepThrough
    ''' makes the debugger step over the one-line accessors. DesignerCategory("code") keeps Visual
    ''' Studio from opening the class in a designer. The SoapType namespace is written with the type
    ''' in encoded messages, and this class's namespace differs from the one shared by most classes
    ''' below, so changing it stops the service from matching the type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://User.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class Agent

        ''' <summary>
        ''' Holds the value behind CBReloadOptionId. XmlSerializer never sees private fields. A
        ''' runtime formatter honouring Serializable stores them by name, though, so renaming any
        ''' "Field" member breaks binary data saved earlier without touching the SOAP form.
        ''' </summary>
        Private cBReloadOptionIdField As System.Nullable(Of Integer)

        ''' <summary>
        ''' Starts as Nothing, as do all the Nullable(Of Integer) fields in Agent. A freshly built
        ''' Agent therefore has every setting unset rather than zero until a caller or the
        ''' deserializer assigns it.
        ''' </summary>
        Private cBSelfCallbackFlagField As System.Nullable(Of Integer)

        Private allowAgentToAgentIMField As System.Nullable(Of Integer)

        Private allowAgentToSupervisorIMField As System.Nullable(Of Integer)

        Private allowAskAnExpertInParkField As System.Nullable(Of Integer)

        Private allowInboundIMField As System.Nullable(Of Integer)

        Private allowIntraIMField As System.Nullable(Of Integer)

        Private allowNotReadyFlagField As System.Nullable(Of Integer)

        Private auditableAlertForAcceptCallField As System.Nullable(Of Integer)

        Private autoAcceptField As System.Nullable(Of Integer)

        ''' <summary>
        ''' Only a Nullable(Of Integer) like its neighbours, with no meaning attached in this class.
        ''' Whatever the service sends is kept without range or value checks.
        ''' </summary>
        Private beginIdleTimeoutOnWrapField As System.Nullable(Of Integer)

        Private btn3CustHangupFField As System.Nullable(Of Integer)

        Private btn3wayFField As System.Nullable(Of Integer)

        Private btnBlindxferFField As System.Nullable(Of Integer)

        Private btnConsultFField As System.Nullable(Of Integer)

        Private btnDialFField As System.Nullable(Of Integer)

        Private btnHangUpFField As System.Nullable(Of Integer)

        Private btnHoldFField As System.Nullable(Of Integer)

        Private btnNextCallField As System.Nullable(Of Integer)

        Private btnPlayFField As System.Nullable(Of Integer)

        Private btnRecordFField As System.Nullable(Of Integer)

        Private btnXferFField As System.Nullable(Of Integer)

        Private callDataDefIdField As System.Nullable(Of Integer)

        Private callDataDialogDurationField As System.Nullable(Of Integer)

        Private canChgDefBrowserSplitField As System.Nullable(Of Integer)

        Private displayCallbackTimeWarningFField As System.Nullable(Of Integer)

        Private displayServiceRecordingFField As System.Nullable(Of Integer)

        Private displayServicesFField As System.Nullable(Of Integer)

        Private enableucfField As System.Nullable(Of Integer)

        Private hidePhoneOnSpeedDialField As System.Nullable(Of Integer)

        ''' <summary>
        ''' Paired with maxTotalCallsField below, but nothing in the class ties the two together. A
        ''' caller may store any combination, and only the service can reject it.
        ''' </summary>
        Private maxChatCallsField As System.Nullable(Of Integer)

        Private maxTotalCallsField As System.Nullable(Of Integer)

        ''' <summary>
        ''' maxWrapTime and minWrapTime are independent fields. A maximum of 10 with a minimum of 30
        ''' is stored and sent exactly as given.
        ''' </summary>
        Private maxWrapTimeField As System.Nullable(Of Integer)

        Private minWrapTimeField As System.Nullable(Of Integer)

        Private multiLineField As System.Nullable(Of Integer)

        Private multiLineNoAnsTimeOutField As System.Nullable(Of Integer)

        Private multiLineRRDestTypeVoiceField As System.Nullable(Of Integer)

        Private multiLineRRDestVoiceField As System.Nullable(Of Integer)

        Private notreadyIfRejectField As System.Nullable(Of Integer)

        Private onDemandFlagField As System.Nullable(Of Integer)

        ''' <summary>
        ''' Stored as one whole Integer. No bit is tested or combined here, so any masking is the
        ''' job of the code that reads the property.
        ''' </summary>
        Private outgoingMaskField As System.Nullable(Of Integer)

        Private parkField As System.Nullable(Of Integer)

        Private parkDelayField As System.Nullable(Of Integer)

        Private personalGreetingsFField As System.Nullable(Of Integer)

        Private replayAgentRecordingField As System.Nullable(Of Integer)

        Private replayAgentVMField As System.Nullable(Of Integer)

        Private replayServiceVMField As System.Nullable(Of Integer)

        Private reqDispositionFField As System.Nullable(Of Integer)

        Private reqWrapFField As System.Nullable(Of Integer)

        Private requireRejectReasonField As System.Nullable(Of Integer)

        Private requireServiceFField As System.Nullable(Of Integer)

        ''' <summary>
        ''' Another bare identifier. The class does not check that the number refers to anything the
        ''' service knows, so a wrong value only surfaces when the service processes the message.
        ''' </summary>
        Private routeAccessIdField As System.Nullable(Of Integer)

        Private serializeCallDataFField As System.Nullable(Of Integer)

        Private showCallDataDialogFField As System.Nullable(Of Integer)

        Private taskOfferedTimeoutField As System.Nullable(Of Integer)

        Private useWorkgroupSettingField As System.Nullable(Of Integer)

        ''' <summary>
        ''' The only String member in Agent; every other Agent member is a Nullable(Of Integer). It
        ''' can therefore be Nothing, empty or any text, and the three are not interchangeable on
        ''' the wire.
        ''' </summary>
        Private userIdField As String

        Private warmTransferField As System.Nullable(Of Integer)

        ''' <summary>
        ''' Nullable here, whereas AgentKWUserInfo keeps a plain Integer of the same name. Moving a
        ''' value from this class to that one needs a decision about what Nothing should become.
        ''' </summary>
        Private workgroupIdField As System.Nullable(Of Integer)

        Private wrapExceedActionField As System.Nullable(Of Integer)

        Private wrapWarningDelayField As System.Nullable(Of Integer)

        ''' <summary>
        ''' The property name, capital C and B included, becomes the element name in the SOAP
        ''' message. Renaming or recasing it to match the lower-case style of the other members
        ''' would stop the value from reaching the service or coming back from it.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property CBReloadOptionId() As System.Nullable(Of Integer)
            Get
                ' Returns the stored Nullable as is. A caller must test HasValue before reading
                ' Value, or Value throws InvalidOperationException when the element came back
                ' null.
                Return Me.cBReloadOptionIdField
            End Get
            Set
                Me.cBReloadOptionIdField = value
            End Set
        End Property

        ''' <summary>
        ''' With IsNullable true, leaving this Nothing writes an explicit null element rather than
        ''' omitting it. Setting 1 writes 1, so the receiver can tell unset from any number,
        ''' including 0.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property CBSelfCallbackFlag() As System.Nullable(Of Integer)
            Get
                Return Me.cBSelfCallbackFlagField
            End Get
            Set
                Me.cBSelfCallbackFlagField = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing and 0 are different states here. For example, assigning 0 sends a zero value,
        ''' while never assigning the property sends a null element for this setting.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property allowAgentToAgentIM() As System.Nullable(Of Integer)
            Get
                Return Me.allowAgentToAgentIMField
            End Get
            Set
                Me.allowAgentToAgentIMField = value
            End Set
        End Property

        ''' <summary>
        ''' Like every Agent accessor, the setter stores the value without checking it. Writing 7 or
        ''' -1 is accepted the same as 0 or 1.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property allowAgentToSupervisorIM() As System.Nullable(Of Integer)
            Get
                Return Me.allowAgentToSupervisorIMField
            End Get
            Set
                Me.allowAgentToSupervisorIMField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property allowAskAnExpertInPark() As System.Nullable(Of Integer)
            Get
                Return Me.allowAskAnExpertInParkField
            End Get
            Set
                Me.allowAskAnExpertInParkField = value
            End Set
        End Property

        ''' <summary>
        ''' When the response has no element for this member, deserialization leaves it at its
        ''' default of Nothing. Code reading the property sees the same result whether the service
        ''' sent null or sent nothing.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property allowInboundIM() As System.Nullable(Of Integer)
            Get
                Return Me.allowInboundIMField
            End Get
            Set
                Me.allowInboundIMField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property allowIntraIM() As System.Nullable(Of Integer)
            Get
                Return Me.allowIntraIMField
            End Get
            Set
                Me.allowIntraIMField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property allowNotReadyFlag() As System.Nullable(Of Integer)
            Get
                Return Me.allowNotReadyFlagField
            End Get
            Set
                Me.allowNotReadyFlagField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property auditableAlertForAcceptCall() As System.Nullable(Of Integer)
            Get
                Return Me.auditableAlertForAcceptCallField
            End Get
            Set
                Me.auditableAlertForAcceptCallField = value
            End Set
        End Property

        ''' <summary>
        ''' Holds any Integer or Nothing. Code that treats it as an on/off switch has to decide for
        ''' itself how values other than 0 and 1 are handled, because the class does not narrow
        ''' them.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property autoAccept() As System.Nullable(Of Integer)
            Get
                Return Me.autoAcceptField
            End Get
            Set
                Me.autoAcceptField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property beginIdleTimeoutOnWrap() As System.Nullable(Of Integer)
            Get
                Return Me.beginIdleTimeoutOnWrapField
            End Get
            Set
                Me.beginIdleTimeoutOnWrapField = value
            End Set
        End Property

        ''' <summary>
        ''' The digit inside the name is part of the element name and must stay exactly as spelled
        ''' for the SOAP mapping to match.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property btn3CustHangupF() As System.Nullable(Of Integer)
            Get
                Return Me.btn3CustHangupFField
            End Get
            Set
                Me.btn3CustHangupFField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property btn3wayF() As System.Nullable(Of Integer)
            Get
                Return Me.btn3wayFField
            End Get
            Set
                Me.btn3wayFField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property btnBlindxferF() As System.Nullable(Of Integer)
            Get
                Return Me.btnBlindxferFField
            End Get
            Set
                Me.btnBlindxferFField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property btnConsultF() As System.Nullable(Of Integer)
            Get
                Return Me.btnConsultFField
            End Get
            Set
                Me.btnConsultFField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property btnDialF() As System.Nullable(Of Integer)
            Get
                Return Me.btnDialFField
            End Get
            Set
                Me.btnDialFField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property btnHangUpF() As System.Nullable(Of Integer)
            Get
                Return Me.btnHangUpFField
            End Get
            Set
                Me.btnHangUpFField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property btnHoldF() As System.Nullable(Of Integer)
            Get
                Return Me.btnHoldFField
            End Get
            Set
                Me.btnHoldFField = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike most of the btn members around it, this name has no trailing F. It is kept as
        ''' spelled because the element name must match the service's.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property btnNextCall() As System.Nullable(Of Integer)
            Get
                Return Me.btnNextCallField
            End Get
            Set
                Me.btnNextCallField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property btnPlayF() As System.Nullable(Of Integer)
            Get
                Return Me.btnPlayFField
            End Get
            Set
                Me.btnPlayFField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property btnRecordF() As System.Nullable(Of Integer)
            Get
                Return Me.btnRecordFField
            End Get
            Set
                Me.btnRecordFField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property btnXferF() As System.Nullable(Of Integer)
            Get
                Return Me.btnXferFField
            End Get
            Set
                Me.btnXferFField = value
            End Set
        End Property

        ''' <summary>
        ''' A reference number only. Assigning it neither loads nor validates anything; the property
        ''' keeps whatever Integer is set.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property callDataDefId() As System.Nullable(Of Integer)
            Get
                Return Me.callDataDefIdField
            End Get
            Set
                Me.callDataDefIdField = value
            End Set
        End Property

        ''' <summary>
        ''' The class does not say what the number measures. It is stored and sent as the raw
        ''' Integer.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property callDataDialogDuration() As System.Nullable(Of Integer)
            Get
                Return Me.callDataDialogDurationField
            End Get
            Set
                Me.callDataDialogDurationField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property canChgDefBrowserSplit() As System.Nullable(Of Integer)
            Get
                Return Me.canChgDefBrowserSplitField
            End Get
            Set
                Me.canChgDefBrowserSplitField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property displayCallbackTimeWarningF() As System.Nullable(Of Integer)
            Get
                Return Me.displayCallbackTimeWarningFField
            End Get
            Set
                Me.displayCallbackTimeWarningFField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property displayServiceRecordingF() As System.Nullable(Of Integer)
            Get
                Return Me.displayServiceRecordingFField
            End Get
            Set
                Me.displayServiceRecordingFField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property displayServicesF() As System.Nullable(Of Integer)
            Get
                Return Me.displayServicesFField
            End Get
            Set
                Me.displayServicesFField = value
            End Set
        End Property

        ''' <summary>
        ''' The lower-case spelling is part of the wire name and must not be changed to a more
        ''' readable form.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property enableucf() As System.Nullable(Of Integer)
            Get
                Return Me.enableucfField
            End Get
            Set
                Me.enableucfField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property hidePhoneOnSpeedDial() As System.Nullable(Of Integer)
            Get
                Return Me.hidePhoneOnSpeedDialField
            End Get
            Set
                Me.hidePhoneOnSpeedDialField = value
            End Set
        End Property

        ''' <summary>
        ''' Not compared with maxTotalCalls. For example, maxChatCalls = 5 with maxTotalCalls = 3 is
        ''' held and serialized without complaint.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property maxChatCalls() As System.Nullable(Of Integer)
            Get
                Return Me.maxChatCallsField
            End Get
            Set
                Me.maxChatCallsField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property maxTotalCalls() As System.Nullable(Of Integer)
            Get
                Return Me.maxTotalCallsField
            End Get
            Set
                Me.maxTotalCallsField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property maxWrapTime() As System.Nullable(Of Integer)
            Get
                Return Me.maxWrapTimeField
            End Get
            Set
                Me.maxWrapTimeField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property minWrapTime() As System.Nullable(Of Integer)
            Get
                Return Me.minWrapTimeField
            End Get
            Set
                Me.minWrapTimeField = value
            End Set
        End Property

        ''' <summary>
        ''' multiLine and the three multiLine settings after it are separate Nullable values.
        ''' Setting one does not clear, default or require the others.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property multiLine() As System.Nullable(Of Integer)
            Get
                Return Me.multiLineField
            End Get
            Set
                Me.multiLineField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property multiLineNoAnsTimeOut() As System.Nullable(Of Integer)
            Get
                Return Me.multiLineNoAnsTimeOutField
            End Get
            Set
                Me.multiLineNoAnsTimeOutField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property multiLineRRDestTypeVoice() As System.Nullable(Of Integer)
            Get
                Return Me.multiLineRRDestTypeVoiceField
            End Get
            Set
                Me.multiLineRRDestTypeVoiceField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property multiLineRRDestVoice() As System.Nullable(Of Integer)
            Get
                Return Me.multiLineRRDestVoiceField
            End Get
            Set
                Me.multiLineRRDestVoiceField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property notreadyIfReject() As System.Nullable(Of Integer)
            Get
                Return Me.notreadyIfRejectField
            End Get
            Set
                Me.notreadyIfRejectField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property onDemandFlag() As System.Nullable(Of Integer)
            Get
                Return Me.onDemandFlagField
            End Get
            Set
                Me.onDemandFlagField = value
            End Set
        End Property

        ''' <summary>
        ''' Kept as one number, so any grouping of bits inside it is invisible here and has to be
        ''' handled by the code that reads it.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property outgoingMask() As System.Nullable(Of Integer)
            Get
                Return Me.outgoingMaskField
            End Get
            Set
                Me.outgoingMaskField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property park() As System.Nullable(Of Integer)
            Get
                Return Me.parkField
            End Get
            Set
                Me.parkField = value
            End Set
        End Property

        ''' <summary>
        ''' Independent of park above. A delay can be stored while park is Nothing or 0, and the
        ''' class passes that pair through unchanged.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property parkDelay() As System.Nullable(Of Integer)
            Get
                Return Me.parkDelayField
            End Get
            Set
                Me.parkDelayField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property personalGreetingsF() As System.Nullable(Of Integer)
            Get
                Return Me.personalGreetingsFField
            End Get
            Set
                Me.personalGreetingsFField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property replayAgentRecording() As System.Nullable(Of Integer)
            Get
                Return Me.replayAgentRecordingField
            End Get
            Set
                Me.replayAgentRecordingField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property replayAgentVM() As System.Nullable(Of Integer)
            Get
                Return Me.replayAgentVMField
            End Get
            Set
                Me.replayAgentVMField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property replayServiceVM() As System.Nullable(Of Integer)
            Get
                Return Me.replayServiceVMField
            End Get
            Set
                Me.replayServiceVMField = value
            End Set
        End Property

        ''' <summary>
        ''' The reqDispositionF, reqWrapF, requireRejectReason and requireServiceF members are
        ''' independent. None of them is derived from another, and each must be set separately.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property reqDispositionF() As System.Nullable(Of Integer)
            Get
                Return Me.reqDispositionFField
            End Get
            Set
                Me.reqDispositionFField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property reqWrapF() As System.Nullable(Of Integer)
            Get
                Return Me.reqWrapFField
            End Get
            Set
                Me.reqWrapFField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property requireRejectReason() As System.Nullable(Of Integer)
            Get
                Return Me.requireRejectReasonField
            End Get
            Set
                Me.requireRejectReasonField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property requireServiceF() As System.Nullable(Of Integer)
            Get
                Return Me.requireServiceFField
            End Get
            Set
                Me.requireServiceFField = value
            End Set
        End Property

        ''' <summary>
        ''' Only a number. It is not resolved or checked against anything inside this class.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property routeAccessId() As System.Nullable(Of Integer)
            Get
                Return Me.routeAccessIdField
            End Get
            Set
                Me.routeAccessIdField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property serializeCallDataF() As System.Nullable(Of Integer)
            Get
                Return Me.serializeCallDataFField
            End Get
            Set
                Me.serializeCallDataFField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property showCallDataDialogF() As System.Nullable(Of Integer)
            Get
                Return Me.showCallDataDialogFField
            End Get
            Set
                Me.showCallDataDialogFField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property taskOfferedTimeout() As System.Nullable(Of Integer)
            Get
                Return Me.taskOfferedTimeoutField
            End Get
            Set
                Me.taskOfferedTimeoutField = value
            End Set
        End Property

        ''' <summary>
        ''' Holding a value here does not cause any other Agent member to be filled in or ignored.
        ''' Any such precedence is applied outside this class.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property useWorkgroupSetting() As System.Nullable(Of Integer)
            Get
                Return Me.useWorkgroupSettingField
            End Get
            Set
                Me.useWorkgroupSettingField = value
            End Set
        End Property

        ''' <summary>
        ''' Because this is a String with IsNullable true, Nothing goes out as a null element and ""
        ''' goes out as an empty element. The service may treat those two differently.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userId() As String
            Get
                Return Me.userIdField
            End Get
            Set
                Me.userIdField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property warmTransfer() As System.Nullable(Of Integer)
            Get
                Return Me.warmTransferField
            End Get
            Set
                Me.warmTransferField = value
            End Set
        End Property

        ''' <summary>
        ''' Nullable in Agent; copying it into a plain Integer property elsewhere needs
        ''' GetValueOrDefault or a HasValue check. A bare .Value throws when the setting is unset.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property workgroupId() As System.Nullable(Of Integer)
            Get
                Return Me.workgroupIdField
            End Get
            Set
                Me.workgroupIdField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property wrapExceedAction() As System.Nullable(Of Integer)
            Get
                Return Me.wrapExceedActionField
            End Get
            Set
                Me.wrapExceedActionField = value
            End Set
        End Property

        ''' <summary>
        ''' The last Agent member, with the same store-and-return accessors as the rest. Adding a
        ''' member means adding a field and a property with a name that matches the service's
        ''' element exactly.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property wrapWarningDelay() As System.Nullable(Of Integer)
            Get
                Return Me.wrapWarningDelayField
            End Get
            Set
                Me.wrapWarningDelayField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Its SOAP type namespace is shared with OCSConfig, LoggedInUsersIM, LoggedInUsers,
    ''' AgentKWUserInfo and KWSkill, and differs from Agent's. It mixes nullable Strings with two
    ''' plain Integer identifiers, which behave differently when left unset.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class PersonalGreeting

        ''' <summary>
        ''' Text only; nothing here opens, checks or normalises a file. The value is sent as the
        ''' caller set it.
        ''' </summary>
        Private fileNameField As String

        Private pgDescriptionField As String

        Private pgIdField As Integer

        Private pgInstructionsField As String

        Private pgNameField As String

        Private recordingCommentField As String

        Private recordingIdField As Integer

        Private userIdField As String

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property fileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property pgDescription() As String
            Get
                Return Me.pgDescriptionField
            End Get
            Set
                Me.pgDescriptionField = value
            End Set
        End Property

        ''' <summary>
        ''' A plain Integer without SoapElement IsNullable, so it is always written. An unset pgId
        ''' goes out as 0 rather than null, and the receiver cannot tell it from a real 0.
        ''' </summary>
        Public Property pgId() As Integer
            Get
                Return Me.pgIdField
            End Get
            Set
                Me.pgIdField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property pgInstructions() As String
            Get
                Return Me.pgInstructionsField
            End Get
            Set
                Me.pgInstructionsField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property pgName() As String
            Get
                Return Me.pgNameField
            End Get
            Set
                Me.pgNameField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property recordingComment() As String
            Get
                Return Me.recordingCommentField
            End Get
            Set
                Me.recordingCommentField = value
            End Set
        End Property

        ''' <summary>
        ''' Same as pgId: a new PersonalGreeting sends recordingId 0 unless assigned. Code reading a
        ''' response cannot distinguish "no recording" from a recording numbered 0 by this property
        ''' alone.
        ''' </summary>
        Public Property recordingId() As Integer
            Get
                Return Me.recordingIdField
            End Get
            Set
                Me.recordingIdField = value
            End Set
        End Property

        ''' <summary>
        ''' Shares its name with Agent.userId, but no code links the two. Each object keeps its own
        ''' copy of whatever string it was given.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userId() As String
            Get
                Return Me.userIdField
            End Get
            Set
                Me.userIdField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' All members are set independently, and nothing ties ipAddress, port and protocol together
    ''' into an address. A half-filled instance serializes with 0 for the unset Integers and null
    ''' for the unset Strings.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class OCSConfig

        ''' <summary>
        ''' The unit is not stated anywhere in the class. The Integer is stored as received and
        ''' never converted.
        ''' </summary>
        Private imtimeoutField As Integer

        Private ipAddressField As String

        Private numbertodisplayField As Integer

        Private portField As Integer

        Private protocolField As String

        Private retryintervalField As Integer

        Private serverIdField As Integer

        ''' <summary>
        ''' Plain Integer: always serialized, 0 when unset, and no lower or upper limit is applied
        ''' by the setter.
        ''' </summary>
        Public Property imtimeout() As Integer
            Get
                Return Me.imtimeoutField
            End Get
            Set
                Me.imtimeoutField = value
            End Set
        End Property

        ''' <summary>
        ''' A String, not an IPAddress. It is neither parsed nor validated, so malformed text only
        ''' fails where it is later used.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property ipAddress() As String
            Get
                Return Me.ipAddressField
            End Get
            Set
                Me.ipAddressField = value
            End Set
        End Property

        Public Property numbertodisplay() As Integer
            Get
                Return Me.numbertodisplayField
            End Get
            Set
                Me.numbertodisplayField = value
            End Set
        End Property

        ''' <summary>
        ''' Accepts the whole Integer range. For example, 70000 or -1 is stored and sent, so callers
        ''' must check it against the 0 to 65535 range before opening a connection with it.
        ''' </summary>
        Public Property port() As Integer
            Get
                Return Me.portField
            End Get
            Set
                Me.portField = value
            End Set
        End Property

        ''' <summary>
        ''' Free text. Matching it against specific protocol names is left to whoever consumes this
        ''' configuration.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property protocol() As String
            Get
                Return Me.protocolField
            End Get
            Set
                Me.protocolField = value
            End Set
        End Property

        ''' <summary>
        ''' Like imtimeout, a raw Integer with no unit, default or limit imposed here.
        ''' </summary>
        Public Property retryinterval() As Integer
            Get
                Return Me.retryintervalField
            End Get
            Set
                Me.retryintervalField = value
            End Set
        End Property

        ''' <summary>
        ''' Always present on the wire; 0 when never set.
        ''' </summary>
        Public Property serverId() As Integer
            Get
                Return Me.serverIdField
            End Get
            Set
                Me.serverIdField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Its SOAP type namespace is shared only with NLPCategory. Unlike NLPCategory, its numeric
    ''' members are Nullable, so a missing questionID or rank stays Nothing instead of becoming 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://KBase.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class NLPResult

        ''' <summary>
        ''' Backs URL. The field starts with a lower-case u while the property is upper case, and
        ''' only the property name matters to XmlSerializer.
        ''' </summary>
        Private uRLField As String

        Private answerField As String

        Private questionField As String

        Private questionIDField As System.Nullable(Of Integer)

        Private rankField As System.Nullable(Of Integer)

        ''' <summary>
        ''' The element name is the capitalised URL. The string is not parsed into a Uri, so invalid
        ''' text passes through unchanged.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property URL() As String
            Get
                Return Me.uRLField
            End Get
            Set
                Me.uRLField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property answer() As String
            Get
                Return Me.answerField
            End Get
            Set
                Me.answerField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property question() As String
            Get
                Return Me.questionField
            End Get
            Set
                Me.questionField = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing means the value was absent or null; code that sorts or compares results should
        ''' handle it before calling .Value.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property questionID() As System.Nullable(Of Integer)
            Get
                Return Me.questionIDField
            End Get
            Set
                Me.questionIDField = value
            End Set
        End Property

        ''' <summary>
        ''' When ordering results by rank, Nothing must be placed explicitly. Comparing with &gt; or
        ''' &lt; in Visual Basic where one side is Nothing yields Nothing, not True or False.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property rank() As System.Nullable(Of Integer)
            Get
                Return Me.rankField
            End Get
            Set
                Me.rankField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Overlaps NLPResult in URL, answer, question, questionID and rank, and adds answerID and
    ''' summary. Its numbers are plain Integers, and there is no conversion between the two classes,
    ''' so copying values needs care with Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://KBase.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class NLPCategory

        Private uRLField As String

        Private answerField As String

        Private answerIDField As Integer

        Private questionField As String

        Private questionIDField As Integer

        Private rankField As Integer

        Private summaryField As String

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property URL() As String
            Get
                Return Me.uRLField
            End Get
            Set
                Me.uRLField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property answer() As String
            Get
                Return Me.answerField
            End Get
            Set
                Me.answerField = value
            End Set
        End Property

        ''' <summary>
        ''' Always serialized; an unset answerID is sent as 0.
        ''' </summary>
        Public Property answerID() As Integer
            Get
                Return Me.answerIDField
            End Get
            Set
                Me.answerIDField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property question() As String
            Get
                Return Me.questionField
            End Get
            Set
                Me.questionField = value
            End Set
        End Property

        ''' <summary>
        ''' A plain Integer here, whereas NLPResult.questionID is Nullable. Assigning a Nothing from
        ''' NLPResult to it yields 0 through Visual Basic conversion rather than an error.
        ''' </summary>
        Public Property questionID() As Integer
            Get
                Return Me.questionIDField
            End Get
            Set
                Me.questionIDField = value
            End Set
        End Property

        ''' <summary>
        ''' Default 0. After deserialization, a category whose rank element was missing looks the
        ''' same as one ranked 0.
        ''' </summary>
        Public Property rank() As Integer
            Get
                Return Me.rankField
            End Get
            Set
                Me.rankField = value
            End Set
        End Property

        ''' <summary>
        ''' A field with no counterpart in NLPResult; it is a nullable String like the other text
        ''' members.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property summary() As String
            Get
                Return Me.summaryField
            End Get
            Set
                Me.summaryField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Uses a SOAP type namespace of its own, different from every other class in the namespace.
    ''' Moving it under another namespace would change how the service identifies the type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://recmanWS.epro.concerto.com")>  _
    Public Class SGMonitorClass

        ''' <summary>
        ''' Only an Integer field. It holds no reference to the Agent class despite the shared word,
        ''' and the two are never connected in this code.
        ''' </summary>
        Private agentField As Integer

        Private descriptionField As String

        Private monitorClassIDField As Integer

        Private qaField As Integer

        Private supervisorField As Integer

        ''' <summary>
        ''' Plain Integer: always written, 0 when unset, any value accepted.
        ''' </summary>
        Public Property agent() As Integer
            Get
                Return Me.agentField
            End Get
            Set
                Me.agentField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property

        ''' <summary>
        ''' The identifier of the class entry; nothing here checks that it is unique across
        ''' instances in a list.
        ''' </summary>
        Public Property monitorClassID() As Integer
            Get
                Return Me.monitorClassIDField
            End Get
            Set
                Me.monitorClassIDField = value
            End Set
        End Property

        ''' <summary>
        ''' Stores an Integer with the same accessor pattern as its neighbours; the class gives it
        ''' no further meaning.
        ''' </summary>
        Public Property qa() As Integer
            Get
                Return Me.qaField
            End Get
            Set
                Me.qaField = value
            End Set
        End Property

        ''' <summary>
        ''' agent, qa and supervisor are three separate Integers. Setting one leaves the others
        ''' untouched.
        ''' </summary>
        Public Property supervisor() As Integer
            Get
                Return Me.supervisorField
            End Get
            Set
                Me.supervisorField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Every member except userType is a nullable String, so missing contact details come back as
    ''' Nothing. Callers must check for Nothing before string operations such as Trim or Length.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class LoggedInUsersIM

        ''' <summary>
        ''' Not validated as an e-mail address; any text, empty or Nothing is kept.
        ''' </summary>
        Private emailAddressField As String

        Private firstNameField As String

        Private homePhoneNumberField As String

        Private imURLField As String

        Private lastNameField As String

        Private mobilePhoneNumberField As String

        Private officePhoneNumberField As String

        Private userIdField As String

        Private userTypeField As Integer

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property emailAddress() As String
            Get
                Return Me.emailAddressField
            End Get
            Set
                Me.emailAddressField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property firstName() As String
            Get
                Return Me.firstNameField
            End Get
            Set
                Me.firstNameField = value
            End Set
        End Property

        ''' <summary>
        ''' The phone numbers are Strings, so leading zeros, plus signs and separators survive a
        ''' round trip unchanged.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property homePhoneNumber() As String
            Get
                Return Me.homePhoneNumberField
            End Get
            Set
                Me.homePhoneNumberField = value
            End Set
        End Property

        ''' <summary>
        ''' Held as text and never parsed into a Uri.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property imURL() As String
            Get
                Return Me.imURLField
            End Get
            Set
                Me.imURLField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property lastName() As String
            Get
                Return Me.lastNameField
            End Get
            Set
                Me.lastNameField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property mobilePhoneNumber() As String
            Get
                Return Me.mobilePhoneNumberField
            End Get
            Set
                Me.mobilePhoneNumberField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property officePhoneNumber() As String
            Get
                Return Me.officePhoneNumberField
            End Get
            Set
                Me.officePhoneNumberField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userId() As String
            Get
                Return Me.userIdField
            End Get
            Set
                Me.userIdField = value
            End Set
        End Property

        ''' <summary>
        ''' The upper-case T makes the wire element name userType. LoggedInUsers uses usertype, so
        ''' the two classes are not interchangeable even where their values match.
        ''' </summary>
        Public Property userType() As Integer
            Get
                Return Me.userTypeField
            End Get
            Set
                Me.userTypeField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Shares its type namespace with LoggedInUsersIM but uses different spellings for similar
    ''' data: userid, usertype, userfname and userlname. Each spelling must match the service
    ''' exactly.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class LoggedInUsers

        ''' <summary>
        ''' An Integer with no link to any list position. Deserialization sets it only from the
        ''' message, and it is 0 when absent.
        ''' </summary>
        Private agentindexField As Integer

        Private userfnameField As String

        Private useridField As String

        Private userlnameField As String

        Private usertypeField As Integer

        Public Property agentindex() As Integer
            Get
                Return Me.agentindexField
            End Get
            Set
                Me.agentindexField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userfname() As String
            Get
                Return Me.userfnameField
            End Get
            Set
                Me.userfnameField = value
            End Set
        End Property

        ''' <summary>
        ''' All lower case, unlike userId in the other classes. Renaming it for consistency would
        ''' change the element name and break the mapping.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userid() As String
            Get
                Return Me.useridField
            End Get
            Set
                Me.useridField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userlname() As String
            Get
                Return Me.userlnameField
            End Get
            Set
                Me.userlnameField = value
            End Set
        End Property

        ''' <summary>
        ''' Always serialized as an Integer, 0 by default.
        ''' </summary>
        Public Property usertype() As Integer
            Get
                Return Me.usertypeField
            End Get
            Set
                Me.usertypeField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Combines user identity text, names and one plain Integer workgroupId. All other members are
    ''' nullable Strings, so any of them may come back as Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class AgentKWUserInfo

        Private kwIMConnectSIPURLField As String

        ''' <summary>
        ''' A String rather than a DateTime. The class performs no parsing, so callers must choose
        ''' the format and culture when converting it.
        ''' </summary>
        Private kwLastAccessedTimeField As String

        Private kwPhoneNumberField As String

        Private kwuserIdField As String

        ''' <summary>
        ''' Kept as a single string. No splitting or conversion to the Integer ids used by KWSkill
        ''' happens here, so callers must parse it themselves.
        ''' </summary>
        Private skillidsField As String

        Private userIdField As String

        Private userfnameField As String

        Private userlnameField As String

        Private workgroupIdField As Integer

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property kwIMConnectSIPURL() As String
            Get
                Return Me.kwIMConnectSIPURLField
            End Get
            Set
                Me.kwIMConnectSIPURLField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property kwLastAccessedTime() As String
            Get
                Return Me.kwLastAccessedTimeField
            End Get
            Set
                Me.kwLastAccessedTimeField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property kwPhoneNumber() As String
            Get
                Return Me.kwPhoneNumberField
            End Get
            Set
                Me.kwPhoneNumberField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property kwuserId() As String
            Get
                Return Me.kwuserIdField
            End Get
            Set
                Me.kwuserIdField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property skillids() As String
            Get
                Return Me.skillidsField
            End Get
            Set
                Me.skillidsField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userId() As String
            Get
                Return Me.userIdField
            End Get
            Set
                Me.userIdField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userfname() As String
            Get
                Return Me.userfnameField
            End Get
            Set
                Me.userfnameField = value
            End Set
        End Property

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userlname() As String
            Get
                Return Me.userlnameField
            End Get
            Set
                Me.userlnameField = value
            End Set
        End Property

        ''' <summary>
        ''' Plain Integer, unlike Agent.workgroupId. An unset value serializes as 0.
        ''' </summary>
        Public Property workgroupId() As Integer
            Get
                Return Me.workgroupIdField
            End Get
            Set
                Me.workgroupIdField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds a description and a numeric id. KWSkill instances are not linked to
    ''' AgentKWUserInfo.skillids by any code here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class KWSkill

        ''' <summary>
        ''' Nullable text; Nothing is written as a null element.
        ''' </summary>
        Private descField As String

        Private idField As Integer

        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property desc() As String
            Get
                Return Me.descField
            End Get
            Set
                Me.descField = value
            End Set
        End Property

        ''' <summary>
        ''' Plain Integer: always sent, and 0 when never assigned.
        ''' </summary>
        Public Property id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
    End Class

End Namespace
