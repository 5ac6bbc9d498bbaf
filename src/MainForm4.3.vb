' Collects the values on this form into a batch of SQL statements and writes them in a single call
' to JallaTo.modSQL.SQL_Write_DataSet. SaveSchedule first checks the AppSettings printing and
' importing flags, looks for an existing row matching the id and name and asks the user to
' confirm, then fills in defaults for numeric inputs. Next it queues a companion statement plus a
' main statement whose shape depends on _hasChanges, then per-item statements from _currentName
' and _categoryList when _groupSelected or _groupChanged is set. Only a successful write clears
' _hasChanges and disables SaveButton. Every SQL fragment and message comes from StringDecoder by
' numeric key.
#Region " Imports "

Imports System.Data.OleDb
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Mail
Imports System.Net.Mail
Imports Infralution.Licensing
Imports Microsoft.Win32
Imports System.DirectoryServices

#End Region

Partial Public Class MainForm4
    Inherits System.Windows.Forms.Form

    Public Sub SaveSchedule()

        ' The flag is True only when both AppSettings.IsPrinting and AppSettings.IsImporting are
        ' False, so saving continues only while at least one of them is set.
        Dim ThisFileExists As Boolean = Not AppSettings.IsPrinting And Not AppSettings.IsImporting

        If ThisFileExists Then

            ' The dialog result is not read; the method always returns after the message.
            Dim MsgBoxResult As MsgBoxResult = MsgBox(StringDecoder.DecodeString("", 60948), MsgBoxStyle.Critical)

            Exit Sub
        End If

        ' The lookup is keyed by the id and the quoted name, so a row that shares either value
        ' with the form triggers the confirmation below.
        Dim checkSql As String = StringDecoder.DecodeString("", 60820) & IdTextBox.Text & StringDecoder.DecodeString("", 57391) & AppSettings.AddSingleQuotes(NameTextBox.Text) & StringDecoder.DecodeString("", 62043)
        Dim existingSet As DataSet = Nothing
        Dim existingTable As DataTable = JallaTo.modSQL.SQL_Read_DataSet(checkSql, existingSet, False, False, False, False).Tables(0)

        ' With no matching rows the save goes ahead silently; with any match, answering No leaves
        ' every field and flag untouched.
        If existingTable.Rows.Count > 0 Then

            If MessageBox.Show(StringDecoder.DecodeString("", 61775), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.No Then

                Exit Sub

            End If

        End If

        ' _isDirty is set before validation and stays True even if the write later fails.
        _isDirty = True

        ' ModeComboBox.Text is later concatenated into the SQL without quotes, so non-numeric text
        ' is replaced by a default first.
        If Not IsNumeric(ModeComboBox.Text) Then

            ModeComboBox.Text = StringDecoder.DecodeString("", 60944)

        End If

        If Not IsNumeric(AmountTextBox.Text) Then

            AmountTextBox.Text = StringDecoder.DecodeString("", 60944)

        End If

        ' Empty input is handled separately, and the numeric check below then also runs on the
        ' replacement text.
        If InputTextBox.Text = "" Then

            InputTextBox.Text = StringDecoder.DecodeString("", 60944)

        End If

        If Not IsNumeric(InputTextBox.Text) Then

            InputTextBox.Text = StringDecoder.DecodeString("", 61084)

        End If

        Dim statements As New ArrayList

        ' ActiveCheckBox is tested after ApplyCheckBox, so when both are checked the Active value
        ' wins.
        Dim statusValue As String = StringDecoder.DecodeString("", 60944)

        If ApplyCheckBox.Checked Then statusValue = StringDecoder.DecodeString("", 61084)

        If ActiveCheckBox.Checked Then statusValue = StringDecoder.DecodeString("", 60246)

        Dim sql As String = ""

        ' _hasChanges selects which statement shape is built, and it is reset only after a
        ' successful write. After a failure, a retry rebuilds the same branch.
        If _hasChanges Then

            sql = StringDecoder.DecodeString("", 60033)
            sql &= StringDecoder.DecodeString("", 60754)
            ' Values follow IdTextBox.Text in a fixed order. Text fields pass through
            ' AppSettings.AddSingleQuotes, checkboxes through BoolToShort, and colours are written
            ' as Win32 integers via ColorTranslator.ToWin32. statusValue, _categoryList,
            ' _currentName, ModeComboBox.Text and InputTextBox.Text are appended as they stand.
            sql = sql & StringDecoder.DecodeString("", 57694) & IdTextBox.Text &
                StringDecoder.DecodeString("", 61092) & AppSettings.AddSingleQuotes(FileListTextBox.Text) &
                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(_imageLocation) &
                StringDecoder.DecodeString("", 61462) & statusValue &
                StringDecoder.DecodeString("", 61092) & _categoryList &
                StringDecoder.DecodeString("", 61462) & AppSettings.BoolToShort(EnableCheckBox.Checked) &
                StringDecoder.DecodeString("", 60849) & AppSettings.BoolToShort(SecondOptionCheckBox.Checked) &
                StringDecoder.DecodeString("", 61092) & AppSettings.AddSingleQuotes(NameTextBox.Text) &
                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(EmailTextBox.Text) &
                StringDecoder.DecodeString("", 62315) & Convert.ToString(ColorTranslator.ToWin32(NameTextBox.ForeColor)) &
                StringDecoder.DecodeString("", 62315) & Convert.ToString(ColorTranslator.ToWin32(NameTextBox.BackColor)) &
                StringDecoder.DecodeString("", 62315) & Convert.ToString(ColorTranslator.ToWin32(ColorSwatch.BackColor)) &
                StringDecoder.DecodeString("", 62315) & Convert.ToString(ColorTranslator.ToWin32(AccentColorSwatch.BackColor)) &
                StringDecoder.DecodeString("", 62315) & _currentName &
                StringDecoder.DecodeString("", 61462) & CStr(CDbl(AmountTextBox.Text)) &
                StringDecoder.DecodeString("", 60849) & LanguageComboBox.SelectedIndex &
                StringDecoder.DecodeString("", 60849) & ProfileCombo.SelectedIndex &
                StringDecoder.DecodeString("", 61092) & AppSettings.AddSingleQuotes(SearchTextBox.Text) &
                StringDecoder.DecodeString("", 61462) & ModeComboBox.Text &
                StringDecoder.DecodeString("", 60849) & AppSettings.BoolToShort(DoubleAllowCheckBox.Checked) &
                StringDecoder.DecodeString("", 60849) & AppSettings.BoolToShort(AutoOpenCheckBox.Checked) &
                StringDecoder.DecodeString("", 60849) & AppSettings.BoolToShort(ResizeCheckBox.Checked) &
                StringDecoder.DecodeString("", 61092) & AppSettings.AddSingleQuotes(SecondComboBox.Text) &
                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(FirstComboBox.Text) &
                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(FilterComboBox.Text) &
                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(ComboBox4.Text) &
                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(ComboBox5.Text) &
                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(ComboBox6.Text) &
                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(ComboBox7.Text) &
                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(ComboBox8.Text) &
                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(ComboBox9.Text) &
                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(NameTextBox2.Text) &
                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(_errorText) &
                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(ScheduleListCombo.Text) &
                StringDecoder.DecodeString("", 61462) & InputTextBox.Text & ""
            sql &= StringDecoder.DecodeString("", 59505)

            ' The companion statement carries the id, the quoted name, AppSettings.Recipient and
            ' Subject joined by a decoded separator, and the current time in a decoded format. It
            ' is queued ahead of the main statement so the batch runs it first.
            statements.Add(StringDecoder.DecodeString("", 63039) & IdTextBox.Text & StringDecoder.DecodeString("", 62813) & AppSettings.AddSingleQuotes(NameTextBox.Text) &
                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(AppSettings.Recipient & StringDecoder.DecodeString("", 57628) & AppSettings.Subject) &
                StringDecoder.DecodeString("", 62315) & Now.ToString(StringDecoder.DecodeString("", 58511)) & StringDecoder.DecodeString("", 59676))
            statements.Add(sql)

        Else

            ' Here each value gets its own decoded prefix and is followed by a separator. The
            ' values are the same as in the other branch but in a different order, so adding a
            ' field means changing both branches.
            sql = StringDecoder.DecodeString("", 63461)
            sql = sql & StringDecoder.DecodeString("", 59631) & AppSettings.AddSingleQuotes(NameTextBox.Text) & StringDecoder.DecodeString("", 61462)
            sql = sql & StringDecoder.DecodeString("", 61591) & AppSettings.AddSingleQuotes(EmailTextBox.Text) & StringDecoder.DecodeString("", 61462)
            sql = sql & StringDecoder.DecodeString("", 60844) & Convert.ToString(ColorTranslator.ToWin32(NameTextBox.ForeColor)) & StringDecoder.DecodeString("", 61462)
            sql = sql & StringDecoder.DecodeString("", 63679) & Convert.ToString(ColorTranslator.ToWin32(NameTextBox.BackColor)) & StringDecoder.DecodeString("", 61462)
            sql = sql & StringDecoder.DecodeString("", 61963) & Convert.ToString(ColorTranslator.ToWin32(ColorSwatch.BackColor)) & StringDecoder.DecodeString("", 61462)
            sql = sql & StringDecoder.DecodeString("", 59572) & Convert.ToString(ColorTranslator.ToWin32(AccentColorSwatch.BackColor)) & StringDecoder.DecodeString("", 61462)
            sql = sql & StringDecoder.DecodeString("", 57880) & _currentName & StringDecoder.DecodeString("", 61462)
            ' Passing through CDbl and CStr rewrites the amount in the current culture's Double
            ' form, for example "007.50" becomes "7.5".
            sql = sql & StringDecoder.DecodeString("", 59514) & CStr(CDbl(AmountTextBox.Text)) & StringDecoder.DecodeString("", 60849)
            sql = sql & StringDecoder.DecodeString("", 61539) & LanguageComboBox.SelectedIndex & StringDecoder.DecodeString("", 60849)
            sql = sql & StringDecoder.DecodeString("", 59897) & ProfileCombo.SelectedIndex & StringDecoder.DecodeString("", 60849)
            sql = sql & StringDecoder.DecodeString("", 62274) & AppSettings.AddSingleQuotes(SearchTextBox.Text) & StringDecoder.DecodeString("", 61462)
            sql = sql & StringDecoder.DecodeString("", 59707) & ModeComboBox.Text & StringDecoder.DecodeString("", 60849)
            sql = sql & StringDecoder.DecodeString("", 58247) & AppSettings.BoolToShort(DoubleAllowCheckBox.Checked) & StringDecoder.DecodeString("", 60849)
            sql = sql & StringDecoder.DecodeString("", 63217) & AppSettings.BoolToShort(AutoOpenCheckBox.Checked) & StringDecoder.DecodeString("", 60849)
            sql = sql & StringDecoder.DecodeString("", 58181) & AppSettings.BoolToShort(ResizeCheckBox.Checked) & StringDecoder.DecodeString("", 60849)
            sql = sql & StringDecoder.DecodeString("", 59835) & AppSettings.AddSingleQuotes(SecondComboBox.Text) & StringDecoder.DecodeString("", 61462)
            sql = sql & StringDecoder.DecodeString("", 62103) & AppSettings.AddSingleQuotes(FirstComboBox.Text) & StringDecoder.DecodeString("", 61462)
            sql = sql & StringDecoder.DecodeString("", 58383) & AppSettings.AddSingleQuotes(FilterComboBox.Text) & StringDecoder.DecodeString("", 61462)
            sql = sql & StringDecoder.DecodeString("", 62908) & AppSettings.AddSingleQuotes(ComboBox4.Text) & StringDecoder.DecodeString("", 61462)
            sql = sql & StringDecoder.DecodeString("", 62089) & AppSettings.AddSingleQuotes(ComboBox5.Text) & StringDecoder.DecodeString("", 61462)
            sql = sql & StringDecoder.DecodeString("", 59980) & AppSettings.AddSingleQuotes(ComboBox6.Text) & StringDecoder.DecodeString("", 61462)
            sql = sql & StringDecoder.DecodeString("", 59490) & AppSettings.AddSingleQuotes(ComboBox7.Text) & StringDecoder.DecodeString("", 61462)
            sql = sql & StringDecoder.DecodeString("", 60931) & AppSettings.AddSingleQuotes(ComboBox8.Text) & StringDecoder.DecodeString("", 61462)
            sql = sql & StringDecoder.DecodeString("", 60672) & AppSettings.AddSingleQuotes(ComboBox9.Text) & StringDecoder.DecodeString("", 61462)
            sql = sql & StringDecoder.DecodeString("", 61863) & AppSettings.AddSingleQuotes(NameTextBox2.Text) & StringDecoder.DecodeString("", 61462)
            sql = sql & StringDecoder.DecodeString("", 57655) & AppSettings.AddSingleQuotes(_errorText) & StringDecoder.DecodeString("", 61462)
            sql = sql & StringDecoder.DecodeString("", 62950) & AppSettings.AddSingleQuotes(ScheduleListCombo.Text) & StringDecoder.DecodeString("", 61462)
            sql = sql & StringDecoder.DecodeString("", 63665) & InputTextBox.Text & StringDecoder.DecodeString("", 60849)
            sql = sql & StringDecoder.DecodeString("", 63520) & _categoryList & StringDecoder.DecodeString("", 61462)
            sql = sql & StringDecoder.DecodeString("", 58617) & AppSettings.BoolToShort(EnableCheckBox.Checked) & StringDecoder.DecodeString("", 60849)
            sql = sql & StringDecoder.DecodeString("", 59318) & AppSettings.BoolToShort(SecondOptionCheckBox.Checked) & StringDecoder.DecodeString("", 60849)
            sql = sql & StringDecoder.DecodeString("", 60092) & statusValue & StringDecoder.DecodeString("", 60849)
            sql = sql & StringDecoder.DecodeString("", 61669) & AppSettings.AddSingleQuotes(_imageLocation) & StringDecoder.DecodeString("", 61462)
            sql = sql & StringDecoder.DecodeString("", 57448) & AppSettings.AddSingleQuotes(FileListTextBox.Text) & StringDecoder.DecodeString("", 62043)
            ' The id is appended last in this shape, whereas the other branch puts it first.
            sql = sql & StringDecoder.DecodeString("", 58927) & IdTextBox.Text

            ' This companion statement uses different decoded prefixes from the one in the other
            ' branch but the same name, recipient, subject and timestamp values.
            statements.Add(StringDecoder.DecodeString("", 63662) & IdTextBox.Text & StringDecoder.DecodeString("", 59685) & AppSettings.AddSingleQuotes(NameTextBox.Text) &
                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(AppSettings.Recipient & StringDecoder.DecodeString("", 57628) & AppSettings.Subject) &
                StringDecoder.DecodeString("", 62315) & Now.ToString(StringDecoder.DecodeString("", 58511)) & StringDecoder.DecodeString("", 59676))
            statements.Add(sql)

        End If

        ' This runs on both branches before the batch is written, whatever the write's outcome.
        AppSettings.AddToList(-1)

        ' The statement keyed by the id is queued before the per-item statements, so the batch
        ' runs it before any of the items.
        If _groupSelected Then

            statements.Add(StringDecoder.DecodeString("", 59905) & IdTextBox.Text)

            ' _currentName is treated as a comma-separated list; for "3,x,7" only 3 and 7 produce
            ' statements, and "x" is skipped.
            For Each item As String In _currentName.Split(","c)

                If IsNumeric(item) Then

                    ' Each item is placed after the id between decoded separators, one statement
                    ' per numeric item.
                    statements.Add(StringDecoder.DecodeString("", 62101) & IdTextBox.Text & StringDecoder.DecodeString("", 60849) & item & StringDecoder.DecodeString("", 59505))

                End If

            Next

        End If

        ' The id-keyed statement is again queued before the per-entry statements built from
        ' _categoryList.
        If _groupChanged Then

            statements.Add(StringDecoder.DecodeString("", 57362) & IdTextBox.Text)

            For Each entry As String In _categoryList.Split(","c)

                ' Entries of two characters or fewer, or without the decoded marker, are skipped.
                ' Because And does not short-circuit, both conditions are always evaluated.
                If Len(entry) > 2 And entry.Contains(StringDecoder.DecodeString("", 57386)) Then

                    ' For an entry "5|2", parts(0) is "5" and parts(1) is "2", and both go into
                    ' the statement unquoted after the id. Any text after a second "|" is ignored.
                    Dim parts() As String = entry.Split("|"c)

                    sql = StringDecoder.DecodeString("", 59704)
                    sql &= StringDecoder.DecodeString("", 62278)
                    sql = sql & StringDecoder.DecodeString("", 57694) & IdTextBox.Text & StringDecoder.DecodeString("", 60849) & parts(0) & StringDecoder.DecodeString("", 60849) & parts(1) & ""
                    sql &= StringDecoder.DecodeString("", 59505)

                    statements.Add(sql)

                End If

            Next

        End If

        ' All queued statements go in one call, in the order they were added. The method never
        ' reads its result set argument here and passes Nothing.
        If JallaTo.modSQL.SQL_Write_DataSet("", "", statements, Nothing, False) Then

            ' On failure _hasChanges stays True and SaveButton stays enabled, so the user can
            ' retry.
            _hasChanges = False
            SaveButton.Enabled = False

        End If

        ' This runs whether or not the write succeeded.
        If MainTabs.SelectedIndex = 0 Then

            ' Convert.ToInt32 needs IdTextBox.Text to hold an integer. An id of 0 or below leaves
            ' DeleteButton as it was.
            If Convert.ToInt32(IdTextBox.Text) > 0 Then

                DeleteButton.Enabled = True

            End If

        End If

    End Sub
End Class
