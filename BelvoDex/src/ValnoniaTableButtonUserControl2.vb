Imports System.Data.SqlClient

''' <summary>
''' The table buttons of the Valnonia till. As the table-note buttons, and: a new table gets a
''' four-digit table code (the code a guest's phone joins the table with), and each guest phone
''' that has ordered at an open table gets a button of its own, which opens the table for that
''' phone (OpenTableByDeviceToken).
''' </summary>
Public Class ValnoniaTableButtonUserControl2
    Inherits TableButtonUserControl2

    Public Shadows Event AddTable(ByVal tableNumber As Decimal, ByVal code As Integer)
    Public Event OpenTableByDeviceToken(ByVal tableNumber As Decimal, ByVal deviceToken As String, ByVal nickName As String)

    Private Shared ReadOnly myRandom As New Random

    Protected Overrides Sub OnAddTable(tableNumber As Decimal)
        Dim code As Integer
        SyncLock myRandom
            code = myRandom.Next(1000, 10000)
        End SyncLock
        RaiseEvent AddTable(tableNumber, code)
    End Sub

    Protected Overrides Sub LoadOpenTables()
        MyBase.LoadOpenTables()
        Try
            If String.IsNullOrEmpty(Globals.ConnectionString) Then Exit Sub
            Dim devices As New List(Of Tuple(Of Decimal, String, String))
            Using connection As New SqlConnection(Globals.ConnectionString)
                connection.Open()
                Using command As New SqlCommand("SELECT DISTINCT CashTable.TableNumber, CashRowsTable.BongDeviceToken, CashRowsTable.CreatedBy FROM CashRowsTable INNER JOIN CashTable ON CashRowsTable.CashID = CashTable.ID WHERE CashTable.TableState > @closed AND CashRowsTable.BongDeviceToken <> @empty ORDER BY CashTable.TableNumber", connection)
                    command.Parameters.AddWithValue("@closed", 0)
                    command.Parameters.AddWithValue("@empty", "")
                    Using reader As SqlDataReader = command.ExecuteReader()
                        While reader.Read()
                            If reader.IsDBNull(0) OrElse reader.IsDBNull(1) Then Continue While
                            devices.Add(Tuple.Create(Convert.ToDecimal(reader(0)), reader(1).ToString, If(reader.IsDBNull(2), "", reader(2).ToString)))
                        End While
                    End Using
                End Using
            End Using
            For Each device In devices
                Dim tableNumber As Decimal = device.Item1
                Dim token As String = device.Item2
                Dim nick As String = device.Item3
                AddTableButton($"{Translate("Table")} {DecimalToIntegerIfNoDecimal(tableNumber)}{vbCrLf}{nick}", tableNumber, Sub() RaiseEvent OpenTableByDeviceToken(tableNumber, token, nick))
            Next
        Catch ex As Exception
            ErrorHandler(ex, $"{Name}.LoadOpenTables")
        End Try
    End Sub

End Class
