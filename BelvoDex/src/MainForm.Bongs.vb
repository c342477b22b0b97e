Imports System.Data.SqlClient
Imports BelvoDex.Core

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes the PINCHOS table note's kitchen tickets: the note is stored (parked when it has no
    ''' CashID yet, else its new rows through SaveRows), then every row waiting for a ticket
    ''' (BongStatus 1) is turned into tickets by Valnonia.Bongs.Create, and each ticket that prints is set to
    ''' status 2. Returns False when the note is not stored or nothing changed on it.
    ''' </summary>
    Private Function PinchosCreateBongsFromCashRows(cashID As Long) As Boolean
        Try
            StatusbarDataPanel(True)
            If cashID <= 0 Then
                If Not SaveReceipt(ReceiptStatus.Parked) Then Return False
                cashID = Globals.CashID
            Else
                SaveRows()
            End If
            If Not myTableHasChanged Then Return False

            Using connection As New SqlConnection(Globals.ConnectionString)
                connection.Open()
                Using command As New SqlCommand("SELECT COUNT(*) FROM CashRowsTable WHERE CashID=@cashID AND BongStatus=@status", connection)
                    command.Parameters.AddWithValue("@cashID", cashID)
                    command.Parameters.AddWithValue("@status", CInt(Valnonia.Bongs.CashBongStatus.WaitingForBongToBeCreated))
                    If CInt(command.ExecuteScalar) = 0 Then Return False
                End Using
            End Using

            For Each bong As Valnonia.BongList In Valnonia.Bongs.Create(Globals.ConnectionString, cashID, "")
                Try
                    If Valnonia.Bongs.Print(Globals.ConnectionString, bong.ID, True) Then
                        Using connection As New SqlConnection(Globals.ConnectionString)
                            connection.Open()
                            Using command As New SqlCommand("UPDATE BongTable SET Status=@status WHERE ID=@id", connection)
                                command.Parameters.AddWithValue("@status", CInt(Valnonia.Bongs.BongStatus.Printed))
                                command.Parameters.AddWithValue("@id", bong.ID)
                                command.ExecuteNonQuery()
                            End Using
                        End Using
                    End If
                Catch ex As Exception
                    ErrorHandler(ex, "Mainform.PinchosCreateBongsFromCashRows.PrintBongs")
                End Try
            Next
            Return True
        Catch ex As Exception
            ErrorHandler(ex, "Mainform.PinchosCreateBongsFromCashRows")
            Return False
        Finally
            StatusbarDataPanel(False)
        End Try
    End Function

    ''' <summary>
    ''' The VALNONIA counterpart of SaveAndPrintBongForTablenoteAndPinchos: VALNONIA makes the
    ''' note's tickets, else TABLENOTE parks the note and makes them; a new receipt follows.
    ''' </summary>
    Private Sub SaveAndPrintBongForTablenoteAndValnonia()
        Try
            If LicenseInfo.IsAppPresent("VALNONIA") Then
                ValnoniaCreateBongsFromCashRows(CashID)
            ElseIf LicenseInfo.IsAppPresent("TABLENOTE") Then
                ParkReceipt(False)
                BongsCreate(CashID, "", "")
            End If
            NewReceipt(True)
        Catch ex As Exception
            ErrorHandler(ex, "SaveAndPrintBongForValnonia")
        End Try
    End Sub

End Class
