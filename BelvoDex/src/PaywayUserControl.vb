''' <summary>
''' The payment ways of the sale: a button each for those the licence holds (cash, card and gift
''' card always). A press hides the page and raises ButtonClicked with the payment way; Avbryt
''' raises PayType.None.
''' </summary>
Public Class PaywayUserControl

    ''' <summary>
    ''' Carries the pressed button's Tag; PayType.None means the user cancelled.
    ''' </summary>
    Public Event ButtonClicked(ByVal payWay As Globals.PayType)

    ''' <summary>Payment ways shown for a licensed app: app key, pay type, caption.</summary>
    Private Shared ReadOnly myAppPayways As Object()() = {
        New Object() {"PAYGIRO", Globals.PayType.Autogiro, "Valfritt betalsätt"},
        New Object() {"SWISH", Globals.PayType.Swish, "Swish"},
        New Object() {"KLARNA", Globals.PayType.Klarna, "Klarna"},
        New Object() {"SVEAEKONOMI", Globals.PayType.SveaEkonomi, "Svea Ekonomi"},
        New Object() {"VISMAADMIN", Globals.PayType.VismaOrder, "Order"},
        New Object() {"EEKONOMI", Globals.PayType.VismaOrder, "Order"},
        New Object() {"VBS", Globals.PayType.VismaBusiness, "Order"},
        New Object() {"NAV2015", Globals.PayType.DynamicsNAVOrder, "Order"},
        New Object() {"VISMANET", Globals.PayType.VismaNetOrder, "Order"},
        New Object() {"FORTNOX", Globals.PayType.FortnoxOrder, "Order"}}

    ''' <summary>
    ''' The licence-dependent buttons built in VisibleChanged. They are kept here so the next show
    ''' can remove and dispose them before building new ones.
    ''' </summary>
    Private ReadOnly myAppButtons As New List(Of Infragistics.Win.Misc.UltraButton)

    Public Sub New()
        InitializeComponent()
        ' PaywayButton_Click reads these tags to know which payment way was pressed.
        CashUltraButton.Tag = Globals.PayType.Cash
        CardUltraButton.Tag = Globals.PayType.Card
        GiftCardUltraButton.Tag = Globals.PayType.GiftCard
        InvoiceUltraButton.Tag = Globals.PayType.Invoice
        CouponUltraButton.Tag = Globals.PayType.Coupon
        CancelUltraButton.Tag = Globals.PayType.None
    End Sub

    ''' <summary>The licence's payment ways and their captions are read each time the page shows.</summary>
    Private Sub PaywayUserControl_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Hiding the page does nothing; the buttons are rebuilt only when it becomes visible.
        If Not Visible Then Return
        Try
            Dim licence = Globals.LicenseInfo
            InvoiceUltraButton.Visible = licence IsNot Nothing AndAlso licence.IsAppPresent("PAYINVOICE")
            InvoiceUltraButton.Text = Core.Tools.GetRegistryValue("InvoiceCaption", "Faktura", "Settings", "BelvoDex")
            CouponUltraButton.Visible = licence IsNot Nothing AndAlso licence.IsAppPresent("PAYCOUPON")
            CouponUltraButton.Text = Core.Tools.GetRegistryValue("CouponCaption", "Kupong", "Settings", "BelvoDex")
            ' Without this removal, every show would add another copy of each app button.
            For Each b In myAppButtons
                PaywayFlowLayoutPanel.Controls.Remove(b)
                b.Dispose()
            Next
            myAppButtons.Clear()
            ' With no licence, invoice and coupon are hidden and only the fixed buttons remain.
            If licence Is Nothing Then Return
            Dim shown As New List(Of Globals.PayType)
            For Each payway In myAppPayways
                Dim payType = CType(payway(1), Globals.PayType)
                ' Several app keys map to the same PayType, so the first present key in table
                ' order wins. For example, a licence holding both VISMAADMIN and EEKONOMI gets a
                ' single "Order" button.
                If shown.Contains(payType) OrElse Not licence.IsAppPresent(CStr(payway(0))) Then Continue For
                shown.Add(payType)
                Dim caption As String = CStr(payway(2))
                ' Only the Autogiro caption can be overridden from the registry; the others come
                ' from the table.
                If payType = Globals.PayType.Autogiro Then caption = Core.Tools.GetRegistryValue("AutogiroCaption", caption, "Settings", "BelvoDex")
                ' Copies the fixed buttons' size and font so the dynamic ones match them in the
                ' flow panel.
                Dim b As New Infragistics.Win.Misc.UltraButton With {.Text = caption, .Tag = payType, .Size = CashUltraButton.Size, .Font = CardUltraButton.Font}
                ' Dynamic buttons share the fixed buttons' click handler; their Tag holds the
                ' payment way.
                AddHandler b.Click, AddressOf PaywayButton_Click
                myAppButtons.Add(b)
                PaywayFlowLayoutPanel.Controls.Add(b)
                ' Moving the new button to Cancel's current index puts it just before Cancel.
                ' Cancel therefore stays after every app button, and the app buttons keep table
                ' order.
                PaywayFlowLayoutPanel.Controls.SetChildIndex(b, PaywayFlowLayoutPanel.Controls.IndexOf(CancelUltraButton))
            Next
        Catch ex As Exception
            ' On an error, the buttons built so far stay on the page.
            ErrorHandler(ex, "PaywayUserControl.VisibleChanged")
        End Try
    End Sub

    Private Sub PaywayButton_Click(sender As Object, e As EventArgs) Handles CashUltraButton.Click, CardUltraButton.Click, GiftCardUltraButton.Click, InvoiceUltraButton.Click, CouponUltraButton.Click, CancelUltraButton.Click
        ' The page is hidden before the event, so the handler can show the next page in its place.
        Dim payWay = CType(DirectCast(sender, Control).Tag, Globals.PayType)
        Visible = False
        RaiseEvent ButtonClicked(payWay)
    End Sub

End Class
