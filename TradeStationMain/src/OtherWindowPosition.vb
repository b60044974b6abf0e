''' <summary>
''' Carries a window's saved state as a plain serializable record: a form name, its height, width,
''' left and top coordinates, an integer token number, another integer, and two flags for whether it
''' should open and whether it is extended. Every property reads or writes its private field
''' directly with no validation, so any integer, including zero or negatives, and a Nothing name are
''' accepted as given. A new instance holds zero, False and Nothing until set. Because the class is
''' marked Serializable, runtime serialization stores the private fields by name, so renaming or
''' retyping them affects reading previously serialized data.
''' </summary>
<Serializable()> Public Class OtherWindowPosition
    Private iTokenNo As Integer
    Private sFormName As String
    Private iHeight As Integer
    Private iWidth As Integer
    Private iTop As Integer
    Private iLeft As Integer
    Private iOther As Integer
    Private bShouldOpen As Boolean
    Private bIsExtended As Boolean

    Public Property ToeknNo() As Integer
        Get
            Return iTokenNo
        End Get
        Set(ByVal value As Integer)
            iTokenNo = value
        End Set
    End Property

    Public Property FormName() As String
        Get
            Return sFormName
        End Get
        Set(ByVal value As String)
            sFormName = value
        End Set
    End Property

    Public Property Height() As Integer
        Get
            Return iHeight
        End Get
        Set(ByVal value As Integer)
            iHeight = value
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return iWidth
        End Get
        Set(ByVal value As Integer)
            iWidth = value
        End Set
    End Property

    Public Property Left() As Integer
        Get
            Return iLeft
        End Get
        Set(ByVal value As Integer)
            iLeft = value
        End Set
    End Property

    Public Property Top() As Integer
        Get
            Return iTop
        End Get
        Set(ByVal value As Integer)
            iTop = value
        End Set
    End Property

    Public Property Other() As Integer
        Get
            Return iOther
        End Get
        Set(ByVal value As Integer)
            iOther = value
        End Set
    End Property

    Public Property ShouldOpen() As Boolean
        Get
            Return bShouldOpen
        End Get
        Set(ByVal value As Boolean)
            bShouldOpen = value
        End Set
    End Property

    Public Property IsExtended() As Boolean
        Get
            Return bIsExtended
        End Get
        Set(value As Boolean)
            bIsExtended = value
        End Set
    End Property

End Class
