' Restores or merges a line-based backup file into the application's database while this form
' shows progress. RunImport reads the file in a configured text encoding, finds a version header,
' and runs the conversion steps that header calls for. It then makes three more passes over the
' lines: one to find the highest id, one to group ids by record tag, and one to build SQL text for
' every record. In replace mode it first asks the database which grouped ids already exist, so
' known ids become updates and the rest become inserts; in merge mode that pruning is skipped. The
' collected commands go to SQL_Write_DataSet, in blocks of 1000 when there are more. On a file
' database, a timestamped copy of the database file is put back when a failed run reaches the
' cleanup step.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports JallaTo

Partial Public Class ProgressForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' bSilent suppresses only the final success message. bMergeData skips the existence queries
    ''' and calls SyncCloudDatabase first. bMergeData or bOperationData makes the file copy.
    ''' bSkipTempCheck limits command building to two record tags, forces appointment inserts and
    ''' routes the commands through the alternate write at the end. bImportDataOnlyMode overrides
    ''' the encoding choice. The result is Not bErrorFlag, so any path that raises the flag returns
    ''' False.
    ''' </summary>
    Public Function RunImport(ByVal bSilent As Boolean, ByVal bMergeData As Boolean, ByVal bSkipTempCheck As Boolean, Optional ByVal bImportDataOnlyMode As Boolean = False, Optional ByVal bOperationData As Boolean = False) As Boolean
        ' Target id for appointment, note, link and item rows. It is set only when field 1 is
        ' numeric or resolved by a unique-ID lookup, so a row with a non-numeric field 1 reuses
        ' the previous row's value.
        Dim CurrCalId As Integer
        ' Counts zero-id rows across the whole run. Each such row gets NextCalendarID plus this
        ' count, and after writing, NextCalendarID + iNewIDs + 1 is passed on as the next free id.
        Dim iNewIDs As Integer

        ' Runs before the form is shown or the cursor is changed. Exit Function leaves the Boolean
        ' result at its default, so a locked state returns False without touching any file.
        If AppSettings.IsLocked Then
            Dim uTest As MsgBoxResult
            uTest = MsgBox("Restore in progress", MsgBoxStyle.Critical)
            Exit Function
        End If

        ' Saved here so the cursor can be put back at ExitJump, which every exit path after this
        ' point reaches.
        Dim uCurr As Cursor = System.Windows.Forms.Cursor.Current
        Me.StartPosition = FormStartPosition.CenterScreen

        Dim bErrorFlag As Boolean = False
        ' The form must be visible before the long passes so the progress bar can be seen. The
        ' later passes call Show again if the form was hidden meanwhile.
        Me.Show()

        Dim bServerFileChecked As Boolean = False
        If AppSettings.SettingValue(StringDecoder.DecodeString("", 59222)) = StringDecoder.DecodeString("", 61084) Or AppSettings.SettingValue(StringDecoder.DecodeString("", 58452)) = StringDecoder.DecodeString("", 61084) Then bServerFileChecked = True

        ' The same suffix (underscore, eight-digit date, underscore, six-digit time) names the
        ' copy made below and is used again in the cleanup block. Computing it once keeps the two
        ' names identical.
        Dim Ponto = Now
        Dim sInsertLimiter As String = Ponto.ToString("_yyyyMMdd_HHmmss")

        Try
            ' A copy is made only for merge or operation-data runs on a file database. File.Copy
            ' throws when the target already exists. A failure is only reported: the import goes
            ' on without a copy, and the cleanup step then has nothing to restore.
            If (bMergeData Or bOperationData) And Not Using_SQL_Server Then
                File.Copy(AppSettings.ConfigValues(1), AppSettings.ConfigValues(1) & "_backup" & sInsertLimiter)
            End If
        Catch myEx As Exception
            MsgBox("Unable to create backup copy of file: " & Err.Description)
        End Try

        Try
            ' Both input checks jump straight to ExitJump. That skips the restore and cleanup
            ' block further down and returns False after the version sync and cursor reset.
            If _inputPath = "" Then
                MsgBox(AppSettings.FormatText("No file selected to restore.  Please select a database to restore before using this feature.", StringDecoder.DecodeString("", 60266), "", "", ""), MsgBoxStyle.Exclamation)
                bErrorFlag = True
                GoTo ExitJump
            End If

            If File.Exists(_inputPath) = False Then
                MsgBox(AppSettings.FormatText("No data file found: ", StringDecoder.DecodeString("", 61415), _inputPath, "", ""), MsgBoxStyle.Exclamation)
                bErrorFlag = True
                GoTo ExitJump
            End If

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' SQL_Get_NextID's result seeds NextCalendarID. The second pass raises it to the
            ' largest numeric field 1 in the file, and zero-id rows are numbered above it.
            Dim NextCalendarID As Integer = SQL_Get_NextID(-1, 0, 0)
            Dim dsRef As DataSet = Nothing

            Dim sData As String = ""

            ' Shared working row for every pass. Each SplitFields call replaces the whole array,
            ' so the declared size matters only until the first assignment.
            Dim ArrStrings(60) As String
            Me.Text = "Reading Backup File."

            Dim bContainsAppointmentsWithUniqueIDs As Boolean = False
            ' Maps a unique ID (passed through AddSingleQuotes) to the stored calendar id as a
            ' string. It is filled only when some line carries the marker checked in the second
            ' pass, and it is read when resolving item rows.
            Dim AppointmentUniqueIDs As New Hashtable
            ' The file is read as raw bytes so the decoding can follow the configured encoding
            ' rather than the framework default.
            Dim fileBytes0 As Byte() = File.ReadAllBytes(_inputPath)
            ' The encoding name comes from the ini file. Import-data-only mode ignores that
            ' setting and uses a fixed key instead.
            Dim userEncoding As String = AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "file_encoding")
            If bImportDataOnlyMode Then userEncoding = StringDecoder.DecodeString("", 60944)
            Dim aLines As String() = Nothing

            ' The explicit-encoding branches split on LF alone, so each line may keep a trailing
            ' CR. The Trim calls in the first and fourth passes remove it. The final Else uses
            ' File.ReadAllLines, which splits on CR, LF or CRLF and detects a byte-order mark.
            If userEncoding = StringDecoder.DecodeString("", 61084) Then
                aLines = Encoding.ASCII.GetString(fileBytes0).Split(New Char() {vbLf})
            ElseIf userEncoding = StringDecoder.DecodeString("", 60246) Then
                aLines = Encoding.UTF7.GetString(fileBytes0).Split(New Char() {vbLf})
            ElseIf userEncoding = "UTF8" Then
                aLines = Encoding.UTF8.GetString(fileBytes0).Split(New Char() {vbLf})
            ElseIf userEncoding = "UTF32" Then
                aLines = Encoding.UTF32.GetString(fileBytes0).Split(New Char() {vbLf})
            ElseIf userEncoding = "Unicode" Then
                aLines = Encoding.Unicode.GetString(fileBytes0).Split(New Char() {vbLf})
            ElseIf userEncoding = StringDecoder.DecodeString("", 63574) Then
                ' Code page 1252 is the Windows Western European single-byte code page, so each
                ' byte maps to exactly one character.
                aLines = Encoding.GetEncoding(1252).GetString(fileBytes0).Split(New Char() {vbLf})
            Else
                aLines = File.ReadAllLines(_inputPath)
            End If

            ' One progress step per line. The bar wraps back to 0 when it reaches the maximum, so
            ' Value never exceeds Maximum while the loop runs.
            Me.Progress.Maximum = aLines.GetUpperBound(0) + 1
            Me.Progress.Value = 0

            ' Stays 0 when no header line is found, and 0 is rejected after the conversion steps
            ' with the unrecognized-file message.
            Dim v_uniqueIDsVersion As Int16 = 0
            ' First pass: it only looks for the version header and stops at the first match. Lines
            ' after the header are not examined here.
            For Each sLine As String In aLines
                sData = sLine.Trim
                Me.Progress.Value += 1
                Me.Progress.Refresh()
                If Me.Progress.Value = Me.Progress.Maximum Then Me.Progress.Value = 0

                ' The empty Catch makes any bad line harmless here. Examples are a row with fewer
                ' than four fields (an index error) or a numeric field 3 above 32767 (CShort
                ' overflow); the line is skipped and the search continues.
                Try
                    ArrStrings = Me.SplitFields(sData, True, StringDecoder.DecodeString("", 60849))
                    ' A header is a row whose uppercased tag is one of two values, whose field 2
                    ' matches the header key, and whose field 3 is numeric. The same header key is
                    ' excluded again in the version-record branch, so the header row never takes
                    ' the insert path there.
                    If (UCase(ArrStrings(0)) = StringDecoder.DecodeString("", 62725) Or UCase(ArrStrings(0)) = StringDecoder.DecodeString("", 62551)) And UCase(ArrStrings(2)) = StringDecoder.DecodeString("", 59770) Then
                        If IsNumeric(ArrStrings(3)) Then
                            v_uniqueIDsVersion = CShort(ArrStrings(3))
                            Exit For
                        End If
                    End If
                Catch
                End Try
            Next

            ' The checks run in sequence on a value that each step updates, so one call can run
            ' several conversions. For example, a header of 510 runs ConvertScriptLinesLegacy (to
            ' 584), then ProcessEntries (to 600), then ReformatRecords. A header of 101 runs
            ' ConvertScriptLines and then ReformatRecords.
            If v_uniqueIDsVersion = 101 Then
                ' Each converter receives the line array and the working row. A False result
                ' raises the error flag and jumps to ExitJump, so no later pass runs.
                If Not ConvertScriptLines(aLines, ArrStrings) Then
                    bErrorFlag = True
                    GoTo ExitJump
                End If
                v_uniqueIDsVersion = 600
            End If
            If v_uniqueIDsVersion = 510 Then
                If Not ConvertScriptLinesLegacy(aLines, ArrStrings) Then
                    bErrorFlag = True
                    GoTo ExitJump
                End If
                v_uniqueIDsVersion = 584
            End If

            If v_uniqueIDsVersion = 584 Then
                If Not ProcessEntries(aLines, ArrStrings) Then
                    bErrorFlag = True
                    GoTo ExitJump
                End If
                v_uniqueIDsVersion = 600
            End If

            ' After ReformatRecords the version becomes AppSettings.TimeoutSeconds. The acceptance
            ' check below allows that value alongside 700, so a converted file passes only when
            ' that setting is at least 700.
            If v_uniqueIDsVersion = 600 Then
                If Not ReformatRecords(aLines, ArrStrings) Then
                    bErrorFlag = True
                    GoTo ExitJump
                End If
                v_uniqueIDsVersion = AppSettings.TimeoutSeconds
            End If

            ' Default values for location rows, 21 entries (indexes 0 to 20, matching the highest
            ' field the location SQL reads). Only blank fields from index 1 upward are filled, and
            ' only for the alternate location tag. Entry 0 holds the primary location tag and is
            ' never copied.
            Dim BackupFileStructure() As String = New String() {StringDecoder.DecodeString("", 63726),
                                 StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 60774),
                                 "", StringDecoder.DecodeString("", 60944),
                                 "", "", StringDecoder.DecodeString("", 60262), StringDecoder.DecodeString("", 60944), "", "",
                                 "", "", "", "", "", StringDecoder.DecodeString("", 60944),
                                 StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 60944),
                                 StringDecoder.DecodeString("", 58188), StringDecoder.DecodeString("", 60944)}

            ' Default values for item rows, 42 entries (indexes 0 to 41, the highest field the
            ' item SQL reads). They are applied only for the alternate item tag, and only to blank
            ' fields. A split row shorter than this table throws an index error, and the outer
            ' Catch then aborts the import.
            Dim BackupFileStructure584() As String = New String() {StringDecoder.DecodeString("", 58373),
                                 StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 60774),
                                 "", StringDecoder.DecodeString("", 60944),
                                 StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 63220), StringDecoder.DecodeString("", 60944), "", StringDecoder.DecodeString("", 63220),
                                 StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 60944), "", StringDecoder.DecodeString("", 59190), "", "",
                                 StringDecoder.DecodeString("", 61084), StringDecoder.DecodeString("", 61084),
                                 StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 60944),
                                 "", "", "", "", "", "", "", "", "", "", "",
                                 StringDecoder.DecodeString("", 60119), "", StringDecoder.DecodeString("", 61084), StringDecoder.DecodeString("", 60132),
                                 StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 60944), "",
                                 StringDecoder.DecodeString("", 60944), "", ""}

            ' Default values for appointment rows, 51 entries (indexes 0 to 50). The appointment
            ' SQL reads up to field 49. They fill blank fields only for the alternate appointment
            ' tag, and entry 0 repeats the primary appointment tag.
            Dim ArrBackupElements() As String = New String() {StringDecoder.DecodeString("", 60343),
                                 StringDecoder.DecodeString("", 60944), "", StringDecoder.DecodeString("", 62713), "",
                                 StringDecoder.DecodeString("", 63497), StringDecoder.DecodeString("", 63226), StringDecoder.DecodeString("", 60944), "",
                                 StringDecoder.DecodeString("", 61084), StringDecoder.DecodeString("", 61071), StringDecoder.DecodeString("", 60944),
                                 StringDecoder.DecodeString("", 60944), "", StringDecoder.DecodeString("", 61084), StringDecoder.DecodeString("", 59331),
                                 StringDecoder.DecodeString("", 58455), "", StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 60944), "",
                                 StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 60944),
                                 StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 60246), "", StringDecoder.DecodeString("", 62836),
                                 StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 61084),
                                 "", "", "", "", StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 60944), "",
                                 StringDecoder.DecodeString("", 60132), StringDecoder.DecodeString("", 62336), StringDecoder.DecodeString("", 60944),
                                 StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 60944), "", StringDecoder.DecodeString("", 61084),
                                 "", "", "", "", ""}

            ' Re-sized from aLines after the conversion steps so later passes count against the
            ' current array.
            Me.Progress.Maximum = aLines.GetUpperBound(0) + 1
            ' Three checks in order. A version of 0 means no header was found. Anything below 700
            ' is refused with the calendar-table message. Anything else must equal 700 or
            ' AppSettings.TimeoutSeconds. For example, a header of 650 stops at the second check,
            ' and 900 stops at the third unless the setting is also 900.
            If v_uniqueIDsVersion = 0 Then
                MsgBox(AppSettings.FormatText("This backup file does not appear to be recognizable.", StringDecoder.DecodeString("", 57470), "", "", ""), MsgBoxStyle.Information)
                bErrorFlag = True
                GoTo ExitJump
            End If
            If v_uniqueIDsVersion < 700 Then
                MsgBox(AppSettings.FormatText("This version of backup files does not include Calendar tables in primary database", StringDecoder.DecodeString("", 59209), "", "", ""), MsgBoxStyle.Information)
                bErrorFlag = True
                GoTo ExitJump
            End If
            If v_uniqueIDsVersion = 700 Or v_uniqueIDsVersion = AppSettings.TimeoutSeconds Then
            Else
                MsgBox("This data format is not recognized.", MsgBoxStyle.Critical)
                bErrorFlag = True
                GoTo ExitJump
            End If

            ' Called only when merging, before any database reads below, so the existence lookups
            ' and next-id work see the state left by that call.
            If bMergeData Then
                Me.Text = "Please wait, now importing."
                AppSettings.SyncCloudDatabase()
            End If

            Me.Text = "Reading Backup File."
            Me.Progress.Value = 0
            ' Second pass: it reads field 1 of every row, whatever its tag. Unlike the other
            ' passes it neither trims the line nor wraps the progress bar at the maximum.
            For Each sLine As String In aLines
                sData = sLine
                Me.Progress.Value += 1
                Me.Progress.Refresh()
                If Me.Progress.Value = aLines.GetUpperBound(0) Then Me.Progress.Value = 0
                Try
                    ArrStrings = Me.SplitFields(sData, True, StringDecoder.DecodeString("", 60849))

                    ' Raises NextCalendarID to the largest numeric field 1. For example, with a
                    ' seed of 120 and rows carrying 40 and 300, it ends at 300, and the first
                    ' zero-id row later gets 301.
                    If IsNumeric(ArrStrings(1)) Then
                        CurrCalId = CInt(ArrStrings(1))
                        If CurrCalId > NextCalendarID Then NextCalendarID = CurrCalId
                    End If
                    ' A field 1 equal to this marker means the row refers to a stored record by
                    ' unique ID rather than by number. Seeing it once is enough to load the lookup
                    ' table below.
                    If ArrStrings(1) = StringDecoder.DecodeString("", 61277) Then bContainsAppointmentsWithUniqueIDs = True
                Catch
                End Try
            Next

            ' Reads every stored unique ID and its calendar id into the hashtable. If this fails,
            ' only a message is shown and the import continues with whatever was loaded, so marker
            ' rows that find no match resolve to id 0.
            If bContainsAppointmentsWithUniqueIDs Then
                Try
                    Me.Text = StringDecoder.DecodeString("", 57962)
                    Dim C_Text As String = "SELECT [UniqueID], [CalendarID] FROM [Calendar]"
                    dsRef = Nothing
                    Dim dsUniqueIDs As DataSet = SQL_Read_DataSet(C_Text, dsRef, False, False, False, False)
                    For Each dr As DataRow In dsUniqueIDs.Tables(0).Select()
                        ' The key goes through AddSingleQuotes here exactly as the lookup in the
                        ' item branch does, so both sides compare the same text. When a unique ID
                        ' repeats, the first row read wins.
                        If Not AppointmentUniqueIDs.Contains(AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 61316))))) Then
                            AppointmentUniqueIDs.Add(AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 61316)))), CStr(dr(StringDecoder.DecodeString("", 58281))))
                        End If
                    Next
                Catch myEx As Exception
                    MsgBox("Error detecting appointment by unique ID:" & vbCrLf & Err.Description)
                End Try
            End If

            ' Holds the trimmed text of the line last seen by the classification pass, for the
            ' error message in the Catch below. The command-building pass does not update it.
            Dim BackupItem As String = ""
            Try
                Dim FirstWord As String = ""
                ' One list per record kind, holding field-1 ids as strings without duplicates. In
                ' replace mode the ids that already exist are removed, so "still in the list"
                ' means "insert". Each branch removes an id after inserting it, so a second row
                ' with the same id becomes an update.
                Dim calendarIds As New ArrayList
                Dim locationIds As New ArrayList
                Dim itemIds As New ArrayList
                Dim appointmentIds As New ArrayList
                Dim versionKeys As New ArrayList
                Dim staffIds As New ArrayList
                Dim noteIds As New ArrayList
                Dim linkIds As New ArrayList
                Dim resourceIds As New ArrayList
                Dim exceptionIds As New ArrayList
                Dim categoryIds As New ArrayList

                Me.Text = StringDecoder.DecodeString("", 62062)
                Me.Progress.Value = 0

                Dim cmdData As String()
                ' Third pass: it only classifies rows by tag and collects ids. It writes nothing,
                ' and it must finish before the existence queries and the command building that
                ' depend on the lists.
                For Each LineItem As String In aLines
                    BackupItem = LineItem.Trim
                    Me.Progress.Value += 1

                    If Me.Visible = False Then
                        Me.Show()
                    End If
                    Me.Progress.Refresh()
                    Me.Refresh()

                    cmdData = Me.SplitFields(LineItem, True, StringDecoder.DecodeString("", 60849))

                    ' Strips the same decoded substring from the tag and the id and uppercases the
                    ' tag, so matching does not depend on case or on that substring. It runs only
                    ' when the row has at least two non-null fields.
                    If cmdData.GetUpperBound(0) >= 1 And cmdData(0) IsNot Nothing And cmdData(1) IsNot Nothing Then
                        cmdData(0) = UCase(cmdData(0).Replace(StringDecoder.DecodeString("", 60166), ""))
                        cmdData(1) = cmdData(1).Replace(StringDecoder.DecodeString("", 60166), "")
                    End If

                    ' Pairs of tags (the primary form and the alternate form that gets
                    ' default-filled later) share one list, so both forms of a record count as the
                    ' same id.
                    If cmdData(0) = StringDecoder.DecodeString("", 57917) Then
                        If calendarIds.Contains(cmdData(1)) = False Then calendarIds.Add(cmdData(1))
                    ElseIf cmdData(0) = StringDecoder.DecodeString("", 63726) Or cmdData(0) = StringDecoder.DecodeString("", 58097) Then
                        If locationIds.Contains(cmdData(1)) = False Then locationIds.Add(cmdData(1))
                    ElseIf cmdData(0) = StringDecoder.DecodeString("", 58373) Or cmdData(0) = StringDecoder.DecodeString("", 59293) Then
                        ' Only non-negative item ids are collected. Because VB's And does not
                        ' short-circuit, CInt always runs, and a non-numeric field 1 throws into
                        ' the outer Catch, which aborts the import.
                        If Not itemIds.Contains(cmdData(1)) And CInt(cmdData(1)) >= 0 Then itemIds.Add(cmdData(1))
                    ElseIf cmdData(0) = StringDecoder.DecodeString("", 60343) Or cmdData(0) = StringDecoder.DecodeString("", 62099) Then
                        If appointmentIds.Contains(cmdData(1)) = False Then appointmentIds.Add(cmdData(1))
                    ElseIf cmdData(0) = StringDecoder.DecodeString("", 62551) Then
                        ' Version records are listed by their key in field 2, which is what the
                        ' version branch later tests with Contains.
                        If versionKeys.Contains(cmdData(1)) = False Then versionKeys.Add(cmdData(2))
                    ElseIf cmdData(0) = StringDecoder.DecodeString("", 62045) Then
                        If staffIds.Contains(cmdData(1)) = False Then staffIds.Add(cmdData(1))
                    ElseIf cmdData(0) = StringDecoder.DecodeString("", 61515) Then
                        ' ignored
                    ElseIf cmdData(0) = StringDecoder.DecodeString("", 57592) Then
                        If resourceIds.Contains(cmdData(1)) = False Then resourceIds.Add(cmdData(1))
                    ElseIf cmdData(0) = StringDecoder.DecodeString("", 58553) Then
                        If exceptionIds.Contains(cmdData(1)) = False Then exceptionIds.Add(cmdData(1))
                    ElseIf cmdData(0) = StringDecoder.DecodeString("", 59653) Then
                        If categoryIds.Contains(cmdData(1)) = False Then categoryIds.Add(cmdData(1))
                    ElseIf cmdData(0) = StringDecoder.DecodeString("", 62902) Then
                        If noteIds.Contains(cmdData(1)) = False Then noteIds.Add(cmdData(1))
                    ElseIf cmdData(0) = StringDecoder.DecodeString("", 60572) Then
                        If linkIds.Contains(cmdData(1)) = False Then linkIds.Add(cmdData(1))
                    End If
                Next

                ' Replace mode only. For each list, one query fetches the rows whose ids appear in
                ' it, and every id returned is removed. For example, if the file lists 5, 9 and 12
                ' and the database returns 5 and 12, only 9 is left: row 9 is inserted and rows 5
                ' and 12 are updated.
                If bMergeData = False Then
                    Me.Text = StringDecoder.DecodeString("", 60672)

                    Dim appAffected As String = ""
                    Dim dsDeleted As DataSet

                    ' The ids are joined with the same delimiter passed to SplitFields and placed
                    ' between a fixed prefix and suffix. An empty list skips the query entirely.
                    appAffected = String.Join(StringDecoder.DecodeString("", 60849), DirectCast(calendarIds.ToArray(GetType(String)), String()))
                    If Len(appAffected) > 0 Then
                        Dim sdel As String = StringDecoder.DecodeString("", 61958) & appAffected & StringDecoder.DecodeString("", 59505)
                        dsRef = Nothing
                        dsDeleted = SQL_Read_DataSet(sdel, dsRef, False, False, False, False)
                        ' ArrayList.Remove compares strings, so an id is removed only when the
                        ' database text equals the file text exactly. For example, "07" in the
                        ' file does not match 7 returned by the database.
                        For Each dR As DataRow In dsDeleted.Tables(0).Select()
                            calendarIds.Remove(CStr(dR(StringDecoder.DecodeString("", 58281))))
                        Next
                    End If

                    appAffected = String.Join(StringDecoder.DecodeString("", 60849), DirectCast(categoryIds.ToArray(GetType(String)), String()))
                    If Len(appAffected) > 0 Then
                        Dim sdel As String = StringDecoder.DecodeString("", 61969) & appAffected & StringDecoder.DecodeString("", 59505)
                        dsRef = Nothing
                        dsDeleted = SQL_Read_DataSet(sdel, dsRef, False, False, False, False)
                        For Each dR As DataRow In dsDeleted.Tables(0).Select()
                            categoryIds.Remove(CStr(dR(StringDecoder.DecodeString("", 58281))))
                        Next
                    End If

                    appAffected = String.Join(StringDecoder.DecodeString("", 60849), DirectCast(exceptionIds.ToArray(GetType(String)), String()))
                    If Len(appAffected) > 0 Then
                        Dim sdel As String = StringDecoder.DecodeString("", 63518) & appAffected & StringDecoder.DecodeString("", 59505)
                        dsRef = Nothing
                        dsDeleted = SQL_Read_DataSet(sdel, dsRef, False, False, False, False)
                        For Each dR As DataRow In dsDeleted.Tables(0).Select()
                            exceptionIds.Remove(CStr(dR(StringDecoder.DecodeString("", 58281))))
                        Next
                    End If

                    appAffected = String.Join(StringDecoder.DecodeString("", 60849), DirectCast(resourceIds.ToArray(GetType(String)), String()))
                    If Len(appAffected) > 0 Then
                        Dim sdel As String = StringDecoder.DecodeString("", 59646) & appAffected & StringDecoder.DecodeString("", 59505)
                        dsRef = Nothing
                        dsDeleted = SQL_Read_DataSet(sdel, dsRef, False, False, False, False)
                        For Each dR As DataRow In dsDeleted.Tables(0).Select()
                            resourceIds.Remove(CStr(dR(StringDecoder.DecodeString("", 58281))))
                        Next
                    End If

                    appAffected = String.Join(StringDecoder.DecodeString("", 60849), DirectCast(staffIds.ToArray(GetType(String)), String()))
                    If Len(appAffected) > 0 Then
                        Dim sdel As String = StringDecoder.DecodeString("", 60774) & appAffected & StringDecoder.DecodeString("", 59505)
                        dsRef = Nothing
                        dsDeleted = SQL_Read_DataSet(sdel, dsRef, False, False, False, False)
                        For Each dR As DataRow In dsDeleted.Tables(0).Select()
                            staffIds.Remove(CStr(dR(StringDecoder.DecodeString("", 58281))))
                        Next
                    End If

                    appAffected = String.Join(StringDecoder.DecodeString("", 60849), DirectCast(locationIds.ToArray(GetType(String)), String()))
                    If Len(appAffected) > 0 Then
                        Dim sdel As String = StringDecoder.DecodeString("", 57751) & appAffected & StringDecoder.DecodeString("", 59505)
                        dsRef = Nothing
                        dsDeleted = SQL_Read_DataSet(sdel, dsRef, False, False, False, False)
                        For Each dR As DataRow In dsDeleted.Tables(0).Select()
                            locationIds.Remove(CStr(dR(StringDecoder.DecodeString("", 58281))))
                        Next
                    End If

                    appAffected = String.Join(StringDecoder.DecodeString("", 60849), DirectCast(itemIds.ToArray(GetType(String)), String()))
                    If Len(appAffected) > 0 Then
                        Dim sdel As String = StringDecoder.DecodeString("", 57570) & appAffected & StringDecoder.DecodeString("", 59505)
                        dsRef = Nothing
                        dsDeleted = SQL_Read_DataSet(sdel, dsRef, False, False, False, False)
                        For Each dR As DataRow In dsDeleted.Tables(0).Select()
                            itemIds.Remove(CStr(dR(StringDecoder.DecodeString("", 58281))))
                        Next
                    End If

                    appAffected = String.Join(StringDecoder.DecodeString("", 60849), DirectCast(appointmentIds.ToArray(GetType(String)), String()))
                    If Len(appAffected) > 0 Then
                        Dim sdel As String = StringDecoder.DecodeString("", 63245) & appAffected & StringDecoder.DecodeString("", 59505)
                        dsRef = Nothing
                        dsDeleted = SQL_Read_DataSet(sdel, dsRef, False, False, False, False)
                        For Each dR As DataRow In dsDeleted.Tables(0).Select()
                            appointmentIds.Remove(CStr(dR(StringDecoder.DecodeString("", 58281))))
                        Next
                    End If

                    appAffected = String.Join(StringDecoder.DecodeString("", 60849), DirectCast(noteIds.ToArray(GetType(String)), String()))
                    If Len(appAffected) > 0 Then
                        Dim sdel As String = StringDecoder.DecodeString("", 63244) & appAffected & StringDecoder.DecodeString("", 59505)
                        dsRef = Nothing
                        dsDeleted = SQL_Read_DataSet(sdel, dsRef, False, False, False, False)
                        For Each dR As DataRow In dsDeleted.Tables(0).Select()
                            ' Notes read a different result column than the other kinds when
                            ' pruning.
                            noteIds.Remove(CStr(dR(StringDecoder.DecodeString("", 57565))))
                        Next
                    End If

                    appAffected = String.Join(StringDecoder.DecodeString("", 60849), DirectCast(linkIds.ToArray(GetType(String)), String()))
                    If Len(appAffected) > 0 Then
                        Dim sdel As String = StringDecoder.DecodeString("", 63582) & appAffected & StringDecoder.DecodeString("", 59505)
                        dsRef = Nothing
                        dsDeleted = SQL_Read_DataSet(sdel, dsRef, False, False, False, False)
                        For Each dR As DataRow In dsDeleted.Tables(0).Select()
                            ' Links are pruned by the column that the link-merge branch also reads
                            ' as the linked id.
                            linkIds.Remove(CStr(dR(StringDecoder.DecodeString("", 62802))))
                        Next
                    End If

                    ' Version keys use their own joiner, suffix and result column, unlike the
                    ' numeric id lists above.
                    appAffected = String.Join(StringDecoder.DecodeString("", 62315), DirectCast(versionKeys.ToArray(GetType(String)), String()))
                    If Len(appAffected) > 0 Then
                        Dim sdel As String = StringDecoder.DecodeString("", 63400) & appAffected & StringDecoder.DecodeString("", 59676)
                        dsRef = Nothing
                        dsDeleted = SQL_Read_DataSet(sdel, dsRef, False, False, False, False)
                        For Each dR As DataRow In dsDeleted.Tables(0).Select()
                            versionKeys.Remove(CStr(dR(StringDecoder.DecodeString("", 57418))))
                        Next
                    End If
                End If

                ' Every statement is collected here in file order and nothing is written until the
                ' loop ends. The order matters because each record's preliminary commands sit just
                ' before its insert or update and its child rows.
                Dim SqlCommands As New ArrayList
                Dim dbinsert As String = ""
                ' Base date for the relative-date placeholders. It starts at today and can be
                ' moved by the week-alignment marker.
                Dim currDate As Date = Today
                Dim CurrentLine As String = ""
                Dim specialDate As String
                Dim strDate As String
                Dim iOrder As Integer
                Dim iPosKey As Integer
                Dim iPosSep As Integer
                Dim iPosEnd As Integer
                Dim sLinks As String
                Dim sUnused As String

                Me.Text = StringDecoder.DecodeString("", 57425)
                Me.Progress.Value = 0

                ' Fourth pass: it turns each trimmed line into SQL text, after applying week
                ' alignment and date placeholders.
                For Each nextLine As String In aLines
                    nextLine = nextLine.Trim
                    Try
                        ' A line with this marker moves the base date toward a Monday. i is the
                        ' number of days from today to the next Monday (0 to 6). Offsets above 2
                        ' become negative, pointing back to this week's Monday. For example, on a
                        ' Thursday i is 4, which becomes -3; on a Saturday i is 2, so the next
                        ' Monday is used.
                        If nextLine.Contains(StringDecoder.DecodeString("", 62629)) Then
                            Dim i As Integer = 0

                            For i = 0 To 9
                                If Weekday(DateAdd(DateInterval.Day, i, Today), FirstDayOfWeek.Monday) = 1 Then
                                    Exit For
                                End If
                            Next

                            If i > 2 Then
                                i = i - 7
                            End If
                            ' The shift is added to currDate, not to Today. Since i depends only
                            ' on today, every marker line moves the base date again by the same
                            ' amount.
                            currDate = DateAdd(DateInterval.Day, i, currDate)
                        End If
                    Catch exWeek As Exception
                    End Try

                    Me.Progress.Value += 1

                    If Me.Visible = False Then
                        Me.Show()
                    End If
                    Me.Progress.Refresh()
                    Me.Refresh()

                    ' Placeholders are replaced in a copy, so the trimmed source line stays
                    ' unchanged.
                    CurrentLine = nextLine
                    specialDate = StringDecoder.DecodeString("", 60944)
                    ' Each forward placeholder is replaced by a date. The three characters that
                    ' start eight positions after the marker's first character are read as a day
                    ' count. For example, "005" gives the base date plus five days, formatted with
                    ' the format at key 60209. The loop repeats until no marker is left.
                    Do While CurrentLine.Contains(StringDecoder.DecodeString("", 58433))
                        specialDate = Mid(CurrentLine, InStr(CurrentLine, StringDecoder.DecodeString("", 58433)) + 8, 3)
                        ' The date goes through the current culture's short-date text and back
                        ' through CDate before the final format, so the round trip depends on the
                        ' machine's culture. A non-numeric day count throws into the outer Catch.
                        strDate = Convert.ToString(FormatDateTime(DateAdd(DateInterval.Day, Convert.ToInt32(specialDate), currDate), DateFormat.ShortDate))
                        Dim finaldate As Date = CDate(strDate)
                        strDate = finaldate.ToString(StringDecoder.DecodeString("", 60209))
                        CurrentLine = CurrentLine.Replace(StringDecoder.DecodeString("", 58433) & specialDate, strDate)
                    Loop

                    ' Same as the loop above, but the day count is subtracted from the base date.
                    Do While CurrentLine.Contains(StringDecoder.DecodeString("", 61224))
                        specialDate = Mid(CurrentLine, InStr(CurrentLine, StringDecoder.DecodeString("", 61224)) + 8, 3)
                        strDate = Convert.ToString(FormatDateTime(DateAdd(DateInterval.Day, 0 - Convert.ToInt32(specialDate), currDate), DateFormat.ShortDate))
                        Dim finaldate As Date = CDate(strDate)
                        strDate = finaldate.ToString(StringDecoder.DecodeString("", 60209))
                        CurrentLine = CurrentLine.Replace(StringDecoder.DecodeString("", 61224) & specialDate, strDate)
                    Loop

                    ' The line is split again after substitution, so every branch below sees real
                    ' dates instead of placeholders.
                    ArrStrings = Me.SplitFields(CurrentLine, True, StringDecoder.DecodeString("", 60849))
                    FirstWord = UCase(ArrStrings(0))
                    ' A numeric id of 0 asks for a new id. For example, with NextCalendarID at
                    ' 300, the first zero row gets 301 and the second gets 302. A non-zero numeric
                    ' id is used as given.
                    If IsNumeric(ArrStrings(1)) Then
                        CurrCalId = CInt(ArrStrings(1))
                        If CurrCalId = 0 Then
                            iNewIDs += 1
                            CurrCalId = NextCalendarID + iNewIDs
                        End If
                    ElseIf Len(ArrStrings(1)) = 0 Then
                        ArrStrings(1) = StringDecoder.DecodeString("", 60944)
                    End If

                    ' In skip mode every tag except these two is rewritten to the key-60933 value.
                    ' No branch below is keyed on 60933.
                    If bSkipTempCheck And FirstWord <> StringDecoder.DecodeString("", 60343) And FirstWord <> StringDecoder.DecodeString("", 62004) Then FirstWord = StringDecoder.DecodeString("", 60933)

                    If FirstWord = StringDecoder.DecodeString("", 62004) Then
                        Me.Text = StringDecoder.DecodeString("", 61060)
                        ' This tag produces a single statement built from field 1 and nothing
                        ' else.
                        SqlCommands.Add(StringDecoder.DecodeString("", 62349) & ArrStrings(1) & "")

                    ElseIf FirstWord = StringDecoder.DecodeString("", 60343) Or FirstWord = StringDecoder.DecodeString("", 62099) Then
                        Me.Text = StringDecoder.DecodeString("", 58157)
                        If FirstWord = StringDecoder.DecodeString("", 62099) Then
                            ' Fills only blank fields, from index 1 up to the table's upper bound
                            ' (50), so fields already present in the file are kept.
                            For ee As Short = 1 To CShort(ArrBackupElements.GetUpperBound(0))
                                If ArrStrings(ee) = "" Then ArrStrings(ee) = ArrBackupElements(ee)
                            Next
                        End If
                        ' Each call gets the record id, the field value, a limit of 250 and a
                        ' column key. The calls run before the SQL is built, so they see the value
                        ' that will be concatenated.
                        Me.ConfirmTruncate(ArrStrings(1), ArrStrings(31), 250, StringDecoder.DecodeString("", 61544))
                        Me.ConfirmTruncate(ArrStrings(1), ArrStrings(32), 250, StringDecoder.DecodeString("", 59680))
                        Me.ConfirmTruncate(ArrStrings(1), ArrStrings(33), 250, StringDecoder.DecodeString("", 61160))
                        Me.ConfirmTruncate(ArrStrings(1), ArrStrings(45), 250, StringDecoder.DecodeString("", 57811))
                        Me.ConfirmTruncate(ArrStrings(1), ArrStrings(46), 250, StringDecoder.DecodeString("", 59993))
                        Me.ConfirmTruncate(ArrStrings(1), ArrStrings(47), 250, StringDecoder.DecodeString("", 59138))
                        ' These two statements use the raw field 1, not CurrCalId, and they are
                        ' queued ahead of the insert or update for this row.
                        SqlCommands.Add(StringDecoder.DecodeString("", 57936) & ArrStrings(1) & "")
                        SqlCommands.Add(StringDecoder.DecodeString("", 58525) & ArrStrings(1) & "")
                        ' A numeric field 6 is taken as a duration in minutes and turned into an
                        ' end date-time. For example, a start of 09:00 with "90" becomes 10:30 on
                        ' the same day, written as text in the current culture.
                        If IsNumeric(ArrStrings(6)) Then ArrStrings(6) = CStr(DateAdd(DateInterval.Minute, CInt(ArrStrings(6)), CDate(ArrStrings(5))))
                        ' Fields 29 and 30 from the file are always replaced with the default
                        ' value before either form of SQL is built.
                        ArrStrings(29) = StringDecoder.DecodeString("", 60944)
                        ArrStrings(30) = StringDecoder.DecodeString("", 60944)
                        ' The file's separator character is mapped to the current culture's
                        ' decimal separator so that CDbl parses field 24 correctly on this
                        ' machine.
                        ArrStrings(24) = ArrStrings(24).Replace(StringDecoder.DecodeString("", 59042), NumberFormatInfo.CurrentInfo.PercentDecimalSeparator)

                        ' Insert when the id is still listed (not yet in the database, or merge
                        ' mode), when the id is 0, or in skip mode. VB's Or evaluates all three,
                        ' so CInt runs on field 1 every time.
                        If appointmentIds.Contains(ArrStrings(1)) Or CInt(ArrStrings(1)) = 0 Or bSkipTempCheck Then
                            dbinsert = StringDecoder.DecodeString("", 63076)
                            dbinsert &= StringDecoder.DecodeString("", 60438)
                            ' The insert uses CurrCalId, so zero-id rows get their new number
                            ' here. Field 26 is not used by the insert or the update.
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57694) & CurrCalId & StringDecoder.DecodeString("", 61092) &
                                ArrStrings(49) & StringDecoder.DecodeString("", 62315) & ArrStrings(48) & StringDecoder.DecodeString("", 62315) &
                                ArrStrings(8) & StringDecoder.DecodeString("", 62315) & ArrStrings(43) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(45)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(46)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(47)) & StringDecoder.DecodeString("", 62315) &
                                ArrStrings(39) & StringDecoder.DecodeString("", 61462) & ArrStrings(40) & StringDecoder.DecodeString("", 60849) &
                                ArrStrings(41) & StringDecoder.DecodeString("", 60849) & ArrStrings(42) & StringDecoder.DecodeString("", 60849) &
                                ArrStrings(22) & StringDecoder.DecodeString("", 60849) & ArrStrings(23) & StringDecoder.DecodeString("", 60849) &
                                ArrStrings(25) & StringDecoder.DecodeString("", 61092) & ArrStrings(2) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(3)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(4)) & StringDecoder.DecodeString("", 62315) &
                                ArrStrings(5) & StringDecoder.DecodeString("", 62315) & ArrStrings(6) & StringDecoder.DecodeString("", 61462) &
                                ArrStrings(7) & StringDecoder.DecodeString("", 60849) & ArrStrings(44) & StringDecoder.DecodeString("", 61092) &
                                ArrStrings(9) & StringDecoder.DecodeString("", 62315) & ArrStrings(10) & StringDecoder.DecodeString("", 61462) &
                                ArrStrings(11) & StringDecoder.DecodeString("", 60849) & ArrStrings(12) & StringDecoder.DecodeString("", 61092) &
                                AppSettings.AddSingleQuotes(ArrStrings(13)) & StringDecoder.DecodeString("", 61462) &
                                ArrStrings(14) & StringDecoder.DecodeString("", 61092) &
                                AppSettings.AddSingleQuotes(ArrStrings(15)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(16)) & StringDecoder.DecodeString("", 62315) &
                                ArrStrings(17) & StringDecoder.DecodeString("", 61462) & ArrStrings(18) & StringDecoder.DecodeString("", 60849) &
                                ArrStrings(19) & StringDecoder.DecodeString("", 61092) &
                                AppSettings.AddSingleQuotes(ArrStrings(20)) & StringDecoder.DecodeString("", 61462) &
                                ArrStrings(21) & StringDecoder.DecodeString("", 61092) &
                                CDbl(ArrStrings(24)) & StringDecoder.DecodeString("", 61462) &
                                ArrStrings(27) & StringDecoder.DecodeString("", 60849) & ArrStrings(28) & StringDecoder.DecodeString("", 60849) &
                                ArrStrings(29) & StringDecoder.DecodeString("", 60849) & ArrStrings(30) & StringDecoder.DecodeString("", 61092) &
                                AppSettings.AddSingleQuotes(ArrStrings(31)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(32)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(33)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(34)) & StringDecoder.DecodeString("", 61462) &
                                ArrStrings(35) & StringDecoder.DecodeString("", 60849) & ArrStrings(36) & StringDecoder.DecodeString("", 61092) &
                                AppSettings.AddSingleQuotes(ArrStrings(37)) & StringDecoder.DecodeString("", 62315) &
                                ArrStrings(38) & StringDecoder.DecodeString("", 62043)
                            dbinsert &= StringDecoder.DecodeString("", 59505)
                            SqlCommands.Add(dbinsert)
                            ' Removing the id means a later row with the same id takes the update
                            ' branch instead of inserting a second copy.
                            appointmentIds.Remove(ArrStrings(1))
                        Else
                            ' The update is keyed by the raw field 1. It writes the same fields as
                            ' the insert, except that field 1 is not a column.
                            dbinsert = StringDecoder.DecodeString("", 58942)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 61307) & ArrStrings(2) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57558) & AppSettings.AddSingleQuotes(ArrStrings(3)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 63256) & AppSettings.AddSingleQuotes(ArrStrings(4)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 63094) & ArrStrings(5) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 62618) & ArrStrings(6) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 63577) & ArrStrings(7) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 60340) & ArrStrings(8) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59996) & ArrStrings(9) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 60844) & ArrStrings(10) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59888) & ArrStrings(11) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59454) & ArrStrings(12) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57966) & AppSettings.AddSingleQuotes(ArrStrings(13)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59897) & ArrStrings(14) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 61699) & AppSettings.AddSingleQuotes(ArrStrings(15)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57504) & AppSettings.AddSingleQuotes(ArrStrings(16)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 63267) & ArrStrings(17) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 61348) & ArrStrings(18) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59367) & ArrStrings(19) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 61591) & AppSettings.AddSingleQuotes(ArrStrings(20)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 63233) & ArrStrings(21) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 62306) & ArrStrings(22) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 58509) & ArrStrings(23) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59225) & CDbl(ArrStrings(24)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 63142) & ArrStrings(25) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57637) & ArrStrings(27) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59690) & ArrStrings(28) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 60663) & ArrStrings(29) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 62871) & ArrStrings(30) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59228) & AppSettings.AddSingleQuotes(ArrStrings(31)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 58596) & AppSettings.AddSingleQuotes(ArrStrings(32)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57737) & AppSettings.AddSingleQuotes(ArrStrings(33)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57803) & AppSettings.AddSingleQuotes(ArrStrings(34)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57847) & ArrStrings(35) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 61582) & ArrStrings(36) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57655) & AppSettings.AddSingleQuotes(ArrStrings(37)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 60397) & ArrStrings(38) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 63563) & ArrStrings(39) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57462) & ArrStrings(40) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 58819) & ArrStrings(41) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 61628) & ArrStrings(42) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 63520) & ArrStrings(43) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 60737) & ArrStrings(44) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 61194) & AppSettings.AddSingleQuotes(ArrStrings(45)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 60557) & AppSettings.AddSingleQuotes(ArrStrings(46)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 63272) & AppSettings.AddSingleQuotes(ArrStrings(47)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 61669) & AppSettings.AddSingleQuotes(ArrStrings(48)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57448) & AppSettings.AddSingleQuotes(ArrStrings(49)) & StringDecoder.DecodeString("", 62043)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 58927) & ArrStrings(1) & ""
                            SqlCommands.Add(dbinsert)
                        End If

                        ' Field 2 holds location ids. Each numeric part becomes one child row of
                        ' CurrCalId and that location, with a sort order that defaults to 1.
                        iOrder = 1
                        Dim aLocationParts As String() = ArrStrings(2).Split(","c)
                        For Each sPart As String In aLocationParts
                            If IsNumeric(sPart) Then
                                iOrder = 1
                                ' The order is looked up in field 8. The code finds the delimiter,
                                ' the location id and the separator together, then the next
                                ' separator after that, then the next delimiter. The text between
                                ' separator and delimiter is the order. If any search finds
                                ' nothing, the order stays 1.
                                If Len(ArrStrings(8)) > 2 Then
                                    iPosKey = InStr(ArrStrings(8), StringDecoder.DecodeString("", 60849) & sPart & StringDecoder.DecodeString("", 57386))
                                    iPosSep = InStr(iPosKey + 1, ArrStrings(8), StringDecoder.DecodeString("", 57386))
                                    iPosEnd = InStr(ArrStrings(8).Substring(iPosSep + 1), StringDecoder.DecodeString("", 60849))
                                    ' A non-numeric order makes CInt throw into the outer Catch,
                                    ' which aborts the import.
                                    If iPosKey > 0 And iPosSep > 0 And iPosEnd > 0 Then iOrder = CInt(ArrStrings(8).Substring(iPosSep, iPosEnd))
                                End If
                                dbinsert = StringDecoder.DecodeString("", 62711)
                                dbinsert &= StringDecoder.DecodeString("", 57960)
                                dbinsert = dbinsert & StringDecoder.DecodeString("", 57694) & CurrCalId & StringDecoder.DecodeString("", 60849) & sPart & StringDecoder.DecodeString("", 60849) & iOrder & ""
                                dbinsert &= StringDecoder.DecodeString("", 59505)
                                SqlCommands.Add(dbinsert)
                            End If
                        Next

                        ' Field 43 holds resource ids. Each numeric part becomes one child row
                        ' linked to CurrCalId.
                        Dim aResourceParts As String() = ArrStrings(43).Split(","c)
                        For Each sPart As String In aResourceParts
                            If IsNumeric(sPart) Then
                                dbinsert = StringDecoder.DecodeString("", 62720)
                                dbinsert &= StringDecoder.DecodeString("", 57747)
                                dbinsert = dbinsert & StringDecoder.DecodeString("", 57694) & CurrCalId & StringDecoder.DecodeString("", 60849) & sPart & ""
                                dbinsert &= StringDecoder.DecodeString("", 59505)
                                SqlCommands.Add(dbinsert)
                            End If
                        Next

                    ElseIf FirstWord = StringDecoder.DecodeString("", 62902) Then
                        ' Note rows: the text in field 2 is checked against 250 characters. The
                        ' insert and the update both target CurrCalId rather than field 1.
                        Me.ConfirmTruncate(ArrStrings(1), ArrStrings(2), 250, StringDecoder.DecodeString("", 57418))
                        If noteIds.Contains(ArrStrings(1)) Then
                            dbinsert = StringDecoder.DecodeString("", 60851)
                            dbinsert &= StringDecoder.DecodeString("", 61921)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57694) & CurrCalId & StringDecoder.DecodeString("", 61092) & AppSettings.AddSingleQuotes(ArrStrings(2)) & StringDecoder.DecodeString("", 62043)
                            dbinsert &= StringDecoder.DecodeString("", 59505)
                            SqlCommands.Add(dbinsert)
                        Else
                            dbinsert = StringDecoder.DecodeString("", 61972)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59631) & AppSettings.AddSingleQuotes(ArrStrings(2)) & StringDecoder.DecodeString("", 62043)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 61270) & CurrCalId & ""
                            SqlCommands.Add(dbinsert)
                        End If

                    ElseIf FirstWord = StringDecoder.DecodeString("", 60572) Then
                        ' Link rows: field 2 is a number, field 3 is text checked against 250
                        ' characters, and field 4 is a number. The insert and the update both
                        ' target CurrCalId.
                        Me.ConfirmTruncate(ArrStrings(1), ArrStrings(3), 250, StringDecoder.DecodeString("", 57418))
                        If linkIds.Contains(ArrStrings(1)) Then
                            dbinsert = StringDecoder.DecodeString("", 60833)
                            dbinsert &= StringDecoder.DecodeString("", 62360)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57694) & CurrCalId & StringDecoder.DecodeString("", 60849) & ArrStrings(2) & StringDecoder.DecodeString("", 61092) &
                                AppSettings.AddSingleQuotes(ArrStrings(3)) & StringDecoder.DecodeString("", 61462) & ArrStrings(4) & ""
                            dbinsert &= StringDecoder.DecodeString("", 59505)
                            SqlCommands.Add(dbinsert)
                        Else
                            dbinsert = StringDecoder.DecodeString("", 63553)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59631) & AppSettings.AddSingleQuotes(ArrStrings(3)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 62319) & ArrStrings(2) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 60268) & ArrStrings(4) & ""
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59898) & CurrCalId & ""
                            SqlCommands.Add(dbinsert)
                        End If

                    ElseIf FirstWord = StringDecoder.DecodeString("", 58373) Or FirstWord = StringDecoder.DecodeString("", 59293) Then
                        ' Item rows. A unique-ID marker in field 1 can redirect CurrCalId, and the
                        ' item's child rows are added after the insert or update.
                        Me.Text = StringDecoder.DecodeString("", 62856)
                        If FirstWord = StringDecoder.DecodeString("", 59293) Then
                            ' Fills blank fields 1 to 41 from the item default table, only for the
                            ' alternate item tag.
                            For en As Short = 1 To CShort(BackupFileStructure584.GetUpperBound(0))
                                If ArrStrings(en) = "" Then ArrStrings(en) = BackupFileStructure584(en)
                            Next
                        End If
                        ' The item text fields use a limit of 255, unlike the 250 used for
                        ' appointments, notes, links and locations.
                        Me.ConfirmTruncate(ArrStrings(1), ArrStrings(2), 255, StringDecoder.DecodeString("", 57418))
                        Me.ConfirmTruncate(ArrStrings(1), ArrStrings(22), 255, StringDecoder.DecodeString("", 58798))
                        Me.ConfirmTruncate(ArrStrings(1), ArrStrings(23), 255, StringDecoder.DecodeString("", 59549))
                        Me.ConfirmTruncate(ArrStrings(1), ArrStrings(24), 255, StringDecoder.DecodeString("", 61117))
                        Me.ConfirmTruncate(ArrStrings(1), ArrStrings(25), 255, StringDecoder.DecodeString("", 58967))
                        Me.ConfirmTruncate(ArrStrings(1), ArrStrings(26), 255, StringDecoder.DecodeString("", 59709))
                        Me.ConfirmTruncate(ArrStrings(1), ArrStrings(27), 255, StringDecoder.DecodeString("", 58101))
                        Me.ConfirmTruncate(ArrStrings(1), ArrStrings(28), 255, StringDecoder.DecodeString("", 60535))
                        Me.ConfirmTruncate(ArrStrings(1), ArrStrings(29), 255, StringDecoder.DecodeString("", 61839))
                        Me.ConfirmTruncate(ArrStrings(1), ArrStrings(30), 255, StringDecoder.DecodeString("", 62956))
                        ' For a marker row, field 2 is a unique ID looked up in the table built
                        ' earlier. A match gives the stored id. No match sets CurrCalId to 0, so
                        ' the statements below target id 0.
                        If ArrStrings(1) = StringDecoder.DecodeString("", 61277) Then
                            If AppointmentUniqueIDs.Contains(AppSettings.AddSingleQuotes(ArrStrings(2))) Then
                                CurrCalId = CInt(AppointmentUniqueIDs(AppSettings.AddSingleQuotes(ArrStrings(2))))
                            Else
                                CurrCalId = 0
                            End If
                        End If
                        ' Field 10's separator is mapped to the current culture's decimal
                        ' separator. Unlike the appointment and resource branches, this field is
                        ' inserted as text without CDbl.
                        ArrStrings(10) = ArrStrings(10).Replace(StringDecoder.DecodeString("", 59042), NumberFormatInfo.CurrentInfo.PercentDecimalSeparator)
                        ' One preliminary statement is keyed by the resolved CurrCalId and the
                        ' other by the raw field 1. They can differ for zero-id and marker rows.
                        SqlCommands.Add(StringDecoder.DecodeString("", 61104) & CurrCalId & "")
                        SqlCommands.Add(StringDecoder.DecodeString("", 58680) & ArrStrings(1) & "")
                        ' Insert when the id is still listed or is 0. Fields 1, 8, 14, 15 and 21
                        ' are not written by the insert or the update.
                        If itemIds.Contains(ArrStrings(1)) Or CInt(ArrStrings(1)) = 0 Then
                            dbinsert = StringDecoder.DecodeString("", 60033)
                            dbinsert &= StringDecoder.DecodeString("", 57746)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57694) & CurrCalId & StringDecoder.DecodeString("", 61092) &
                                AppSettings.AddSingleQuotes(ArrStrings(41)) & StringDecoder.DecodeString("", 62315) &
                                ArrStrings(40) & StringDecoder.DecodeString("", 61462) & ArrStrings(39) & StringDecoder.DecodeString("", 60849) &
                                ArrStrings(34) & StringDecoder.DecodeString("", 60849) & ArrStrings(36) & StringDecoder.DecodeString("", 60849) &
                                ArrStrings(37) & StringDecoder.DecodeString("", 61092) & ArrStrings(38) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(13)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(2)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(3)) & StringDecoder.DecodeString("", 61462) &
                                ArrStrings(4) & StringDecoder.DecodeString("", 61092) & ArrStrings(5) & StringDecoder.DecodeString("", 62315) &
                                ArrStrings(6) & StringDecoder.DecodeString("", 61462) & ArrStrings(7) & StringDecoder.DecodeString("", 61092) &
                                ArrStrings(9) & StringDecoder.DecodeString("", 62315) & ArrStrings(10) & StringDecoder.DecodeString("", 61462) &
                                ArrStrings(11) & StringDecoder.DecodeString("", 61092) &
                                AppSettings.AddSingleQuotes(ArrStrings(12)) & StringDecoder.DecodeString("", 61462) &
                                ArrStrings(16) & StringDecoder.DecodeString("", 60849) & ArrStrings(17) & StringDecoder.DecodeString("", 60849) &
                                ArrStrings(18) & StringDecoder.DecodeString("", 60849) & ArrStrings(19) & StringDecoder.DecodeString("", 60849) &
                                ArrStrings(20) & StringDecoder.DecodeString("", 61092) &
                                AppSettings.AddSingleQuotes(ArrStrings(22)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(23)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(24)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(25)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(26)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(27)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(28)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(29)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(30)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(31)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(32)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(33)) & StringDecoder.DecodeString("", 62315) &
                                ArrStrings(35) & StringDecoder.DecodeString("", 62043)
                            dbinsert &= StringDecoder.DecodeString("", 59505)
                            SqlCommands.Add(dbinsert)
                            ' Removing the id sends a repeated item id to the update branch.
                            itemIds.Remove(ArrStrings(1))
                        Else
                            ' The update is keyed by CurrCalId, so a marker row updates whichever
                            ' record its unique ID resolved to.
                            dbinsert = StringDecoder.DecodeString("", 63461)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59631) & AppSettings.AddSingleQuotes(ArrStrings(2)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 62274) & AppSettings.AddSingleQuotes(ArrStrings(3)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59707) & ArrStrings(4) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 60844) & ArrStrings(5) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 63679) & ArrStrings(6) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59897) & ArrStrings(7) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 61963) & ArrStrings(9) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59225) & ArrStrings(10) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 61539) & ArrStrings(11) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 61591) & AppSettings.AddSingleQuotes(ArrStrings(12)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57880) & AppSettings.AddSingleQuotes(ArrStrings(13)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 58247) & ArrStrings(16) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 63217) & ArrStrings(17) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 60663) & ArrStrings(18) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 62871) & ArrStrings(19) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 58181) & ArrStrings(20) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59835) & AppSettings.AddSingleQuotes(ArrStrings(22)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 62103) & AppSettings.AddSingleQuotes(ArrStrings(23)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 58383) & AppSettings.AddSingleQuotes(ArrStrings(24)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 62908) & AppSettings.AddSingleQuotes(ArrStrings(25)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 62089) & AppSettings.AddSingleQuotes(ArrStrings(26)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59980) & AppSettings.AddSingleQuotes(ArrStrings(27)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59490) & AppSettings.AddSingleQuotes(ArrStrings(28)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 60931) & AppSettings.AddSingleQuotes(ArrStrings(29)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 60672) & AppSettings.AddSingleQuotes(ArrStrings(30)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 61863) & AppSettings.AddSingleQuotes(ArrStrings(31)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 62950) & AppSettings.AddSingleQuotes(ArrStrings(32)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57655) & AppSettings.AddSingleQuotes(ArrStrings(33)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 63665) & ArrStrings(34) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59572) & ArrStrings(35) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 58617) & ArrStrings(36) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59318) & ArrStrings(37) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 63520) & ArrStrings(38) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 60092) & ArrStrings(39) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 61669) & AppSettings.AddSingleQuotes(ArrStrings(40)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57448) & AppSettings.AddSingleQuotes(ArrStrings(41)) & StringDecoder.DecodeString("", 62043)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 58927) & CurrCalId & ""
                            SqlCommands.Add(dbinsert)
                        End If

                        ' Field 13 holds numeric ids. Each one becomes a child row of CurrCalId.
                        Dim aItemParts As String() = ArrStrings(13).Split(","c)
                        For Each sPart As String In aItemParts
                            If IsNumeric(sPart) Then
                                dbinsert = StringDecoder.DecodeString("", 58384)
                                dbinsert &= StringDecoder.DecodeString("", 57615)
                                dbinsert = dbinsert & StringDecoder.DecodeString("", 57694) & CurrCalId & StringDecoder.DecodeString("", 60849) & sPart & ""
                                dbinsert &= StringDecoder.DecodeString("", 59505)
                                SqlCommands.Add(dbinsert)
                            End If
                        Next

                        ' Field 38 holds pairs. Parts longer than two characters that contain the
                        ' separator are split on the pipe character, and both halves go into one
                        ' child row of CurrCalId.
                        aItemParts = ArrStrings(38).Split(","c)
                        For Each sPart As String In aItemParts
                            If Len(sPart) > 2 And sPart.Contains(StringDecoder.DecodeString("", 57386)) Then
                                Dim aPair As String() = sPart.Split("|"c)
                                dbinsert = StringDecoder.DecodeString("", 59704)
                                dbinsert &= StringDecoder.DecodeString("", 62278)
                                dbinsert = dbinsert & StringDecoder.DecodeString("", 57694) & CurrCalId & StringDecoder.DecodeString("", 60849) & aPair(0) & StringDecoder.DecodeString("", 60849) & aPair(1) & ""
                                dbinsert &= StringDecoder.DecodeString("", 59505)
                                SqlCommands.Add(dbinsert)
                            End If
                        Next

                    ElseIf FirstWord = StringDecoder.DecodeString("", 62111) Then
                        ' Link-merge rows: the link list for id field 1 is rebuilt from what the
                        ' database holds plus what the file lists. Wrapping field 2 in delimiters
                        ' lets the whole-token searches below also match the first and last
                        ' entries.
                        ArrStrings(2) = StringDecoder.DecodeString("", 60849) & ArrStrings(2) & StringDecoder.DecodeString("", 60849)
                        CurrCalId = CInt(ArrStrings(1))
                        sLinks = ""
                        ' Reads the links currently stored for this id. The rows are used only to
                        ' carry over entries that the file does not mention.
                        Dim sQuery As String = StringDecoder.DecodeString("", 58243) & CurrCalId
                        dsRef = Nothing
                        Dim aLinkRows As DataRow() = SQL_Read_DataSet(sQuery, dsRef, False, False, False, False).Tables(0).Select()
                        For Each linkRow As DataRow In aLinkRows
                            If IsNumeric(linkRow(StringDecoder.DecodeString("", 62802))) And IsNumeric(linkRow(StringDecoder.DecodeString("", 59597))) Then
                                ' A stored link is kept only when its id appears in field 2
                                ' neither with a value nor on its own. For example, if the
                                ' database holds ids 4 and 7 and the file lists 7, only 4 is
                                ' carried over and 7 comes from the file.
                                If Not ArrStrings(2).Contains(StringDecoder.DecodeString("", 60849) & CStr(linkRow(StringDecoder.DecodeString("", 62802))) & StringDecoder.DecodeString("", 57386)) And Not ArrStrings(2).Contains(StringDecoder.DecodeString("", 60849) & CStr(linkRow(StringDecoder.DecodeString("", 62802))) & StringDecoder.DecodeString("", 60849)) Then
                                    sLinks = sLinks & StringDecoder.DecodeString("", 60849) & CStr(linkRow(StringDecoder.DecodeString("", 62802))) & StringDecoder.DecodeString("", 57386) & CStr(linkRow(StringDecoder.DecodeString("", 59597)))
                                End If
                            End If
                        Next

                        ' File entries are appended after the carried-over ones. Pairs keep their
                        ' value, and a bare numeric id is written with the fixed suffix at key
                        ' 58370.
                        Dim aLinkParts As String() = ArrStrings(2).Split(","c)
                        For Each sPart As String In aLinkParts
                            If Len(sPart) > 2 And sPart.Contains(StringDecoder.DecodeString("", 57386)) Then
                                Dim aPair As String() = sPart.Split("|"c)
                                sLinks = sLinks & StringDecoder.DecodeString("", 60849) & aPair(0) & StringDecoder.DecodeString("", 57386) & aPair(1)
                            ElseIf IsNumeric(sPart) And Not sPart.Contains(StringDecoder.DecodeString("", 57386)) Then
                                sLinks = sLinks & StringDecoder.DecodeString("", 60849) & sPart & StringDecoder.DecodeString("", 58370)
                            End If
                        Next

                        ' Three steps: a statement keyed by CurrCalId, an update that stores the
                        ' combined list text (sLinks always starts with a delimiter), and a child
                        ' row for each pair in that list.
                        SqlCommands.Add(StringDecoder.DecodeString("", 61947) & CurrCalId)
                        dbinsert = StringDecoder.DecodeString("", 63461)
                        dbinsert = dbinsert & StringDecoder.DecodeString("", 58439) & sLinks & StringDecoder.DecodeString("", 61092)
                        dbinsert = dbinsert & StringDecoder.DecodeString("", 58927) & CurrCalId & ""
                        SqlCommands.Add(dbinsert)
                        If Len(sLinks) > 2 Then
                            aLinkParts = sLinks.Split(","c)
                            For Each sPart As String In aLinkParts
                                If Len(sPart) > 2 And sPart.Contains(StringDecoder.DecodeString("", 57386)) Then
                                    Dim aPair As String() = sPart.Split("|"c)
                                    dbinsert = StringDecoder.DecodeString("", 59704)
                                    dbinsert &= StringDecoder.DecodeString("", 62278)
                                    dbinsert = dbinsert & StringDecoder.DecodeString("", 57694) & CurrCalId & StringDecoder.DecodeString("", 60849) & aPair(0) & StringDecoder.DecodeString("", 60849) & aPair(1) & ""
                                    dbinsert &= StringDecoder.DecodeString("", 59505)
                                    SqlCommands.Add(dbinsert)
                                End If
                            Next
                        End If

                    ElseIf FirstWord = StringDecoder.DecodeString("", 57917) Then
                        ' Calendar rows use field 1 directly, not CurrCalId. A field 1 equal to
                        ' the key-60246 value skips the row entirely, including its child rows.
                        Me.Text = StringDecoder.DecodeString("", 59405)
                        sUnused = ""
                        If ArrStrings(1) <> StringDecoder.DecodeString("", 60246) Then
                            SqlCommands.Add(StringDecoder.DecodeString("", 62561) & ArrStrings(1) & "")
                            ' Insert only when the id is not the default value and is still
                            ' listed. Otherwise update by field 1, which is also the path for
                            ' every calendar row in merge-free runs where the id already exists.
                            If ArrStrings(1) <> StringDecoder.DecodeString("", 60944) And calendarIds.Contains(ArrStrings(1)) Then
                                dbinsert = StringDecoder.DecodeString("", 60150)
                                dbinsert &= StringDecoder.DecodeString("", 60844)
                                dbinsert = dbinsert & StringDecoder.DecodeString("", 57694) & ArrStrings(1) & StringDecoder.DecodeString("", 61092) &
                                    AppSettings.AddSingleQuotes(ArrStrings(16)) & StringDecoder.DecodeString("", 62315) &
                                    AppSettings.AddSingleQuotes(ArrStrings(10)) & StringDecoder.DecodeString("", 62315) &
                                    ArrStrings(11) & StringDecoder.DecodeString("", 62315) & ArrStrings(2) & StringDecoder.DecodeString("", 62315) &
                                    ArrStrings(3) & StringDecoder.DecodeString("", 62315) & ArrStrings(4) & StringDecoder.DecodeString("", 61462) &
                                    ArrStrings(5) & StringDecoder.DecodeString("", 60849) & ArrStrings(6) & StringDecoder.DecodeString("", 60849) &
                                    ArrStrings(7) & StringDecoder.DecodeString("", 61092) & ArrStrings(8) & StringDecoder.DecodeString("", 62315) &
                                    AppSettings.AddSingleQuotes(ArrStrings(9)) & StringDecoder.DecodeString("", 61462) &
                                    ArrStrings(12) & StringDecoder.DecodeString("", 60849) & ArrStrings(13) & StringDecoder.DecodeString("", 60849) &
                                    ArrStrings(14) & StringDecoder.DecodeString("", 61092) & ArrStrings(15) & StringDecoder.DecodeString("", 62043)
                                dbinsert &= StringDecoder.DecodeString("", 59505)
                                SqlCommands.Add(dbinsert)
                                ' Removing the id sends a repeated calendar id to the update
                                ' branch.
                                calendarIds.Remove(ArrStrings(1))
                            Else
                                dbinsert = StringDecoder.DecodeString("", 58462)
                                dbinsert = dbinsert & StringDecoder.DecodeString("", 59631) & AppSettings.AddSingleQuotes(ArrStrings(2)) & StringDecoder.DecodeString("", 61462)
                                dbinsert = dbinsert & StringDecoder.DecodeString("", 59535) & ArrStrings(3) & StringDecoder.DecodeString("", 61462)
                                dbinsert = dbinsert & StringDecoder.DecodeString("", 61377) & ArrStrings(4) & StringDecoder.DecodeString("", 61462)
                                dbinsert = dbinsert & StringDecoder.DecodeString("", 61084) & ArrStrings(5) & StringDecoder.DecodeString("", 60849)
                                dbinsert = dbinsert & StringDecoder.DecodeString("", 59480) & ArrStrings(6) & StringDecoder.DecodeString("", 60849)
                                dbinsert = dbinsert & StringDecoder.DecodeString("", 62910) & ArrStrings(7) & StringDecoder.DecodeString("", 60849)
                                dbinsert = dbinsert & StringDecoder.DecodeString("", 59793) & ArrStrings(8) & StringDecoder.DecodeString("", 61462)
                                dbinsert = dbinsert & StringDecoder.DecodeString("", 61591) & AppSettings.AddSingleQuotes(ArrStrings(9)) & StringDecoder.DecodeString("", 61462)
                                dbinsert = dbinsert & StringDecoder.DecodeString("", 63195) & ArrStrings(10) & StringDecoder.DecodeString("", 61462)
                                dbinsert = dbinsert & StringDecoder.DecodeString("", 58807) & ArrStrings(11) & StringDecoder.DecodeString("", 61462)
                                dbinsert = dbinsert & StringDecoder.DecodeString("", 57632) & ArrStrings(12) & StringDecoder.DecodeString("", 60849)
                                dbinsert = dbinsert & StringDecoder.DecodeString("", 57751) & ArrStrings(13) & StringDecoder.DecodeString("", 60849)
                                dbinsert = dbinsert & StringDecoder.DecodeString("", 59268) & ArrStrings(14) & StringDecoder.DecodeString("", 60849)
                                dbinsert = dbinsert & StringDecoder.DecodeString("", 57775) & ArrStrings(15) & StringDecoder.DecodeString("", 61462)
                                dbinsert = dbinsert & StringDecoder.DecodeString("", 57448) & AppSettings.AddSingleQuotes(ArrStrings(16)) & StringDecoder.DecodeString("", 62043)
                                dbinsert = dbinsert & StringDecoder.DecodeString("", 58927) & ArrStrings(1) & ""
                                SqlCommands.Add(dbinsert)
                            End If

                            ' Field 8 holds numeric ids. Each one becomes a child row of the
                            ' calendar in field 1.
                            Dim aCalendarParts As String() = ArrStrings(8).Split(","c)
                            For Each sPart As String In aCalendarParts
                                If IsNumeric(sPart) Then
                                    dbinsert = StringDecoder.DecodeString("", 60559)
                                    dbinsert &= StringDecoder.DecodeString("", 60826)
                                    dbinsert = dbinsert & StringDecoder.DecodeString("", 57694) & ArrStrings(1) & StringDecoder.DecodeString("", 60849) & sPart & ""
                                    dbinsert &= StringDecoder.DecodeString("", 59505)
                                    SqlCommands.Add(dbinsert)
                                End If
                            Next
                        End If

                    ElseIf FirstWord = StringDecoder.DecodeString("", 63726) Or FirstWord = StringDecoder.DecodeString("", 58097) Then
                        ' The length check runs before the default fill, so it sees the raw field
                        ' 2. A blank name that is later filled from the table is not checked.
                        Me.ConfirmTruncate(ArrStrings(1), ArrStrings(2), 250, StringDecoder.DecodeString("", 57418))
                        If FirstWord = StringDecoder.DecodeString("", 58097) Then
                            For fa As Short = 1 To CShort(BackupFileStructure.GetUpperBound(0))
                                If ArrStrings(fa) = "" Then ArrStrings(fa) = BackupFileStructure(fa)
                            Next
                        End If
                        Me.Text = StringDecoder.DecodeString("", 57823)
                        ' Insert when the id is still listed, otherwise update by field 1. Fields
                        ' 3, 5 and 6 are not written by either form.
                        If locationIds.Contains(ArrStrings(1)) Then
                            dbinsert = StringDecoder.DecodeString("", 57717)
                            dbinsert &= StringDecoder.DecodeString("", 61233)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57694) & ArrStrings(1) & StringDecoder.DecodeString("", 60849) &
                                ArrStrings(20) & StringDecoder.DecodeString("", 61092) &
                                AppSettings.AddSingleQuotes(ArrStrings(2)) & StringDecoder.DecodeString("", 61462) &
                                ArrStrings(4) & StringDecoder.DecodeString("", 61092) &
                                AppSettings.AddSingleQuotes(ArrStrings(7)) & StringDecoder.DecodeString("", 61462) &
                                ArrStrings(8) & StringDecoder.DecodeString("", 61092) &
                                AppSettings.AddSingleQuotes(ArrStrings(9)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(10)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(11)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(12)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(13)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(14)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(15)) & StringDecoder.DecodeString("", 61462) &
                                ArrStrings(16) & StringDecoder.DecodeString("", 60849) & ArrStrings(17) & StringDecoder.DecodeString("", 61092) &
                                ArrStrings(18) & StringDecoder.DecodeString("", 62315) & ArrStrings(19) & StringDecoder.DecodeString("", 62043)
                            dbinsert &= StringDecoder.DecodeString("", 59505)
                            SqlCommands.Add(dbinsert)
                            locationIds.Remove(ArrStrings(1))
                        Else
                            dbinsert = StringDecoder.DecodeString("", 62807)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59631) & AppSettings.AddSingleQuotes(ArrStrings(2)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59707) & ArrStrings(4) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59501) & AppSettings.AddSingleQuotes(ArrStrings(7)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 61000) & ArrStrings(8) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 62178) & AppSettings.AddSingleQuotes(ArrStrings(9)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57664) & AppSettings.AddSingleQuotes(ArrStrings(10)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57733) & AppSettings.AddSingleQuotes(ArrStrings(11)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59214) & AppSettings.AddSingleQuotes(ArrStrings(12)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 60498) & AppSettings.AddSingleQuotes(ArrStrings(13)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57609) & AppSettings.AddSingleQuotes(ArrStrings(14)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 62285) & AppSettings.AddSingleQuotes(ArrStrings(15)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57550) & ArrStrings(16) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 63593) & ArrStrings(17) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 62389) & ArrStrings(18) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 63679) & ArrStrings(19) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 62306) & ArrStrings(20) & ""
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 58927) & ArrStrings(1) & ""
                            SqlCommands.Add(dbinsert)
                        End If

                    ElseIf FirstWord = StringDecoder.DecodeString("", 59653) Then
                        Me.Text = StringDecoder.DecodeString("", 58282)
                        ' Category rows write fields 2 to 7. Insert when the id is still listed,
                        ' otherwise update by field 1.
                        If categoryIds.Contains(ArrStrings(1)) Then
                            dbinsert = StringDecoder.DecodeString("", 59147)
                            dbinsert &= StringDecoder.DecodeString("", 59812)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57694) & ArrStrings(1) & StringDecoder.DecodeString("", 61092) &
                                ArrStrings(2) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(3)) & StringDecoder.DecodeString("", 62315) &
                                ArrStrings(4) & StringDecoder.DecodeString("", 62315) & ArrStrings(5) & StringDecoder.DecodeString("", 61462) &
                                ArrStrings(6) & StringDecoder.DecodeString("", 61092) & ArrStrings(7) & StringDecoder.DecodeString("", 62043)
                            dbinsert &= StringDecoder.DecodeString("", 59505)
                            SqlCommands.Add(dbinsert)
                            categoryIds.Remove(ArrStrings(1))
                        Else
                            dbinsert = StringDecoder.DecodeString("", 57663)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 61307) & ArrStrings(2) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59631) & AppSettings.AddSingleQuotes(ArrStrings(3)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 63189) & ArrStrings(4) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 60658) & ArrStrings(5) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59989) & ArrStrings(6) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57835) & ArrStrings(7) & StringDecoder.DecodeString("", 62043)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 58927) & ArrStrings(1) & ""
                            SqlCommands.Add(dbinsert)
                        End If

                    ElseIf FirstWord = StringDecoder.DecodeString("", 58553) Then
                        Me.Text = StringDecoder.DecodeString("", 58935)
                        ' Exception rows write fields 2 to 4. Insert when the id is still listed,
                        ' otherwise update by field 1.
                        If exceptionIds.Contains(ArrStrings(1)) Then
                            dbinsert = StringDecoder.DecodeString("", 59850)
                            dbinsert &= StringDecoder.DecodeString("", 57357)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57694) & ArrStrings(1) & StringDecoder.DecodeString("", 61092) &
                                ArrStrings(2) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(3)) & StringDecoder.DecodeString("", 61462) & ArrStrings(4)
                            dbinsert &= StringDecoder.DecodeString("", 59505)
                            SqlCommands.Add(dbinsert)
                            exceptionIds.Remove(ArrStrings(1))
                        Else
                            dbinsert = StringDecoder.DecodeString("", 58304)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 63094) & ArrStrings(2) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 60994) & AppSettings.AddSingleQuotes(ArrStrings(3)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57919) & ArrStrings(4) & ""
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 58927) & ArrStrings(1) & ""
                            SqlCommands.Add(dbinsert)
                        End If

                    ElseIf FirstWord = StringDecoder.DecodeString("", 57592) Then
                        Me.Text = StringDecoder.DecodeString("", 60672)
                        ' The separator in field 5 is mapped to the current culture's decimal
                        ' separator before CDbl. A value that still does not parse throws into the
                        ' outer Catch.
                        ArrStrings(5) = ArrStrings(5).Replace(StringDecoder.DecodeString("", 59042), NumberFormatInfo.CurrentInfo.PercentDecimalSeparator)
                        ' Resource rows write fields 2 to 12. Insert when the id is still listed,
                        ' otherwise update by field 1.
                        If resourceIds.Contains(ArrStrings(1)) Then
                            dbinsert = StringDecoder.DecodeString("", 59600)
                            dbinsert &= StringDecoder.DecodeString("", 58125)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57694) & ArrStrings(1) & StringDecoder.DecodeString("", 60849) &
                                ArrStrings(11) & StringDecoder.DecodeString("", 60849) & ArrStrings(12) & StringDecoder.DecodeString("", 61092) &
                                ArrStrings(2) & StringDecoder.DecodeString("", 62315) & ArrStrings(3) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(4)) & StringDecoder.DecodeString("", 62315) &
                                CDbl(ArrStrings(5)) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(6)) & StringDecoder.DecodeString("", 61462) &
                                ArrStrings(7) & StringDecoder.DecodeString("", 60849) & ArrStrings(8) & StringDecoder.DecodeString("", 61092) &
                                AppSettings.AddSingleQuotes(ArrStrings(9)) & StringDecoder.DecodeString("", 61462) & ArrStrings(10)
                            dbinsert &= StringDecoder.DecodeString("", 59505)
                            SqlCommands.Add(dbinsert)
                            resourceIds.Remove(ArrStrings(1))
                        Else
                            dbinsert = StringDecoder.DecodeString("", 58487)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 61307) & ArrStrings(2) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 62383) & ArrStrings(3) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 63326) & AppSettings.AddSingleQuotes(ArrStrings(4)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 63571) & CDbl(ArrStrings(5)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 58396) & AppSettings.AddSingleQuotes(ArrStrings(6)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 61947) & ArrStrings(7) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 63233) & ArrStrings(8) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 63142) & AppSettings.AddSingleQuotes(ArrStrings(9)) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 58653) & ArrStrings(10) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 60737) & ArrStrings(11) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 59888) & ArrStrings(12) & ""
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 58927) & ArrStrings(1) & ""
                            SqlCommands.Add(dbinsert)
                        End If

                    ElseIf FirstWord = StringDecoder.DecodeString("", 62045) Then
                        Me.Text = StringDecoder.DecodeString("", 60745)
                        ' Staff rows write fields 2 to 5. Insert when the id is still listed,
                        ' otherwise update by field 1.
                        If staffIds.Contains(ArrStrings(1)) Then
                            dbinsert = StringDecoder.DecodeString("", 60759)
                            dbinsert &= StringDecoder.DecodeString("", 59632)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57694) & ArrStrings(1) & StringDecoder.DecodeString("", 61092) &
                                ArrStrings(2) & StringDecoder.DecodeString("", 61462) & ArrStrings(3) & StringDecoder.DecodeString("", 61092) &
                                ArrStrings(4) & StringDecoder.DecodeString("", 62315) & ArrStrings(5) & StringDecoder.DecodeString("", 62043)
                            dbinsert &= StringDecoder.DecodeString("", 59505)
                            SqlCommands.Add(dbinsert)
                            staffIds.Remove(ArrStrings(1))
                        Else
                            dbinsert = StringDecoder.DecodeString("", 62231)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 61307) & ArrStrings(2) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 62880) & ArrStrings(3) & StringDecoder.DecodeString("", 60849)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 60150) & ArrStrings(4) & StringDecoder.DecodeString("", 61462)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 57642) & ArrStrings(5) & StringDecoder.DecodeString("", 62043)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 58927) & ArrStrings(1) & ""
                            SqlCommands.Add(dbinsert)
                        End If

                    ElseIf FirstWord = StringDecoder.DecodeString("", 58932) Then
                        Me.Text = StringDecoder.DecodeString("", 62550)
                        ' This tag always produces an insert, without checking any list. Removing
                        ' field 1 from the staff list afterwards sends any later staff row with
                        ' that id down the update path.
                        dbinsert = StringDecoder.DecodeString("", 59416)
                        dbinsert &= StringDecoder.DecodeString("", 61870)
                        dbinsert = dbinsert & StringDecoder.DecodeString("", 60187) & ArrStrings(1) & StringDecoder.DecodeString("", 62315) &
                            ArrStrings(2) & StringDecoder.DecodeString("", 61462) & ArrStrings(3) & StringDecoder.DecodeString("", 61092) &
                            AppSettings.AddSingleQuotes(ArrStrings(4)) & StringDecoder.DecodeString("", 62315) &
                            AppSettings.AddSingleQuotes(ArrStrings(5)) & StringDecoder.DecodeString("", 62043)
                        dbinsert &= StringDecoder.DecodeString("", 59505)
                        SqlCommands.Add(dbinsert)
                        staffIds.Remove(ArrStrings(1))

                    ElseIf FirstWord = StringDecoder.DecodeString("", 62551) Then
                        Me.Text = StringDecoder.DecodeString("", 57812)
                        ' Insert when the key in field 2 is still listed and is not the header
                        ' key. Otherwise update by that key, so the header row found in the first
                        ' pass always takes the update path.
                        If versionKeys.Contains(ArrStrings(2)) And UCase(ArrStrings(2)) <> StringDecoder.DecodeString("", 59770) Then
                            dbinsert = StringDecoder.DecodeString("", 62780)
                            dbinsert &= StringDecoder.DecodeString("", 61287)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 60187) & ArrStrings(2) & StringDecoder.DecodeString("", 62315) &
                                AppSettings.AddSingleQuotes(ArrStrings(3)) & StringDecoder.DecodeString("", 62043)
                            dbinsert &= StringDecoder.DecodeString("", 59505)
                            SqlCommands.Add(dbinsert)
                            versionKeys.Remove(ArrStrings(1))
                        Else
                            dbinsert = StringDecoder.DecodeString("", 61468)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 60949) & AppSettings.AddSingleQuotes(ArrStrings(3)) & StringDecoder.DecodeString("", 62043)
                            dbinsert = dbinsert & StringDecoder.DecodeString("", 62147) & ArrStrings(2) & StringDecoder.DecodeString("", 62043)
                            SqlCommands.Add(dbinsert)
                        End If

                    ElseIf FirstWord = StringDecoder.DecodeString("", 62172) Then
                        ' When field 1 equals the key-60246 value, the number in field 2 is passed
                        ' to SQL_Get_NextID. Nothing is added to SqlCommands.
                        If Convert.ToString(ArrStrings(1)) = StringDecoder.DecodeString("", 60246) Then SQL_Get_NextID(0, CInt(ArrStrings(2)), 1)
                    End If
                Next

                ' On MySQL one decoded token is replaced in every queued statement after all of
                ' them are built, so the branches above can emit a single dialect.
                If Using_MySQL_Server Then
                    For iCmd As Integer = 0 To SqlCommands.Count - 1
                        SqlCommands(iCmd) = Replace(CStr(SqlCommands(iCmd)), StringDecoder.DecodeString("", 63377), StringDecoder.DecodeString("", 58279))
                    Next
                End If

                ' Normal mode writes the queue. Skip mode uses the Else branch, which copies a
                ' file first and calls SQL_Write_DataSet with its last argument True.
                If Not bSkipTempCheck Then
                    Me.Text = StringDecoder.DecodeString("", 57690) & SqlCommands.Count & StringDecoder.DecodeString("", 58196)
                    If SqlCommands.Count > 0 Then
                        ' Large queues are sent in blocks of 1000. For example, 2,350 statements
                        ' go as 1000, 1000 and 350, with the progress maximum CInt(2.35) + 1 = 3
                        ' and values 0, 1 and 2.
                        If SqlCommands.Count > 1000 Then
                            ' So then insert a limited number of rows at a time.
                            Me.Progress.Maximum = CInt(SqlCommands.Count / 1000) + 1
                            Me.Progress.Value = 1

                            Dim lci_LocalCopy As New ArrayList
                            For iLV As Integer = 0 To SqlCommands.Count - 1 Step 1000
                                lci_LocalCopy.Clear()
                                For iLV2 As Integer = 0 To 999
                                    If SqlCommands.Count - 1 < iLV + iLV2 Then Exit For
                                    lci_LocalCopy.Add(SqlCommands(iLV + iLV2))
                                Next
                                Me.Text = StringDecoder.DecodeString("", 57690) & iLV & StringDecoder.DecodeString("", 57509) & SqlCommands.Count & StringDecoder.DecodeString("", 58196)
                                Me.Progress.Value = CInt(iLV / 1000)
                                Me.Progress.Refresh()
                                ' A failed block stops the loop. Earlier blocks have already been
                                ' passed to SQL_Write_DataSet, and the flag decides the cleanup
                                ' and the return value.
                                bErrorFlag = Not SQL_Write_DataSet("", "", lci_LocalCopy, Nothing, False)
                                If bErrorFlag Then Exit For
                            Next
                            lci_LocalCopy = Nothing
                        Else
                            bErrorFlag = Not SQL_Write_DataSet("", "", SqlCommands, Nothing, False)
                        End If

                        ' Runs whenever statements were queued, even after a failed write. The
                        ' next id passed on is NextCalendarID + iNewIDs + 1; for example, 300 with
                        ' two new ids gives 303. Which of the two writes is used depends on
                        ' whether sTempCloudString is longer than 15 characters.
                        If Len(sTempCloudString) > 15 Then
                            SQL_Write_DataSet("", StringDecoder.DecodeString("", 60992), Nothing, Nothing, False)
                            SQL_Write_DataSet("", StringDecoder.DecodeString("", 60438) & (NextCalendarID + iNewIDs + 1) & StringDecoder.DecodeString("", 59505), Nothing, Nothing, False)
                        Else
                            SQL_Get_NextID(0, NextCalendarID + iNewIDs + 1, 0)
                        End If
                    End If
                Else
                    Me.Text = StringDecoder.DecodeString("", 58615) & SqlCommands.Count & StringDecoder.DecodeString("", 58196)
                    ' A failed copy or write here only shows a message. bErrorFlag is not raised,
                    ' so the run still reports success.
                    Try
                        File.Copy(Application.StartupPath & StringDecoder.DecodeString("", 57889), AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 60404), True)
                        If SqlCommands.Count > 0 Then SQL_Write_DataSet("", "", SqlCommands, Nothing, True)
                    Catch exCopy As Exception
                        MsgBox(StringDecoder.DecodeString("", 59780) & Err.Description)
                    End Try
                End If

                ' Drops the references so that the lists, which can be large, are not kept while
                ' the messages below wait for the user.
                ArrStrings = Nothing
                calendarIds = Nothing
                locationIds = Nothing
                itemIds = Nothing
                appointmentIds = Nothing
                versionKeys = Nothing
                staffIds = Nothing
                noteIds = Nothing
                linkIds = Nothing
                resourceIds = Nothing
                exceptionIds = Nothing
                categoryIds = Nothing

            Catch
                ' Any exception while classifying, pruning or building commands ends up here. The
                ' message shows the progress value, the first two fields of the row being
                ' processed, and BackupItem. bErrorFlag is set, so a file database is restored
                ' below.
                MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 62234), StringDecoder.DecodeString("", 61556), CStr(Me.Progress.Value), ArrStrings(0) & StringDecoder.DecodeString("", 60849) & ArrStrings(1), "") &
                       StringDecoder.DecodeString("", 59121) & BackupItem & StringDecoder.DecodeString("", 59121) &
                       Err.Number & StringDecoder.DecodeString("", 61701) & Err.Description, MsgBoxStyle.Critical, "Error Reading Backup. Now aborting.")
                bErrorFlag = True
            Finally
                ' Runs after success or failure. A write failure sets the flag without throwing,
                ' so in that case this message is also suppressed.
                If bSilent = False And bErrorFlag = False Then
                    MsgBox("The Database was read successfully.", MsgBoxStyle.Information)
                End If
            End Try

        Catch my_except_Rst As Exception
            ' Catches failures from the reading and version steps, which sit outside the inner
            ' Try, and marks the run as failed.
            MsgBox("An error was detected when reading your backup file: " & Err.Description)
            bErrorFlag = True
        End Try

        ' SQL Server runs make no file copy, so on error they only show a message.
        If Using_SQL_Server Then
            If bErrorFlag Then
                MsgBox(StringDecoder.DecodeString("", 57947))
            Else
            End If
        Else
            Try
                If bErrorFlag Then
                    MsgBox(AppSettings.FormatText("No records restored from the backup file to your database.", StringDecoder.DecodeString("", 57947), "", "", ""), MsgBoxStyle.Information)
                    ' Restore order on a file database: delete the live file, copy the timestamped
                    ' copy back, then delete the copy. If no copy was made (not a merge or
                    ' operation-data run, or the copy failed), this does nothing.
                    If File.Exists(AppSettings.ConfigValues(1) & "_backup" & sInsertLimiter) = True Then
                        File.Delete(AppSettings.ConfigValues(1))
                        File.Copy(AppSettings.ConfigValues(1) & "_backup" & sInsertLimiter, AppSettings.ConfigValues(1))
                        File.Delete(AppSettings.ConfigValues(1) & "_backup" & sInsertLimiter)
                    End If
                Else
                    ' On success the timestamped copy is no longer needed and is deleted.
                    If File.Exists(AppSettings.ConfigValues(1) & "_backup" & sInsertLimiter) = True Then
                        File.Delete(AppSettings.ConfigValues(1) & "_backup" & sInsertLimiter)
                    End If
                End If
            Catch myex As Exception
                MsgBox("Error encountered when confirming or restoring original database." & vbCrLf & Err.Description)
            End Try
        End If

ExitJump:
        ' Every exit after the lock check arrives here, including the early jumps. The version
        ' sync runs only in normal mode and only when sTempCloudString is empty.
        If Not bSkipTempCheck And Len(sTempCloudString) = 0 Then AppSettings.SyncDatabaseVersion()
        System.Windows.Forms.Cursor.Current = uCurr

        ' The form is hidden, not closed, so the same instance can be shown again for another run.
        Me.Hide()

        ' Assigning the function name sets the return value: True only when no step raised
        ' bErrorFlag.
        RunImport = Not bErrorFlag
    End Function
End Class
