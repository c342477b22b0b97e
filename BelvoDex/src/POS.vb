Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Public Class RemoveQuickAccessToolbarCreationFilter
    Implements Infragistics.Win.IUIElementCreationFilter

    Private Sub Infragistics_Win_IUIElementCreationFilter_AfterCreateChildElements(ByVal parent As Infragistics.Win.UIElement) Implements Infragistics.Win.IUIElementCreationFilter.AfterCreateChildElements
        ' Any exception is discarded, so if the removal fails the element simply stays in place.
        Try

            ' When you set quick toolbar to invisible with visible property infragistics uses two different elements to display the quick toolbar (for one I dont remember the element name: something
            ' like ApplyFormatingToolUIElement and QatQuickCustomizeToolUIElement for the other). When you set toolbar position at ribbon bottom for one it uses ApplyFormatingToolUIElement and 
            ' for the other children elements must be recreated, I'm not really sure if the element name is QatQuickCustomizeToolUIElement but anyway if you set toolbar position at ribbon bottom and
            ' supress this element it works.

            If (TypeOf (parent) Is Infragistics.Win.UltraWinToolbars.RibbonCaptionAreaUIElement) Then
                ' This runs for every element the filter sees, but only the ribbon caption area is
                ' changed.
                For i As Integer = 0 To parent.ChildElements.Count - 1
                    If TypeOf parent.ChildElements(i) Is Infragistics.Win.UltraWinToolbars.QatQuickCustomizeToolUIElement Then
                        ' Exit For is required after RemoveAt, because the loop bound was fixed
                        ' from the original Count and the later indices have shifted, so going on
                        ' would read past the end. Only the first match is removed.
                        parent.ChildElements.RemoveAt(i)
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Returning False lets Infragistics build the children normally. The removal then happens
    ''' afterwards in AfterCreateChildElements.
    ''' </summary>
    Private Function Infragistics_Win_IUIElementCreationFilter_BeforeCreateChildElements(ByVal parent As Infragistics.Win.UIElement) As Boolean Implements Infragistics.Win.IUIElementCreationFilter.BeforeCreateChildElements
        '' Return True to suppress the build operation
        Return False
    End Function
End Class
Public Class ReceiptRowsSummaries
    Public Property Quantity As Integer = 0
    Public Property Discount As Decimal = 0
End Class
Public Class PinchosPushParameters
    Public Property DeviceToken As String = ""
    Public Property Message As String = ""
    ''' <summary>
    ''' A push with no category set is sent as food.
    ''' </summary>
    Public Property Category As PushTypes.Category = PushTypes.Category.food
    Public Property Number As Int64 = 0

    Public Class PushTypes
        Public Enum Category
            food
            drink
        End Enum
    End Class

End Class
Public Class PinchosListOfPush
    ''' <summary>
    ''' The list is created with the instance, so it is never Nothing, though it may be empty.
    ''' </summary>
    Public List As New System.Collections.Generic.List(Of PinchosPushParameters)
End Class
Public Class SqlRunQueryInSeprarateThreadParameters
    Public Commmand As String = ""
End Class
Public Class TerminalInfo
    ''' <summary>
    ''' A new instance starts at version 1, not 0.
    ''' </summary>
    Public Property Version As Integer = 1
    Public Property TerminalId As String = ""
    Public Property UsedByCorporateNumber As String = ""
    Public Property UsedByCompanyname As String = ""
    Public Property LicenseKey As String = ""
End Class
''' <summary>
''' These properties have no defaults, so any property left unset stays Nothing. The amount is
''' carried as text, not as a number.
''' </summary>
Public Class SwishPaymentRequest
    Public Property payeePaymentReference As String
    Public Property payerAlias As String
    Public Property payeeAlias As String
    Public Property amount As String
    Public Property message As String

End Class
Public Class SwishPaymentResponse ' Response vid QR begäran
    Public Property id As String
    Public Property payeePaymentReference As String
    Public Property paymentReference As String
    Public Property payerAlias As String
    Public Property payeeAlias As String
    Public Property amount As String
    Public Property message As String
    Public Property status As String
    Public Property dateCreated As String
    Public Property datePaid As String
    Public Property errorCode As String
    Public Property errorMessage As String
End Class

Public Class SwishRefundRequest
    Public Property payerPaymentReference As String
    Public Property originalPaymentReference As String
    Public Property payerAlias As String
    Public Property amount As String
    Public Property message As String

End Class
Public Class SwishRefundResponse
    Public Property id As String
    Public Property payerPaymentReference As String
    Public Property originalPaymentReference As String
    Public Property payerAlias As String
    Public Property amount As String
    Public Property message As String
    Public Property status As String
    Public Property dateCreated As String
    Public Property datePaid As String
    Public Property errorCode As String
    Public Property errorMessage As String
End Class


Public Class RebuyMacro

    Public Property Macro As String = ""
    Public Property Value As String = ""

End Class
