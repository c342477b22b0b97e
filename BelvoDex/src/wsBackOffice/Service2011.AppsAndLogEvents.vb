' Adds public event declarations to a SOAP HTTP client proxy class, one event per named operation,
' each typed by its own delegate. Option Strict Off lets code in this partial class use late
' binding and implicit narrowing conversions. At compile time these members merge with the other
' Service2011 declarations.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsBackOffice
    
    Partial Public Class Service2011
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' None of these events holds any handler logic. Subscribers attach with AddHandler or a
        ''' WithEvents field, and each delegate type sets the signature a handler must match.
        ''' </summary>
        Public Event GetLastInvoiceAddressCompleted As GetLastInvoiceAddressCompletedEventHandler
        
        Public Event CheckIfThereIsUnpaidInvoiceCompleted As CheckIfThereIsUnpaidInvoiceCompletedEventHandler
        
        Public Event UpdateClient3Completed As UpdateClient3CompletedEventHandler
        
        Public Event UpdateClient4Completed As UpdateClient4CompletedEventHandler
        
        Public Event SendEmailToAllCompleted As SendEmailToAllCompletedEventHandler
        
        Public Event SendOneEmailMessageCompleted As SendOneEmailMessageCompletedEventHandler
        
        ''' <summary>
        ''' Raising an event that has no subscribers does nothing in Visual Basic, so callers that
        ''' never attach handlers are unaffected.
        ''' </summary>
        Public Event MaintenanceCompleted As MaintenanceCompletedEventHandler
        
        Public Event GetAppsCompleted As GetAppsCompletedEventHandler
        
        Public Event GetAppStoreAppsCompleted As GetAppStoreAppsCompletedEventHandler
        
        Public Event GetAppStoreAllAppsCompleted As GetAppStoreAllAppsCompletedEventHandler
        
        Public Event GetAllAppsCompleted As GetAllAppsCompletedEventHandler
        
        Public Event LogTerminalIdCompleted As LogTerminalIdCompletedEventHandler
        
        Public Event LogUserCompleted As LogUserCompletedEventHandler
        
        ''' <summary>
        ''' LogUser and LogUser2 are separate events, so a handler attached to one is never invoked
        ''' through the other. The numbered GetSoftwareVersion events below behave the same way.
        ''' </summary>
        Public Event LogUser2Completed As LogUser2CompletedEventHandler
        
        Public Event LogExceptionCompleted As LogExceptionCompletedEventHandler
        
        Public Event GetSoftwareVersion3Completed As GetSoftwareVersion3CompletedEventHandler
        
        Public Event GetSoftwareVersion4Completed As GetSoftwareVersion4CompletedEventHandler
        
        Public Event GetSoftwareVersion5Completed As GetSoftwareVersion5CompletedEventHandler
        
        Public Event GetSoftwareVersion6Completed As GetSoftwareVersion6CompletedEventHandler
        
        Public Event ExceptionCompleted As ExceptionCompletedEventHandler
        
        Public Event ExternalDisplayFetchCompleted As ExternalDisplayFetchCompletedEventHandler
        
        Public Event ExternalDisplayRemoveCompleted As ExternalDisplayRemoveCompletedEventHandler
        
        Public Event CheckIfUserExistsCompleted As CheckIfUserExistsCompletedEventHandler
        
    End Class
    
End Namespace
