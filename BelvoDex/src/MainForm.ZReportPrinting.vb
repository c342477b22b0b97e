' Holds the main form's Z/X report printing and two accounting helpers. ZPrintInfo shows the
' status bar and sets up a PrintDocument's margins and page width from the chosen printer and its
' paper sizes. It then hands the printing itself to ZPrintInfoWithResume. Errors go to
' ErrorHandler, and the status bar is hidden again in every case. The round-off routine balances a
' table of Amount rows, and GetAccountName looks up account names.
Imports BelvoDex.Core
Imports BelvoDex.Core.Plugins
Imports BelvoDex.Common
Imports BelvoDex.Core.Tools
Imports BelvoDex.Core.MessageBoxExtensions
Imports BelvoDex.Pos
Imports BelvoDex.Plugins
Imports BelvoDex.Core.Extensions
Imports System.Net.Mail


Partial Public Class MainForm
    Inherits Form
    Implements BBS.BAXI.IBaxiEvents
    Implements IPluginHost

    ''' <summary>
    ''' Returns an empty string when no account row matches the number.
    ''' </summary>
    Private Function GetAccountName(number As Short) As String
        Dim row As DataRow = GetAccountRow(CStr(number))
        If (row IsNot Nothing) Then
            Return CStr(row("Name"))
        Else
            Return ""
        End If
    End Function

    Private Sub RoundOffSieTableXXXXXXXXXXX(ByRef table As DataTable)
        WriteConsole(String.Empty)
        ' Splitting into positive and negative sums only matters through their total, which is the
        ' table's net imbalance.
        Dim sumPositive As Decimal = 0
        Dim sumNegative As Decimal = 0

        For Each row As DataRow In table.Rows
            If (row("Amount") > 0) Then
                sumPositive += row("Amount")
            Else
                sumNegative += row("Amount")
            End If

        Next
        ' A nonzero net adds one balancing row on the round-off account with the negated net. For
        ' example, amounts 100.40 and -100 give 0.40, so a -0.40 row is added. An empty table sums
        ' to zero, so Rows(0) is never read.
        If (Decimal.Compare(sumPositive + sumNegative, Decimal.Zero) <> 0) Then
            AddSieRow(table, CDate(table.Rows(0)("Created")), CShort(Me.RoundOffAccountNumberUltraComboEditor.Value), (sumPositive + sumNegative) * Decimal.MinusOne)
        End If
    End Sub

#Region "Z"

    Private Sub ZPrintInfo(filter As String, printerName As String, reportType As ZX_ReportType,
                           Optional journalNumberForPrint As Integer = Nothing)
        WriteConsole(String.Empty)
        Try
            ShowDataStatusbar(True)

            Dim printer As New PrintDocument("Arial", 10, FontStyle.Regular, "Black", 0)

            If (PrinterCheckBox.Checked) Then
                ' Clearing the checkbox here also sends the width logic below into its 68 branch.
                If (PrintersComboBox.Text = ReceiptPrinterComboBox.Text) Then
                    'Hindrer X og Z rapporter i å bli sendt til kvitteringsskriver ved å deaktivere utskriftsavkrysningen
                    PrinterCheckBox.Checked = False
                End If
            End If

            Dim pageWidth As Boolean
            pageWidth = False
            'Endre bredde på utskriftsmaterialet if printerName = PrintersComboBox.text
            If printerName = PrintersComboBox.Text And PrinterCheckBox.Checked Then
                Try
                    ' Any paper size whose name contains "72mm" selects width 68 with margin 1.
                    ' Otherwise the left margin is 125 and the width is 72.
                    For Each paperSize As System.Drawing.Printing.PaperSize In printer.Document.PrinterSettings.PaperSizes
                        If paperSize.PaperName.Contains("72mm") Then 'Tanken er å se om papirskriveren min skriver som 72mm.
                            pageWidth = True
                            Exit For
                        End If
                    Next
                    If Not pageWidth Then
                        printer.SetMargins(125, 12, 12, 12, True)
                        printer.PageWidth = 72
                    Else
                        printer.SetMargins(1, 0, 0, 0, True)
                        printer.PageWidth = 68
                    End If

                Catch ex As Exception
                    ' If the paper sizes cannot be read, the receipt-printer width of 68 is used.
                    printer.SetMargins(1, 0, 0, 0, True)
                    printer.PageWidth = 68
                    DebugLogg(String.Format("Error when setting PageWidth={0}", printer.PageWidth))
                End Try
            Else

                printer.SetMargins(1, 0, 0, 0, True)
                printer.PageWidth = 68
                DebugLogg(String.Format("Regular ReceiptPrinter PageWidth={0}", printer.PageWidth))

            End If

            ZPrintInfoWithResume(printer, filter, printerName, reportType, journalNumberForPrint)

        Catch ex As Exception
            ErrorHandler(ex, NameOf(ZPrintInfo))
        Finally
            ' Runs even after an error, so the status bar never stays on.
            ShowDataStatusbar(False)
        End Try

    End Sub


#End Region


End Class
