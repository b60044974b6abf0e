' Declares the completion events of a SOAP web service client class, one per service operation,
' each typed by its own handler delegate. Each name is an operation name with Completed appended,
' the naming the event-based asynchronous pattern uses to report that an operation has finished.
' Option Strict Off allows implicit narrowing conversions and late binding throughout this file.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TLService
    
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Raising a Visual Basic event that has no subscribers does nothing, so a handler must be
        ''' attached before the result it is meant to catch is raised.
        ''' </summary>
        Public Event TLSecurityCheckCompleted As TLSecurityCheckCompletedEventHandler
        
        Public Event MappedClientsRequestCompleted As MappedClientsRequestCompletedEventHandler
        
        ''' <summary>
        ''' Each New or New1 variant is its own event; handlers on the base operation's event are
        ''' not invoked when the variant's event is raised.
        ''' </summary>
        Public Event MappedClientsRequestNewCompleted As MappedClientsRequestNewCompletedEventHandler
        
        Public Event MappedClientsCompleted As MappedClientsCompletedEventHandler
        
        Public Event ForgotPasswordCompleted As ForgotPasswordCompletedEventHandler
        
        Public Event UploadFileCompleted As UploadFileCompletedEventHandler
        
        Public Event BodrahvttCompleted As BodrahvttCompletedEventHandler
        
        Public Event BodrahvttNewCompleted As BodrahvttNewCompletedEventHandler
        
        Public Event AvailableMargin_NewCompleted As AvailableMargin_NewCompletedEventHandler
        
        Public Event FnooutStandingNewCompleted As FnooutStandingNewCompletedEventHandler
        
        Public Event GetLatestScripChangesCompleted As GetLatestScripChangesCompletedEventHandler
        
        Public Event WhatISMyIPCompleted As WhatISMyIPCompletedEventHandler
        
        Public Event OrderEntryRequestCompleted As OrderEntryRequestCompletedEventHandler
        
        Public Event OrderEntryRequestNewCompleted As OrderEntryRequestNewCompletedEventHandler
        
        Public Event HOCallRequestCompleted As HOCallRequestCompletedEventHandler
        
        Public Event HOCallRequestNewCompleted As HOCallRequestNewCompletedEventHandler
        
        Public Event HOCallRequestNew1Completed As HOCallRequestNew1CompletedEventHandler
        
        Public Event HoCallForBcastServerCompleted As HoCallForBcastServerCompletedEventHandler
        
        Public Event GetIndicesCompleted As GetIndicesCompletedEventHandler
        
        Public Event SetSelectedClientCodeCompleted As SetSelectedClientCodeCompletedEventHandler
        
        Public Event CheckDLLsVersionForManagerCompleted As CheckDLLsVersionForManagerCompletedEventHandler
        
        Public Event CheckDLLsVersionCompleted As CheckDLLsVersionCompletedEventHandler
        
        ''' <summary>
        ''' GetIndiceValueCompleted and GetIndicesCompleted are separate events despite their
        ''' near-identical names, so a handler attached to one never sees the other's results.
        ''' </summary>
        Public Event GetIndiceValueCompleted As GetIndiceValueCompletedEventHandler
        
    End Class
    
End Namespace
