Imports BelvoDex.Core

' The entry HiddenForm calls to run one target's sync: it points Globals.ConnectionString at the BelvoDex company the
' target's settings dialog chose (Integration\<target>\Client\ConnectionString) and runs the target's job.
Partial Public Class Sync

    ''' <summary>
    ''' The sync targets, by the names their settings use under Integration\.
    ''' </summary>
    Public Shared ReadOnly Targets As String() = {"Clock", "Visma eEkonomi", "Visma Administration", "Visma Business", "Dynamics NAV", "Fortnox"}

    Public Function Run(target As String) As Boolean
        Quiting = False
        Globals.ConnectionString = CStr(Tools.GetRegistryValue("ConnectionString", "", "Integration\" & target & "\Client", "BelvoDex"))
        Globals.Logg("Synkronisering mot " & target & " startar")
        Select Case target
            Case "Clock"
                Return SyncClock()
            Case "Visma eEkonomi"
                Return SyncVisma_eAccounting()
            Case Else
                Globals.Logg("Synkronisering mot " & target & " saknas i BelvoDex Sync Center.", EventLogEntryType.Error)
                RaiseEvent StatusEvent("Synkronisering mot " & target & " saknas", False)
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Turns each unsynced receipt (CashTable rows with no SyncDateTime and State 0, as the settings dialog counts them)
    ''' into a voucher in Visma eEkonomi, at most InvoiceCount receipts a run (0: all).
    ''' </summary>
    Private Function SyncVisma_eAccounting() As Boolean
        Try
            If Globals.ConnectionString.Length = 0 Then
                MsgBox("Inställningar saknas för integrationen. Högerklicka på BelvoDexSync Center och välj 'Öppna inställningar'.", MsgBoxStyle.Critical, "Inställningar saknas!")
                Return False
            End If
            If Not CBool(Tools.GetRegistryValue("TransferReceipts", False, "Integration\Visma eEkonomi", "BelvoDex")) Then
                RaiseEvent StatusEvent("Synkronisering klar", False)
                Return True
            End If

            Dim visma As New Visma_eAccounting
            visma.CheckRefreshToken()

            RaiseEvent StatusEvent("Hämtar kontoplan", True)
            Dim fiscalYear = visma.GetFiscalYears().FirstOrDefault(Function(y) CDate(y.StartDate) <= Today AndAlso Today <= CDate(y.EndDate))
            If fiscalYear Is Nothing Then Throw New Exception("Räkenskapsår för " & Today.ToShortDateString & " saknas i Visma eEkonomi")
            Dim accounts = visma.GetAccounts(fiscalYear)

            Dim settingsTable As New SqlTable(ConnectionString, "SettingsTable", True, "*", "", "", False)
            myArticlesTable = New SqlTable(ConnectionString, "ArticlesTable", True, "*", "", "", False)
            Dim cashTable As New SqlTable(ConnectionString, "CashTable", True, "*", "SyncDateTime IS NULL AND State=0", "ID", False)

            Dim count As Integer = CInt(Tools.GetRegistryValue("InvoiceCount", 0, "Integration\Visma eEkonomi", "BelvoDex"))
            Dim done As Integer = 0
            For Each cashRow As DataRow In cashTable.Rows
                If Quiting Then Throw New Exception("Cancelled by user")
                If count > 0 AndAlso done >= count Then Exit For
                RaiseEvent StatusEvent(String.Format("Skickar kvitto {0}", cashRow("Number")), True)
                Visma_eAccounting_AddAsVoucher(cashRow, settingsTable, visma, New List(Of Visma_eAccounting.Articles), accounts)
                done += 1
            Next

            Globals.Logg(String.Format("- Skickat {0} kvitton till Visma eEkonomi", done))
            RaiseEvent StatusEvent("Synkronisering klar", False)
            Return True
        Catch ex As Exception
            ErrorHandler(ex, "BelvoDex.Sync.Center.Sync")
            EmailSyncError("Visma eEkonomi", "Ett fel uppstod i BelvoDex Sync Center mot Visma eEkonomi", "Se bifogad loggfil för mer information" & vbNewLine & vbNewLine & ex.Message)
            RaiseEvent StatusEvent("Synkronisering misslyckades", False)
            Return False
        End Try
    End Function
End Class
