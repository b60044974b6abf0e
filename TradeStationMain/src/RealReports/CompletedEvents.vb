' Hands the outcome of each asynchronous call back to its completion handler. Each args class is
' built from a results array together with the error, cancel flag and caller state. It exposes
' typed read-only properties over that array: every Result reads slot 0, and every bIsCompress
' reads slot 1. Each getter first calls RaiseExceptionIfNecessary, so a failed or cancelled call
' surfaces as an exception on first read instead of as a cast of an unfilled array. The delegates
' fix the (sender, e) shape a handler needs to receive the matching args. With Option Strict Off,
' the CType calls on scalar slots go through the Visual Basic runtime converters, so Nothing
' becomes 0 or False.
Option Strict Off
Option Explicit On

' The XxxCompleted delegates and event-argument classes of the Equity proxy that no other piece declares,
' written as wsdl.exe writes them: Result is the operation's return value, then one property per ByRef output.

Namespace RealReports
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class Add_Remove_UDPScrips_ReturnCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 of this array is the only one read here; it holds the value Result casts to
        ''' Byte().
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend limits construction to code in the same assembly, so handlers only receive these
        ''' args and never build them.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps the error, cancel flag and user state; Error, Cancelled and
            ' UserState report them later, and RaiseExceptionIfNecessary consults them.
            MyBase.New(exception, cancelled, userState)
            ' The array is kept as given, so nothing about its length is checked until a getter
            ' indexes into it.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' When Error is set, this throws a TargetInvocationException that wraps it;
                ' otherwise, when Cancelled is true, it throws an InvalidOperationException. Only
                ' a clean completion reaches the cast.
                Me.RaiseExceptionIfNecessary
                ' A Nothing slot yields Nothing, so callers should test for it before reading
                ' Length; a slot holding anything other than a Byte() throws InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class EODChartCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Two slots are read from this array: 0 for Result and 1 for bIsCompress, so it needs at
        ''' least two elements.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Same construction contract as the other args classes; the array order must match the two
        ''' getters below.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeping the array rather than unpacking it here means a short array only fails when
            ' bIsCompress is read.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Runs before the index is touched, so a failed call whose array is Nothing throws
                ' the wrapped error rather than a NullReferenceException.
                Me.RaiseExceptionIfNecessary
                ' Result is independent of bIsCompress; reading it never consults slot 1.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                ' Each property repeats the error check, so reading only bIsCompress still reports
                ' a failed or cancelled call.
                Me.RaiseExceptionIfNecessary
                ' With results {bytes, True} this returns True; with Nothing in slot 1 the runtime
                ' conversion returns False, and a one-element array throws
                ' IndexOutOfRangeException.
                Return CType(Me.results(1),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GetClearBalanceCompletedEventHandler(ByVal sender As Object, ByVal e As GetClearBalanceCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetClearBalanceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds one slot, read as an XmlElement by Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The error passed here decides whether Result throws; a non-Nothing exception makes every
        ''' read of Result fail.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stored without inspection; the element type is checked only when Result casts slot
            ' 0.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                ' Cancelled alone is enough to make this throw, even if slot 0 was filled.
                Me.RaiseExceptionIfNecessary
                ' A reference cast, so Nothing passes through as Nothing and any non-XmlElement
                ' value throws InvalidCastException.
                Return CType(Me.results(0),System.Xml.XmlElement)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GetClientDPDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As GetClientDPDetailsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetClientDPDetailsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' A single-slot array whose first element Result returns as an XmlElement.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Matches the constructor shape shared by every args class here, so a completion routine
        ''' can build any of them the same way.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                ' The check sits in the getter, not the constructor, so the args object itself
                ' always builds and only reading Result can throw.
                Me.RaiseExceptionIfNecessary
                ' Returns the same element on every read, since the array is not cleared after the
                ' first access.
                Return CType(Me.results(0),System.Xml.XmlElement)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class getClientOrderCountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 carries the count that Result converts to Long.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The base class keeps userState unchanged, so a handler can match the completion to the
        ''' call that started it through UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Long
            Get
                ' On a cancelled call this throws InvalidOperationException before any conversion
                ' is tried.
                Me.RaiseExceptionIfNecessary
                ' Goes through the runtime converter rather than unboxing, so a boxed Integer 7
                ' becomes 7L, Nothing becomes 0, and a Double 2.5 rounds to even and gives 2.
                Return CType(Me.results(0),Long)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GetHistoricalTickDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetHistoricalTickDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetHistoricalTickDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Read only through Result, at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The exception argument takes priority: RaiseExceptionIfNecessary reports it even if
        ''' cancelled is also True.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                ' Guards the index below; without it a failed call with no results array would
                ' throw NullReferenceException.
                Me.RaiseExceptionIfNecessary
                ' No copy is made, so changes a handler makes to the returned element show up on
                ' any later read of Result.
                Return CType(Me.results(0),System.Xml.XmlElement)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GetLastIntraDayChartCompletedEventHandler(ByVal sender As Object, ByVal e As GetLastIntraDayChartCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetLastIntraDayChartCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 carries the Byte() payload and slot 1 the bIsCompress flag.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Construction never fails on bad data; problems appear when the getters cast.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Same error-then-cancel order as every getter here: Error is checked before
                ' Cancelled.
                Me.RaiseExceptionIfNecessary
                ' Callers reading Result and bIsCompress together get two independent checks and
                ' two independent casts.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                ' Repeating the check keeps this property from returning a default on a failed
                ' call.
                Me.RaiseExceptionIfNecessary
                ' Slot 1 holding a boxed False returns False, exactly as a Nothing slot would; a
                ' handler cannot tell the two apart from this value alone.
                Return CType(Me.results(1),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GetLastThreeDayChartCompletedEventHandler(ByVal sender As Object, ByVal e As GetLastThreeDayChartCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetLastThreeDayChartCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Two-slot array read by the two properties below.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The error and cancel flag are handed to the base class, which owns them from here on.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Throws rather than returning Nothing, so a Nothing Result means a clean
                ' completion whose slot 0 held Nothing.
                Me.RaiseExceptionIfNecessary
                ' Reads index 0 regardless of array length, so an empty array throws
                ' IndexOutOfRangeException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                ' Placed ahead of the index read for the same reason as in Result.
                Me.RaiseExceptionIfNecessary
                ' Conversion runs through the runtime converter: Nothing gives False and a boxed
                ' True gives True.
                Return CType(Me.results(1),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GetLastThreeDayChartNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetLastThreeDayChartNewCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetLastThreeDayChartNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the Byte() in slot 0 and the flag in slot 1, in that order.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend construction keeps the array layout under the control of code in this assembly.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' When a handler reads Result inside a Try, it must catch
                ' TargetInvocationException or InvalidOperationException from this call, not the
                ' original error type.
                Me.RaiseExceptionIfNecessary
                ' A Byte() stored in slot 0 comes back as that same array.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                ' The cancel check fires here too, so reading only the flag after a cancelled call
                ' throws.
                Me.RaiseExceptionIfNecessary
                ' A two-element array is required; one element makes this line throw
                ' IndexOutOfRangeException.
                Return CType(Me.results(1),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GetLatestScripUpdateCompletedEventHandler(ByVal sender As Object, ByVal e As GetLatestScripUpdateCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetLatestScripUpdateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same two-slot layout as the other Byte() and bIsCompress pairs in this file.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The userState object passes to the base untouched; this class never reads it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Each getter checks independently, so the order in which a handler reads the two
                ' properties does not matter.
                Me.RaiseExceptionIfNecessary
                ' Any value in slot 0 other than a Byte() or Nothing fails the cast with
                ' InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                ' Ensures bIsCompress is never reported for a call that ended in error.
                Me.RaiseExceptionIfNecessary
                ' Nothing in slot 1 reads as False through the runtime conversion.
                Return CType(Me.results(1),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GetLatestScripUpdateNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetLatestScripUpdateNewCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetLatestScripUpdateNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only one slot is read, unlike its Byte() counterpart above, which reads two.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The arguments go in the order the base class expects: exception, cancelled, userState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                ' A successful call with no XmlElement still passes this check, leaving the cast
                ' to return Nothing.
                Me.RaiseExceptionIfNecessary
                ' Returns the element from slot 0 as it was stored.
                Return CType(Me.results(0),System.Xml.XmlElement)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GetOrderConfirmationForMobileCompletedEventHandler(ByVal sender As Object, ByVal e As GetOrderConfirmationForMobileCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetOrderConfirmationForMobileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds the Byte() returned by Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Nothing validates the array here; an empty array only fails once Result indexes it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Reports Error before Cancelled when both are set.
                Me.RaiseExceptionIfNecessary
                ' Nothing yields Nothing, and a value of any other type throws
                ' InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GetScripDetailCompletedEventHandler(ByVal sender As Object, ByVal e As GetScripDetailCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetScripDetailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' A single slot converted to String by Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The same four-argument contract shared by every args class here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Stops the conversion below from running on a failed call.
                Me.RaiseExceptionIfNecessary
                ' Through the runtime converter, a boxed Integer 5 becomes "5" and Nothing stays
                ' Nothing, so Result can be Nothing on a clean completion.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GetTradeConfirmationCompletedEventHandler(ByVal sender As Object, ByVal e As GetTradeConfirmationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetTradeConfirmationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Read only at index 0, as a Byte().
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The base keeps the error so that Error can expose it directly, without the
        ''' TargetInvocationException wrapper that the getter adds.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' A handler that checks e.Error first and skips Result avoids this throw entirely.
                Me.RaiseExceptionIfNecessary
                ' Returns the stored array itself; a Nothing slot yields Nothing.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GetTradeConfirmationNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetTradeConfirmationNewCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetTradeConfirmationNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds one Byte() slot only; there is no bIsCompress here.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Construction order matters only in that MyBase.New must run first, as the language
        ''' requires.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Cancelled without an error still throws here, as InvalidOperationException.
                Me.RaiseExceptionIfNecessary
                ' The cast fails with InvalidCastException if slot 0 holds anything but a Byte()
                ' or Nothing.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GetVSAT_BlockRequestCompletedEventHandler(ByVal sender As Object, ByVal e As GetVSAT_BlockRequestCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetVSAT_BlockRequestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One slot, converted to String when Result is read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The results array supplied here is the only source Result draws on.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Guards the conversion so that a failed call is not reported as a Nothing string.
                Me.RaiseExceptionIfNecessary
                ' Non-string values are turned into text by the runtime converter instead of
                ' failing: a boxed True gives "True".
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub HoldingCompletedEventHandler(ByVal sender As Object, ByVal e As HoldingCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub Holdingcomm_xmlCompletedEventHandler(ByVal sender As Object, ByVal e As Holdingcomm_xmlCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class Holdingcomm_xmlCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Pairs an XmlElement in slot 0 with a bIsCompress flag in slot 1.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Same construction as the others; the two getters below need at least two elements.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                ' Checked once per read, so every access to Result pays for the check.
                Me.RaiseExceptionIfNecessary
                ' A reference cast: a Byte() placed in slot 0 would throw InvalidCastException
                ' here.
                Return CType(Me.results(0),System.Xml.XmlElement)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                ' Keeps bIsCompress from yielding False for a call that actually failed.
                Me.RaiseExceptionIfNecessary
                ' Nothing or boxed False both give False; a one-element array throws
                ' IndexOutOfRangeException instead.
                Return CType(Me.results(1),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub HoldingNewCompletedEventHandler(ByVal sender As Object, ByVal e As HoldingNewCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub HoldingV1CompletedEventHandler(ByVal sender As Object, ByVal e As HoldingV1CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class HoldingV1CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' A single XmlElement slot, read at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The exception argument may be Nothing; only when it is non-Nothing does Result throw for
        ''' it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                ' Prevents the cast from ever seeing the array of a failed call.
                Me.RaiseExceptionIfNecessary
                ' Returns Nothing when slot 0 is Nothing, so callers must test it before
                ' navigating the element.
                Return CType(Me.results(0),System.Xml.XmlElement)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub HoldingXMLCompletedEventHandler(ByVal sender As Object, ByVal e As HoldingXMLCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub MarginInfoCompletedEventHandler(ByVal sender As Object, ByVal e As MarginInfoCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub MarketDepth_UDPScrips_ReturnCompletedEventHandler(ByVal sender As Object, ByVal e As MarketDepth_UDPScrips_ReturnCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class MarketDepth_UDPScrips_ReturnCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 carries the Byte() returned by Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Shares the constructor contract of Add_Remove_UDPScrips_ReturnCompletedEventArgs; both
        ''' read only one Byte() slot.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Either error path throws before the index read, so a Nothing array is never
                ' dereferenced.
                Me.RaiseExceptionIfNecessary
                ' Any type other than Byte() in slot 0 throws InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub OFSCategoriesCompletedEventHandler(ByVal sender As Object, ByVal e As OFSCategoriesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class OFSCategoriesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' A single slot read as an XmlElement.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The cancelled flag given here makes every later Result read throw
        ''' InvalidOperationException.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                ' An error takes precedence over cancellation in the exception that gets thrown.
                Me.RaiseExceptionIfNecessary
                ' Nothing is returned unchanged, so a Nothing result is not treated as an error.
                Return CType(Me.results(0),System.Xml.XmlElement)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub OFSOrdersBookCompletedEventHandler(ByVal sender As Object, ByVal e As OFSOrdersBookCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class OFSOrdersBookCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only index 0 is ever read from this array.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Exposed Friend only, matching every other args class in the namespace.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                ' Must run before the cast; removing it would make a failed call with no array
                ' throw NullReferenceException instead.
                Me.RaiseExceptionIfNecessary
                ' Returns the element as stored, with no copy.
                Return CType(Me.results(0),System.Xml.XmlElement)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub OFSScripMasterCompletedEventHandler(ByVal sender As Object, ByVal e As OFSScripMasterCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class OFSScripMasterCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One slot holding the XmlElement for Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The values passed to MyBase.New cannot be changed after construction, since the base
        ''' exposes them read-only.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                ' The same check guards each getter across the file.
                Me.RaiseExceptionIfNecessary
                ' Mismatched element types fail here with InvalidCastException, not at
                ' construction.
                Return CType(Me.results(0),System.Xml.XmlElement)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub OrderBookForAllClientCompletedEventHandler(ByVal sender As Object, ByVal e As OrderBookForAllClientCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class OrderBookForAllClientCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the Byte() in slot 0 and the bIsCompress flag in slot 1.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' A results array of at least two elements is needed for both getters to succeed.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Throws for an error or a cancellation before slot 0 is touched.
                Me.RaiseExceptionIfNecessary
                ' The returned array is the one stored in slot 0, not a copy.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                ' Repeated here so that the flag is never read from a failed call's array.
                Me.RaiseExceptionIfNecessary
                ' With results {bytes, False} this returns False; Nothing in slot 1 also yields
                ' False.
                Return CType(Me.results(1),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub OrderBookForAllClientXMLCompletedEventHandler(ByVal sender As Object, ByVal e As OrderBookForAllClientXMLCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class OrderBookForAllClientXMLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' A single XmlElement slot, unlike OrderBookForAllClientCompletedEventArgs above, which
        ''' also carries a flag.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Takes the same four arguments as every other args class here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                ' Surfaces the stored error as the inner exception of a TargetInvocationException.
                Me.RaiseExceptionIfNecessary
                ' A Nothing slot returns Nothing; anything other than an XmlElement throws
                ' InvalidCastException.
                Return CType(Me.results(0),System.Xml.XmlElement)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class OrderRejectedByRMSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 is converted to Short by Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The error and cancel state handed to the base decide whether Result can be read at all.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Short
            Get
                ' Runs first, so a failed call never reaches the narrowing conversion below.
                Me.RaiseExceptionIfNecessary
                ' Narrowing is checked: a boxed Integer 3 gives 3, Nothing gives 0, and a boxed
                ' Integer 70000 throws OverflowException because it exceeds Short's 32767 limit.
                Return CType(Me.results(0),Short)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class OrdersBookCombinedEqCommCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One Byte() slot at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Construction accepts any array, including an empty one; the failure would show up only
        ''' when Result reads it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Cancelled without an error throws InvalidOperationException here.
                Me.RaiseExceptionIfNecessary
                ' Nothing passes through, and a non-Byte() value throws InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class OrdersBookForManagerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds the Byte() returned by Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The same Friend constructor shape used throughout the namespace.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Throws the wrapped error before any cast is attempted.
                Me.RaiseExceptionIfNecessary
                ' Returns the stored array reference from slot 0.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub OTBOrdersBookCompletedEventHandler(ByVal sender As Object, ByVal e As OTBOrdersBookCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class OTBOrdersBookCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One XmlElement slot, read by Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' userState is kept by the base class so handlers can tell concurrent calls apart through
        ''' UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                ' With Error set, this throws even though slot 0 may hold an element.
                Me.RaiseExceptionIfNecessary
                ' A reference cast; Nothing comes back as Nothing.
                Return CType(Me.results(0),System.Xml.XmlElement)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub OTBScripMasterCompletedEventHandler(ByVal sender As Object, ByVal e As OTBScripMasterCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class OTBScripMasterCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only index 0 is read, as an XmlElement.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The array is stored for later; no conversion happens at construction.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlElement
            Get
                ' The same error-then-cancel check as every getter in the file.
                Me.RaiseExceptionIfNecessary
                ' Any type other than XmlElement or Nothing fails with InvalidCastException.
                Return CType(Me.results(0),System.Xml.XmlElement)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class SLTriggeredStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' A single slot converted to String.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The base class records the exception passed here as Error for handlers to inspect.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Prevents a failed call from being read as a Nothing or empty status.
                Me.RaiseExceptionIfNecessary
                ' The runtime converter stringifies non-string values, so a boxed Integer 0 gives
                ' "0" rather than an exception.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class TickDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Two slots: the Byte() for Result and the flag for bIsCompress.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Both getters depend on the element order of the array supplied here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' The check repeats on each read, so a handler can read the properties in any
                ' order.
                Me.RaiseExceptionIfNecessary
                ' Slot 0 must be a Byte() or Nothing; other types throw InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                ' Keeps a cancelled call from reporting bIsCompress as False.
                Me.RaiseExceptionIfNecessary
                ' Needs the array to have an index 1; a single-element array throws
                ' IndexOutOfRangeException.
                Return CType(Me.results(1),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class TickDataNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same two-slot layout as TickDataCompletedEventArgs.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Nothing here differs from the other pair classes; the slot meanings come from the two
        ''' getters.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Throws TargetInvocationException when Error is set, or InvalidOperationException
                ' when the call was cancelled.
                Me.RaiseExceptionIfNecessary
                ' Returns the Byte() from slot 0 as stored.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                ' Guards the flag read exactly as Result is guarded.
                Me.RaiseExceptionIfNecessary
                ' Nothing becomes False; a boxed True becomes True.
                Return CType(Me.results(1),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class TradeBookForAllClientCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds the Byte() payload and slot 1 the bIsCompress flag.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The array is kept as passed, with no length check.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Only a call that completed without error or cancellation gets past this line.
                Me.RaiseExceptionIfNecessary
                ' A Nothing slot returns Nothing, which callers must handle before using the
                ' bytes.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                ' Repeating the check keeps bIsCompress from being read off a failed call.
                Me.RaiseExceptionIfNecessary
                ' With results {bytes, True} this returns True; a missing slot 1 throws
                ' IndexOutOfRangeException.
                Return CType(Me.results(1),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class TradeBookForAllClientNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Two slots, read in the same order as in TradeBookForAllClientCompletedEventArgs.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The base receives the error and cancel flag; this class only adds the results array.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Reports the stored error wrapped in TargetInvocationException.
                Me.RaiseExceptionIfNecessary
                ' A reference cast of slot 0 to Byte().
                Return CType(Me.results(0),Byte())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                ' Independent of the check in Result; each property protects itself.
                Me.RaiseExceptionIfNecessary
                ' Nothing in slot 1 reads as False through the runtime converter.
                Return CType(Me.results(1),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class TradeBookOfAllClientCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' A single Byte() slot with no flag, unlike the two ForAllClient classes above.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The same constructor contract as every args class here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Cancellation alone makes this throw InvalidOperationException.
                Me.RaiseExceptionIfNecessary
                ' Nothing passes through; a wrongly typed slot throws InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class TradesBookCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The Byte() in slot 0 pairs with the bIsCompress flag in slot 1.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' A two-element array is needed for both getters to succeed.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Checked before the index read, so a Nothing array on a failed call is never
                ' dereferenced.
                Me.RaiseExceptionIfNecessary
                ' Returns slot 0 as a Byte(), or Nothing if it holds Nothing.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                ' Ensures a failed call throws rather than reporting False.
                Me.RaiseExceptionIfNecessary
                ' Nothing and boxed False both return False.
                Return CType(Me.results(1),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class TradesBookCombinedEqCommCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One Byte() slot at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The Friend constructor shape shared across the namespace.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Throws first on error, then on cancellation.
                Me.RaiseExceptionIfNecessary
                ' A reference cast; a non-Byte() value in slot 0 throws InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub TradesBookCombinedEqCommV1CompletedEventHandler(ByVal sender As Object, ByVal e As TradesBookCombinedEqCommV1CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class TradesBookDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only slot 0 is read, as a Byte().
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Stores the array without reading it; an empty array fails only when Result is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' Makes a handler that reads Result on a failed call get an exception rather than
                ' Nothing.
                Me.RaiseExceptionIfNecessary
                ' Returns the array in slot 0 as stored.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class TradesBookNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Two slots, the Byte() and the bIsCompress flag, as in TradesBookCompletedEventArgs.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The error, cancel flag and user state go to the base; the array stays here for the
        ''' getters.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' The same guard as every Result getter in the file.
                Me.RaiseExceptionIfNecessary
                ' Nothing returns Nothing; any other non-Byte() value throws InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property bIsCompress() As Boolean
            Get
                ' Checked again so that reading only the flag still reports a failed or cancelled
                ' call.
                Me.RaiseExceptionIfNecessary
                ' The last slot read in the file; a one-element array throws
                ' IndexOutOfRangeException here, and Nothing converts to False.
                Return CType(Me.results(1),Boolean)
            End Get
        End Property
    End Class
    
End Namespace
