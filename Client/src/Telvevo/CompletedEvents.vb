' Declares the handler signatures for the Telvevo proxy's completion events. Four of them carry a
' specific event-args class that exposes the call's Result. The remove-all handler takes the plain
' AsyncCompletedEventArgs.
Option Strict Off
Option Explicit On

Namespace Telvevo

    ' The Completed delegates and event-args classes this proxy's events and handlers name.

    Public Delegate Sub RemoveAll_UDP_ScripCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub Add_Remove_UDPScripsCompletedEventHandler(ByVal sender As Object, ByVal e As Add_Remove_UDPScripsCompletedEventArgs)

    Public Delegate Sub MarketDepth_UDPScripsCompletedEventHandler(ByVal sender As Object, ByVal e As MarketDepth_UDPScripsCompletedEventArgs)

    ''' <summary>
    ''' WebSerMethod's handler for this event reads Result as a run of fixed-size tick records.
    ''' </summary>
    Public Delegate Sub Add_Remove_UDPScrips_ReturnCompletedEventHandler(ByVal sender As Object, ByVal e As Add_Remove_UDPScrips_ReturnCompletedEventArgs)

    Public Delegate Sub MarketDepth_UDPScrips_ReturnCompletedEventHandler(ByVal sender As Object, ByVal e As MarketDepth_UDPScrips_ReturnCompletedEventArgs)

End Namespace
