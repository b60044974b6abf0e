' Holds part of the market watch form's state: properties that read and write backing fields,
' event-bound references to helper forms and grid settings, and a colour brightness test. Setting
' IDNo also calls MyHeaderText, so that property has a side effect; the other setters only store
' the value.
#Region "Imports declarations"
Imports System.Web.Script.Serialization
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.CellRange
Imports TradeStationMain.MarketWatchColumns
Imports System
Imports System.Reflection.Emit.OpCodes
Imports System.Web

#End Region

Partial Public Class MarketWatch
    Inherits System.Windows.Forms.Form

#Region "Declaration Part"

#Region "End Variables"

#End Region

#Region "Function Properties"

    ''' <summary>
    ''' Declared WithEvents so handlers with Handles clauses receive this object's events, and
    ''' assigning a new instance moves those handlers to it.
    ''' </summary>
    Private WithEvents objHideshow As MarketWatchColumns

    Private WithEvents objMwGridSetting As MWGridSetting

#Region "Property"


    Public Property IDNo() As Short
        Get
            IDNo = nIDNo
        End Get
        Set(ByVal Value As Short)
            ' The value is stored before MyHeaderText is called with "MW", and that call happens
            ' on every assignment, even when the number is unchanged.
            nIDNo = Value
            MyHeaderText("MW")
        End Set
    End Property

    Public Property Index() As Short()
        Get
            Index = nIndex
        End Get
        Set(ByVal Value() As Short)
            ' The array reference is kept rather than a copy, so later changes the caller makes to
            ' its elements show through Index.
            nIndex = Value
        End Set
    End Property

    Public Property GroupName() As String
        Get
            GroupName = mGroupName
        End Get
        Set(ByVal Value As String)
            mGroupName = Value
        End Set
    End Property

    Public Property ParentGroupName() As String
        Get
            ParentGroupName = sParentGroupName
        End Get
        Set(ByVal Value As String)
            sParentGroupName = Value
        End Set
    End Property

    Public Property IsGroupSave() As Boolean
        Get
            IsGroupSave = m_IsSaveGroup
        End Get
        Set(ByVal Value As Boolean)
            m_IsSaveGroup = Value
        End Set
    End Property

    Public Property IsPreDefineGroupSave() As Boolean
        Get
            IsPreDefineGroupSave = m_IsSavePreDefineGroup
        End Get
        Set(ByVal Value As Boolean)
            m_IsSavePreDefineGroup = Value
        End Set
    End Property

    Public Property GrpNmDataBeingAdded() As String
        Get
            GrpNmDataBeingAdded = mGrpNmDataBeingAdded
        End Get
        Set(ByVal Value As String)
            mGrpNmDataBeingAdded = Value
        End Set
    End Property

    Public Property hWnd() As Integer
        Get
            hWnd = mhWnd
        End Get
        Set(ByVal Value As Integer)
            mhWnd = Value
        End Set
    End Property

    Public WithEvents objGroupExplore As GroupExplore
    Public Property IsGroupSelect() As Boolean
        Get
            IsGroupSelect = m_GroupSelect
        End Get
        Set(ByVal Value As Boolean)
            m_GroupSelect = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns True for light colours: tmp is one minus weighted luminance over 255, so white gives
    ''' 0 (True), black gives 1 (False), and grey 128 gives about 0.498 (True) while grey 127 gives
    ''' about 0.502 (False).
    ''' </summary>
    Public Function contrastColor(ByVal col As Color) As Boolean
        Dim tmp As Double
        tmp = 1 - (0.299 * col.R + 0.587 * col.G + 0.114 * col.B) / 255
        If tmp < 0.5 Then
            Return True
        Else
            Return False
        End If

    End Function

#End Region

#Region "Objects Of Form"
    Private WithEvents objAddScrip1 As frmNewScrip
    Private WithEvents objAddCommScrip1 As frmAddScrip
    Private WithEvents objSelectFNO As frmSelectFNO
    Private WithEvents ObjWeb As frmwebBrowser
#End Region

#End Region

#End Region

End Class
