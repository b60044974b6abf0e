' Exposes this order form's state to callers as properties backed by private fields, most of them
' plain pass-throughs with no checks. IsALIASWindow is the exception: setting it can also change
' the alias controls and the form width. TerminalID can only be set, not read back.
Partial Public Class frmOrderFOOdin
    Inherits System.Windows.Forms.Form

    Public Property CurrentRate() As Double
        Get
            Return m_CurrentRate
        End Get

        Set(ByVal Value As Double)
            m_CurrentRate = Value
        End Set
    End Property
    Public Property OrderFor() As String
        Get
            Return m_sOrderFor
        End Get

        Set(ByVal Value As String)
            m_sOrderFor = Value
        End Set
    End Property
    Public Property Tick_Size() As Integer
        Get
            Return m_TickSize
        End Get

        Set(ByVal Value As Integer)
            m_TickSize = Value
        End Set
    End Property
    Public Property FormLoading() As Boolean
        Get
            Return m_IsFormLoading
        End Get

        Set(ByVal Value As Boolean)
            m_IsFormLoading = Value
        End Set
    End Property
    Public Property SLTriggered() As Boolean
        Get
            Return m_bSLTriggered
        End Get

        Set(ByVal Value As Boolean)
            m_bSLTriggered = Value
        End Set
    End Property
    Public Property IsALIASWindow() As Boolean
        Get
            Return m_bIsALIASWindow
        End Get

        Set(ByVal Value As Boolean)
            m_bIsALIASWindow = Value

            ' The alias label, the alias code control and the width change only for the SupperUser
            ' role. For any other role the flag is still stored, but those controls keep their
            ' current visibility.
            If GlobalParam.UserRole = UserRole.SupperUser Then
                lblAliasCode.Visible = Value
                QuavotraAliasCode.Visible = Value
                If Value Then
                    ' Showing the alias controls widens the form by 89 pixels, from 677 to 766.
                    ' Setting the flag back to False restores 677.
                    Me.Width = 677 + 89
                Else
                    Me.Width = 677
                End If
            End If

        End Set
    End Property

    Public WriteOnly Property TerminalID() As Long
        Set(ByVal Value As Long)
            m_lTerminalID = Value
        End Set
    End Property
    ''' <summary>
    ''' The property name differs from its backing field m_OldBrokerOrderID, but both refer to the
    ''' same stored value.
    ''' </summary>
    Public Property BrokerOrderID() As Long
        Get
            Return m_OldBrokerOrderID
        End Get

        Set(ByVal Value As Long)
            m_OldBrokerOrderID = Value
        End Set
    End Property
    Public Property PreForExch() As Boolean
        Get
            Return m_PreForExch
        End Get

        Set(ByVal Value As Boolean)
            m_PreForExch = Value
        End Set
    End Property
End Class
