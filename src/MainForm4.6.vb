' Lists a record's qualification and schedule rows in RecordGrid, deletes a qualification with its
' related data, checks the amount field, and enables saving when fields change. RefreshGrid reads
' rows from the database and keeps them in _cachedTable, which it reuses on every later refresh of
' the form. Save blocks deletion while Social rows still refer to the id and asks for confirmation
' unless told not to. It then sends every delete and update statement in a single
' SQL_Write_DataSet call and closes the form only if that call succeeds.
Imports JallaTo

Partial Public Class MainForm4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles DeleteButton's click and passes False, so Save asks the user for confirmation before
    ''' deleting anything.
    ''' </summary>
    Private Sub OnSaveClicked(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteButton.Click
        Me.Save(False)
    End Sub
    Private Sub OnSaveButtonClicked(ByVal sender As Object, ByVal e As EventArgs) Handles SaveButton.Click
        Me.SaveSchedule()
    End Sub
    ''' <summary>
    ''' Clears the grid and refills it, with a key in column 0 and display text in column 1.
    ''' _isLoading stays True while rows are added and is reset to False even after a caught error.
    ''' </summary>
    Private Sub RefreshGrid()
        Dim OldCursor As Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Me._isLoading = True
        Me.RecordGrid.Rows.Clear()
        Try

            ' Kvalifikācijas
            If Me._rowCount > 0 And Me._rowCount <> CInt(Me.IdTextBox.Text) Then
                ' The id is appended straight to the table name, so _rowCount 5 reads from
                ' QualificationReally5.
                Dim SQLQuery As String = "SELECT * FROM QualificationReally" & Me._rowCount
                Dim rowsReally() As DataRow = SQL_Read_DataSet(SQLQuery).Tables(0).Select
                For Each row In rowsReally
                    Me.RecordGrid.Rows.Add()
                    ' A value of -1 in column 0 marks a text-only row, unlike schedule rows, which
                    ' hold ID_Archibus.
                    Me.RecordGrid(0, Me.RecordGrid.Rows.Count - 1).Value = -1
                    Me.RecordGrid(1, Me.RecordGrid.Rows.Count - 1).Value = StringDecoder.DecodeString("", 61751) & System.Convert.ToString(row("qualification_title")) & "  "
                Next

                ' The table is queried only while _cachedTable is Nothing, so later refreshes show
                ' the same rows until it is cleared.
                If IsNothing(Me._cachedTable) Then
                    Me._cachedTable = SQL_Read_DataSet("SELECT * FROM OrgStaff WHERE ID_OS=" & Me._rowCount & " ORDER BY OrgStaff.WeekDay ASC, OrgStaff.TimeBegin ASC").Tables(0)
                End If

                For Each Row In Me._cachedTable.Select
                    Me.RecordGrid.Rows.Add()
                    Me.RecordGrid(0, Me.RecordGrid.Rows.Count - 1).Value = System.Convert.ToString(Row("ID_Archibus"))
                    ' Weekday numbers count from Monday, so 1 shows as Monday, and both times use
                    ' AppSettings.DataFolder as their format string.
                    Me.RecordGrid(1, Me.RecordGrid.Rows.Count - 1).Value = System.Convert.ToString(WeekdayName(System.Convert.ToInt32(Row("WeekDay")), False, FirstDayOfWeek.Monday)) & "   " & Format(System.Convert.ToDateTime(Row("TimeBegin")), AppSettings.DataFolder) & " - " & Format(System.Convert.ToDateTime(Row("TimeEnd")), AppSettings.DataFolder)
                Next
                ' A gray closing row with 0 in column 0 is always added, so the Rows(0) call below
                ' always has a row to use.
                Me.RecordGrid.Rows.Add()
                Me.RecordGrid(0, Me.RecordGrid.Rows.Count - 1).Value = 0
                Me.RecordGrid(1, Me.RecordGrid.Rows.Count - 1).Value = StringDecoder.DecodeString("", 62721)
                Me.RecordGrid.Rows(Me.RecordGrid.Rows.Count - 1).DefaultCellStyle.ForeColor = System.Drawing.Color.Gray
                Me.RecordGrid.Rows(0).Selected = False
            Else
                ' Rikojamie priekšmeti
                If IsNothing(Me._cachedTable) Then
                    ' Long.Parse throws on text that is not a number, and the Catch below reports
                    ' that as an SQL error.
                    Me._cachedTable = SQL_Read_DataSet("SELECT * FROM OrgStaff WHERE ID_OS=" & Long.Parse(Me.IdTextBox.Text).ToString() & " ORDER BY OrgStaff.WeekDay ASC, OrgStaff.TimeBegin ASC").Tables(0)
                End If
                For Each row In Me._cachedTable.Select
                    Me.RecordGrid.Rows.Add()
                    Me.RecordGrid(0, Me.RecordGrid.Rows.Count - 1).Value = System.Convert.ToString(row("ID_Archibus"))
                    Me.RecordGrid(1, Me.RecordGrid.Rows.Count - 1).Value = System.Convert.ToString(WeekdayName(System.Convert.ToInt32(row("WeekDay")), False, FirstDayOfWeek.Monday)) & "   " & Format(System.Convert.ToDateTime(row("TimeBegin")), AppSettings.DataFolder) & " - " & Format(System.Convert.ToDateTime(row("TimeEnd")), AppSettings.DataFolder)
                Next

                ' The grid was cleared at the start, so these three gray hint rows appear only
                ' when the cached table returned no rows.
                If Me.RecordGrid.Rows.Count = 0 Then
                    Me.RecordGrid.Rows.Add()
                    Me.RecordGrid(0, Me.RecordGrid.Rows.Count - 1).Value = -1
                    Me.RecordGrid(1, Me.RecordGrid.Rows.Count - 1).Value = AppSettings.FormatText("Pāris notandī Jūsu kalendāram pievienojuši ", "papildus līdzdalībniekus.", "", "", "")
                    Me.RecordGrid.Rows(Me.RecordGrid.Rows.Count - 1).DefaultCellStyle.ForeColor = System.Drawing.Color.Gray

                    Me.RecordGrid.Rows.Add()
                    Me.RecordGrid(0, Me.RecordGrid.Rows.Count - 1).Value = -1
                    Me.RecordGrid(1, Me.RecordGrid.Rows.Count - 1).Value = AppSettings.FormatText("Cits notandi pielikuši ", "Jūs kā papildus līdzdalībnieku", "", "", "")
                    Me.RecordGrid.Rows(Me.RecordGrid.Rows.Count - 1).DefaultCellStyle.ForeColor = System.Drawing.Color.Gray

                    Me.RecordGrid.Rows.Add()
                    Me.RecordGrid(0, Me.RecordGrid.Rows.Count - 1).Value = -1
                    Me.RecordGrid(1, Me.RecordGrid.Rows.Count - 1).Value = AppSettings.FormatText("Konkrētais ierakstīts laiks Jūsu kalendārā", "tiek rezervēts dēļ citiem notikumiem, kuros esat klāt", "", "", "")
                    Me.RecordGrid.Rows(Me.RecordGrid.Rows.Count - 1).DefaultCellStyle.ForeColor = System.Drawing.Color.Gray
                End If

                Me.RecordGrid.Rows.Add()
                Me.RecordGrid(0, Me.RecordGrid.Rows.Count - 1).Value = 0
                Me.RecordGrid(1, Me.RecordGrid.Rows.Count - 1).Value = StringDecoder.DecodeString("", 62721)
                Me.RecordGrid.Rows(Me.RecordGrid.Rows.Count - 1).DefaultCellStyle.ForeColor = System.Drawing.Color.Gray
                Me.RecordGrid.Rows(0).Selected = False
            End If

        Catch ex As Exception
            ' The cursor is restored before the message box opens and again after the Try block.
            System.Windows.Forms.Cursor.Current = OldCursor
            MsgBox("SQL kļūda: " & Err.Description)
        End Try
        Me._isLoading = False
        System.Windows.Forms.Cursor.Current = OldCursor
    End Sub
    ' SAGLABĀT
    Public Sub Save(Optional ByVal AllData As Boolean = False)

        ' Continues only when at least one of IsPrinting or IsImporting is True.
        If Not AppSettings.IsPrinting And Not AppSettings.IsImporting Then
            MsgBox("Nav noteikts priekšmets vai tā apjoms.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Dim idValue As Long = 0
        ' If TryParse fails, idValue stays 0, so every statement below uses "0".
        Long.TryParse(Me.IdTextBox.Text, idValue)
        Dim osId As String = idValue.ToString()

        ' Any Social row pointing at this id blocks deletion. The count shown is GetUpperBound +
        ' 1, so 3 rows give an upper bound of 2 and the message shows "3".
        Dim ReadOSManagers As DataRow() = SQL_Read_DataSet("SELECT sWhatID FROM Social WHERE sWhatTable='OrgStaffReally' AND sType=" & osId).Tables(0).Select
        If ReadOSManagers.GetUpperBound(0) >= 0 Then
            MessageBox.Show(AppSettings.FormatText("Likvidēšanai nevar tikt izvēlēta kvalifikācija kura jau ir izmantota kā rikojamais priekšmets,", " kas vēl nav likvidēts pēdējā sēdē.", CStr(ReadOSManagers.GetUpperBound(0) + 1), "", ""), "Brīdinājums", MessageBoxButtons.OK, MessageBoxIcon.Question)
            Exit Sub
        End If
        ReadOSManagers = Nothing

        ' With AllData True the question is skipped. Otherwise only Yes continues, and both No and
        ' Cancel leave without changes.
        If AllData = False Then
            Dim Response As DialogResult = MessageBox.Show(AppSettings.FormatText("Vai tiešam V E S E L U  kvalifikāciju", " likvidēt ar visiem darbiem? Visa kvalifikācijas vēsture joprojām būs pieejama ", Me.NameTextBox.Text, "", ""), "Brīdinājums", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

            If Response = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            ElseIf Response = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        ' Likvidē visus saistītus datus
        Dim queryList As New ArrayList
        ' The statements run in list order: Social rows first, then the tables named by the id,
        ' and the OrgStaff update last.
        queryList.Add("DELETE FROM Social WHERE sWhatTable='OrgStaffReally' AND sType=" & osId)
        queryList.Add("DELETE FROM QualificationReally" & osId)
        queryList.Add("DELETE FROM QualificationLevel" & osId)
        queryList.Add("DELETE FROM QualificationRealMastery" & osId)
        queryList.Add("DELETE FROM QualificationRealCostPerPerson" & osId)
        queryList.Add("DELETE FROM QualificationRealStudyCourse" & osId)

        AppSettings.AddToList(-1)
        ' The update text joins the escaped name, Recipient and Subject with decoded separators,
        ' then adds the current time formatted with a decoded pattern.
        queryList.Add("UPDATE OrgStaff SET " _
                   & "extra=""" & osId & """, " _
                   & "Title=""" & AppSettings.AddSingleQuotes(Me.NameTextBox.Text) _
                   & StringDecoder.DecodeString("", 62315) _
                   & AppSettings.AddSingleQuotes(AppSettings.Recipient & " (#" & AppSettings.Subject) _
                   & StringDecoder.DecodeString("", 62315) _
                   & Now.ToString(StringDecoder.DecodeString("", 58511)) _
                   & StringDecoder.DecodeString("", 59676))

        ' The form closes and _isDirty is cleared only when the write succeeds, so after a failure
        ' the form stays open with its data.
        If SQL_Write_DataSet("", "", queryList, Nothing, False) = True Then
            Me._isDirty = False
            Me.Close()
        Else
            MsgBox("Kļūda dzēšot datus.")
        End If

    End Sub
    ''' <summary>
    ''' Allows digits, comma, period and backspace (character code 8). Setting Handled drops any
    ''' other key.
    ''' </summary>
    Private Sub OnNumericKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles AmountTextBox.KeyPress

        Dim Allowed As String = "0123456789,."

        If InStr(1, Allowed, e.KeyChar) <= 0 And Convert.ToInt32(e.KeyChar) <> 8 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' On leaving the field, text that is not a number shows an error and stays as typed. A number
    ''' is parsed with CDbl in the current culture and rewritten with a decoded format.
    ''' </summary>
    Private Sub OnAmountLeave(ByVal sender As Object, ByVal e As EventArgs) Handles AmountTextBox.LostFocus
        If IsNumeric(Me.AmountTextBox.Text) = False Then
            MsgBox("Skaitlisks lauks nav ierakstīts korekti", MsgBoxStyle.Critical)
        End If
        If IsNumeric(Me.AmountTextBox.Text) = False Then
            Exit Sub
        End If
        Me.AmountTextBox.Text = CDbl(Me.AmountTextBox.Text).ToString(StringDecoder.DecodeString("", 60721))
    End Sub
    ''' <summary>
    ''' Any edit in the listed controls enables SaveButton, and nothing in this handler disables it
    ''' again.
    ''' </summary>
    Private Sub OnInputEnableSaveButton(ByVal sender As Object, ByVal e As EventArgs) Handles EmailTextBox.TextChanged, SearchTextBox.TextChanged, SecondComboBox.TextChanged, FirstComboBox.TextChanged, FilterComboBox.TextChanged, ComboBox4.TextChanged, ComboBox5.TextChanged, ComboBox6.TextChanged, ComboBox7.TextChanged, ComboBox8.TextChanged, ComboBox9.TextChanged, ModeComboBox.SelectedIndexChanged, NameTextBox.TextChanged, AmountTextBox.TextChanged, NameTextBox2.TextChanged
        Me.SaveButton.Enabled = True
    End Sub

End Class
