' Turns free-text search input into row filters for tabular data in two separate ways, with no
' shared state between them. GetAllColumnFilterString builds a filter text for a data source.
' Inside each column the terms are joined with AND, and the columns are joined with OR.
' FilterString splits the input into quoted phrases and single words, then hands them to
' SearchData. SearchData filters a DataTable in memory. Each term narrows the result left by the
' previous term, while a match in any column keeps a row.
Imports System.Text.RegularExpressions

Public Class SqlTools

    ''' <summary>
    ''' Returns an empty string when searchText is empty or its first term is empty. Column names
    ''' come from each column's Caption, so captions must match the names the data source uses.
    ''' </summary>
    Public Shared Function GetAllColumnFilterString(table As SqlTable, searchText As String) As String
        Dim filterString As String = ""


        If searchText.Length > 0 Then
            ' Either branch below replaces this placeholder value before it is read.
            Dim searches() As String = " ".Split(" ")

            If searchText.Contains(ControlChars.Quote) Then

                'split: "Offen Storno" "Offen" "Klein" in Worte 
                Dim quotedPieces() As String = searchText.Split(ControlChars.Quote)
                Dim headWords As String = ""
                ' Split on quotes, the odd-indexed pieces are the quoted phrases and the rest is
                ' the text between them. Every non-blank piece becomes a term. A piece between
                ' phrases keeps its surrounding spaces and is not split into words.
                If quotedPieces.Length > 0 Then
                    For i As Integer = 0 To quotedPieces.Length - 1
                        If quotedPieces(i).Trim.Length > 0 Then
                            headWords = headWords & quotedPieces(i) & "#"
                        End If
                    Next
                    ' If every piece was blank, headWords is empty and the result is a single
                    ' empty term, so the check below builds no filter.
                    searches = headWords.Split(CChar("#"))
                End If

            Else
                ' Consecutive or leading spaces produce empty terms. A leading space therefore
                ' makes searches(0) empty, and no filter is built.
                searches = searchText.Split(CChar(" "))
            End If


            If searches(0).Length > 0 Then
                Dim oprtor As String = ""
                Dim filterByString As String = ""

                For Each c As DataColumn In table.Columns

                    Select Case c.DataType.ToString
                        Case "System.String"
                            For i As Integer = 0 To searches.Length - 1
                                ' Because AND binds tighter than OR, each column must contain
                                ' every term. For example, with string columns Name and Ort and
                                ' the terms a and b, the text is "Name LIKE '%a%' AND Name LIKE
                                ' '%b%' OR Ort LIKE '%a%' AND Ort LIKE '%b%'".
                                filterString = filterString & String.Format("{0}{1} LIKE '%{2}%'", oprtor, c.Caption, searches(i).Replace("'", "''"))
                                oprtor = " AND "
                            Next
                            ' The next column's first clause is then prefixed with OR. Integer and
                            ' other columns that take no term leave the operator unchanged.
                            oprtor = " OR "

                        Case "System.Int32", "System.Int64"
                            Dim numString As String = ""
                            For j As Integer = 0 To searches.Length - 1
                                ' Only numeric terms take part. Integers use exact equality, so
                                ' the term needs no quote escaping.
                                If IsNumeric(searches(j)) Then
                                    numString = numString & String.Format("{0}{1}={2}", oprtor, c.Caption, searches(j))
                                    oprtor = " AND "
                                End If
                            Next
                            If numString.Length > 0 Then
                                oprtor = " OR "
                                filterString = filterString & numString
                            End If

                        Case "System.Decimal"
                            Dim numString As String = ""
                            For j As Integer = 0 To searches.Length - 1
                                If IsNumeric(searches(j)) Then
                                    ' Decimals are compared as text, so the term 12 also matches
                                    ' 112.50.
                                    numString = numString & String.Format("{0}CONVERT(VarChar,{1}) LIKE '%{2}%'", oprtor, c.Caption, searches(j))
                                    oprtor = " AND "
                                End If
                            Next
                            If numString.Length > 0 Then
                                oprtor = " OR "
                                filterString = filterString & numString
                            End If
                        Case "System.DateTime"
                            Dim dateString As String = ""
                            For j As Integer = 0 To searches.Length - 1
                                If (IsDate(searches(j))) Then
                                    ' SQL Server style 120 renders the date as yyyy-mm-dd
                                    ' hh:mi:ss. Only terms that IsDate accepts are tested as
                                    ' substrings of that text.
                                    dateString = dateString & String.Format("{0}convert(varchar(19),{1},120) like '%{2}%'", oprtor, c.Caption, searches(j).Replace("'", "''"))
                                    oprtor = " and "
                                End If
                            Next
                            If dateString.Length > 0 Then
                                oprtor = " OR "
                                filterString = filterString & dateString
                            End If
                    End Select
                Next
            End If

        End If


        ' Columns of any other data type add nothing to the filter.
        Return filterString

    End Function

    Public Shared Function FilterString(input As String, data As DataTable) As DataTable
        Dim filtered = New List(Of String)()
        Dim breakIntoParts = New List(Of String)()
        Dim pattern = New Regex("""(?<InQuote>[^""]*)""")
        Dim match = pattern.Match(input)
        Dim part As String

        While match.Success()
            part = match.Groups("InQuote").Value()
            ' This removes every quoted segment from input at once, leaving a space in each place.
            ' NextMatch still walks the matches of the original string, so every phrase is
            ' collected. For example, Meier "Offen Storno" 12 yields Offen Storno, then Meier and
            ' 12.
            input = System.Text.RegularExpressions.Regex.Replace(input, """(?<InQuote>[^""]*)""", " ", RegexOptions.IgnoreCase)
            filtered.Add(part)
            match = match.NextMatch
        End While

        ' A lone quote character does not match the pattern, so it stays inside a word.
        filtered.AddRange(input.Split(CChar(" ")))

        For Each inputPart As String In filtered
            ' Splitting on single spaces leaves empty strings where spaces were doubled, and these
            ' are dropped here.
            If inputPart <> "" Then
                breakIntoParts.Add(inputPart)
            End If
        Next

        ' The quoted phrases come first in the list, but order does not change SearchData's
        ' result.
        Return SearchData(breakIntoParts, data)

    End Function
    ''' <summary>
    ''' With an empty searchlist, the data instance itself is returned. If no row matches some term,
    ''' an empty table with data's columns is returned.
    ''' </summary>
    Public Shared Function SearchData(searchlist As List(Of String), data As DataTable) As DataTable
        Dim ergData As New DataTable

        ' At the start of each term cnt is 0, so a match replaces ergData before any rows are added,
        ' and data itself is never added to.
        ergData = data

        Dim filterData As New DataTable

        For Each searchText In searchlist

            Dim cnt As Integer = 0
            ' A row that matches in several columns is imported only once, because matched holds
            ' the rows of filterData already taken.
            Dim matched As New HashSet(Of DataRow)
            ' Queries run on a copy so that adding to ergData does not change the rows being
            ' searched.
            filterData = ergData.Copy
            ' The columns are taken from data, and every intermediate table keeps that schema.
            ' Column types other than the ones below are never searched.
            For Each c As DataColumn In data.Columns

                Dim colType As Type = c.DataType

                If colType.FullName = "System.Decimal" Then
                    ' A non-numeric term makes Parse throw. The empty
                    ' Catch then skips this column.
                    Try

                        ' Only an exact decimal value matches, parsed with the current culture.
                        ' The query is deferred and runs again on each ToList, CopyToDataTable and
                        ' UnionWith, which is why it reads the unchanging copy.
                        Dim decimalMatches = From myRow In filterData
                                      Where Not myRow.IsNull(c.ColumnName) AndAlso myRow.Field(Of Decimal)(c.ColumnName) = Decimal.Parse(searchText)
                                      Select myRow

                        If decimalMatches.ToList().Count <> 0 Then
                            If cnt <> 0 Then
                                For Each r As DataRow In decimalMatches
                                    If matched.Add(r) Then ergData.ImportRow(r)
                                Next
                            Else
                                ergData = decimalMatches.CopyToDataTable

                                cnt = ergData.Rows.Count
                                matched.UnionWith(decimalMatches)
                            End If
                            End If
                    Catch ex As Exception

                    End Try


                End If
                If colType.FullName = "System.Double" Then
                    Try

                        ' Doubles match on their current-culture text, so a term of 5 matches 1.5
                        ' as well as 50.
                        Dim doubleMatches = From myRow In filterData
                                       Where Not myRow.IsNull(c.ColumnName) AndAlso myRow.Field(Of Double)(c.ColumnName).ToString.Contains(searchText)
                                       Select myRow

                        If doubleMatches.ToList().Count <> 0 Then
                            If cnt <> 0 Then
                                For Each r As DataRow In doubleMatches
                                    If matched.Add(r) Then ergData.ImportRow(r)
                                Next
                            Else
                                ergData = doubleMatches.CopyToDataTable
                                cnt = ergData.Rows.Count
                                matched.UnionWith(doubleMatches)
                            End If
                        End If
                    Catch ex As Exception
                        Throw
                    End Try


                End If
                ' Every integer width is read through its stored value here.
                If colType.FullName = "System.Int16" Or colType.FullName = "System.Int32" Or colType.FullName = "System.Int64" Then
                    Try

                        ' Integers match on their text, so a term of 12 matches 120 and 312.
                        Dim integerMatches = From myRow In filterData
                                       Where Not myRow.IsNull(c.ColumnName) AndAlso myRow(c.ColumnName).ToString.Contains(searchText)
                                       Select myRow

                        If integerMatches.ToList().Count <> 0 Then
                            If cnt <> 0 Then
                                For Each r As DataRow In integerMatches
                                    If matched.Add(r) Then ergData.ImportRow(r)
                                Next
                            Else
                                ergData = integerMatches.CopyToDataTable
                                cnt = ergData.Rows.Count
                                matched.UnionWith(integerMatches)
                            End If
                        End If
                    Catch ex As Exception
                        Throw
                    End Try


                End If

                If colType.FullName = "System.DateTime" Then
                    Try

                        ' The date's current-culture ToString text is searched. Any exception in
                        ' this query is swallowed and the column is skipped.
                        Dim dateMatches = From myRow In filterData
                                       Where Not myRow.IsNull(c.ColumnName) AndAlso myRow.Field(Of DateTime)(c.ColumnName).ToString.Contains(searchText)
                                       Select myRow

                        If dateMatches.ToList().Count <> 0 Then
                            If cnt <> 0 Then
                                For Each r As DataRow In dateMatches
                                    If matched.Add(r) Then ergData.ImportRow(r)
                                Next
                            Else
                                ergData = dateMatches.CopyToDataTable
                                cnt = ergData.Rows.Count
                                matched.UnionWith(dateMatches)
                            End If
                        End If


                    Catch ex As Exception

                    End Try
                End If


                If colType.FullName = "System.String" Then

                    Try
                        ' The Nothing check also skips DBNull, because Field(Of String) returns
                        ' Nothing for it. The comparison ignores case by lowering both sides.
                        Dim textMatches = From myRow In filterData
                                       Where Not myRow.Field(Of String)(c.ColumnName) Is Nothing AndAlso myRow.Field(Of String)(c.ColumnName).ToLower.Contains(searchText.ToLower)
                                       Select myRow

                        If textMatches.ToList().Count <> 0 Then
                            If cnt <> 0 Then
                                For Each r As DataRow In textMatches
                                    If matched.Add(r) Then ergData.ImportRow(r)
                                Next
                            Else
                                ergData = textMatches.CopyToDataTable
                                cnt = ergData.Rows.Count
                                matched.UnionWith(textMatches)
                            End If
                        End If
                    Catch ex As Exception
                        Throw
                    End Try
                End If

            Next
            ' If no column matched, Clone keeps only the schema. Every later term then searches an
            ' empty copy and finds nothing.
            If cnt = 0 Then
                ergData = ergData.Clone
            End If
        Next

        ' The returned table holds copies of the matching rows, except when no terms were given.
        Return ergData

    End Function


End Class
