' Declares the types a SOAP client for the location-list page service uses: a location record, a
' filter condition, and the completed-event args for a single read. The record and filter
' serialize into the location_list XML namespace, while the event args rethrow any stored failure
' before casting element 0 of the response array to a record.
Option Strict Off
Option Explicit On


Namespace navLocation_List
    
    ''' <summary>
    ''' Each property maps to an XML element in the location_list namespace; all three strings stay
    ''' Nothing until they are set.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/location_list")>  _
    Public Class Location_List
        
        ''' <summary>
        ''' Backing store for Key; it is held as plain text with no check on its form.
        ''' </summary>
        Private keyField As String
        
        Private codeField As String
        
        Private nameField As String
        
        Public Property Key() As String
            Get
                Return Me.keyField
            End Get
            Set
                Me.keyField = value
            End Set
        End Property
        
        Public Property Code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as the item-variants filter: one selector plus one criteria string, serialized
    ''' into this page's namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/location_list")>  _
    Public Class Location_List_Filter
        
        Private fieldField As Location_List_Fields
        
        Private criteriaField As String
        
        Public Property Field() As Location_List_Fields
            Get
                Return Me.fieldField
            End Get
            Set
                Me.fieldField = value
            End Set
        End Property
        
        Public Property Criteria() As String
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Its own namespace keeps this class apart from the item-variants ReadCompletedEventArgs of
    ''' the same name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ReadCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Location_List
            Get
                ' Throws for a failed or cancelled read, so no cast is attempted on a partial
                ' response.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element returns Nothing, and a wrong type throws InvalidCastException.
                Return CType(Me.results(0),Location_List)
            End Get
        End Property
    End Class
End Namespace
