' Converts a list of delimited text records in place, in three passes over the same lines, while a
' progress bar and the form caption show which pass is running. The first pass only gathers facts:
' the highest numeric id, how many lines of one record type there are, an optional base date, and
' whether any duration is given in minutes. The second pass hands out new ids to those lines and
' their members, fills the id maps and a block of link rows, and sets aside lines of another type
' for lookup. The third pass rewrites each record type's fields using those maps, reassembles
' every line, and then appends the link rows.
Partial Public Class ProgressForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On success this returns True and replaces lines with the rebuilt records. On any failure it
    ''' shows a message, sets lines to Nothing and returns False. The three passes must run in this
    ''' order, because the maps and nextId filled by earlier passes are read by later ones. fields
    ''' is only working storage: each line's split result replaces it before anything is written, so
    ''' the caller's array is never changed.
    ''' </summary>
    Private Function ReformatRecords(ByRef lines() As String, ByVal fields() As String) As Boolean

        ' Set in the first pass when a record of the type checked there has a plain number of
        ' minutes in field 6; it decides whether the tip dialog is shown.
        Dim durationFound As Boolean
        ' Starts as the highest numeric id found in field 1, then is raised to the first id to
        ' hand out and advanced as ids are assigned.
        Dim nextId As Long
        Dim eventCount As Long
        Dim booked As Boolean
        Dim endDate As Date
        Dim startDate As Date
        ' Holds whole lines of one type, keyed by their field 2, stored in the second pass and
        ' read back in the third.
        Dim recordLookup As Hashtable
        Dim baseDateText As String
        Dim output As System.Text.StringBuilder
        ' Collects link rows during the second pass; they are appended after all records.
        Dim links As System.Text.StringBuilder
        Dim record As String
        Dim numberText As String
        Dim memberName As String
        ' Maps an event line's quoted field 1 to the new id it receives.
        Dim idMap As Hashtable
        ' Maps a key built from an event id, a marker and a member slot from 1 to 20 to that
        ' member's id, which is the event id plus the slot number.
        Dim occurrenceMap As Hashtable
        Dim line As String
        Dim baseDate As Date
        Dim parseError As Exception
        Dim index As Integer
        Dim multiDay As String
        Dim dayCount As Integer
        Dim occurrences As String
        Dim parts() As String
        Dim partIndex As Integer
        Dim dayIndex As Integer
        Dim firstId As String
        Dim secondId As String
        Dim linkIds As String
        Dim linkParts() As String
        Dim details() As String
        Dim linkIndex As Integer
        Dim linkDay As Integer
        Dim fieldIndex As Short
        Dim failure As Exception

        Try

            numberText = ""

            ' All maps and builders start empty on each call, so nothing carries over between
            ' conversions.
            idMap = New Hashtable
            occurrenceMap = New Hashtable
            recordLookup = New Hashtable

            memberName = ""
            record = ""

            output = New System.Text.StringBuilder
            links = New System.Text.StringBuilder

            baseDateText = ""

            ' The caption is changed before each pass to show which stage is running.
            Me.Text = StringDecoder.DecodeString("", 61045)

            ' Value is set back to zero whenever it reaches Maximum, so the bar wraps around and
            ' is never set past Maximum, which a ProgressBar rejects with an exception.
            Progress.Maximum = lines.GetUpperBound(0) + 1
            Progress.Value = 0

            ' Trimming and the field edits in this pass change only local values and never lines
            ' itself. Only nextId, eventCount, baseDateText and durationFound carry forward.
            For Each line In lines

                line = line.Trim

                Progress.Value = Progress.Value + 1

                Progress.Refresh()

                If Progress.Value = Progress.Maximum Then
                    Progress.Value = 0
                End If


                ' Later code reads indices up to 60, so the split array needs at least 61 slots.
                ' Any index past its end throws into the outer Catch.
                fields = SplitFields(line, True, StringDecoder.DecodeString("", 60849))

                fields(0) = UCase(fields(0))

                ' Only numeric ids count; for example, ids 7, 100 and 42 leave nextId at 100.
                If IsNumeric(fields(1)) Then
                    If CLng(fields(1)) > nextId Then
                        nextId = CLng(fields(1))
                    End If
                End If


                ' Counts the lines that the second pass will give new ids, so a block of ids can
                ' be reserved for them.
                If UCase(fields(0)) = StringDecoder.DecodeString("", 60720) Then eventCount = eventCount + 1

                ' If several lines of this type appear, the last one's date text wins.
                If UCase(fields(0)) = StringDecoder.DecodeString("", 59392) Then

                    baseDateText = fields(1)

                End If

                If UCase(fields(0)) = StringDecoder.DecodeString("", 60343) Then
                    ' A date containing the marker is in compact form: characters 1–4 are the
                    ' year, 5–6 the month, 7–8 the day, 10–11 the hour and 12–13 the minute.
                    ' Character 9 is skipped and seconds are set to zero.
                    If InStr(fields(5), StringDecoder.DecodeString("", 58152), CompareMethod.Binary) > 0 Then
                        startDate = New Date(Mid(fields(5), 1, 4), Mid(fields(5), 5, 2), Mid(fields(5), 7, 2), Mid(fields(5), 10, 2), Mid(fields(5), 12, 2), 0)
                        fields(5) = startDate.ToString(StringDecoder.DecodeString("", 60637))
                    End If

                    ' A numeric field 6 is read as minutes after the start; for example, a 09:30
                    ' start with 90 gives 11:00.
                    If IsNumeric(fields(6)) Then
                        fields(6) = DateAdd(DateInterval.Minute, CInt(fields(6)), CDate(fields(5)))
                        durationFound = True
                    End If


                End If


            Next


            ' A parse failure stops the conversion before the second pass runs, and lines is set
            ' to Nothing so the caller receives no partial result.
            If Len(baseDateText) > 0 Then

                Try
                    baseDate = Date.Parse(baseDateText)

                Catch parseError

                    MsgBox(StringDecoder.DecodeString("", 62530) & baseDateText & StringDecoder.DecodeString("", 58446))

                    lines = Nothing

                    ReformatRecords = False

                    Exit Function

                End Try


            End If

            ' The tip is shown only when LoadEntry returns a positive value for entry 13; the
            ' dialog is disposed either way.
            If durationFound = True Then

                Dim tip As New TipDialog

                If tip.LoadEntry(13, "", "") > 0 Then
                    tip.ShowDialog()
                End If

                tip.Dispose()

            End If

            booked = False

            ' Reserves 21 ids per counted line above the highest existing id. For example, a
            ' highest id of 100 and 2 such lines give 142: the first line gets 142 with member ids
            ' 143–162, and the second gets 163 with 164–183.
            nextId = nextId + (21 * eventCount)

            ' Maximum is set once here and stays in place for the third pass, which walks the same
            ' lines.
            Progress.Maximum = lines.GetUpperBound(0) + 1
            Progress.Value = 0

            Me.Text = StringDecoder.DecodeString("", 60648)

            For Each entry As String In lines

                entry = entry.Trim

                Progress.Value = Progress.Value + 1
                Progress.Refresh()

                If Progress.Value = Progress.Maximum Then
                    Progress.Value = 0
                End If

                fields = SplitFields(entry, True, StringDecoder.DecodeString("", 60849))

                ' Lines of this type are stored whole for the third pass, after their date in
                ' field 3 has been normalised.
                If UCase(fields(0)) = StringDecoder.DecodeString("", 62228) Then

                    If InStr(fields(3), StringDecoder.DecodeString("", 58152), CompareMethod.Binary) > 0 Then
                        startDate = New DateTime(Mid(fields(3), 1, 4), Mid(fields(3), 5, 2), Mid(fields(3), 7, 2), Mid(fields(3), 10, 2), Mid(fields(3), 12, 2), 0)

                    Else
                        startDate = CDate(fields(3))
                    End If



                    ' Replace rewrites every occurrence of the old date text anywhere in the line,
                    ' not only in field 3.
                    entry = entry.Replace(fields(3), startDate.ToString(StringDecoder.DecodeString("", 60637)))

                    ' Hashtable.Add throws if field 2 repeats, which ends the conversion through
                    ' the outer Catch.
                    recordLookup.Add(fields(2), entry)
                Else


                    If UCase(fields(0)) = StringDecoder.DecodeString("", 60720) Then
                        ' The key is stored in quoted form, so a later lookup finds it only when
                        ' the looked-up text is quoted the same way. A repeated field 1 makes Add
                        ' throw.
                        idMap.Add("" & AppSettings.AddSingleQuotes(Convert.ToString(fields(1))), nextId)

                        links.Append(StringDecoder.DecodeString("", 62722) & nextId & StringDecoder.DecodeString("", 61738) & fields(1) & StringDecoder.DecodeString("", 63453))

                        ' Slots 1 to 20 read fields 2 to 21 as member names.
                        For index = 1 To 20

                            memberName = Convert.ToString(fields(1 + index))


                            ' A name is cut at the first marker; if the marker is the first
                            ' character, the slot counts as empty.
                            If memberName.Contains(StringDecoder.DecodeString("", 57386)) Then

                                If memberName.Substring(0, 1) = StringDecoder.DecodeString("", 57386) Then
                                    memberName = ""
                                Else
                                    memberName = memberName.Substring(0, InStr(memberName, StringDecoder.DecodeString("", 57386), CompareMethod.Binary) - 1)
                                End If

                            End If

                            ' Empty slots get no map entry and no link row, but their id number
                            ' stays reserved.
                            If Len(memberName) > 0 Then

                                occurrenceMap.Add("" & nextId & StringDecoder.DecodeString("", 59467) & index, nextId + index)

                                links.Append(StringDecoder.DecodeString("", 59030) & nextId + index & StringDecoder.DecodeString("", 61738) & nextId & StringDecoder.DecodeString("", 61738) & AppSettings.AddSingleQuotes(memberName) & StringDecoder.DecodeString("", 59790))

                            End If


                        Next

                        ' Moves past the event id and all 20 member slots, whether they were used
                        ' or not.
                        nextId = nextId + 21

                    Else


                        If UCase(fields(0)) = StringDecoder.DecodeString("", 62228) Then

                            Continue For

                        End If

                        If UCase(fields(0)) = StringDecoder.DecodeString("", 60343) Then
                        End If

                    End If

                End If


            Next


            ' Maximum keeps the value set for the second pass, since the same lines are walked
            ' again.
            Progress.Value = 0

            Me.Text = StringDecoder.DecodeString("", 62794)

            For Each line In lines

                line = line.Trim

                Progress.Value = Progress.Value + 1
                Progress.Refresh()

                If Progress.Value = Progress.Maximum Then
                    Progress.Value = 0
                End If

                fields = SplitFields(line, True, StringDecoder.DecodeString("", 60849))


                ' Both branches handle the same record type: a line whose field 2 passes this test
                ' has field 3 set, and any other line of that type has field 1 overwritten
                ' instead.
                If UCase(fields(0)) = StringDecoder.DecodeString("", 62551) And UCase(fields(2)) = StringDecoder.DecodeString("", 59770) Then
                    fields(3) = StringDecoder.DecodeString("", 62383)
                Else

                    If UCase(fields(0)) = StringDecoder.DecodeString("", 62551) Then
                        fields(1) = StringDecoder.DecodeString("", 61084)
                    Else


                        If UCase(fields(0)) = StringDecoder.DecodeString("", 58373) Then


                            ' Non-numeric values are replaced by the default value used throughout
                            ' this pass.
                            If IsNumeric(fields(10)) = False Then fields(10) = StringDecoder.DecodeString("", 60944)
                            If IsNumeric(fields(11)) = False Then fields(11) = StringDecoder.DecodeString("", 60944)

                            ' multiday recurring event

                            If fields(23).Contains(StringDecoder.DecodeString("", 59467)) Then

                                ' When field 23 contains the marker, the number before the marker
                                ' is prefixed to field 13 between separators. For example, 12
                                ' followed by the marker makes field 13 read separator, 12,
                                ' separator, then its old text. A non-numeric prefix leaves field
                                ' 13 unchanged.
                                numberText = fields(23).Substring(0, InStr(fields(23), StringDecoder.DecodeString("", 59467), CompareMethod.Binary) - 1)

                                If IsNumeric(numberText) Then
                                    fields(13) = StringDecoder.DecodeString("", 60849) & numberText & StringDecoder.DecodeString("", 60849) & fields(13)
                                End If
                            End If

                            dayCount = 0

                            ' Splitting at colons gives a leading piece followed by pairs, each
                            ' made of an event key and a flag string with one flag per member
                            ' slot.
                            parts = fields(15).Split(New Char() {":"c})

                            occurrences = ""

                            ' At least three pieces are needed to form one pair; for example, five
                            ' pieces give pairs at indices 1–2 and 3–4.
                            If parts.GetUpperBound(0) > 1 Then

                                For partIndex = 1 To parts.GetUpperBound(0) - 1 Step 2

                                    ' Only slots that received an id in the second pass are
                                    ' checked. For each such slot, the flag string must reach that
                                    ' slot's position, or Substring throws into the outer Catch.
                                    For dayIndex = 0 To 19

                                        If occurrenceMap.ContainsKey(CStr(idMap(parts(partIndex))) & StringDecoder.DecodeString("", 59467) & dayIndex + 1) Then

                                            'IT'S AN OCCURENCE OF THE MULTIDAY EVENT

                                            If parts(partIndex + 1).Substring(dayIndex, 1) = StringDecoder.DecodeString("", 61084) Then

                                                ' A set flag counts one day, and a digit 20
                                                ' characters further on, when present, adds more
                                                ' days. For example, slot 3 (index 2) in a
                                                ' 41-character string whose character at index 22 is
                                                ' 2 gives a day count of 3.
                                                dayCount = 1

                                                If Len(parts(partIndex + 1)) > dayIndex + 20 Then
                                                    dayCount = dayCount + CInt(parts(partIndex + 1).Substring(dayIndex + 20, 1))
                                                End If

                                                ' Each entry is the member's id, a marker and its
                                                ' day count, wrapped in separators.
                                                occurrences = occurrences & StringDecoder.DecodeString("", 60849) & CStr(occurrenceMap(CStr(idMap(parts(partIndex))) & StringDecoder.DecodeString("", 59467) & dayIndex + 1)) & StringDecoder.DecodeString("", 57386) & dayCount & StringDecoder.DecodeString("", 60849)

                                            End If

                                        End If

                                    Next
                                Next

                            End If

                            ' The multi-day flag is set only when field 34 is a number above 1. A
                            ' non-numeric field 34 is replaced, and the flag keeps its default.
                            multiDay = StringDecoder.DecodeString("", 60944)

                            If IsNumeric("" & Convert.ToString(fields(34))) Then

                                If CInt(Convert.ToString(fields(34))) > 1 Then
                                    multiDay = StringDecoder.DecodeString("", 61084)
                                End If
                            Else

                                fields(34) = StringDecoder.DecodeString("", 61084)

                            End If

                            ' Field 35 must be numeric, while fields 36 and 37 are only checked
                            ' for being empty.
                            If IsNumeric(fields(35)) = False Then fields(35) = StringDecoder.DecodeString("", 60944)
                            If fields(36) = "" Then fields(36) = StringDecoder.DecodeString("", 60944)
                            If fields(37) = "" Then fields(37) = StringDecoder.DecodeString("", 60944)

                            ' Empty strings are assigned rather than Nothing so that slots 40 and
                            ' 41 stay in the output, because reassembly stops at the first
                            ' Nothing.
                            fields(38) = occurrences
                            fields(39) = multiDay
                            fields(40) = ""
                            fields(41) = ""

                        Else


                            If UCase(fields(0)) = StringDecoder.DecodeString("", 63726) Then

                                ' Nothing slots become empty strings so that reassembly does not
                                ' stop at them and the later fields still reach the output.
                                If fields(12) Is Nothing Then fields(12) = ""
                                If fields(13) Is Nothing Then fields(13) = ""
                                If fields(14) Is Nothing Then fields(14) = ""
                                If fields(15) Is Nothing Then fields(15) = ""
                                If IsNumeric(fields(8)) = False Then fields(8) = StringDecoder.DecodeString("", 60944)
                                If IsNumeric(fields(16)) = False Then fields(16) = StringDecoder.DecodeString("", 60944)
                                If IsNumeric(fields(17)) = False Then fields(17) = StringDecoder.DecodeString("", 60944)
                                ' Missing colours default to black and white as Win32 colour
                                ' values, which are 0 and 16777215.
                                If IsNumeric(fields(18)) = False Then fields(18) = ColorTranslator.ToWin32(Color.Black)
                                If IsNumeric(fields(19)) = False Then fields(19) = ColorTranslator.ToWin32(Color.White)
                                If IsNumeric(fields(20)) = False Then fields(20) = StringDecoder.DecodeString("", 60944)

                            Else


                                If UCase(fields(0)) = StringDecoder.DecodeString("", 57917) Then


                                    ' Field 16 is blanked on every line of this type.
                                    fields(16) = ""


                                Else


                                    If UCase(fields(0)) = StringDecoder.DecodeString("", 58553) Then

                                        ' Uses the same compact date layout as the first pass; any
                                        ' other text goes to CDate, which throws if the date
                                        ' cannot be read.
                                        If InStr(fields(2), StringDecoder.DecodeString("", 58152), CompareMethod.Binary) > 0 Then startDate = New Date(Mid(fields(2), 1, 4), Mid(fields(2), 5, 2), Mid(fields(2), 7, 2), Mid(fields(2), 10, 2), Mid(fields(2), 12, 2), 0) Else startDate = CDate(fields(2))
                                        fields(2) = startDate.ToString(StringDecoder.DecodeString("", 60637))

                                        If IsNumeric(fields(4)) = False Then fields(4) = StringDecoder.DecodeString("", 60944)


                                    Else


                                        If UCase(fields(0)) = StringDecoder.DecodeString("", 57592) Then

                                            If InStr(fields(3), StringDecoder.DecodeString("", 58152), CompareMethod.Binary) > 0 Then startDate = New Date(Mid(fields(3), 1, 4), Mid(fields(3), 5, 2), Mid(fields(3), 7, 2), Mid(fields(3), 10, 2), Mid(fields(3), 12, 2), 0) Else startDate = CDate(fields(3))
                                            fields(3) = startDate.ToString(StringDecoder.DecodeString("", 60637))

                                            ' The fields shift down, dropping the old fields 6 and
                                            ' 8: field 7 moves to 6, field 9 to 7, and fields 10
                                            ' to 14 move to 8 to 12. Each step reads a higher
                                            ' index than it writes, so no source is overwritten
                                            ' before it is read.
                                            fields(6) = fields(7)
                                            fields(7) = fields(9)

                                            fields(8) = fields(10) : fields(9) = fields(11) : fields(10) = fields(12)
                                            fields(11) = fields(13) : fields(12) = fields(14)

                                            ' Fields 7, 8 and 10 may hold only one of two values;
                                            ' anything else becomes the default.
                                            If Not (fields(7) = StringDecoder.DecodeString("", 60944) Or fields(7) = StringDecoder.DecodeString("", 61084)) Then fields(7) = StringDecoder.DecodeString("", 60944)
                                            If Not (fields(8) = StringDecoder.DecodeString("", 60944) Or fields(8) = StringDecoder.DecodeString("", 61084)) Then fields(8) = StringDecoder.DecodeString("", 60944)
                                            If Not (fields(10) = StringDecoder.DecodeString("", 60944) Or fields(10) = StringDecoder.DecodeString("", 61084)) Then fields(10) = StringDecoder.DecodeString("", 60944)

                                            ' When both markers are present, the id is the text
                                            ' between the first opening marker and the next
                                            ' closing marker. For example, a label, the opening
                                            ' marker, 42 and the closing marker give 42. If the
                                            ' closing marker appears only before the opening one,
                                            ' Substring gets a length of -1 and throws. A
                                            ' non-numeric result becomes the default.
                                            firstId = "" & Convert.ToString(fields(11))

                                            If firstId.Contains(StringDecoder.DecodeString("", 63518)) And firstId.Contains(StringDecoder.DecodeString("", 59505)) Then
                                                firstId = firstId.Remove(0, InStr(firstId, StringDecoder.DecodeString("", 63518), CompareMethod.Binary))
                                                firstId = firstId.Substring(0, InStr(firstId, StringDecoder.DecodeString("", 59505), CompareMethod.Binary) - 1)
                                            End If

                                            If Not IsNumeric(firstId) Then
                                                firstId = StringDecoder.DecodeString("", 60944)
                                            End If

                                            ' Field 12 is reduced to an id the same way as field
                                            ' 11.
                                            secondId = "" & Convert.ToString(fields(12))

                                            If secondId.Contains(StringDecoder.DecodeString("", 63518)) And secondId.Contains(StringDecoder.DecodeString("", 59505)) Then
                                                secondId = secondId.Remove(0, InStr(secondId, StringDecoder.DecodeString("", 63518), CompareMethod.Binary))
                                                secondId = secondId.Substring(0, InStr(secondId, StringDecoder.DecodeString("", 59505), CompareMethod.Binary) - 1)
                                            End If

                                            If Not IsNumeric(secondId) Then
                                                secondId = StringDecoder.DecodeString("", 60944)
                                            End If

                                            fields(11) = firstId
                                            fields(12) = secondId

                                        Else

                                            If UCase(fields(0)) = StringDecoder.DecodeString("", 62045) Then


                                                ' Both dates of this type are rewritten to the
                                                ' common format, with the compact branch chosen by
                                                ' the marker in field 5.
                                                If InStr(fields(5), StringDecoder.DecodeString("", 58152), CompareMethod.Binary) > 0 Then
                                                    startDate = New Date(Mid(fields(4), 1, 4), Mid(fields(4), 5, 2), Mid(fields(4), 7, 2), Mid(fields(4), 10, 2), Mid(fields(4), 12, 2), 0)
                                                    endDate = New Date(Mid(fields(5), 1, 4), Mid(fields(5), 5, 2), Mid(fields(5), 7, 2), Mid(fields(5), 10, 2), Mid(fields(5), 12, 2), 0)
                                                Else
                                                    startDate = CDate(fields(4))
                                                    endDate = CDate(fields(5))
                                                End If
                                                fields(4) = startDate.ToString(StringDecoder.DecodeString("", 60637))
                                                fields(5) = endDate.ToString(StringDecoder.DecodeString("", 60637))

                                            Else


                                                If UCase(fields(0)) = StringDecoder.DecodeString("", 59653) Then
                                                    ' After the dates from fields 6 and 7 move to fields
                                                    ' 4 and 5, the value from field 8 takes field 6 and
                                                    ' field 7 is cleared.
                                                    numberText = Convert.ToString(fields(8))


                                                    If IsNumeric(numberText) = False Then
                                                        numberText = StringDecoder.DecodeString("", 60944)
                                                    End If

                                                    If InStr(fields(6), StringDecoder.DecodeString("", 58152), CompareMethod.Binary) > 0 Then
                                                        startDate = New Date(Mid(fields(6), 1, 4), Mid(fields(6), 5, 2), Mid(fields(6), 7, 2), Mid(fields(6), 10, 2), Mid(fields(6), 12, 2), 0)
                                                        endDate = New Date(Mid(fields(7), 1, 4), Mid(fields(7), 5, 2), Mid(fields(7), 7, 2), Mid(fields(7), 10, 2), Mid(fields(7), 12, 2), 0)
                                                    Else
                                                        startDate = CDate(fields(6))
                                                        endDate = CDate(fields(7))
                                                    End If
                                                    fields(4) = startDate.ToString(StringDecoder.DecodeString("", 60637))
                                                    fields(5) = endDate.ToString(StringDecoder.DecodeString("", 60637))

                                                    fields(6) = numberText
                                                    fields(7) = ""

                                                Else


                                                    If UCase(fields(0)) = StringDecoder.DecodeString("", 60343) Then

                                                        ' The start comes from field 5. The end comes from
                                                        ' field 6, which may be a compact date, a number of
                                                        ' minutes after the start, or any other date text.
                                                        If InStr(fields(5), StringDecoder.DecodeString("", 58152), CompareMethod.Binary) > 0 Then
                                                            startDate = New Date(Mid(fields(5), 1, 4), Mid(fields(5), 5, 2), Mid(fields(5), 7, 2), Mid(fields(5), 10, 2), Mid(fields(5), 12, 2), 0)
                                                        Else
                                                            startDate = CDate(fields(5))
                                                        End If

                                                        If InStr(fields(6), StringDecoder.DecodeString("", 58152), CompareMethod.Binary) > 0 Then
                                                            endDate = New Date(Mid(fields(6), 1, 4), Mid(fields(6), 5, 2), Mid(fields(6), 7, 2), Mid(fields(6), 10, 2), Mid(fields(6), 12, 2), 0)
                                                        Else

                                                            If IsNumeric(fields(6)) Then
                                                                endDate = DateAdd(DateInterval.Minute, CInt(fields(6)), startDate)
                                                            Else
                                                                endDate = CDate(fields(6))
                                                            End If

                                                        End If

                                                        fields(5) = startDate.ToString(StringDecoder.DecodeString("", 60637))
                                                        fields(6) = endDate.ToString(StringDecoder.DecodeString("", 60637))

                                                        If IsNumeric(fields(8)) = False Then fields(8) = StringDecoder.DecodeString("", 60944)
                                                        If IsNumeric(fields(38)) = False Then fields(38) = StringDecoder.DecodeString("", 60944)

                                                        If fields(48) Is Nothing Then fields(48) = ""
                                                        If fields(49) Is Nothing Then fields(49) = ""
                                                        If IsNumeric(fields(7)) = False Then fields(7) = StringDecoder.DecodeString("", 60944)
                                                        If IsNumeric(fields(12)) = False Then fields(12) = StringDecoder.DecodeString("", 60944)

                                                        If IsNumeric(fields(14)) = False Then fields(14) = StringDecoder.DecodeString("", 60944)
                                                        ' Field 27 falls back to a different value from the
                                                        ' other defaults set here.
                                                        If IsNumeric(fields(27)) = False Then fields(27) = StringDecoder.DecodeString("", 63586)

                                                        ' Fields 39 to 42 first get the current time and
                                                        ' defaults, which are replaced below when a stored
                                                        ' line matches.
                                                        fields(39) = Now.ToString(StringDecoder.DecodeString("", 60637))
                                                        fields(40) = StringDecoder.DecodeString("", 60944)
                                                        fields(41) = StringDecoder.DecodeString("", 60944)
                                                        fields(42) = StringDecoder.DecodeString("", 60944)

                                                        ' The key is this line's field 1 plus a fixed
                                                        ' suffix, so it matches a line stored in the second
                                                        ' pass whose field 2 has exactly that form.
                                                        If recordLookup.Contains(fields(1) & StringDecoder.DecodeString("", 59783)) Then

                                                            ' The text that wraps each field during reassembly
                                                            ' is removed from the stored line, and the line is
                                                            ' then split at every comma. The details indices
                                                            ' therefore count raw commas, including any inside a
                                                            ' value. The date at index 3 is the text the second
                                                            ' pass rewrote.
                                                            Dim detail As String = CStr(recordLookup(fields(1) & StringDecoder.DecodeString("", 59783))).Replace(StringDecoder.DecodeString("", 60166), "")

                                                            details = detail.Split(New Char() {","c})

                                                            fields(39) = CDate(details(3)).ToString(StringDecoder.DecodeString("", 60637))
                                                            fields(40) = "" & details(4)

                                                            If fields(40) = "" Then
                                                                fields(40) = StringDecoder.DecodeString("", 60944)
                                                            End If


                                                            ' Maps the code at index 5 to the value for field
                                                            ' 41; an unlisted code gets the default.
                                                            Select Case details(5)

                                                                Case StringDecoder.DecodeString("", 57677)

                                                                    fields(41) = StringDecoder.DecodeString("", 60944)

                                                                Case StringDecoder.DecodeString("", 59310)

                                                                    fields(41) = StringDecoder.DecodeString("", 61084)


                                                                Case StringDecoder.DecodeString("", 57793)

                                                                    fields(41) = StringDecoder.DecodeString("", 60246)

                                                                Case StringDecoder.DecodeString("", 57642)

                                                                    fields(41) = StringDecoder.DecodeString("", 58278)

                                                                Case StringDecoder.DecodeString("", 59188)

                                                                    fields(41) = StringDecoder.DecodeString("", 62026)

                                                                Case StringDecoder.DecodeString("", 63239)

                                                                    fields(41) = StringDecoder.DecodeString("", 63586)

                                                                Case StringDecoder.DecodeString("", 57906)

                                                                    fields(41) = StringDecoder.DecodeString("", 63574)

                                                                Case StringDecoder.DecodeString("", 57523)

                                                                    fields(41) = StringDecoder.DecodeString("", 62558)

                                                                Case StringDecoder.DecodeString("", 61183)

                                                                    fields(41) = StringDecoder.DecodeString("", 60052)

                                                                Case StringDecoder.DecodeString("", 61000)

                                                                    fields(41) = StringDecoder.DecodeString("", 62836)

                                                                Case StringDecoder.DecodeString("", 58573)

                                                                    fields(41) = StringDecoder.DecodeString("", 58384)

                                                                Case StringDecoder.DecodeString("", 63461)

                                                                    fields(41) = StringDecoder.DecodeString("", 60862)

                                                                Case StringDecoder.DecodeString("", 60904)

                                                                    fields(41) = StringDecoder.DecodeString("", 61713)

                                                                Case StringDecoder.DecodeString("", 63014)

                                                                    fields(41) = StringDecoder.DecodeString("", 59162)

                                                                Case StringDecoder.DecodeString("", 63593)

                                                                    fields(41) = StringDecoder.DecodeString("", 59863)

                                                                Case StringDecoder.DecodeString("", 59806)

                                                                    fields(41) = StringDecoder.DecodeString("", 58940)

                                                                Case StringDecoder.DecodeString("", 59805)

                                                                    fields(41) = StringDecoder.DecodeString("", 58411)

                                                                Case StringDecoder.DecodeString("", 57788)

                                                                    fields(41) = StringDecoder.DecodeString("", 59636)

                                                                Case StringDecoder.DecodeString("", 63031)

                                                                    fields(41) = StringDecoder.DecodeString("", 63570)

                                                                Case StringDecoder.DecodeString("", 62071)

                                                                    fields(41) = StringDecoder.DecodeString("", 60083)

                                                                Case StringDecoder.DecodeString("", 60830)

                                                                    fields(41) = StringDecoder.DecodeString("", 60003)

                                                                Case StringDecoder.DecodeString("", 58241)

                                                                    fields(41) = StringDecoder.DecodeString("", 61789)

                                                                Case Else
                                                                    fields(41) = StringDecoder.DecodeString("", 60944)
                                                            End Select

                                                            ' A code that maps to an empty value still ends up
                                                            ' with the default.
                                                            If fields(41) = "" Then fields(41) = StringDecoder.DecodeString("", 60944)

                                                            ' Index 6 is copied as it is, with the default used
                                                            ' when it is empty.
                                                            fields(42) = details(6)

                                                            If fields(42) = "" Then fields(42) = StringDecoder.DecodeString("", 60944)

                                                        End If

                                                        ' Fields 15 and 16 are reduced to ids as for the
                                                        ' earlier type; the first result goes to field 44
                                                        ' and the second to field 11.
                                                        firstId = "" & Convert.ToString(fields(15))

                                                        If firstId.Contains(StringDecoder.DecodeString("", 63518)) And firstId.Contains(StringDecoder.DecodeString("", 59505)) Then
                                                            firstId = firstId.Remove(0, InStr(firstId, StringDecoder.DecodeString("", 63518), CompareMethod.Binary))
                                                            firstId = firstId.Substring(0, InStr(firstId, StringDecoder.DecodeString("", 59505), CompareMethod.Binary) - 1)

                                                        End If

                                                        If Not IsNumeric(firstId) Then
                                                            firstId = StringDecoder.DecodeString("", 60944)
                                                        End If

                                                        fields(44) = firstId

                                                        secondId = "" & Convert.ToString(fields(16))

                                                        If secondId.Contains(StringDecoder.DecodeString("", 63518)) And secondId.Contains(StringDecoder.DecodeString("", 59505)) Then
                                                            secondId = secondId.Remove(0, InStr(secondId, StringDecoder.DecodeString("", 63518), CompareMethod.Binary))
                                                            secondId = secondId.Substring(0, InStr(secondId, StringDecoder.DecodeString("", 59505), CompareMethod.Binary) - 1)

                                                        End If

                                                        If Not IsNumeric(secondId) Then
                                                            secondId = StringDecoder.DecodeString("", 60944)
                                                        End If

                                                        fields(11) = secondId

                                                        ' Turns every instance of one marker into the marker
                                                        ' used in occurrence keys, repeating until none
                                                        ' remain, before the field is split into event and
                                                        ' flag pairs.
                                                        Do While fields(25).Contains(StringDecoder.DecodeString("", 63707))
                                                            fields(25) = fields(25).Replace(StringDecoder.DecodeString("", 63707), StringDecoder.DecodeString("", 59467))
                                                        Loop

                                                        linkParts = fields(25).Split(New Char() {":"c})

                                                        linkIds = ""

                                                        If linkParts.GetUpperBound(0) > 1 Then

                                                            ' Unlike the earlier type, keys are not checked
                                                            ' first. Hashtable returns Nothing for a missing key
                                                            ' and CStr turns that into an empty string, so an
                                                            ' unknown event or slot adds an empty entry between
                                                            ' separators. Each flag string must be at least 20
                                                            ' characters long.
                                                            For linkIndex = 1 To linkParts.GetUpperBound(0) - 1 Step 2

                                                                For linkDay = 0 To 19

                                                                    If linkParts(linkIndex + 1).Substring(linkDay, 1) = StringDecoder.DecodeString("", 61084) Then linkIds = linkIds & StringDecoder.DecodeString("", 60849) & CStr(occurrenceMap(CStr(idMap(linkParts(linkIndex))) & StringDecoder.DecodeString("", 59467) & linkDay + 1)) & StringDecoder.DecodeString("", 60849)

                                                                Next
                                                            Next

                                                        End If

                                                        ' Field 25 must be read for links here before it is
                                                        ' overwritten below, so this order has to be kept.
                                                        fields(43) = linkIds

                                                        ' Field 22 plus a fixed suffix is split at commas
                                                        ' into the values for fields 22, 23 and 25. If fewer
                                                        ' than three pieces result, indexing throws into the
                                                        ' outer Catch.
                                                        linkParts = (fields(22) & StringDecoder.DecodeString("", 58283)).Split(New Char() {","c})

                                                        If IsNumeric(linkParts(0)) = False Then linkParts(0) = StringDecoder.DecodeString("", 60944)
                                                        If IsNumeric(linkParts(1)) = False Then linkParts(1) = StringDecoder.DecodeString("", 60944)
                                                        If IsNumeric(linkParts(2)) = False Then
                                                            linkParts(2) = StringDecoder.DecodeString("", 60944)
                                                        Else
                                                            ' A numeric third value is lowered by one; for
                                                            ' example, 5 becomes 4.
                                                            linkParts(2) = CStr(CInt(linkParts(2)) - 1)
                                                        End If

                                                        fields(22) = linkParts(0)
                                                        fields(23) = linkParts(1)
                                                        fields(25) = linkParts(2)

                                                        If IsNumeric(fields(24)) = False Then fields(24) = StringDecoder.DecodeString("", 60944)

                                                        ' Empty and Nothing values both become an empty
                                                        ' string, so these slots stay in the output.
                                                        If fields(48) = "" Or fields(48) = Nothing Then fields(48) = ""
                                                        If fields(49) = "" Or fields(49) = Nothing Then fields(49) = ""

                                                    End If

                                                End If

                                            End If

                                        End If


                                    End If

                                End If

                            End If

                        End If

                    End If

                End If


                ' Rebuilds the line from at most 61 fields, wrapping each in fixed text and
                ' stopping at the first Nothing slot, so any field after an unset one is dropped.
                record = ""

                For fieldIndex = 0 To 60

                    If fields(fieldIndex) Is Nothing Then

                        Exit For

                    End If


                    record = record & StringDecoder.DecodeString("", 60166) & fields(fieldIndex) & StringDecoder.DecodeString("", 57951)

                Next

                ' The closing text is added only when the split produced a first field.
                If Not fields(0) Is Nothing Then record = record & StringDecoder.DecodeString("", 62369)

                output.Append(record & StringDecoder.DecodeString("", 61925))

            Next

            ' The link rows from the second pass go after all records, between line separators.
            output.Append(StringDecoder.DecodeString("", 61925) & links.ToString & StringDecoder.DecodeString("", 61925))


            ' lines is replaced by the rebuilt text split at line feeds, which makes it a new
            ' array rather than an edited copy of the input.
            lines = output.ToString.Split(New Char() {ControlChars.Lf})

            Return True

        Catch failure

            ' Reports the first two fields of the last line that was split, together with the
            ' error text. lines is set to Nothing so no partial output reaches the caller.
            MsgBox(StringDecoder.DecodeString("", 62278) & fields(0) & StringDecoder.DecodeString("", 60849) & fields(1) & StringDecoder.DecodeString("", 59797) & Err.Description)

            lines = Nothing

            Return False

        End Try

    End Function


End Class
