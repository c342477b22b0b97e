' Loads a customer DataRow into the edit fields, blanks them, creates and saves customers in
' CustomersTable, deletes the selected grid rows and passes selected numbers to the SMS dialog.
' The shared flag myIsInProgress is raised while code fills fields, so the change handlers' call
' to FormHasChanged ignores programmatic edits. FormHasChanged raises the same flag after the
' first real edit, so the edit notice fires once until a later reset. ID holds the current
' customer: 0 means new, and Save inserts a minimal row, then reloads it by ID and writes every
' field. License checks for NAV2015, VISMAADMIN and MEMBER switch numbering, deletion and the
' extra member fields.
Imports System.IO
Imports BelvoDex.Core
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports BelvoDex.Design
Imports BelvoDex.Integration.Visma

Partial Public Class CustomersUserControl
  Inherits UserControl

  ''' <summary>
  ''' Fills every field from the row and keeps the row in myUndoDataRow so UndoChanges can show it
  ''' again; errors go to ErrorHandler and the in-progress flag is always cleared in Finally.
  ''' </summary>
  Public Sub ShowData(ByVal DataRow As DataRow)
    Try
      If DataRow Is Nothing Then Exit Sub

      ' A detached row belongs to no table, so instead of showing it the filter text is cleared
      ' and the grid reloaded.
      If DataRow.RowState = DataRowState.Detached Then
        Me.FilterGrid.FilterTextBox.Text = ""
        RefreshGrid()
        Exit Sub
      End If

      ' Keeps the TextChanged and CheckedChanged events raised by the assignments below from
      ' marking the form as edited.
      myIsInProgress = True
      myUndoDataRow = DataRow

      If ID = 0 And DataRow Is Nothing Then
        BlankForm()
      ElseIf DataRow IsNot Nothing Then

        ' Null columns are overwritten in the row itself with "" (or 0 for NotWantSms), so the
        ' direct assignments to Text and Checked below never receive DBNull; the shown row is
        ' changed as a side effect.
        If DataRow.Item("Name") Is DBNull.Value Then DataRow.Item("Name") = ""
        If DataRow.Item("Address") Is DBNull.Value Then DataRow.Item("Address") = ""
        If DataRow.Item("ZipCode") Is DBNull.Value Then DataRow.Item("ZipCode") = ""
        If DataRow.Item("City") Is DBNull.Value Then DataRow.Item("City") = ""
        If DataRow.Item("Country") Is DBNull.Value Then DataRow.Item("Country") = ""
        If DataRow.Item("Phone") Is DBNull.Value Then DataRow.Item("Phone") = ""
        If DataRow.Item("Number") Is DBNull.Value Then DataRow.Item("Number") = ""
        If DataRow.Item("CorporateNumber") Is DBNull.Value Then DataRow.Item("CorporateNumber") = ""
        If DataRow.Item("Reference") Is DBNull.Value Then DataRow.Item("Reference") = ""
        If DataRow.Item("Mobile") Is DBNull.Value Then DataRow.Item("Mobile") = ""
        If DataRow.Item("Email") Is DBNull.Value Then DataRow.Item("Email") = ""
        If DataRow.Item("Notes") Is DBNull.Value Then DataRow.Item("Notes") = ""
        If DataRow.Item("NotWantSms") Is DBNull.Value Then DataRow.Item("NotWantSms") = 0

        ' ID now names the displayed customer, which Save uses to decide between insert and
        ' update.
        ID = DataRow.Item("ID")

        NameTextBox.Text = DataRow.Item("Name")

        With AddressCheckerTextBox1
          .Street = DataRow.Item("Address")
          .Zip = DataRow.Item("ZipCode")
          .City = DataRow.Item("City")
          .Country = DataRow.Item("Country")
          .FormatAddress(True)
          .isValidated = False
        End With

        PhoneTextBox.Text = DataRow.Item("Phone")
        NumberTextBox.Text = DataRow.Item("Number")
        ' With the VISMAADMIN license the customer number cannot be edited here.
        NumberTextBox.Enabled = Not Globals.LicenseInfo.IsAppPresent("VISMAADMIN")
        CorporateNumberTextBox.Text = DataRow.Item("CorporateNumber")
        ReferenceTextBox.Text = DataRow.Item("Reference")
        MobileTextBox.Text = DataRow.Item("Mobile")
        EmailTextBox.Text = DataRow.Item("Email")
        NotesTextBox.Text = DataRow.Item("Notes")
        ' The value converts implicitly to Boolean, so a replaced null of 0 shows as unchecked.
        NotWantSmsCheckBox.Checked = DataRow.Item("NotWantSms")

        ' With no stored photo the picture box is hidden and the button for choosing an image is
        ' shown instead; with a photo the reverse.
        If DataRow.Item("Photo") Is DBNull.Value Then
          With PhotoUltraPictureBox
            .Image = Nothing
            .Visible = False
          End With
          ImageUltraButton.Visible = True
        Else
          ' The stored bytes are decoded through a MemoryStream by Image.FromStream.
          Dim b() As Byte = DataRow.Item("Photo")
          Dim ms As New MemoryStream(b)
          Dim img As Image = Image.FromStream(ms)
          With PhotoUltraPictureBox
            .Image = img
            .Visible = True
          End With
          ms = Nothing
          ImageUltraButton.Visible = False
        End If

        ' Long names are cut for the heading: a 60-character name shows its first 50 characters
        ' followed by "...".
        If NameTextBox.TextLength > 50 Then
          NameHeadingLabel.Text = NameTextBox.Text.Substring(0, 50) & "..."
        Else
          NameHeadingLabel.Text = NameTextBox.Text
        End If


        Try
          ' A null creation time falls back to today's date; any conversion failure leaves the
          ' label empty.
          CreatedDateLabel.Text = If(Not DataRow.Item("CreatedDateTime") Is DBNull.Value, FormatDateTime(DataRow.Item("CreatedDateTime"), DateFormat.ShortDate), FormatDateTime(Now(), DateFormat.ShortDate))
        Catch ex As Exception
          CreatedDateLabel.Text = ""
        End Try

        Try
          ' A null ModifiedDateTime cannot be converted to a date, so the catch shows "(aldrig)".
          ModifiedDateLabel.Text = FormatDateTime(DataRow.Item("ModifiedDateTime"), DateFormat.ShortDate)
        Catch ex As Exception
          ModifiedDateLabel.Text = "(aldrig)"
        End Try

        Try
          Dim SQLData As New SQLData(Globals.ConnectionString)
          ' The newest cash row for this customer is taken as the one with the highest ID; its
          ' time goes into the caption and its date into the date label.
          Dim Table As DataTable = SQLData.GetTable("SELECT TOP 1 CreatedDateTime FROM CashRowsTable WHERE CustomerID=" & CLng(DataRow("ID")).ToString & " ORDER BY ID DESC", "CashRowsTable", False)
          If Table.Rows.Count > 0 Then
            PurchaseLabel.Text = String.Format("Senast handlat ({0}):", FormatDateTime(Table.Rows(0).Item("CreatedDateTime"), DateFormat.ShortTime))
            PurchaseDateLabel.Text = FormatDateTime(Table.Rows(0).Item("CreatedDateTime"), DateFormat.ShortDate)
          Else
            PurchaseLabel.Text = "Senast handlat:"
            PurchaseDateLabel.Text = "(aldrig)"
          End If
        Catch ex As Exception
          PurchaseDateLabel.Text = "(aldrig)"
        End Try

        ' Member fields are filled only with the MEMBER license; ToString turns nulls into "".
        If Globals.LicenseInfo.IsAppPresent("MEMBER") Then

          SexTextBox.Text = DataRow.Item("Sex").ToString
          BankAccountTextBox.Text = DataRow.Item("BankAccount").ToString
          BankTextBox.Text = DataRow.Item("BankName").ToString
          MemberStartDateTextBox.Text = DataRow.Item("MemberStart").ToString
          MemberEndDateTextBox.Text = DataRow.Item("MemberEnd").ToString
          DirectDebitTextBox.Text = DataRow.Item("DirectDebit").ToString

        End If

        Me.Enabled = True

      End If

    Catch ex As Exception
      ErrorHandler(ex, "")
    Finally
      myIsInProgress = False
    End Try

  End Sub

  ''' <summary>
  ''' Prepares the form for a new customer: ID is set to 0 so the next Save inserts, and a suggested
  ''' customer number is filled in.
  ''' </summary>
  Public Sub Add(Optional ByVal barCode As String = "")

    Dim Added As Boolean = False

    Try
      myIsInProgress = True

      UltraTabControl1.Enabled = True

      RaiseEvent CustomersEnable(False)

      NameHeadingLabel.Text = "Ny kund"

      ID = 0

      BlankForm()

      Dim SQLData As New SQLData(Globals.ConnectionString)
      Try
        ' Suggests the next number as the highest Number among rows where dbo.isReallyInteger
        ' returns 1, plus one; with numbers "7", "12" and "A3" the maximum is 12 and the box shows
        ' "13". A failing query gives "1".
        Dim CustomerNumber As Long = SQLData.RunQuery("select max(convert(bigint,Number)) as CustomerNumber from CustomersTable where dbo.isReallyInteger(Number)=1", True, True, 0)
        NumberTextBox.Text = (CustomerNumber + 1).ToString
      Catch ex As Exception
        NumberTextBox.Text = "1"
      End Try

      ' With NAV2015 the number is read-only and only a placeholder, because Save fetches the real
      ' number from NAV.
      If Globals.LicenseInfo.IsAppPresent("NAV2015") Then
        With NumberTextBox
          .ReadOnly = True
          .Text = "(hämtas från NAV när kunden sparas)"
        End With
      End If

    Catch ex As Exception
      ErrorHandler(ex, "CustomersUserControl.Add")
    Finally
      myIsInProgress = False
      Me.Enabled = True

      If Not Added Then RaiseEvent CustomersEnable(False)

      ' Focus is placed in the name field after the form is enabled, whether or not an error
      ' occurred.
      NameTextBox.Focus()
    End Try

  End Sub

  ''' <summary>
  ''' Saves in two steps: a new customer is first inserted with only name and creation data, then
  ''' the row is reloaded by ID and all fields are written and saved again.
  ''' </summary>
  Public Sub Save()

    Dim Saved As Boolean = False
    Dim Added As Boolean = False

    Try

      Dim CustomersTable As New SqlTable(Globals.ConnectionString, "CustomersTable", True, "*", "", "", True)

      ' ID of 0 or less means the form holds a customer not yet stored.
      If ID <= 0 Then

        If Globals.LicenseInfo.IsAppPresent("NAV2015") Then
          Dim customerNumberTextBox As TextBox = NumberTextBox
          With customerNumberTextBox
            .ReadOnly = True
            .Text = "(hämtar...)"
            ' DoEvents lets the placeholder text repaint before the NAV call blocks.
            Application.DoEvents()
            Dim newNumberString As String = NavCreateCustomerAndReturnNo()
            ' An empty answer from NAV aborts before anything is inserted, leaving ID at 0 so a
            ' new Save retries; the Finally block still runs on this exit.
            If newNumberString.Trim.Length = 0 Then
              .Text = "(kunde inte hämta nytt nummer, försök spara igen)"
              Application.DoEvents()
              Exit Sub
            End If
            .Text = newNumberString
          End With
        End If

        Added = True

        ' Only the name and creation fields are set here; everything else is written in the update
        ' step below.
        Dim Row As DataRow = CustomersTable.NewRow

        Row.Item("Name") = NameTextBox.Text

        Row.Item("CreatedBy") = Environment.MachineName & "\" & Environment.UserName
        Row.Item("CreatedDateTime") = Date.Now

        CustomersTable.Rows.Add(Row)

        CustomersTable.Save(True)

        ' The key assigned on insert is read back so the reload below finds the new row.
        ID = CustomersTable.ID


      ElseIf Globals.LicenseInfo.IsAppPresent("NAV2015") Then

        ' For an existing customer under NAV2015, NAV is updated first; if that fails the method
        ' exits and the local row is left unchanged.
        With MessageLabel
          .Text = "Uppdaterar kunden i Dynamics NAV"
          .ForeColor = Color.Green
        End With

        Application.DoEvents()

        If Not NavUpdateCustomer() Then

          With MessageLabel
            .Text = "Kan inte uppdatera kunden i Dynamics NAV"
            .ForeColor = Color.Red
          End With

          Application.DoEvents()
          Exit Sub

        End If

      End If


      ' Reloads the current row by ID so both new and existing customers go through the same
      ' update code.
      CustomersTable.GetRows("*", "ID=" & Me.ID.ToString, "", False)

      If CustomersTable.Rows.Count > 0 Then

        With CustomersTable.Rows(0)

          .BeginEdit()

          .Item("Name") = NameTextBox.Text
          .Item("Address") = AddressCheckerTextBox1.Street
          .Item("ZipCode") = AddressCheckerTextBox1.Zip
          .Item("City") = AddressCheckerTextBox1.City
          .Item("Country") = AddressCheckerTextBox1.Country
          .Item("Phone") = PhoneTextBox.Text
          .Item("Number") = NumberTextBox.Text
          .Item("CorporateNumber") = CorporateNumberTextBox.Text
          .Item("Reference") = ReferenceTextBox.Text
          .Item("Mobile") = MobileTextBox.Text
          .Item("Email") = EmailTextBox.Text
          .Item("Notes") = NotesTextBox.Text
          .Item("NotWantSms") = NotWantSmsCheckBox.Checked

          'Read from file if new file selected
          If Not myImageFileName.Length = 0 Then
            ' myImageFileName drives the photo: empty leaves it untouched, "nothing" clears it,
            ' and any other value is read as a file path whose bytes are stored; it is reset to ""
            ' afterwards so later saves do not reload the image.
            Globals.DebugLogg("SaveArticle.Image")
            If Not myImageFileName = "nothing" Then
              If File.Exists(myImageFileName) Then
                Dim fs As New FileStream(myImageFileName, FileMode.OpenOrCreate, FileAccess.Read)
                ' The byte array is sized from the file length, e.g. a 2048-byte file gives
                ' indexes 0 to 2047.
                Dim b(CInt(fs.Length) - 1) As Byte
                fs.Read(b, 0, fs.Length)
                fs.Close()
                .Item("Photo") = b
                fs = Nothing
              End If
            Else
              .Item("Photo") = DBNull.Value
            End If
            myImageFileName = ""

          End If

          .Item("ModifiedBy") = Environment.MachineName & "\" & Environment.UserName
          .Item("ModifiedDateTime") = Date.Now

          ' Member columns are written only with the MEMBER license, matching what ShowData fills.
          If Globals.LicenseInfo.IsAppPresent("MEMBER") Then

            .Item("Sex") = SexTextBox.Text
            .Item("BankAccount") = BankAccountTextBox.Text
            .Item("BankName") = BankTextBox.Text
            .Item("MemberStart") = MemberStartDateTextBox.Text
            .Item("MemberEnd") = MemberEndDateTextBox.Text
            .Item("DirectDebit") = DirectDebitTextBox.Text

          End If

          .EndEdit()

          CustomersTable.Save(True)

          MessageLabel.Text = ""

          ' Visma is updated only after the local row has been saved.
          If Globals.LicenseInfo.IsAppPresent("VISMAADMIN") Then
            VismaUpdateCustomer()
          End If

          ' The address is marked as not validated after each save, as ShowData also does.
          AddressCheckerTextBox1.isValidated = False

        End With
      End If

    Catch ex As Exception
      ErrorHandler(ex, "CustomersUserControl.Save")
    Finally
      ' Runs on every exit from the Try, including the early exits: the list is re-enabled and the
      ' grid reloaded on the current ID. For a new customer with the registry value
      ' FilterTimer.Article at 0, a filter on the ID is run; otherwise RefreshGrid is called with
      ' the ID column and value.
      If Not Saved Then
        RaiseEvent CustomersEnable(True)
        If Added And GetRegistryValue("FilterTimer.Article", True, "Settings", "BelvoDex") = 0 Then
          FilterGrid.RunFilter(String.Format("ID={0}", ID), True, False)
        Else
          FilterGrid.RefreshGrid("ID", ID, True, False)
        End If

      End If
      myIsInProgress = False
    End Try

  End Sub

  ''' <summary>
  ''' Deletes every selected grid row after confirmation; with NAV2015 or VISMAADMIN it only shows a
  ''' message, as deletion must happen in those systems.
  ''' </summary>
  Public Sub Delete()

    Try

      If Globals.LicenseInfo.IsAppPresent("NAV2015") Then
        MsgBox("Kunden kan bara tas bort i Dynamics NAV.", MsgBoxStyle.Information, "Ta bort")
        Exit Sub
      End If

      Dim textStringEx As String = ""

      If Globals.LicenseInfo.IsAppPresent("VISMAADMIN") Then
        MsgBox("Kunden måste du ta bort i Visma Administration och göra en fullständig synkronisering med BelvoDex Sync Center.", MsgBoxStyle.Information, "Ta bort")
        Exit Sub
      End If

      ' The question names the count when more than one row is selected, e.g. three rows give "de
      ' 3 markerade kunderna"; a single row gives "markerad kund".
      If MsgBox("Vill du ta bort " & IIf(FilterGrid.Grid.Selected.Rows.Count > 1, "de " & FilterGrid.Grid.Selected.Rows.Count & " markerade kunderna", "markerad kund") & "?" & textStringEx, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ta bort") = MsgBoxResult.Yes Then
        Dim SQLData As New SQLData(Globals.ConnectionString)
        ' Each selected row is removed with its own DELETE by ID.
        For Each Row As UltraGridRow In FilterGrid.Grid.Selected.Rows
          Dim UpdateString As String = String.Format("DELETE FROM CustomersTable WHERE ID={0}", CLng(Row.Cells("ID").Value).ToString)
          SQLData.RunQuery(UpdateString, False, True, 0)
        Next
        ' The form is cleared and the grid reloaded once all deletions have run.
        BlankForm()
        Me.Enabled = True
        RefreshGrid()
      End If

    Catch ex As Exception
      ErrorHandler(ex, "CustomersUserControl.Delete")
    End Try

  End Sub

  ''' <summary>
  ''' Clears every field, including the member fields regardless of license, with the in-progress
  ''' flag raised so clearing does not count as an edit.
  ''' </summary>
  Public Sub BlankForm()

    Try
      myIsInProgress = True

      MessageLabel.Text = ""
      NameHeadingLabel.Text = ""

      NameTextBox.Text = ""

      With AddressCheckerTextBox1
        .Street = ""
        .Zip = ""
        .City = ""
        .Country = ""
        .Text = ""
      End With

      NumberTextBox.Text = ""
      CorporateNumberTextBox.Text = ""
      PhoneTextBox.Text = ""
      ReferenceTextBox.Text = ""
      MobileTextBox.Text = ""
      EmailTextBox.Text = ""

      ' The photo is removed and the button for choosing a new one is shown.
      ImageUltraButton.Visible = True
      PhotoUltraPictureBox.Image = Nothing
      NotesTextBox.Text = ""

      SexTextBox.Text = ""
      BankAccountTextBox.Text = ""
      BankTextBox.Text = ""
      MemberStartDateTextBox.Text = ""
      MemberEndDateTextBox.Text = ""
      DirectDebitTextBox.Text = ""
      NotWantSmsCheckBox.Checked = False

      myIsInProgress = False
    Catch ex As Exception
      ErrorHandler(ex, "CustomerUserControl.BlankForm")
    End Try

  End Sub

  ''' <summary>
  ''' Discards edits by re-enabling the list, turning off the save button and showing the stored row
  ''' again through ShowData.
  ''' </summary>
  Public Sub UndoChanges()

    Try
      RaiseEvent CustomersEnable(True)
      RaiseEvent SetSaveButton(False)
      ShowData(myUndoDataRow)
      ' The address is formatted again only when the registry setting ShowCustomerAddressDialog is
      ' on.
      If GetRegistryValue("ShowCustomerAddressDialog", True, "Settings", "BelvoDex") Then AddressCheckerTextBox1.FormatAddress(True)
    Catch ex As Exception
      ErrorHandler(ex, "CustomersUserControl.UndoChanges")
    End Try

  End Sub


  Public Sub ChangeClientDatabase()


    Try
      myIsInProgress = True 'Prevent dirty check 

      ' Both grids are set up again for the newly selected database.
      InitlizeOrderFilterGrid()
      InitlizeFilterGrid()

    Catch ex As Exception
      ErrorHandler(ex, "CustomersUserControl.ChangeClientDatabase")
    Finally
      myIsInProgress = False
    End Try
  End Sub

  ''' <summary>
  ''' Collects numbers from the selected rows and opens the SMS dialog with them, or shows an error
  ''' when none remain.
  ''' </summary>
  Public Sub SendSms()

    Try


      Dim MobileList As New List(Of String)

      For Each Row As UltraGridRow In FilterGrid.Grid.Selected.Rows
        ' A row's mobile is added when it is non-empty and NotWantSms is not True; a null
        ' NotWantSms counts as consenting.
        If Row.Cells("Mobile").Value.ToString.Length > 0 AndAlso Not (Row.Cells("NotWantSms").Value IsNot DBNull.Value AndAlso CBool(Row.Cells("NotWantSms").Value)) Then MobileList.Add(Row.Cells("Mobile").Value)

        ' With NAV2015 the phone number is also added under the same rule, so one row can add two
        ' numbers.
        If Globals.LicenseInfo.IsAppPresent("NAV2015") Then
          If Row.Cells("Phone").Value.ToString.Length > 0 AndAlso Not (Row.Cells("NotWantSms").Value IsNot DBNull.Value AndAlso CBool(Row.Cells("NotWantSms").Value)) Then MobileList.Add(Row.Cells("Phone").Value)
        End If
      Next

      If MobileList.Count > 0 Then
        Dim SmsGuideDialog As New BelvoDex.SmsGuideDialog(MobileList)
        SmsGuideDialog.ShowDialog(Me)
      Else
        MsgBox("Det finns inga telefonnummer att skicka till!", MsgBoxStyle.Critical, "Skicka SMS")
      End If

    Catch ex As Exception
      ErrorHandler(ex, "CustomersSms")
    End Try


  End Sub


  ''' <summary>
  ''' Returns True only for the first change after the in-progress flag was cleared, showing the
  ''' changed message and raising IsInEditMode; later changes return False until the flag is reset.
  ''' With VISMANET it always returns False, and on an error it returns True.
  ''' </summary>
  Private Function FormHasChanged() As Boolean

    Try

      If Globals.LicenseInfo.IsAppPresent("VISMANET") Then Return False

      If myIsInProgress Then Return False

      WriteConsole("FormHasChanged")

      With MessageLabel
        .Text = myChangedMessage
        .ForeColor = Globals.ControlAppearance.ForeColor
      End With

      RaiseEvent IsInEditMode()

      ' Setting the flag suppresses repeated notices for each keystroke.
      myIsInProgress = True

      Return True

    Catch ex As Exception
      ErrorHandler(ex, "CustomersUserControl.FormHasChanged") : FormHasChanged = True
    End Try

  End Function

  ''' <summary>
  ''' Records the field that last received focus and clears the grid's matching reference; errors
  ''' are swallowed.
  ''' </summary>
  Private Sub Controls_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    AddressCheckerTextBox1.Enter, NameTextBox.Enter, PhoneTextBox.Enter, ReferenceTextBox.Enter, MobileTextBox.Enter, EmailTextBox.Enter, _
    NotesTextBox.Enter, NumberTextBox.Enter, CorporateNumberTextBox.Enter, _
    NotWantSmsCheckBox.Enter, _
    SexTextBox.Enter, BankAccountTextBox.Enter, BankTextBox.Enter, MemberStartDateTextBox.Enter, MemberEndDateTextBox.Enter, DirectDebitTextBox.Enter

    Try
      myLastFocuesControl = sender
      FilterGrid.LastFocuesControl = Nothing
    Catch ex As Exception
    End Try

  End Sub

  ''' <summary>
  ''' Every user-editable field reports changes through FormHasChanged, so this list must match the
  ''' fields filled in ShowData.
  ''' </summary>
  Private Sub Controls_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    AddressCheckerTextBox1.TextChanged, NameTextBox.TextChanged, NumberTextBox.TextChanged, CorporateNumberTextBox.TextChanged, ReferenceTextBox.TextChanged, MobileTextBox.TextChanged, EmailTextBox.TextChanged, PhoneTextBox.TextChanged, NotesTextBox.TextChanged, _
    NotWantSmsCheckBox.CheckedChanged, _
    SexTextBox.TextChanged, BankAccountTextBox.TextChanged, BankTextBox.TextChanged, MemberStartDateTextBox.TextChanged, MemberEndDateTextBox.TextChanged, DirectDebitTextBox.TextChanged
    Try
      FormHasChanged()
    Catch ex As Exception
    End Try

  End Sub

#Region "order list"

  ''' <summary>
  ''' Sets up the order grid once; the flag is set only after success, so a failed setup is tried
  ''' again on the next call.
  ''' </summary>
  Public Sub InitlizeOrderFilterGrid()


    If HasInitlizeOrderFilterGrid Then Exit Sub

    Globals.DebugLogg("InitlizeOrderFilterGrid")


    Try

      With OrderFilterGrid
        .Name = "Orders"

        .HideFilterComboBox()
        .HideFilterSearch()
        .BringToFront()

        .FilterTextRunDelay = 1000
        .FieldTranslationDictionary = Globals.TranslationDictionary

        ' With VISMAADMIN the grid is bound to an empty list of orders; otherwise to the empty
        ' two-table DataSet from CreateOrderData.
        If Globals.LicenseInfo.IsAppPresent("VISMAADMIN") Then
          Dim orders As New List(Of BelvoDex.Sync.Visma.Order)
          OrderFilterGrid.Grid.DataSource = orders
        Else
          OrderFilterGrid.Grid.DataSource = CreateOrderData()

        End If

        .Visible = True
      End With

      HasInitlizeOrderFilterGrid = True

    Catch ex As Exception
      ErrorHandler(ex, "CustomersUserControl.InitlizeOrderFilterGrid")
    End Try

  End Sub

  ''' <summary>
  ''' Opens the Visma connection for this company, binds its order table to the grid and always
  ''' closes the connection in Finally; errors are only shown when no debugger is attached.
  ''' </summary>
  Private Sub InitilizeVismaOrders()

    Try
      Globals.DebugLogg("CustomersUserControl.InitlizeOrderFilterGrid.IsVismaIsPresent")
      If VismaTools.IsPresentForThisCompany() Then
        Dim VA As Sync.Visma.VismaAdk = Nothing
        Try
          VA = New Sync.Visma.VismaAdk(VismaTools.CompanyPath, VismaTools.CommonPath, CBool(GetRegistryValue("VismaApiLogg", False, "Sync", "BelvoDex")))
          OrderFilterGrid.Grid.DataSource = VA.CreateOrderTable()
        Catch ex As Exception
          If Not Debugger.IsAttached Then ErrorHandler(ex, "CustomersUserControl.InitilizeVismaOrders")
        Finally
          If VA IsNot Nothing Then VA.Close()
          VA = Nothing
        End Try
      End If
    Catch ex As Exception
      ErrorHandler(ex, "InitilizeVismaOrders")

    End Try


  End Sub

  ''' <summary>
  ''' Builds an empty Orders DataSet with an Order table and an Article table linked by the relation
  ''' "Rel" on their first column, OrderNumber, giving the grid a parent-child link. On failure an
  ''' empty DataSet with the same name is returned.
  ''' </summary>
  Private Function CreateOrderData() As DataSet

    Try
      Dim DataSet As New DataSet("Orders")

      Dim DataTableOrder As New DataTable("Order")

      DataTableOrder.Columns.Add(New DataColumn("OrderNumber", GetType(String)))
      DataTableOrder.Columns.Add(New DataColumn("OrderDate", GetType(Date)))
      DataTableOrder.Columns.Add(New DataColumn("TotalExclVat", GetType(Double)))
      DataTableOrder.Columns.Add(New DataColumn("TotalInclVat", GetType(Double)))
      DataTableOrder.Columns.Add(New DataColumn("InclVat", GetType(Boolean)))
      DataTableOrder.Columns.Add(New DataColumn("Reference", GetType(String)))
      DataTableOrder.Columns.Add(New DataColumn("YourOrderNumber", GetType(String)))

      DataSet.Tables.Add(DataTableOrder)

      Dim DataTableArticle As New DataTable("Article")

      DataTableArticle.Columns.Add(New DataColumn("OrderNumber", GetType(String)))
      DataTableArticle.Columns.Add(New DataColumn("Number", GetType(String)))
      DataTableArticle.Columns.Add(New DataColumn("Name", GetType(String)))
      DataTableArticle.Columns.Add(New DataColumn("Unit", GetType(String)))
      DataTableArticle.Columns.Add(New DataColumn("Price", GetType(Double)))
      DataTableArticle.Columns.Add(New DataColumn("Quantity", GetType(Double)))
      DataTableArticle.Columns.Add(New DataColumn("Discount", GetType(Double)))
      DataTableArticle.Columns.Add(New DataColumn("Vat", GetType(Double)))
      DataTableArticle.Columns.Add(New DataColumn("Total", GetType(Double)))

      DataSet.Tables.Add(DataTableArticle)

      DataSet.Relations.Add("Rel", DataTableOrder.Columns(0), DataTableArticle.Columns(0))

      Return DataSet

    Catch ex As Exception
      Return New DataSet("Orders")
    End Try

  End Function

#End Region

End Class
