' Holds the form's shared lists and flags, builds the designer layout when the form is
' constructed, and releases designer components when the form is disposed.
Imports C1.Win.C1FlexGrid
Imports Bidder
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Web.Script.Serialization
Imports CefSharp
Partial Public Class MarketWatch

    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Dim i As Integer = 0
    Public m_ScripCodes1 As New ArrayList
    Public g_DeriPremiumScrip As New ArrayList
    Public g_CashPremiumScrip As New ArrayList
    Dim sParentGroupName As String = ""
    Dim m_IsSaveGroup As Boolean = False
    Dim m_IsSavePreDefineGroup As Boolean = False
    Public DoSaveGroup As Boolean = False
    ''' <summary>
    ''' Each delegate is created once with the form and bound to its handler, so later code can
    ''' reuse that one instance.
    ''' </summary>
    Dim m_dUpdateBcastF1 As New cbUpdateBcastF1(AddressOf UpdateBcastF1_NotInvoke)
    Dim m_UpdateBCastBidOffer As New cbUpdateBcastBidOffer(AddressOf UpdateBcastBidOffer_NonInvoke)

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit dispose; when disposing is False, only the
        ' base cleanup runs.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
