' Exports data from fourteen SQL_Read_DataSet results into one sequential text file, then prepares
' and starts an import. ExportSchedule checks the level argument and the output path, and
' refreshes a file in the personal folder from one shipped beside the executable. It reads every
' dataset before opening the output, then writes tagged sections one after another with VB
' WriteLine, advancing the form's progress bar and caption as it goes. The class field _inputPath
' holds the output path, used both for writing and for the closing message. After the file is
' closed it copies a second file into place, records that path through AppSettings.SaveSetting,
' and calls RunImport.
Imports System.IO
Imports JallaTo

Partial Public Class ProgressForm
    Inherits Form

    ''' <summary>
    ''' Returns True only after the file is written and closed, the follow-up file is copied, the
    ''' setting is saved and RunImport has returned; every early exit returns False. The default
    ''' 99999 for level acts as a "not supplied" sentinel, and includeExtra adds two extra blocks
    ''' built from dataSet4 and dataSet5.
    ''' </summary>
    Public Function ExportSchedule(Optional ByVal level As Integer = 99999, Optional ByVal includeExtra As Boolean = False) As Boolean

        ' A caller that omits level gets AppSettings.TimeoutSeconds instead. A caller that passes
        ' 99999 explicitly is treated the same way, since the code cannot tell the two cases
        ' apart.
        If level = 99999 Then
            level = AppSettings.TimeoutSeconds
        End If

        ' Levels of 509 and below are refused with a message and False before any file is touched
        ' or any dataset read. For example, if TimeoutSeconds is 500 and no level is passed, level
        ' becomes 500 and the method stops here; with 510 it goes on.
        If level <= 509 Then
            MsgBox(StringDecoder.DecodeString("", 58916))
            Return False
        End If

        ' The outer Try surrounds every step from building the path to RunImport. The inner Try
        ' around the writing has its own handler, so write failures close the file and show a
        ' message, while failures anywhere else fall to the outer handler.
        Try

            ' _inputPath is a class field, so the path built here is visible to other members.
            ' Within this method it is the file opened for output and the path shown in the
            ' success message.
            _inputPath = AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 58909)

            ' An empty path stops the export with a warning built through AppSettings.FormatText.
            ' It returns False before the cursor is changed or any file is touched.
            If _inputPath = "" Then

                MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 62078), StringDecoder.DecodeString("", 63634), "", "", ""), MsgBoxStyle.Exclamation)
                Return False

            End If

            ' The previous cursor is kept so that the exit paths after the wait cursor is shown
            ' can put it back.
            Dim oldCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            ' FreeFile picks the next unused VB file number here, before the inner Try. That makes
            ' the same number available to FileOpen, to the FileClose calls in both Catch blocks,
            ' and to the close after the write.
            Dim fileNum As Integer = FreeFile()

            ' The existing copy is deleted first because File.Copy without an overwrite argument
            ' throws when the destination already exists. File.Delete raises no error when the
            ' file is simply missing, so a first run also gets through.
            File.Delete(AppSettings.PersonalFolder & StringDecoder.DecodeString("", 58801))
            File.Copy(Application.StartupPath & StringDecoder.DecodeString("", 60213), AppSettings.PersonalFolder & StringDecoder.DecodeString("", 58801))

            ' Every query below runs between two Close_Connections calls, and all of them finish
            ' before the output file is opened. An exception from a read therefore lands in the
            ' outer Catch with False, before this call has written anything to _inputPath.
            Close_Connections()

            ' Each dataset goes into its own variable, and its first table is walked later. The
            ' sections are written in an order that differs from the numbering, starting with
            ' dataSet3 and ending with dataSet2.
            Dim dataSet1 As DataSet
            Dim dataSet2 As DataSet
            Dim dataSet3 As DataSet
            Dim dataSet4 As DataSet
            Dim dataSet5 As DataSet
            Dim dataSet6 As DataSet
            Dim dataSet7 As DataSet
            Dim dataSet8 As DataSet
            Dim dataSet9 As DataSet
            Dim dataSet10 As DataSet
            Dim dataSet11 As DataSet
            Dim dataSet12 As DataSet
            Dim dataSet13 As DataSet
            Dim dataSet14 As DataSet

            ' All fourteen reads share one argument pattern: a decoded query text, Nothing as the
            ' second argument, and the same four flag values.
            dataSet1 = SQL_Read_DataSet(StringDecoder.DecodeString("", 60155), Nothing, False, False, True, False)
            dataSet2 = SQL_Read_DataSet(StringDecoder.DecodeString("", 63368), Nothing, False, False, True, False)
            dataSet3 = SQL_Read_DataSet(StringDecoder.DecodeString("", 58467), Nothing, False, False, True, False)
            dataSet4 = SQL_Read_DataSet(StringDecoder.DecodeString("", 60812), Nothing, False, False, True, False)
            dataSet5 = SQL_Read_DataSet(StringDecoder.DecodeString("", 59813), Nothing, False, False, True, False)
            dataSet6 = SQL_Read_DataSet(StringDecoder.DecodeString("", 60578), Nothing, False, False, True, False)
            dataSet7 = SQL_Read_DataSet(StringDecoder.DecodeString("", 57388), Nothing, False, False, True, False)
            dataSet8 = SQL_Read_DataSet(StringDecoder.DecodeString("", 59514), Nothing, False, False, True, False)
            dataSet9 = SQL_Read_DataSet(StringDecoder.DecodeString("", 62242), Nothing, False, False, True, False)
            dataSet10 = SQL_Read_DataSet(StringDecoder.DecodeString("", 63589), Nothing, False, False, True, False)
            dataSet11 = SQL_Read_DataSet(StringDecoder.DecodeString("", 63225), Nothing, False, False, True, False)
            dataSet12 = SQL_Read_DataSet(StringDecoder.DecodeString("", 59892), Nothing, False, False, True, False)
            dataSet13 = SQL_Read_DataSet(StringDecoder.DecodeString("", 63509), Nothing, False, False, True, False)
            dataSet14 = SQL_Read_DataSet(StringDecoder.DecodeString("", 62936), Nothing, False, False, True, False)

            Close_Connections()

            Try

                ' The bar is given a range of 0 to 14 and each finished section inside the block
                ' below adds one. The caption changes at the start of each section, so the form
                ' shows which part is being written.
                Me.Progress.Maximum = 14
                Me.Progress.Value = 0

                ' The form is shown if hidden so the progress updates can be seen. Both Refresh
                ' calls repaint at once, before the long run of writes begins.
                If Me.Visible = False Then Me.Show()

                Me.Progress.Refresh()
                Me.Refresh()

                ' OpenMode.Output creates the file or truncates an existing one at _inputPath.
                ' Each WriteLine call then becomes one line of comma-separated values, with
                ' strings in double quotes and numbers written bare.
                FileOpen(fileNum, _inputPath, OpenMode.Output)

                ' The first record of the file holds a decoded tag, the number 0 written without
                ' quotes, and two more decoded strings. The first of those two strings is also the
                ' value that dataSet14 rows are compared against further down.
                WriteLine(fileNum, StringDecoder.DecodeString("", 60960), 0, StringDecoder.DecodeString("", 62334), StringDecoder.DecodeString("", 63643))
                ' Now is converted to text here, so it is written as a quoted string in the
                ' current culture's format. By contrast, the Date values passed straight to
                ' WriteLine in the dataSet8 section appear in WriteLine's own #...# date notation.
                WriteLine(fileNum, StringDecoder.DecodeString("", 63488), Convert.ToString(Now))
                ' Writing an empty string outputs a line holding only a pair of double quotes,
                ' which separates the opening records from the sections.
                WriteLine(fileNum, "")

                ' The condition is the constant True, so every section inside runs on each call.
                ' The dataSet2 section is written after this block ends.
                If True Then

                    Me.Text = StringDecoder.DecodeString("", 61605)
                    ' Each section begins with a header record made of the shared decoded marker
                    ' and the section tag. The row records that follow start with a tag of their
                    ' own, which matches the header tag here but not in every section below.
                    WriteLine(fileNum, StringDecoder.DecodeString("", 60440), StringDecoder.DecodeString("", 59465))

                    For Each row As DataRow In dataSet3.Tables(0).Rows
                        ' Every value is prefixed with an empty string and passed through
                        ' Convert.ToString, which turns DBNull into an empty string, so missing
                        ' columns become empty quoted fields. Only some columns also go through
                        ' AppSettings.CleanValue. The nine empty fields stand where the
                        ' matched-row record below carries nine dataSet4 columns, and the last
                        ' field repeats a column written earlier in the same record.
                        WriteLine(fileNum, StringDecoder.DecodeString("", 59465), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58281))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61316)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 58338)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59709))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62441))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59174))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59127))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61618)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 61444))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 63539))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 60974))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 63501)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62472))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59702))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58391))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 61774))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59697))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 60612))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57815))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58078))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59044))), "", "", "", "", "", "", "", "", "", "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61618)))))

                        ' Only a value that IsNumeric accepts is spliced into the Select filter
                        ' that looks up the related dataSet4 row. Rows that fail the test get only
                        ' the record above.
                        If IsNumeric(row(StringDecoder.DecodeString("", 59702))) = True Then

                            ' The filter text joins a decoded prefix, this row's value and a
                            ' decoded suffix. When nothing matches, Select returns an empty array,
                            ' so GetUpperBound(0) is -1 and no second record is written.
                            Dim matches() As DataRow = dataSet4.Tables(0).Select(StringDecoder.DecodeString("", 63607) & Convert.ToString(row(StringDecoder.DecodeString("", 59702))) & StringDecoder.DecodeString("", 62966))

                            If matches.GetUpperBound(0) >= 0 Then

                                If matches.GetUpperBound(0) >= 0 Then

                                    ' This second record repeats the same 21 row fields as the
                                    ' plain record. Then come nine cleaned columns from the first
                                    ' matching dataSet4 row only, and one field joining this row's
                                    ' cleaned value and the match's cleaned value of the same
                                    ' column around a decoded separator (A and B give A,
                                    ' separator, B). A fixed decoded string comes last.
                                    WriteLine(fileNum, StringDecoder.DecodeString("", 61220), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58281))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61316)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 58338)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59709))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62441))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59174))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59127))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61618)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 61444))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 63539))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 60974))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 63501)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62472))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59702))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58391))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 61774))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59697))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 60612))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57815))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58078))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59044))), "" & AppSettings.CleanValue(Convert.ToString(matches(0)(StringDecoder.DecodeString("", 62758)))), "" & AppSettings.CleanValue(Convert.ToString(matches(0)(StringDecoder.DecodeString("", 57418)))), "" & AppSettings.CleanValue(Convert.ToString(matches(0)(StringDecoder.DecodeString("", 63277)))), "" & AppSettings.CleanValue(Convert.ToString(matches(0)(StringDecoder.DecodeString("", 61947)))), "" & AppSettings.CleanValue(Convert.ToString(matches(0)(StringDecoder.DecodeString("", 63501)))), "" & AppSettings.CleanValue(Convert.ToString(matches(0)(StringDecoder.DecodeString("", 58617)))), "" & AppSettings.CleanValue(Convert.ToString(matches(0)(StringDecoder.DecodeString("", 59322)))), "" & AppSettings.CleanValue(Convert.ToString(matches(0)(StringDecoder.DecodeString("", 62669)))), "" & AppSettings.CleanValue(Convert.ToString(matches(0)(StringDecoder.DecodeString("", 57628)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61618)))) & StringDecoder.DecodeString("", 57628) & Convert.ToString(AppSettings.CleanValue(Convert.ToString(matches(0)(StringDecoder.DecodeString("", 61618))))), StringDecoder.DecodeString("", 60119))

                                End If

                            End If

                        End If

                    Next

                    Me.Progress.Value = Me.Progress.Value + 1

                    Me.Text = StringDecoder.DecodeString("", 58190)
                    ' SQL_Get_NextID is called once per export. The optional dataSet4 block uses
                    ' its value and the optional dataSet5 block uses the value plus one, so a
                    ' result of 40 numbers them 40 and 41. A result of zero or less shows a
                    ' critical message and calls Close on the form.
                    Dim nextId As Integer = SQL_Get_NextID(2, 0, 0)
                    If nextId <= 0 Then
                        MsgBox(StringDecoder.DecodeString("", 63105), MsgBoxStyle.Critical)
                        Me.Close()
                    End If

                    WriteLine(fileNum, StringDecoder.DecodeString("", 60440), StringDecoder.DecodeString("", 58806))

                    For Each row As DataRow In dataSet4.Tables(0).Rows
                        ' Every dataSet4 row is written whether or not a dataSet3 row matched it.
                        ' Rows already embedded in the matched records above therefore appear
                        ' again here in this section's own layout.
                        WriteLine(fileNum, StringDecoder.DecodeString("", 58806), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58281))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 57418)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 58617)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 59322)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 63277)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61947)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 62669)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 57628)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 63501)))), "" & Convert.ToString(AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61618))))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 62758)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 60611)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 61774))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59697))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 60612))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57815))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62523))))
                    Next

                    ' Each extra block writes a header record carrying the ID and fixed decoded
                    ' strings. It then writes one record per row, in which most fields are fixed
                    ' decoded constants and only a few come from the row.
                    If includeExtra = True Then

                        Me.Text = StringDecoder.DecodeString("", 63138)
                        WriteLine(fileNum, StringDecoder.DecodeString("", 58123), nextId, StringDecoder.DecodeString("", 57627), StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 58989), StringDecoder.DecodeString("", 63164), StringDecoder.DecodeString("", 63718), StringDecoder.DecodeString("", 60262))

                        ' Unlike the full dataSet4 section, this block takes only the rows that
                        ' match a fixed decoded filter. An empty result leaves just the header
                        ' record.
                        Dim selectedRows() As DataRow = dataSet4.Tables(0).Select(StringDecoder.DecodeString("", 63335))
                        For Each row As DataRow In selectedRows

                            ' nextId is written between two copies of the decoded delimiter that
                            ' also wraps part1 and part2 in the dataSet2 section, so every record
                            ' of this block carries the same wrapped number.
                            WriteLine(fileNum, StringDecoder.DecodeString("", 63709), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58281))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 62758)))), "", StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 63220), StringDecoder.DecodeString("", 60944), "", StringDecoder.DecodeString("", 63220), StringDecoder.DecodeString("", 62521), StringDecoder.DecodeString("", 60944), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 63501)))), "" & StringDecoder.DecodeString("", 60849) & nextId & StringDecoder.DecodeString("", 60849), StringDecoder.DecodeString("", 59000), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62523))), StringDecoder.DecodeString("", 61511), StringDecoder.DecodeString("", 61511), StringDecoder.DecodeString("", 62172), StringDecoder.DecodeString("", 62172), StringDecoder.DecodeString("", 61511), StringDecoder.DecodeString("", 62172), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 62758)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 57418)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 63277)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61947)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 63501)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 58617)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 59322)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 62669)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 57628)))), "" & Convert.ToString(AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61618))))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 60611)))))

                        Next

                    End If

                    Me.Progress.Value = Me.Progress.Value + 1

                    Me.Text = StringDecoder.DecodeString("", 61285)

                    WriteLine(fileNum, StringDecoder.DecodeString("", 60440), StringDecoder.DecodeString("", 62322))

                    For Each row As DataRow In dataSet5.Tables(0).Rows

                        ' This section follows the same header-then-rows pattern over every
                        ' dataSet5 row. The first column and the last five are written as read,
                        ' and every column between them passes through CleanValue.
                        WriteLine(fileNum, StringDecoder.DecodeString("", 62322), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58281))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 58806)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61544)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 59680)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 58640)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 58465)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61160)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 57677)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61008)))), "" & Convert.ToString(AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61618))))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 57418)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 60611)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 61774))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59697))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 60612))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57815))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62523))))

                    Next

                    If includeExtra = True Then
                        Me.Text = StringDecoder.DecodeString("", 57644)
                        ' This block uses nextId + 1. Unlike the dataSet4 extra block, it walks
                        ' every dataSet5 row with no filter.
                        WriteLine(fileNum, StringDecoder.DecodeString("", 58123), (nextId + 1), StringDecoder.DecodeString("", 62740), StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 59128), StringDecoder.DecodeString("", 63164), StringDecoder.DecodeString("", 63718), StringDecoder.DecodeString("", 63271))

                        For Each row As DataRow In dataSet5.Tables(0).Rows
                            WriteLine(fileNum, StringDecoder.DecodeString("", 61580), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58281))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 57418)))), "", StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 63220), StringDecoder.DecodeString("", 60944), "", StringDecoder.DecodeString("", 63220), StringDecoder.DecodeString("", 62521), StringDecoder.DecodeString("", 60944), "", "" & StringDecoder.DecodeString("", 60849) & (nextId + 1) & StringDecoder.DecodeString("", 60849), StringDecoder.DecodeString("", 59000), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62523))), StringDecoder.DecodeString("", 61511), StringDecoder.DecodeString("", 61511), StringDecoder.DecodeString("", 62172), StringDecoder.DecodeString("", 62172), StringDecoder.DecodeString("", 61511), StringDecoder.DecodeString("", 62172), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 57418)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 58806)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 58465)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61008)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 58640)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61544)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 59680)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61160)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 57677)))), "" & Convert.ToString(AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61618))))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 60611)))))
                        Next

                    End If
                    Me.Progress.Value = Me.Progress.Value + 1

                    Me.Text = StringDecoder.DecodeString("", 61053)

                    WriteLine(fileNum, StringDecoder.DecodeString("", 60440), StringDecoder.DecodeString("", 62963))

                    For Each row As DataRow In dataSet1.Tables(0).Rows

                        ' The two branches write the same fields, except that the Else record
                        ' appends one more column at the end.
                        If level <= 509 Then

                            WriteLine(fileNum, StringDecoder.DecodeString("", 62963), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58281))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61316)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 58617)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 62422)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58513))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57590))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57770))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59112))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 63501)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62403))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57558))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 61432))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 63509))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 61883))))

                        Else

                            ' The record starts with the row's first column and carries fifteen
                            ' columns in all, four of them passed through CleanValue.
                            WriteLine(fileNum, StringDecoder.DecodeString("", 62963), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58281))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61316)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 58617)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 62422)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58513))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57590))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57770))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59112))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 63501)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62403))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57558))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 61432))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 63509))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 61883))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 60463))))

                        End If
                    Next

                    Me.Progress.Value = Me.Progress.Value + 1

                    Me.Text = StringDecoder.DecodeString("", 62211)

                    WriteLine(fileNum, StringDecoder.DecodeString("", 60440), StringDecoder.DecodeString("", 57807))
                    For Each row As DataRow In dataSet6.Tables(0).Rows
                        ' The two branches differ only in which column fills the third field.
                        If level <= 504 Then
                            WriteLine(fileNum, StringDecoder.DecodeString("", 57807), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58281))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61316)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62940))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59709))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57854))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58391))))
                        Else
                            WriteLine(fileNum, StringDecoder.DecodeString("", 57807), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58281))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61316)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59107))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59709))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57854))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58391))))
                        End If
                    Next
                    Me.Progress.Value = Me.Progress.Value + 1

                    Me.Text = StringDecoder.DecodeString("", 61668)

                    ' Each dataSet8 row written in the longer layout gets the current time and
                    ' this fixed far-future date as its last two fields. Because both are Date
                    ' values rather than text, WriteLine writes them in its #...# date notation.
                    Dim endDate As DateTime = #1/1/2199#
                    WriteLine(fileNum, StringDecoder.DecodeString("", 60440), StringDecoder.DecodeString("", 61930))
                    For Each row As DataRow In dataSet8.Tables(0).Rows
                        ' The shorter layout has three columns. The longer one adds two more
                        ' columns plus the two dates.
                        If level <= 502 Then
                            WriteLine(fileNum, StringDecoder.DecodeString("", 61930), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58281))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62566))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 61316))))
                        Else
                            WriteLine(fileNum, StringDecoder.DecodeString("", 61930), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58281))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62566))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 61316))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 60612))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57815))), Now, endDate)
                        End If
                    Next

                    Me.Progress.Value = Me.Progress.Value + 1

                    Me.Text = StringDecoder.DecodeString("", 58602)

                    WriteLine(fileNum, StringDecoder.DecodeString("", 60440), StringDecoder.DecodeString("", 61589))

                    For Each row As DataRow In dataSet7.Tables(0).Rows

                        ' Each row gives only three fields, and only the last one goes through
                        ' CleanValue.
                        WriteLine(fileNum, StringDecoder.DecodeString("", 61589), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58281))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58441))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61618)))))

                    Next

                    Me.Progress.Value = Me.Progress.Value + 1

                    Me.Text = StringDecoder.DecodeString("", 62336)

                    WriteLine(fileNum, StringDecoder.DecodeString("", 60440), StringDecoder.DecodeString("", 61344))

                    For Each row As DataRow In dataSet9.Tables(0).Rows

                        ' Every column of dataSet9 passes through CleanValue, including the first.
                        ' Every other section writes its first column as read.
                        WriteLine(fileNum, StringDecoder.DecodeString("", 61344), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 58281)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61043)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 59184)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 59230)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61396)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 57827)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 58045)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 60497)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 62729)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 62653)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 59314)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 62913)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 57497)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61638)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 58784)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 60569)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 62160)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 59812)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 57748)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 62486)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 59302)))))

                    Next

                    Me.Progress.Value = Me.Progress.Value + 1

                    Me.Text = StringDecoder.DecodeString("", 60919)

                    ' The header tag for this section differs from the tag that starts its row
                    ' records, so the header string and the row string are two different values in
                    ' the file.
                    WriteLine(fileNum, StringDecoder.DecodeString("", 60440), StringDecoder.DecodeString("", 61211))

                    For Each row As DataRow In dataSet10.Tables(0).Rows
                        ' The Else record appends two more columns at the end; all other fields
                        ' are identical.
                        If level <= 502 Then
                            WriteLine(fileNum, StringDecoder.DecodeString("", 57881), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58281))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62566))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 63214))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 57657)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62010))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58806))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 63134)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61618)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58100))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57794))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 62064)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 61067))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 60046))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 63724))))
                        Else
                            WriteLine(fileNum, StringDecoder.DecodeString("", 57881), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58281))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62566))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 63214))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 57657)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62010))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58806))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 63134)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61618)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58100))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57794))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 62064)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 61067))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 60046))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 63724))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 60612))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57815))))
                        End If
                    Next

                    Me.Progress.Value = Me.Progress.Value + 1

                    Me.Text = StringDecoder.DecodeString("", 60162)

                    WriteLine(fileNum, StringDecoder.DecodeString("", 60440), StringDecoder.DecodeString("", 58099))

                    For Each row As DataRow In dataSet11.Tables(0).Rows
                        If level <= 502 Then
                            ' The field after the tag is always an empty string here, where most
                            ' sections put the row's first column.
                            WriteLine(fileNum, StringDecoder.DecodeString("", 60353), "", "" & Convert.ToString(row(StringDecoder.DecodeString("", 62566))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59395))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57656))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62675))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57612))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62262))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 63501)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61064)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 59729)))))

                        Else
                            WriteLine(fileNum, StringDecoder.DecodeString("", 60353), "", "" & Convert.ToString(row(StringDecoder.DecodeString("", 62566))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59395))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57656))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62675))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57612))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62262))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 63501)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61064)))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 59729)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 60612))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57815))))

                        End If
                    Next

                    Me.Progress.Value = Me.Progress.Value + 1

                    Me.Text = StringDecoder.DecodeString("", 61905)

                    WriteLine(fileNum, StringDecoder.DecodeString("", 60440), StringDecoder.DecodeString("", 59090))

                    For Each row As DataRow In dataSet12.Tables(0).Rows
                        ' Each row gives five columns, written as read with no CleanValue.
                        WriteLine(fileNum, StringDecoder.DecodeString("", 59090), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58281))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62566))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62476))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59181))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58907))))

                    Next
                    Me.Progress.Value = Me.Progress.Value + 1

                    Me.Text = StringDecoder.DecodeString("", 58717)

                    WriteLine(fileNum, StringDecoder.DecodeString("", 60440), StringDecoder.DecodeString("", 60960))

                    For Each row As DataRow In dataSet14.Tables(0).Rows
                        ' Rows whose column, after Convert.ToString, equals the decoded string
                        ' also used in the file's first record are left out. Every other row gets
                        ' a three-field record.
                        If Not "" & Convert.ToString(row(StringDecoder.DecodeString("", 57418))) = StringDecoder.DecodeString("", 62334) Then
                            WriteLine(fileNum, StringDecoder.DecodeString("", 60960), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58281))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57418))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58806))))
                        End If
                    Next

                    Me.Progress.Value = Me.Progress.Value + 1
                End If

                ' This last section runs outside the If block and walks dataSet2. value1, value2,
                ' part1 and part2 are reassigned for each row before its record is written.
                Me.Text = StringDecoder.DecodeString("", 61699)
                Dim value1 As String = ""
                Dim value2 As String = ""

                Dim part1 As String = ""
                Dim part2 As String = ""
                WriteLine(fileNum, StringDecoder.DecodeString("", 60440), StringDecoder.DecodeString("", 61566))

                ' Select with an empty filter returns every row of the table as an array.
                Dim allRows() As DataRow = dataSet2.Tables(0).Select("")

                For Each row As DataRow In allRows

                    ' When the column is DBNull, empty or equal to a decoded marker, it is set to
                    ' the row's first column. The change stays in the in-memory row and is what
                    ' the record below writes at that column's position.
                    If Convert.ToString(row(StringDecoder.DecodeString("", 59195))) = StringDecoder.DecodeString("", 60944) Or Convert.ToString(row(StringDecoder.DecodeString("", 59195))) = "" Then
                        row(StringDecoder.DecodeString("", 59195)) = row(StringDecoder.DecodeString("", 58281))
                    End If

                    ' part1 keeps only the text before the first occurrence of a decoded marker.
                    ' InStr is 1-based and Substring is 0-based, so the -1 yields the count of
                    ' characters before the marker: if the marker is the fourth character, InStr
                    ' returns 4 and Substring(0, 3) keeps the first three.
                    part1 = "" & Convert.ToString(row(StringDecoder.DecodeString("", 58806)))
                    If InStr(part1, StringDecoder.DecodeString("", 63518)) > 0 Then part1 = part1.Substring(0, InStr(part1, StringDecoder.DecodeString("", 63518)) - 1)
                    ' A non-empty part is wrapped in the decoded delimiter, and every occurrence
                    ' of a second decoded string in the wrapped text is then replaced by that same
                    ' delimiter. An empty part stays empty and adds nothing to the record.
                    If Len(part1) > 0 Then
                        part1 = StringDecoder.DecodeString("", 60849) & part1 & StringDecoder.DecodeString("", 60849)
                        part1 = part1.Replace(StringDecoder.DecodeString("", 58359), StringDecoder.DecodeString("", 60849))
                    End If

                    ' part2 goes through the same truncate, wrap and replace steps, taken from a
                    ' different column.
                    part2 = "" & Convert.ToString(row(StringDecoder.DecodeString("", 62322)))
                    If InStr(part2, StringDecoder.DecodeString("", 63518)) > 0 Then part2 = part2.Substring(0, InStr(part2, StringDecoder.DecodeString("", 63518)) - 1)
                    If Len(part2) > 0 Then
                        part2 = StringDecoder.DecodeString("", 60849) & part2 & StringDecoder.DecodeString("", 60849)
                        part2 = part2.Replace(StringDecoder.DecodeString("", 58359), StringDecoder.DecodeString("", 60849))
                    End If

                    value1 = Convert.ToString(row(StringDecoder.DecodeString("", 58441)))
                    value2 = Convert.ToString(row(StringDecoder.DecodeString("", 61984)))

                    ' The second field joins the row's column with part1 and part2, so empty parts
                    ' contribute nothing. The two source columns are also written again,
                    ' unwrapped, further along the record.
                    WriteLine(fileNum, StringDecoder.DecodeString("", 61566), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58281))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62566))) & part1 & part2, "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 59729)))), "" & Convert.ToString(AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 58421))))), "" & value1, "" & value2, "", "", "" & Convert.ToString(row(StringDecoder.DecodeString("", 63283))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62441))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59671))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59399))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 62642)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59127))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 60046))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 63724)))), "", "" & Convert.ToString(row(StringDecoder.DecodeString("", 58305))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58607))), "" & AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 63501)))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57794))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58270))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58806))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 63539))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 58391))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 62322))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 61173))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59195))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 60612))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57815))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 61544))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 59680))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 61160))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57677))),
                                "" & Convert.ToString(row(StringDecoder.DecodeString("", 58291))), "" & Convert.ToString(row(StringDecoder.DecodeString("", 57706))))

                Next

                ' A closing record holding a single decoded string marks the end of the data.
                ' FileClose then flushes the output and releases the file number.
                WriteLine(fileNum, StringDecoder.DecodeString("", 58156))
                FileClose(fileNum)

            Catch ex As Exception

                ' Any failure during the writes closes the file number, reports Err.Description,
                ' restores the cursor and returns False. Whatever was already written stays in the
                ' file at _inputPath.
                FileClose(fileNum)
                MsgBox(StringDecoder.DecodeString("", 57764) & Err.Description)
                Cursor.Current = oldCursor
                Return False

            End Try

            ' A failure from this second close restores the cursor and returns False before the
            ' success message is shown.
            Try
                FileClose(fileNum)
            Catch ex As Exception
                Cursor.Current = oldCursor
                Return False
            End Try

            ' The success message names the output path, and the cursor is restored before the
            ' post-export steps.
            MsgBox(StringDecoder.DecodeString("", 57855) & _inputPath, MsgBoxStyle.Information)
            Cursor.Current = oldCursor
            ' Setting these variables to Nothing only drops the method's own references to the
            ' datasets.
            dataSet2 = Nothing
            dataSet3 = Nothing
            dataSet4 = Nothing
            dataSet5 = Nothing
            dataSet1 = Nothing
            dataSet6 = Nothing
            dataSet8 = Nothing
            dataSet7 = Nothing
            dataSet9 = Nothing
            dataSet10 = Nothing
            dataSet11 = Nothing
            dataSet12 = Nothing
            dataSet14 = Nothing
            dataSet13 = Nothing

            ' This repeats the delete-then-copy step from the start, using a different source and
            ' destination name. SaveSetting then stores the copied file's full path under setting
            ' 1 before RunImport is called.
            File.Delete(AppSettings.PersonalFolder & StringDecoder.DecodeString("", 58658))
            File.Copy(Application.StartupPath & StringDecoder.DecodeString("", 57889), AppSettings.PersonalFolder & StringDecoder.DecodeString("", 58658))
            AppSettings.SaveSetting(1, AppSettings.PersonalFolder & StringDecoder.DecodeString("", 58658))

            ' RunImport runs with all five flags False, after the output file is closed and the
            ' setting saved. True is returned once it comes back.
            RunImport(False, False, False, False, False)

            Return True

        Catch ex As Exception
            ' Any exception outside the inner write block ends here with False and no message.
            ' This covers the file copies, the dataset reads, SaveSetting and RunImport.
            Return False
        End Try

    End Function

End Class
