' Holds two plain data carriers that the XmlSerializer maps to and from SOAP-encoded XML.
' SGRecording describes one recording through call, file, storage, classification and free-text
' fields, and AgentSetting holds one user's integer settings plus a user id. Each public property
' reads and writes exactly one private backing field, with no validation, side effects or
' cross-field rules, so whatever a caller or the serializer sets is what is later read or written
' out. The serializer creates instances through the implicit parameterless constructor and matches
' XML elements by property name. Neither class refers to the other, and no state is shared between
' instances.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace AgentWS
    
    ''' <summary>
    ''' The SoapType namespace qualifies this type's encoded name in the XML, so changing it changes
    ''' what is written and what is expected on read. Serializable also allows runtime
    ''' serialization, which records the private field names instead of the property names.
    ''' DebuggerStepThrough makes the debugger step over the accessor bodies. Properties are
    ''' declared in case-sensitive ordinal name order, so uppercase names come first and user10
    ''' precedes user2.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://recmanWS.epro.concerto.com")>  _
    Public Class SGRecording
        
        ''' <summary>
        ''' Backs ANI. Only the property name becomes the XML element name, so this field can be
        ''' renamed without changing the SOAP wire format. Runtime serialization is the exception,
        ''' because it records field names.
        ''' </summary>
        Private aNIField As String
        
        ''' <summary>
        ''' Value-type field: it starts at 0 and is always written because it has no IsNullable
        ''' marking. A receiver therefore cannot tell an intentional 0 from a value that was never
        ''' set. The same holds for every Integer field in both classes.
        ''' </summary>
        Private mBoxField As Integer
        
        ''' <summary>
        ''' When a string property marked IsNullable:=true is left as Nothing, it is written as an
        ''' element flagged nil rather than being omitted. On read, a nil element gives Nothing and
        ''' an empty element gives an empty string.
        ''' </summary>
        Private nTMachineNameField As String
        
        ''' <summary>
        ''' Kept separately from nTMachineNameField; nothing here joins or checks the two, so code
        ''' that combines them must handle either one being Nothing.
        ''' </summary>
        Private nTShareNameField As String
        
        ''' <summary>
        ''' Held as an Integer rather than a Boolean, so any Int32 value round-trips unchanged. An
        ''' incoming element that is non-numeric or outside the Int32 range makes deserialization
        ''' throw rather than being clamped.
        ''' </summary>
        Private accessedField As Integer
        
        ''' <summary>
        ''' Free text with no format check; an empty string and Nothing are kept distinct and are
        ''' serialized differently.
        ''' </summary>
        Private agentField As String
        
        ''' <summary>
        ''' No range check: zero or negative values are stored and sent exactly as given.
        ''' </summary>
        Private bitsPerSampleField As Integer
        
        ''' <summary>
        ''' Plain Integer with no defined set of values in this class; any Int32 is accepted.
        ''' </summary>
        Private broadcastField As Integer
        
        ''' <summary>
        ''' Limited to Int32. An identifier above 2,147,483,647 in the incoming XML cannot be read
        ''' into this field, and the whole deserialization fails.
        ''' </summary>
        Private callIdField As Integer
        
        ''' <summary>
        ''' Held as a string, so leading zeros, a leading "+" and punctuation survive the round
        ''' trip, unlike values in the Integer fields.
        ''' </summary>
        Private calledPartyField As String
        
        ''' <summary>
        ''' Independent of calledPartyField; nothing requires the two to differ or to both be
        ''' present.
        ''' </summary>
        Private callingPartyField As String
        
        ''' <summary>
        ''' A string identifier, unlike most ids here, so comparisons are textual: "007" and "7" are
        ''' different values.
        ''' </summary>
        Private catalogIDField As String
        
        ''' <summary>
        ''' Free text with no length limit here; any limit belongs to the service receiving it.
        ''' </summary>
        Private commentField As String
        
        Private customerNameField As String
        
        ''' <summary>
        ''' A Nullable(Of Date), so an unset value is sent as nil instead of DateTime.MinValue.
        ''' Readers must check HasValue before using Value.
        ''' </summary>
        Private deleteDtField As System.Nullable(Of Date)
        
        ''' <summary>
        ''' Stored separately from dispositionNameField; setting one never updates the other, so
        ''' they can disagree.
        ''' </summary>
        Private dispositionCodeField As Integer
        
        Private dispositionNameField As String
        
        ''' <summary>
        ''' Kept as text, so its content is never parsed or normalised by this class.
        ''' </summary>
        Private dnisField As String
        
        ''' <summary>
        ''' No unit is fixed by this class, and nothing ties it to recordingLengthField; both are
        ''' sent exactly as set.
        ''' </summary>
        Private durationField As Integer
        
        ''' <summary>
        ''' Stored exactly as given. No path joining or validation happens here, so relative names,
        ''' full paths and Nothing are all passed through.
        ''' </summary>
        Private fileNameField As String
        
        ''' <summary>
        ''' Int32 caps this at 2,147,483,647. A 3,000,000,000-byte value does not fit and cannot be
        ''' deserialized into this field.
        ''' </summary>
        Private fileSizeField As Integer
        
        ''' <summary>
        ''' Integer code with no enumeration defined here, so unknown values are accepted silently.
        ''' </summary>
        Private fileTypeField As Integer
        
        Private forwardRouteActionField As Integer
        
        ''' <summary>
        ''' Separate from mBoxField; neither field is derived from the other.
        ''' </summary>
        Private fromMBoxIdField As Integer
        
        ''' <summary>
        ''' The only field of a complex type in SGRecording. It holds a reference, so two recordings
        ''' given the same Site instance share it, and a change made through one is visible through
        ''' the other.
        ''' </summary>
        Private fromSiteField As Site
        
        ''' <summary>
        ''' Any Int32 is accepted; 0 cannot be told apart from unset.
        ''' </summary>
        Private groupIdField As Integer
        
        ''' <summary>
        ''' Integer rather than Boolean: values other than 0 and 1 are stored and sent unchanged.
        ''' </summary>
        Private hasVideoField As Integer
        
        Private isMergedFileField As Integer
        
        ''' <summary>
        ''' The first of three parallel string slots. The class gives them no ordering, uniqueness
        ''' or required-presence rule, so any of them may be Nothing.
        ''' </summary>
        Private key1Field As String
        
        Private key2Field As String
        
        Private key3Field As String
        
        ''' <summary>
        ''' Nullable like deleteDtField, so the element is nil when no value is set. Nothing updates
        ''' it automatically when the object is read.
        ''' </summary>
        Private lastAccessedDtField As System.Nullable(Of Date)
        
        ''' <summary>
        ''' Stored as given; no sequence is generated or incremented here.
        ''' </summary>
        Private mediaSeqField As Integer
        
        Private mediaTypeField As Integer
        
        ''' <summary>
        ''' Text only, with no link to agentField or callingPartyField.
        ''' </summary>
        Private msgFromField As String
        
        Private notesField As String
        
        ''' <summary>
        ''' A stored number, not counted from any collection here, so it can disagree with the data
        ''' it describes.
        ''' </summary>
        Private numberOfRecordingsField As Integer
        
        Private phoneNumberField As String
        
        Private priorityField As Integer
        
        ''' <summary>
        ''' Integer code with no check against samplingRateField or bitsPerSampleField.
        ''' </summary>
        Private recFormatIDField As Integer
        
        ''' <summary>
        ''' The field name ends in ID, but the property is recStoreId; the XML element uses the
        ''' property's spelling.
        ''' </summary>
        Private recStoreIDField As Integer
        
        ''' <summary>
        ''' Kept apart from recStoreTypeNameField; updating the code does not refresh the name.
        ''' </summary>
        Private recStoreTypeField As Integer
        
        Private recStoreTypeNameField As String
        
        ''' <summary>
        ''' No unit or range is enforced, so 0 and negative values are accepted.
        ''' </summary>
        Private recordRateField As Integer
        
        ''' <summary>
        ''' The name and recorderIDField are independent, so a caller may set one without the other.
        ''' </summary>
        Private recorderField As String
        
        Private recorderIDField As Integer
        
        ''' <summary>
        ''' Description text stored separately from recordingClassIDField and not looked up from it.
        ''' </summary>
        Private recordingClassDescField As String
        
        Private recordingClassIDField As Integer
        
        ''' <summary>
        ''' Text rather than Date: no parsing or culture conversion happens, so an unparsable value
        ''' still deserializes, and callers must parse it themselves.
        ''' </summary>
        Private recordingDateField As String
        
        ''' <summary>
        ''' An Int32 identifier; 0 is both the default and a legal value, so it does not mark a
        ''' missing recording.
        ''' </summary>
        Private recordingIdField As Integer
        
        ''' <summary>
        ''' Independent of durationField; no relation between the two is enforced.
        ''' </summary>
        Private recordingLengthField As Integer
        
        ''' <summary>
        ''' Stored as given; a 0 rate is not rejected here.
        ''' </summary>
        Private samplingRateField As Integer
        
        ''' <summary>
        ''' Second file name, held apart from fileNameField; either may be set without the other.
        ''' </summary>
        Private screenFileNameField As String
        
        ''' <summary>
        ''' Numeric counterpart of serviceNameField; the two are not kept in step.
        ''' </summary>
        Private serviceField As Integer
        
        Private serviceNameField As String
        
        ''' <summary>
        ''' An Integer kept apart from fromSiteField. The properties are named site and fromSite, so
        ''' both appear as distinct elements.
        ''' </summary>
        Private siteField As Integer
        
        ''' <summary>
        ''' Integer status code with no defined values in this class.
        ''' </summary>
        Private statusIdField As Integer
        
        ''' <summary>
        ''' The spelling shown forms the XML element name through the property storageMacineId, so
        ''' renaming the property would change the wire element.
        ''' </summary>
        Private storageMacineIdField As Integer
        
        ''' <summary>
        ''' Free text that may be Nothing, which is sent as nil.
        ''' </summary>
        Private subjectField As String
        
        ''' <summary>
        ''' Integer, so any Int32 value round-trips; nothing here computes or checks it.
        ''' </summary>
        Private tamperedWithField As Integer
        
        ''' <summary>
        ''' Sent as any other Integer; this class does no tenant filtering or checking.
        ''' </summary>
        Private tenantIDField As Integer
        
        ''' <summary>
        ''' Same Int32 ceiling as fileSizeField. The two are not checked against each other, so they
        ''' can differ.
        ''' </summary>
        Private totalBytesField As Integer
        
        ''' <summary>
        ''' The first of twenty free-text slots, user1 to user20. Declaration order is ordinal
        ''' (user1, user10 to user19, user2, user20, user3 onward), so a slot's position does not
        ''' follow its number.
        ''' </summary>
        Private user1Field As String
        
        Private user10Field As String
        
        Private user11Field As String
        
        Private user12Field As String
        
        Private user13Field As String
        
        Private user14Field As String
        
        Private user15Field As String
        
        Private user16Field As String
        
        Private user17Field As String
        
        Private user18Field As String
        
        Private user19Field As String
        
        Private user2Field As String
        
        Private user20Field As String
        
        Private user3Field As String
        
        Private user4Field As String
        
        Private user5Field As String
        
        Private user6Field As String
        
        Private user7Field As String
        
        Private user8Field As String
        
        ''' <summary>
        ''' The last of the user slots in declaration order, though its number is 9.
        ''' </summary>
        Private user9Field As String
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property ANI() As String
            Get
                ' Returns the stored reference itself. String is immutable, so callers cannot
                ' change the field through it.
                Return Me.aNIField
            End Get
            Set
                ' Stores the value without trimming or a length check. The serializer also calls
                ' this setter while reading.
                Me.aNIField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property MBox() As Integer
            Get
                Return Me.mBoxField
            End Get
            Set
                Me.mBoxField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property NTMachineName() As String
            Get
                Return Me.nTMachineNameField
            End Get
            Set
                Me.nTMachineNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property NTShareName() As String
            Get
                Return Me.nTShareNameField
            End Get
            Set
                Me.nTShareNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property accessed() As Integer
            Get
                Return Me.accessedField
            End Get
            Set
                Me.accessedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property agent() As String
            Get
                Return Me.agentField
            End Get
            Set
                Me.agentField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property bitsPerSample() As Integer
            Get
                Return Me.bitsPerSampleField
            End Get
            Set
                Me.bitsPerSampleField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property broadcast() As Integer
            Get
                Return Me.broadcastField
            End Get
            Set
                Me.broadcastField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property callId() As Integer
            Get
                Return Me.callIdField
            End Get
            Set
                Me.callIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property calledParty() As String
            Get
                Return Me.calledPartyField
            End Get
            Set
                Me.calledPartyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property callingParty() As String
            Get
                Return Me.callingPartyField
            End Get
            Set
                Me.callingPartyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property catalogID() As String
            Get
                Return Me.catalogIDField
            End Get
            Set
                Me.catalogIDField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property comment() As String
            Get
                Return Me.commentField
            End Get
            Set
                Me.commentField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property customerName() As String
            Get
                Return Me.customerNameField
            End Get
            Set
                Me.customerNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property deleteDt() As System.Nullable(Of Date)
            Get
                ' Returns the Nullable unchanged; reading Value on it when HasValue is False
                ' throws.
                Return Me.deleteDtField
            End Get
            Set
                ' Accepts Nothing, which clears the date and makes the next write emit nil.
                Me.deleteDtField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property dispositionCode() As Integer
            Get
                Return Me.dispositionCodeField
            End Get
            Set
                Me.dispositionCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property dispositionName() As String
            Get
                Return Me.dispositionNameField
            End Get
            Set
                Me.dispositionNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property dnis() As String
            Get
                Return Me.dnisField
            End Get
            Set
                Me.dnisField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property duration() As Integer
            Get
                Return Me.durationField
            End Get
            Set
                Me.durationField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property fileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property fileSize() As Integer
            Get
                Return Me.fileSizeField
            End Get
            Set
                Me.fileSizeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property fileType() As Integer
            Get
                Return Me.fileTypeField
            End Get
            Set
                Me.fileTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property forwardRouteAction() As Integer
            Get
                Return Me.forwardRouteActionField
            End Get
            Set
                Me.forwardRouteActionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property fromMBoxId() As Integer
            Get
                Return Me.fromMBoxIdField
            End Get
            Set
                Me.fromMBoxIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property fromSite() As Site
            Get
                ' Returns the shared Site reference, not a copy, so changes to the returned object
                ' affect this recording.
                Return Me.fromSiteField
            End Get
            Set
                ' Stores the reference as given, so later changes to that Site object show up
                ' here.
                Me.fromSiteField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property groupId() As Integer
            Get
                Return Me.groupIdField
            End Get
            Set
                Me.groupIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property hasVideo() As Integer
            Get
                Return Me.hasVideoField
            End Get
            Set
                Me.hasVideoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isMergedFile() As Integer
            Get
                Return Me.isMergedFileField
            End Get
            Set
                Me.isMergedFileField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property key1() As String
            Get
                Return Me.key1Field
            End Get
            Set
                Me.key1Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property key2() As String
            Get
                Return Me.key2Field
            End Get
            Set
                Me.key2Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property key3() As String
            Get
                Return Me.key3Field
            End Get
            Set
                Me.key3Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property lastAccessedDt() As System.Nullable(Of Date)
            Get
                ' Same rule as deleteDt: check HasValue before reading Value.
                Return Me.lastAccessedDtField
            End Get
            Set
                Me.lastAccessedDtField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property mediaSeq() As Integer
            Get
                Return Me.mediaSeqField
            End Get
            Set
                Me.mediaSeqField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property mediaType() As Integer
            Get
                Return Me.mediaTypeField
            End Get
            Set
                Me.mediaTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property msgFrom() As String
            Get
                Return Me.msgFromField
            End Get
            Set
                Me.msgFromField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property notes() As String
            Get
                Return Me.notesField
            End Get
            Set
                Me.notesField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property numberOfRecordings() As Integer
            Get
                Return Me.numberOfRecordingsField
            End Get
            Set
                Me.numberOfRecordingsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property phoneNumber() As String
            Get
                Return Me.phoneNumberField
            End Get
            Set
                Me.phoneNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property priority() As Integer
            Get
                Return Me.priorityField
            End Get
            Set
                Me.priorityField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property recFormatID() As Integer
            Get
                Return Me.recFormatIDField
            End Get
            Set
                Me.recFormatIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property recStoreId() As Integer
            Get
                ' The property is spelled recStoreId and the field recStoreIDField; the XML
                ' element follows the property name.
                Return Me.recStoreIDField
            End Get
            Set
                Me.recStoreIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property recStoreType() As Integer
            Get
                Return Me.recStoreTypeField
            End Get
            Set
                Me.recStoreTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property recStoreTypeName() As String
            Get
                Return Me.recStoreTypeNameField
            End Get
            Set
                Me.recStoreTypeNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property recordRate() As Integer
            Get
                Return Me.recordRateField
            End Get
            Set
                Me.recordRateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property recorder() As String
            Get
                Return Me.recorderField
            End Get
            Set
                Me.recorderField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property recorderID() As Integer
            Get
                Return Me.recorderIDField
            End Get
            Set
                Me.recorderIDField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property recordingClassDesc() As String
            Get
                Return Me.recordingClassDescField
            End Get
            Set
                Me.recordingClassDescField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property recordingClassID() As Integer
            Get
                Return Me.recordingClassIDField
            End Get
            Set
                Me.recordingClassIDField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property recordingDate() As String
            Get
                ' Returns the raw text, with no date conversion.
                Return Me.recordingDateField
            End Get
            Set
                Me.recordingDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property recordingId() As Integer
            Get
                Return Me.recordingIdField
            End Get
            Set
                Me.recordingIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property recordingLength() As Integer
            Get
                Return Me.recordingLengthField
            End Get
            Set
                Me.recordingLengthField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property samplingRate() As Integer
            Get
                Return Me.samplingRateField
            End Get
            Set
                Me.samplingRateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property screenFileName() As String
            Get
                Return Me.screenFileNameField
            End Get
            Set
                Me.screenFileNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property service() As Integer
            Get
                Return Me.serviceField
            End Get
            Set
                Me.serviceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property serviceName() As String
            Get
                Return Me.serviceNameField
            End Get
            Set
                Me.serviceNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property site() As Integer
            Get
                ' Returns the Integer site, not the fromSite object.
                Return Me.siteField
            End Get
            Set
                Me.siteField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property statusId() As Integer
            Get
                Return Me.statusIdField
            End Get
            Set
                Me.statusIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property storageMacineId() As Integer
            Get
                ' The property name, including its spelling, is what the serializer matches
                ' against the incoming element.
                Return Me.storageMacineIdField
            End Get
            Set
                Me.storageMacineIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property subject() As String
            Get
                Return Me.subjectField
            End Get
            Set
                Me.subjectField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tamperedWith() As Integer
            Get
                Return Me.tamperedWithField
            End Get
            Set
                Me.tamperedWithField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tenantID() As Integer
            Get
                Return Me.tenantIDField
            End Get
            Set
                Me.tenantIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property totalBytes() As Integer
            Get
                Return Me.totalBytesField
            End Get
            Set
                Me.totalBytesField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user1() As String
            Get
                Return Me.user1Field
            End Get
            Set
                Me.user1Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user10() As String
            Get
                Return Me.user10Field
            End Get
            Set
                Me.user10Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user11() As String
            Get
                Return Me.user11Field
            End Get
            Set
                Me.user11Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user12() As String
            Get
                Return Me.user12Field
            End Get
            Set
                Me.user12Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user13() As String
            Get
                Return Me.user13Field
            End Get
            Set
                Me.user13Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user14() As String
            Get
                Return Me.user14Field
            End Get
            Set
                Me.user14Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user15() As String
            Get
                Return Me.user15Field
            End Get
            Set
                Me.user15Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user16() As String
            Get
                Return Me.user16Field
            End Get
            Set
                Me.user16Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user17() As String
            Get
                Return Me.user17Field
            End Get
            Set
                Me.user17Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user18() As String
            Get
                Return Me.user18Field
            End Get
            Set
                Me.user18Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user19() As String
            Get
                Return Me.user19Field
            End Get
            Set
                Me.user19Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user2() As String
            Get
                Return Me.user2Field
            End Get
            Set
                Me.user2Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user20() As String
            Get
                Return Me.user20Field
            End Get
            Set
                Me.user20Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user3() As String
            Get
                Return Me.user3Field
            End Get
            Set
                Me.user3Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user4() As String
            Get
                Return Me.user4Field
            End Get
            Set
                Me.user4Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user5() As String
            Get
                Return Me.user5Field
            End Get
            Set
                Me.user5Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user6() As String
            Get
                Return Me.user6Field
            End Get
            Set
                Me.user6Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user7() As String
            Get
                Return Me.user7Field
            End Get
            Set
                Me.user7Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user8() As String
            Get
                Return Me.user8Field
            End Get
            Set
                Me.user8Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property user9() As String
            Get
                Return Me.user9Field
            End Get
            Set
                ' Setter of the last property in declaration order; like the others, it only
                ' stores the value.
                Me.user9Field = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://Agent.Beans.Client.ProvisioningService.UD.concerto.com")>  _
    Public Class AgentSetting
        
        ''' <summary>
        ''' The first AgentSetting field. Every field except userIdField is an Integer, so each
        ''' defaults to 0 and is always serialized. The type's SoapType namespace differs from
        ''' SGRecording's, so the two types are qualified differently in the XML.
        ''' </summary>
        Private cBReloadOptionIdField As Integer
        
        Private cBSelfCallbackFlagField As Integer
        
        ''' <summary>
        ''' Integer rather than Boolean, like the other btn fields; any Int32 value is stored and
        ''' sent unchanged.
        ''' </summary>
        Private btn3CustHangupFField As Integer
        
        Private btn3wayFField As Integer
        
        Private btnBlindxferFField As Integer
        
        Private btnConsultFField As Integer
        
        Private btnDialFField As Integer
        
        Private btnHangUpFField As Integer
        
        Private btnHoldFField As Integer
        
        ''' <summary>
        ''' Unlike the neighbouring btn fields, this name has no trailing F; its property name is
        ''' also its element name.
        ''' </summary>
        Private btnNextCallField As Integer
        
        Private btnPlayFField As Integer
        
        Private btnRecordFField As Integer
        
        Private btnXferFField As Integer
        
        ''' <summary>
        ''' Integer identifier; 0 is both the default and a legal value.
        ''' </summary>
        Private callDataDefIdField As Integer
        
        ''' <summary>
        ''' No unit or range is enforced for this value.
        ''' </summary>
        Private callDataDialogDurationField As Integer
        
        Private canChgDefBrowserSplitField As Integer
        
        Private displayCallbackTimeWarningFField As Integer
        
        Private displayServiceRecordingFField As Integer
        
        Private displayServicesFField As Integer
        
        Private hidePhoneOnSpeedDialField As Integer
        
        ''' <summary>
        ''' Nothing here checks this against maxTotalCallsField, so 5 chat calls with 3 total calls
        ''' is accepted.
        ''' </summary>
        Private maxChatCallsField As Integer
        
        Private maxTotalCallsField As Integer
        
        ''' <summary>
        ''' Nothing keeps minWrapTimeField at or below this value; a minimum of 60 with a maximum of
        ''' 30 is stored as given.
        ''' </summary>
        Private maxWrapTimeField As Integer
        
        Private minWrapTimeField As Integer
        
        ''' <summary>
        ''' Integer rather than Boolean, so values other than 0 and 1 pass through.
        ''' </summary>
        Private multiLineField As Integer
        
        ''' <summary>
        ''' A signed Int32, so a value with its top bit set reads back as negative: &amp;H80000000
        ''' is -2147483648.
        ''' </summary>
        Private outgoingMaskField As Integer
        
        Private parkField As Integer
        
        ''' <summary>
        ''' Stored independently of parkField; a delay is kept even when park is 0.
        ''' </summary>
        Private parkDelayField As Integer
        
        Private replayAgentRecordingField As Integer
        
        Private replayAgentVMField As Integer
        
        Private replayServiceVMField As Integer
        
        ''' <summary>
        ''' Integer, not Boolean, like the other fields ending in F.
        ''' </summary>
        Private reqDispositionFField As Integer
        
        Private reqWrapFField As Integer
        
        Private requireServiceFField As Integer
        
        Private serializeCallDataFField As Integer
        
        Private showCallDataDialogFField As Integer
        
        ''' <summary>
        ''' The only reference-typed field in AgentSetting and the only property marked IsNullable,
        ''' so Nothing is sent as nil. Every other property always has a number.
        ''' </summary>
        Private userIdField As String
        
        Private warmTransferField As Integer
        
        ''' <summary>
        ''' Integer identifier with no lookup or check in this class.
        ''' </summary>
        Private workgroupIdField As Integer
        
        ''' <summary>
        ''' Integer code with no defined values here; unknown codes are accepted.
        ''' </summary>
        Private wrapExceedActionField As Integer
        
        ''' <summary>
        ''' No ordering against minWrapTimeField or maxWrapTimeField is enforced.
        ''' </summary>
        Private wrapWarningDelayField As Integer
        
        '''<remarks/>
        Public Property CBReloadOptionId() As Integer
            Get
                ' Plain read of the backing field; there is no computed or cached state.
                Return Me.cBReloadOptionIdField
            End Get
            Set
                Me.cBReloadOptionIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CBSelfCallbackFlag() As Integer
            Get
                Return Me.cBSelfCallbackFlagField
            End Get
            Set
                Me.cBSelfCallbackFlagField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btn3CustHangupF() As Integer
            Get
                Return Me.btn3CustHangupFField
            End Get
            Set
                Me.btn3CustHangupFField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btn3wayF() As Integer
            Get
                Return Me.btn3wayFField
            End Get
            Set
                Me.btn3wayFField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btnBlindxferF() As Integer
            Get
                Return Me.btnBlindxferFField
            End Get
            Set
                Me.btnBlindxferFField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btnConsultF() As Integer
            Get
                Return Me.btnConsultFField
            End Get
            Set
                Me.btnConsultFField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btnDialF() As Integer
            Get
                Return Me.btnDialFField
            End Get
            Set
                Me.btnDialFField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btnHangUpF() As Integer
            Get
                Return Me.btnHangUpFField
            End Get
            Set
                Me.btnHangUpFField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btnHoldF() As Integer
            Get
                Return Me.btnHoldFField
            End Get
            Set
                Me.btnHoldFField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btnNextCall() As Integer
            Get
                Return Me.btnNextCallField
            End Get
            Set
                Me.btnNextCallField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btnPlayF() As Integer
            Get
                Return Me.btnPlayFField
            End Get
            Set
                Me.btnPlayFField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btnRecordF() As Integer
            Get
                Return Me.btnRecordFField
            End Get
            Set
                Me.btnRecordFField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property btnXferF() As Integer
            Get
                Return Me.btnXferFField
            End Get
            Set
                Me.btnXferFField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property callDataDefId() As Integer
            Get
                Return Me.callDataDefIdField
            End Get
            Set
                Me.callDataDefIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property callDataDialogDuration() As Integer
            Get
                Return Me.callDataDialogDurationField
            End Get
            Set
                Me.callDataDialogDurationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property canChgDefBrowserSplit() As Integer
            Get
                Return Me.canChgDefBrowserSplitField
            End Get
            Set
                Me.canChgDefBrowserSplitField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property displayCallbackTimeWarningF() As Integer
            Get
                Return Me.displayCallbackTimeWarningFField
            End Get
            Set
                Me.displayCallbackTimeWarningFField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property displayServiceRecordingF() As Integer
            Get
                Return Me.displayServiceRecordingFField
            End Get
            Set
                Me.displayServiceRecordingFField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property displayServicesF() As Integer
            Get
                Return Me.displayServicesFField
            End Get
            Set
                Me.displayServicesFField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property hidePhoneOnSpeedDial() As Integer
            Get
                Return Me.hidePhoneOnSpeedDialField
            End Get
            Set
                Me.hidePhoneOnSpeedDialField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property maxChatCalls() As Integer
            Get
                Return Me.maxChatCallsField
            End Get
            Set
                Me.maxChatCallsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property maxTotalCalls() As Integer
            Get
                Return Me.maxTotalCallsField
            End Get
            Set
                Me.maxTotalCallsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property maxWrapTime() As Integer
            Get
                Return Me.maxWrapTimeField
            End Get
            Set
                Me.maxWrapTimeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property minWrapTime() As Integer
            Get
                Return Me.minWrapTimeField
            End Get
            Set
                Me.minWrapTimeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property multiLine() As Integer
            Get
                Return Me.multiLineField
            End Get
            Set
                Me.multiLineField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property outgoingMask() As Integer
            Get
                Return Me.outgoingMaskField
            End Get
            Set
                Me.outgoingMaskField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property park() As Integer
            Get
                Return Me.parkField
            End Get
            Set
                Me.parkField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property parkDelay() As Integer
            Get
                Return Me.parkDelayField
            End Get
            Set
                Me.parkDelayField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property replayAgentRecording() As Integer
            Get
                Return Me.replayAgentRecordingField
            End Get
            Set
                Me.replayAgentRecordingField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property replayAgentVM() As Integer
            Get
                Return Me.replayAgentVMField
            End Get
            Set
                Me.replayAgentVMField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property replayServiceVM() As Integer
            Get
                Return Me.replayServiceVMField
            End Get
            Set
                Me.replayServiceVMField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property reqDispositionF() As Integer
            Get
                Return Me.reqDispositionFField
            End Get
            Set
                Me.reqDispositionFField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property reqWrapF() As Integer
            Get
                Return Me.reqWrapFField
            End Get
            Set
                Me.reqWrapFField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property requireServiceF() As Integer
            Get
                Return Me.requireServiceFField
            End Get
            Set
                Me.requireServiceFField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property serializeCallDataF() As Integer
            Get
                Return Me.serializeCallDataFField
            End Get
            Set
                Me.serializeCallDataFField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property showCallDataDialogF() As Integer
            Get
                Return Me.showCallDataDialogFField
            End Get
            Set
                Me.showCallDataDialogFField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userId() As String
            Get
                ' May return Nothing, since the field has no default value.
                Return Me.userIdField
            End Get
            Set
                Me.userIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property warmTransfer() As Integer
            Get
                Return Me.warmTransferField
            End Get
            Set
                Me.warmTransferField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property workgroupId() As Integer
            Get
                Return Me.workgroupIdField
            End Get
            Set
                Me.workgroupIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property wrapExceedAction() As Integer
            Get
                Return Me.wrapExceedActionField
            End Get
            Set
                Me.wrapExceedActionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property wrapWarningDelay() As Integer
            Get
                Return Me.wrapWarningDelayField
            End Get
            Set
                ' Setter of the last AgentSetting property; like the rest, it stores the value
                ' without a range check.
                Me.wrapWarningDelayField = value
            End Set
        End Property
    End Class
    
End Namespace
