Imports System.IO
Imports BelvoDex.Data
Imports BelvoDex.Logic


Public Class License

    ''' <summary>
    ''' Passed as the key to Tools.DecryptString128Bit when a license blob is opened.
    ''' </summary>
    Private Const ScramblerKey As String = "YOUR_SCRAMBLER_KEY"

    Public Enum LicenseType
        Normal = 1
        Free = 2
        Retail = 3
        Education = 4
    End Enum


    ''' <summary>
    ''' Holds one decoded license: header fields from the first XML table and, when present, one
    ''' entry per application from the second.
    ''' </summary>
    Public Class LicenseInfo

        Public LicenseKey As String

        Public StartDate As Date
        Public EndDate As Date

        Public Moved As Integer
        Public ComputerName As String
        Public Email As String

        Public LastFetched As Date
        Public Closed As Boolean

        ''' <summary>
        ''' The constructor never fills RestrictedAccess, so it keeps False unless set afterwards.
        ''' </summary>
        Public RestrictedAccess As Boolean = False
        Public Autogiro As Boolean = False

        ''' <summary>
        ''' AppDictionary keeps the first app per AppKey, while AppTable gets a row for every app
        ''' row with a non-null AppKey, duplicates included, plus an AppAccount column.
        ''' </summary>
        Public AppDictionary As New Dictionary(Of String, AppInfo)
        Public AppTable As New DataTable("AppTable")

        Public Structure AppInfo
            Public AppKey As String
            Public AppName As String
            Public AppEnabled As Boolean
            Public AppStartDate As Date
            Public AppEndDate As Date
            Public AppPrice As Decimal
        End Structure

        ''' <summary>
        ''' Turns the bytes into UTF-8 text, decrypts it, and loads the result as XML into a
        ''' DataSet. Row 0 of the first table must hold every header column read below; a missing
        ''' table, row or column, or a value that won't convert, throws and is rethrown to the
        ''' caller.
        ''' </summary>
        Public Sub New(ByVal key As Byte())

            Dim result As String
            Dim rsR As StringReader
            Dim ds As DataSet

            Try

                result = Tools.DecryptString128Bit(System.Text.Encoding.UTF8.GetString(key), ScramblerKey)
                rsR = New StringReader(result)
                ds = New DataSet
                ds.ReadXml(rsR)

                ' The AppTable schema is built here, so each LicenseInfo has its own columns
                ' before any rows are added.
                AppTable.Columns.Add("AppKey", GetType(String))
                AppTable.Columns.Add("AppName", GetType(String))
                AppTable.Columns.Add("AppEnabled", GetType(Boolean))
                AppTable.Columns.Add("AppStartDate", GetType(DateTime))
                AppTable.Columns.Add("AppEndDate", GetType(DateTime))
                AppTable.Columns.Add("AppPrice", GetType(Decimal))
                AppTable.Columns.Add("AppAccount", GetType(String))

                LicenseKey = CStr(ds.Tables(0).Rows(0)("LicenseKey"))
                StartDate = CDate(ds.Tables(0).Rows(0)("StartDate"))
                EndDate = CDate(ds.Tables(0).Rows(0)("EndDate"))

                Moved = CInt(ds.Tables(0).Rows(0)("Moved"))
                ComputerName = CStr(ds.Tables(0).Rows(0)("ComputerName"))
                Email = CStr(ds.Tables(0).Rows(0)("Email"))
                LastFetched = CDate(ds.Tables(0).Rows(0)("LastFetchedDateTime"))

                Closed = CBool(ds.Tables(0).Rows(0)("Closed"))
                Autogiro = CBool(ds.Tables(0).Rows(0)("Autogiro"))

                ' The app table is optional; without it AppDictionary and AppTable stay empty and
                ' IsAppPresent returns False for any key.
                If ds.Tables.Count > 1 Then

                    For Each AppRow As DataRow In ds.Tables(1).Rows

                        ' Rows without an AppKey are skipped entirely, both for the dictionary and
                        ' for AppTable.
                        If AppRow("AppKey") IsNot System.DBNull.Value Then

                            Dim App As New AppInfo

                            App.AppKey = CStr(AppRow("AppKey"))
                            App.AppName = CStr(AppRow("AppName"))
                            App.AppEnabled = CBool(AppRow("AppEnabled"))
                            App.AppStartDate = CDate(AppRow("AppStartDate"))
                            App.AppEndDate = CDate(AppRow("AppEndDate"))

                            ' AppPrice is converted by the column's type: a Decimal is taken as
                            ' is, a String has dots turned into commas before CDec parses it under
                            ' the current culture, and any other type leaves AppPrice at 0.
                            If ds.Tables(1).Columns("AppPrice").DataType = GetType(Decimal) Then
                                App.AppPrice = CDec(AppRow("AppPrice"))
                            ElseIf ds.Tables(1).Columns("AppPrice").DataType = GetType(String) Then
                                App.AppPrice = CDec(String.Format("{0:0.}", AppRow("AppPrice").ToString.Replace(".", ",")))
                            End If

                            ' A repeated AppKey makes Add throw; the error is swallowed, so the
                            ' first app with that key stays in the dictionary.
                            Try
                                AppDictionary.Add(AppRow("AppKey").ToString, App)
                            Catch ex As Exception
                            End Try

                            Dim row As DataRow = AppTable.NewRow
                            row("AppKey") = AppRow("AppKey")
                            row("AppName") = AppRow("AppName")
                            row("AppEnabled") = AppRow("AppEnabled")
                            row("AppStartDate") = AppRow("AppStartDate")
                            row("AppEndDate") = AppRow("AppEndDate")

                            ' Same price rule as above; for any other column type the AppPrice
                            ' cell stays DBNull.
                            If ds.Tables(1).Columns("AppPrice").DataType = GetType(Decimal) Then
                                row("AppPrice") = AppRow("AppPrice")
                            ElseIf ds.Tables(1).Columns("AppPrice").DataType = GetType(String) Then
                                row("AppPrice") = CDec(String.Format("{0:0.}", AppRow("AppPrice").ToString.Replace(".", ",")))
                            End If

                            ' When the source table has no Account column the lookup throws and is
                            ' ignored, leaving AppAccount as DBNull.
                            Try : row("AppAccount") = AppRow("Account")
                            Catch ex As Exception
                            End Try

                            AppTable.Rows.Add(row)

                        End If

                    Next

                End If

                ds = Nothing
                rsR = Nothing

            Catch ex As Exception
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' Returns True or throws; it never returns False. Checks run in order: the key must match
        ''' the one stored in the registry, the license must not be closed, and today's date must
        ''' not be after EndDate.
        ''' </summary>
        Public Function IsValid() As Boolean

            If LicenseKey = GetLicenseKeyInRegistry() Then

                If Closed Then
                    Throw New LicenseClosedException("Kassa")
                End If

                ' Only the date part of the current time is compared, so a license whose EndDate
                ' is midnight of a given day still passes throughout that day.
                If Now.Date <= EndDate Then
                    Return True
                Else
                    Throw New LicenseOutOfDateException("Kassa")
                End If

            Else
                Throw New LicenseKeyNotSameOnComputerException("Kassa")
            End If

        End Function

        ''' <summary>
        ''' A missing key makes the dictionary lookup throw, which is caught and reported as False,
        ''' as is a Nothing key.
        ''' </summary>
        Public Function IsAppPresent(ByVal appKey As String) As Boolean

            Try
                If AppDictionary(appKey).AppKey = appKey Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Default property, so callers can write info(key); the key is converted with CStr and a
        ''' missing app becomes LicenseAppNotExistsException carrying the key as its message.
        ''' </summary>
        Default Public ReadOnly Property App(ByVal AppKey As Object) As AppInfo
            Get
                Try
                    Return AppDictionary(CStr(AppKey))
                Catch ex As Exception
                    Throw New LicenseAppNotExistsException(CStr(AppKey))
                End Try
            End Get
        End Property

    End Class

#Region "License Methods"

    ''' <summary>
    ''' Parses the bytes into a LicenseInfo first, so bytes that fail to decrypt or lack the needed
    ''' fields throw before anything is written. Then the raw bytes are stored as Info and the
    ''' extracted key as LicenseKey, which IsValid later compares against. A Nothing argument writes
    ''' nothing, and no value is returned.
    ''' </summary>
    Public Shared Function SaveLicenseKeyAndByteToRegistry(ByVal licenseByte As Byte()) As Object

        Try

            If licenseByte IsNot Nothing Then
                Dim licenseKey As String
                licenseKey = New License.LicenseInfo(licenseByte).LicenseKey
                Tools.SetRegistryValue("Info", licenseByte, "License", "BelvoDex")
                Tools.SetRegistryValue("LicenseKey", licenseKey, "", "BelvoDex")
            End If

        Catch ex As Exception
            Throw New LicenseException("An error occured while creating/getting a LicenseKey!", ex)
        End Try

    End Function

    ''' <summary>
    ''' Reads the key written by SaveLicenseKeyAndByteToRegistry; any failure is wrapped in
    ''' LicenseException.
    ''' </summary>
    Public Shared Function GetLicenseKeyInRegistry() As String
        Try
            Dim key As String = CStr(Tools.GetRegistryValue("LicenseKey", vbNullString, "", "BelvoDex"))
            Return key
        Catch ex As Exception
            Throw New LicenseException("An error occured while creating/getting a LicenseKey!", ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the raw license bytes saved by SaveLicenseKeyAndByteToRegistry, ready to pass to the
    ''' LicenseInfo constructor; a stored value that is not a byte array fails the CType and comes
    ''' back as LicenseException.
    ''' </summary>
    Public Shared Function GetLicenseByteInRegistry() As Byte()
        Try
            Dim info() As Byte = CType(Tools.GetRegistryValue("Info", vbNullString, "License", "BelvoDex"), Byte())
            If info Is Nothing Then
                Return Nothing
            End If
            Return info
        Catch ex As Exception
            Throw New LicenseException("An error occured while creating/getting a LicenseKey!", ex)
        End Try
    End Function

#End Region

#Region "Exceptions"

    ''' <summary>
    ''' Wraps failures from the registry helpers and license parsing, keeping the original as
    ''' InnerException.
    ''' </summary>
    Public Class LicenseException
        Inherits System.Exception

        Public Sub New(ByVal message As String, ByVal InnerException As Exception)
            MyBase.New(message, InnerException)
        End Sub

    End Class

    ''' <summary>
    ''' Raised by IsValid when the decoded key differs from the registry's LicenseKey.
    ''' </summary>
    Public Class LicenseKeyNotSameOnComputerException
        Inherits System.Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

    End Class

    ''' <summary>
    ''' Raised by IsValid once the current date passes EndDate.
    ''' </summary>
    Public Class LicenseOutOfDateException
        Inherits System.Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

    End Class

    ''' <summary>
    ''' Raised by IsValid when the license data marks it Closed; checked before the date.
    ''' </summary>
    Public Class LicenseClosedException
        Inherits System.Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

    End Class

    ''' <summary>
    ''' Raised by the default App property for an unknown AppKey.
    ''' </summary>
    Public Class LicenseAppNotExistsException
        Inherits System.Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

    End Class

#End Region

End Class
