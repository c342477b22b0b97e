Option Strict On
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsBackOffice
    
    Partial Public Class Service2011
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Event ChangeLicenseType2Completed As ChangeLicenseType2CompletedEventHandler
        
        '''<remarks/>
        Public Event GetLicense2Completed As GetLicense2CompletedEventHandler
        
        '''<remarks/>
        Public Event GetLicensesCompleted As GetLicensesCompletedEventHandler
        
        '''<remarks/>
        Public Event GetLicenseAppsCompleted As GetLicenseAppsCompletedEventHandler
        
        '''<remarks/>
        Public Event ExtendLicenseCompleted As ExtendLicenseCompletedEventHandler
        
        '''<remarks/>
        Public Event MoveLicenseCompleted As MoveLicenseCompletedEventHandler
        
        '''<remarks/>
        Public Event SetLicenseClosedCompleted As SetLicenseClosedCompletedEventHandler
        
        '''<remarks/>
        Public Event AddAppCompleted As AddAppCompletedEventHandler
        
        '''<remarks/>
        Public Event AddLicenseCompleted As AddLicenseCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateLicenseCompleted As UpdateLicenseCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateLicenseEmailCompleted As UpdateLicenseEmailCompletedEventHandler
        
        '''<remarks/>
        Public Event DeleteAppCompleted As DeleteAppCompletedEventHandler
        
        '''<remarks/>
        Public Event SetAppEndDateCompleted As SetAppEndDateCompletedEventHandler
        
        '''<remarks/>
        Public Event GetLicenseCountCompleted As GetLicenseCountCompletedEventHandler
        
        '''<remarks/>
        Public Event GetSubscriptionAddOnCompleted As GetSubscriptionAddOnCompletedEventHandler
        
        '''<remarks/>
        Public Event GetCampainCodeCompleted As GetCampainCodeCompletedEventHandler
        
        '''<remarks/>
        Public Event GetInvoiceFeesCompleted As GetInvoiceFeesCompletedEventHandler
        
        '''<remarks/>
        Public Event CreateSubscriptionInvoice3Completed As CreateSubscriptionInvoice3CompletedEventHandler
        
        '''<remarks/>
        Public Event ResendInvoiceCompleted As ResendInvoiceCompletedEventHandler
        
        '''<remarks/>
        Public Event CheckDueDateCompleted As CheckDueDateCompletedEventHandler
        
        '''<remarks/>
        Public Event GetClosedLicenseInvoiceUrlCompleted As GetClosedLicenseInvoiceUrlCompletedEventHandler
        
        '''<remarks/>
        Public Event OpenLicenseCompleted As OpenLicenseCompletedEventHandler
        
        '''<remarks/>
        Public Event SetPaymentCompleted As SetPaymentCompletedEventHandler
        
    End Class
    
End Namespace
