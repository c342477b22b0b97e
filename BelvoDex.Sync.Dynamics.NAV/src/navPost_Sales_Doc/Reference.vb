' Exposes the replies of the asynchronous sales invoice and sales order posting calls. Each class
' stores the reply array and reads three positional values: slot 0 the invoice number, slot 1 the
' success flag, slot 2 the error message. Every getter calls RaiseExceptionIfNecessary first, so
' an errored or cancelled call surfaces as an exception, while the service's own outcome comes
' back through success and errorMessage.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navPost_Sales_Doc
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class PostSalesInvoiceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Needs at least three elements in the order the getters index them; changing that order
        ''' breaks all three properties.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property salesInvoiceNo() As String
            Get
                ' Throws for an errored or cancelled call before any slot is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property success() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' CType of Nothing to Boolean gives False, so a missing flag reads as a failed
                ' post.
                Return CType(Me.results(1),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property errorMessage() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Only a cast to String is done here; no check ties this text to the success flag.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class PostSalesOrderCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same slot layout as the invoice reply, so the same three indexes apply.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property salesInvoiceNo() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Order posting also reports its number through salesInvoiceNo, read from slot 0.
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property success() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property errorMessage() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 2, read after the same guard; a Nothing slot stays Nothing.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
End Namespace
