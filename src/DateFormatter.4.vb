' Builds date strings from a Date by joining the year with two-digit week-of-year, weekday and
' further parts, and pulls tagged text out of a string passed by reference, putting a placeholder
' element where the tagged text was. All three formatting functions pad through PadTwoDigits, and
' each extraction function handles one fixed tag pair. BuildRowSummary reads Termine rows for
' resource AppSettings.RetryCount on a date value built from AppSettings.ExtraFilter, reorders
' them by group order and writes two tab-indented lines per row.
Imports JallaTo

Partial Public Class DateFormatter

    ''' <summary>
    ''' The year, week and weekday come first; the later interval names and the separators are taken
    ''' from StringDecoder.DecodeString each time the function is called.
    ''' </summary>
    Public Function FormatDateLong(ByVal xmlDate As Date) As String
        Return DatePart(DateInterval.Year, xmlDate) & StringDecoder.DecodeString("", 60743) & PadTwoDigits(DatePart(DateInterval.WeekOfYear, xmlDate)) & StringDecoder.DecodeString("", 60743) & PadTwoDigits(DatePart(DateInterval.Weekday, xmlDate)) & "';" & PadTwoDigits(DatePart(StringDecoder.DecodeString("", 58779), xmlDate)) & StringDecoder.DecodeString("", 59467) & PadTwoDigits(DatePart(StringDecoder.DecodeString("", 60581), xmlDate))
    End Function

    Public Function FormatDateShort(ByVal xmlDate As Date) As String
        Return DatePart(DateInterval.Year, xmlDate) & PadTwoDigits(DatePart(DateInterval.WeekOfYear, xmlDate)) & PadTwoDigits(DatePart(DateInterval.Weekday, xmlDate)) & StringDecoder.DecodeString("", 58152) & PadTwoDigits(DatePart(StringDecoder.DecodeString("", 58779), xmlDate)) & PadTwoDigits(DatePart(StringDecoder.DecodeString("", 60581), xmlDate)) & PadTwoDigits(DatePart(StringDecoder.DecodeString("", 62041), xmlDate))
    End Function

    ''' <summary>
    ''' FormatNumber with zero decimals gives the integer text, and only one-character results get a
    ''' leading zero, so 7 becomes "07" and 12 stays "12".
    ''' </summary>
    Private Function PadTwoDigits(ByVal nuStr As Integer) As String
        Dim Erg As String = FormatNumber(nuStr, 0)
        If Len(Erg) < 2 Then
            Erg = "0" & Erg
        End If
        Return Erg
    End Function

    ''' <summary>
    ''' DatePart uses Sunday as weekday 1 by default, so week 5 and weekday 3 give the year followed
    ''' by "0503".
    ''' </summary>
    Private Function FormatCompactDate(ByVal xmlDate As Date) As String
        Return DatePart(DateInterval.Year, xmlDate) & PadTwoDigits(DatePart(DateInterval.WeekOfYear, xmlDate)) & PadTwoDigits(DatePart(DateInterval.Weekday, xmlDate))
    End Function

    Private Function ExtractAndRemoveSegment(ByRef Nu As String) As String
        ExtractAndRemoveSegment = ""
        Dim I As Integer = InStr(1, Nu, "<LText>")
        Dim I2 As Integer = InStr(1, Nu, "</LID>")
        If I > 0 Then
            If I2 > I Then
                ExtractAndRemoveSegment = Mid(Nu, I + 7, I2 - I - 7)
                Nu = Replace(Nu, "</LID>", "</LID>")
                ' Replace swaps every identical tagged occurrence, not only the first one.
                Nu = Replace(Nu, "<LText>" & ExtractAndRemoveSegment & "</LID>", "<LDDummy/>")
            End If
        End If
        Return ExtractAndRemoveSegment
    End Function

    ''' <summary>
    ''' This works like ExtractAndRemoveSegment, but with the MText/MID pair and the
    ''' "&lt;MDummy/&gt;" placeholder.
    ''' </summary>
    Private Function ExtractAndRemoveSpan(ByRef Nu As String) As String
        ExtractAndRemoveSpan = ""
        Dim I As Integer = InStr(1, Nu, "<MText>")
        Dim I2 As Integer = InStr(1, Nu, "</MID>")
        If I > 0 Then
            If I2 > I Then
                ExtractAndRemoveSpan = Mid(Nu, I + 7, I2 - I - 7)
                Nu = Replace(Nu, "</MID>", "</MID>")
                Nu = Replace(Nu, "<MText>" & ExtractAndRemoveSpan & "</MID>", "<MDummy/>")
            End If
        End If
        Return ExtractAndRemoveSpan
    End Function

    ''' <summary>
    ''' "&lt;LName&gt;" is also 7 characters long, and this function writes the same
    ''' "&lt;LDDummy/&gt;" placeholder that ExtractAndRemoveSegment uses.
    ''' </summary>
    Private Function ExtractAndRemoveBlock(ByRef Nu As String) As String
        ExtractAndRemoveBlock = ""
        Dim I As Integer = InStr(1, Nu, "<LName>")
        Dim I2 As Integer = InStr(1, Nu, "</LastName>")
        If I > 0 Then
            If I2 > I Then
                ExtractAndRemoveBlock = Mid(Nu, I + 7, I2 - I - 7)
                Nu = Replace(Nu, "</LastName>", "</LastName>")
                Nu = Replace(Nu, "<LName>" & ExtractAndRemoveBlock & "</LastName>", "<LDDummy/>")
            End If
        End If
        Return ExtractAndRemoveBlock
    End Function

    Public Function BuildRowSummary(ByVal L_Dates As String) As String
        Dim BACK_XML As String = ""
        Dim Mitarb_XML As String = ""
        Dim SF As Boolean = False
        ' If ExtraFilter has two or fewer characters, the date value stays empty. A leading
        ' apostrophe also leaves it empty, and a leading "*" is stripped before JoinColumnValues
        ' runs.
        If Len(AppSettings.ExtraFilter) > 2 Then
            If AppSettings.ExtraFilter.Substring(0, 1) = "'" Then
                Mitarb_XML = ""
            ElseIf AppSettings.ExtraFilter.Substring(0, 1) = "*" Then
                Mitarb_XML = "<Datum>" & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), False) & "</Datum>"
            Else
                Mitarb_XML = "<Datum>" & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & "</Datum>"
            End If
        End If
        Dim Rd_I As DataSet = Nothing
        If Using_SQL_Server And SF Then
            Dim Rd_Ref As DataSet = Nothing
            Rd_I = SQL_Read_DataSet("SELECT * FROM Termine WHERE Resources_I=" & AppSettings.RetryCount & " AND  ( DateType <> '3' And DateType <> '6' ) And DateDate1 = '" & Replace(Mitarb_XML, "'", "''") & StringDecoder.DecodeString("", 57825), Rd_Ref, False, False, False, False)
        Else
            Dim Rd_Ref As DataSet = Nothing
            ' Apostrophes in the date value are doubled so that it stays inside the quoted SQL
            ' literal.
            Dim Rd As DataSet = SQL_Read_DataSet("SELECT * FROM Termine WHERE Resources_I=" & AppSettings.RetryCount & " AND ( DateType <> '3' And DateType <> '6' ) And DateDate1 = '" & Replace(Mitarb_XML, "'", "''") & "';", Rd_Ref, False, False, False, False)
            ' Clone copies only the table structure, so rows are added afterwards in group order.
            Rd_I = Rd.Clone
            ' Groups are taken in Reihenfolge order, and so are the rows within each group. Rows
            ' whose Resource_Group_I matches no group are left out.
            For Each Grr As DataRow In Global_DataTable_Groups.Select("", "Reihenfolge")
                For Each GroupRow As DataRow In Rd.Tables(0).Select("Resource_Group_I=" & CStr(Grr.Item("Resource_Group_I")), "Reihenfolge")
                    Rd_I.Tables(0).ImportRow(GroupRow)
                Next
            Next
        End If
        Dim Dtr As DataRow
        ' Each row adds a tab, its group id and a closing tag, then a line break and the
        ' first-names element. No break is added between rows, and an empty table returns an empty
        ' string.
        For Each Dtr In Rd_I.Tables(0).Select
            BACK_XML = BACK_XML & Chr(9) & Convert.ToString(Dtr.Item("Resource_Group_I")) & "</LastName>"
            BACK_XML = BACK_XML & vbCrLf
            BACK_XML = BACK_XML & Chr(9) & "<FirstNames>" & Convert.ToString(Dtr.Item("UserFirstNames")) & "</FirstNames>"
        Next
        Return BACK_XML

    End Function

End Class
