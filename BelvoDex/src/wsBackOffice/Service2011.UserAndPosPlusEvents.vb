Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsBackOffice
    
    Partial Public Class Service2011
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Event AddUserCompleted As AddUserCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateUserCompleted As UpdateUserCompletedEventHandler
        
        '''<remarks/>
        Public Event GetUserPasswordCompleted As GetUserPasswordCompletedEventHandler
        
        '''<remarks/>
        Public Event GetUserPassword2Completed As GetUserPassword2CompletedEventHandler
        
        '''<remarks/>
        Public Event RemoveUserCompleted As RemoveUserCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateBalanceCompleted As UpdateBalanceCompletedEventHandler
        
        '''<remarks/>
        Public Event RemoveBalanceCompleted As RemoveBalanceCompletedEventHandler
        
        '''<remarks/>
        Public Event GetIpNumberInfoCompleted As GetIpNumberInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event GetIPCountryCodeFromDnsStuffCompleted As GetIPCountryCodeFromDnsStuffCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateClient5Completed As UpdateClient5CompletedEventHandler
        
        '''<remarks/>
        Public Event PosPlusGetVersionCompleted As PosPlusGetVersionCompletedEventHandler
        
        '''<remarks/>
        Public Event PosPlusGetControlUnitCompleted As PosPlusGetControlUnitCompletedEventHandler
        
        '''<remarks/>
        Public Event PosPlusGetControlCodeCompleted As PosPlusGetControlCodeCompletedEventHandler
        
        '''<remarks/>
        Public Event PosPlusGetControlCode2Completed As PosPlusGetControlCode2CompletedEventHandler
        
        '''<remarks/>
        Public Event PosPlusGetControlCode3Completed As PosPlusGetControlCode3CompletedEventHandler
        
        '''<remarks/>
        Public Event PosPlusGetControlCode4Completed As PosPlusGetControlCode4CompletedEventHandler
        
        '''<remarks/>
        Public Event PosPlusGetControlCode5Completed As PosPlusGetControlCode5CompletedEventHandler
        
        '''<remarks/>
        Public Event GetCashierIdCompleted As GetCashierIdCompletedEventHandler
        
        '''<remarks/>
        Public Event PosPlusUpdateControlCodeCompleted As PosPlusUpdateControlCodeCompletedEventHandler
        
        '''<remarks/>
        Public Event GetVismaInvoicesCompleted As GetVismaInvoicesCompletedEventHandler
        
        '''<remarks/>
        Public Event SetVismaInvoiceNumberCompleted As SetVismaInvoiceNumberCompletedEventHandler
        
        '''<remarks/>
        Public Event GetVismaPaymentsForInvoiceCompleted As GetVismaPaymentsForInvoiceCompletedEventHandler
        
    End Class
    
End Namespace
