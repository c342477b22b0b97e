Imports BelvoDex.Sync.Visma

' The customer register's integration with Dynamics NAV (customer card, sales order list) and Visma
' Administration (customer record), and its designer container.
Partial Class CustomersUserControl

    Private components As System.ComponentModel.IContainer

    ''' <summary>The customer as the form shows it, for the NAV customer card.</summary>
    Private Function GetNavCustomer() As Sync.Dynamics.NAV.Customer
        Return New Sync.Dynamics.NAV.Customer With {
            .No = NumberTextBox.Text.Trim,
            .Name = NameTextBox.Text.Trim,
            .Address = AddressCheckerTextBox1.Street,
            .PostCode = AddressCheckerTextBox1.Zip,
            .City = AddressCheckerTextBox1.City,
            .VATRegistrationNo = CorporateNumberTextBox.Text.Trim,
            .Contact = ReferenceTextBox.Text.Trim,
            .Email = EmailTextBox.Text.Trim,
            .PhoneNo = PhoneTextBox.Text.Trim}
    End Function

    ''' <summary>
    ''' Creates the customer on a new NAV customer card and gives back the number NAV assigned, or an
    ''' empty string when NAV did not create it.
    ''' </summary>
    Private Function NavCreateCustomerAndReturnNo() As String
        Try
            Sync.Dynamics.NAV.Data.Initilize()
            Dim card As Sync.Dynamics.NAV.navCustomer_Card.Customer_Card = Sync.Dynamics.NAV.Data.CreateCustomer(GetNavCustomer())
            If card Is Nothing OrElse card.No Is Nothing Then Return ""
            Return card.No
        Catch ex As Exception
            Globals.ErrorHandler(ex, "NavCreateCustomerAndReturnNo")
            Return ""
        End Try
    End Function

    ''' <summary>Writes the form's customer to its NAV customer card. False when NAV did not take it.</summary>
    Private Function NavUpdateCustomer() As Boolean
        Try
            Sync.Dynamics.NAV.Data.Initilize()
            Return Sync.Dynamics.NAV.Data.UpdateCustomer(GetNavCustomer()) IsNot Nothing
        Catch ex As Exception
            Globals.ErrorHandler(ex, "NavUpdateCustomer")
            Return False
        End Try
    End Function

    ''' <summary>Writes the saved customer to Visma Administration, creating it there when it is new.</summary>
    Private Sub VismaUpdateCustomer()
        Dim app As VismaAdk = Nothing
        Try
            If Not VismaTools.IsPresentForThisCompany Then Exit Sub
            app = New VismaAdk(VismaTools.CompanyPath2016, VismaTools.CommonPath, Core.Tools.GetRegistryValue("ApiLogg", False, "Integration\Visma Administration\Connection", "BelvoDex"))
            Dim number As String = NumberTextBox.Text.Trim
            If app.GetCustomer(number) Is Nothing Then app.AddCustomer(number)
            app.UpdateCustomer(number, NameTextBox.Text.Trim, AddressCheckerTextBox1.Street, AddressCheckerTextBox1.Zip, AddressCheckerTextBox1.City,
                               CorporateNumberTextBox.Text.Trim, ReferenceTextBox.Text.Trim, MobileTextBox.Text.Trim, EmailTextBox.Text.Trim,
                               PhoneTextBox.Text.Trim, NotesTextBox.Text)
        Catch ex As Exception
            Globals.Logg(ex.Message, "BelvoDex")
        Finally
            If app IsNot Nothing Then app.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Creates the table of the customer's NAV sales orders (number, document date, external document
    ''' number, location code, status), which MainForm fills, and shows it in the NAV order grid.
    ''' </summary>
    Private Sub NavSalesOrderInitialize()
        NavSalesOrderTable = New DataTable("NavSalesOrders")
        With NavSalesOrderTable.Columns
            .Add("Nummer", GetType(String))
            .Add("Orderdatum", GetType(Date))
            .Add("Externt dokumentnr", GetType(String))
            .Add("Lagerställe", GetType(String))
            .Add("Status", GetType(String))
        End With
        NavSalesOrderFilterGrid.Grid.DataSource = NavSalesOrderTable
    End Sub

End Class
