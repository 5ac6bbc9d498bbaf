' Lets the user create, edit or delete one holiday row in the HOLIDAYS table, identified by the id
' in mlHolidayID. Set EntryId before the form loads: a positive id makes Load read that row into
' the controls, and -1 from the constructor means a new holiday. Any edit to the date, notes or
' yearly flag enables SaveButton2, and that enabled state stands for unsaved changes. Save inserts
' or updates depending on the id, and closing the form with unsaved changes either saves
' automatically or prompts, based on a settings value.
Imports JallaTo

Public Class ScheduleEntryForm

    ''' <summary>
    ''' Backing field for EntryId; values of zero or less mean no row exists yet, and positive
    ''' values select the HOLIDAYS row to update or delete.
    ''' </summary>
    Private mlHolidayID As Integer
    Public Property EntryId() As Integer
        Get
            EntryId = mlHolidayID
        End Get
        Set(ByVal value As Integer)
            mlHolidayID = value
        End Set
    End Property

    Private Sub ScheduleEntryForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim vResult As System.Windows.Forms.DialogResult
        ' Save being enabled means there are unsaved edits; otherwise the form closes with no
        ' prompt.
        If SaveButton2.Enabled = True Then
            ' When this settings value matches, pending changes are saved without asking, as if
            ' the user answered Yes.
            If AppSettings.IniValue("Miscellaneous", StringDecoder.DecodeString("", 63680)) = StringDecoder.DecodeString("", 61084) Then
                vResult = Windows.Forms.DialogResult.Yes
            Else
                vResult = MessageBox.Show("Save Holiday?", "", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            End If
            ' Cancel keeps the form open, Yes saves before closing, and No closes and discards the
            ' edits.
            If vResult = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
            Else
                If vResult = Windows.Forms.DialogResult.Yes Then Save_Close_Btn_Sub()
            End If
        End If
    End Sub

    Private Sub ScheduleEntryForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Setting the picker can raise ValueChanged, which enables Save for a new entry.
        DatePicker.Value = Now.Date
        If mlHolidayID > 0 Then
            Fill_Current_Holiday_Sub()
            DeleteButton2.Enabled = True
        End If
    End Sub

    Private Sub Fill_Current_Holiday_Sub()
        If mlHolidayID > 0 Then
            Dim strString As String
            Dim mybDataSet As DataSet = Nothing
            Dim myrecords As DataRow()
            Dim myrecord As DataRow

            strString = "SELECT * FROM HOLIDAYS WHERE HOLIDAYID=" & mlHolidayID
            myrecords = SQL_Read_DataSet(strString, mybDataSet, False, False, False, False).Tables(0).Select()

            ' An id with no matching row leaves the controls at their defaults.
            If myrecords.GetUpperBound(0) >= 0 Then
                myrecord = myrecords(0)

                DatePicker.Value = FormatDateTime(CDate(myrecord.Item("HOLIDAYDATE")), DateFormat.ShortDate)
                NotesTextBox2.Text = "" & Convert.ToString(myrecord.Item("HOLIDAYNOTES"))
                YearlyCheckBox.Checked = Convert.ToString(myrecord.Item("ISYEARLY"))
                ' Filling the controls fires their change handlers, which enable Save, so Save is
                ' turned off again to mark the loaded data as unchanged.
                SaveButton2.Enabled = False
                DeleteButton2.Enabled = True
            End If
        End If
    End Sub

    Private Sub Save_Close_Btn_Sub()
        Dim strString As String
        Dim lValue As Integer

        Try
            Cursor = Cursors.WaitCursor

            strString = ""
            ' An id of zero or less means the holiday has not been stored yet, so a new id is
            ' requested and a row is inserted; otherwise the existing row is updated.
            If mlHolidayID <= 0 Then
                lValue = SQL_Get_NextID(1, 0, 0)
                If lValue <= 0 Then
                    MsgBox("Couldn't retrieve the next highest Holiday ID.", MsgBoxStyle.Critical)
                    Me.Close()
                Else
                    ' The values have no column list, so their order (id, date, notes, yearly
                    ' flag) must match the column order of HOLIDAYS.
                    strString = "INSERT INTO HOLIDAYS VALUES ("
                    strString = strString & "" & lValue & ", "
                    ' The pattern writes month and day without leading zeros.
                    strString = strString & "'" & DatePicker.Value.ToString("yyyy-M-d") & "', "
                    strString = strString & "'" & AppSettings.AddSingleQuotes(NotesTextBox2.Text) & "', "
                    strString = strString & "" & AppSettings.BoolToShort(YearlyCheckBox.Checked)
                    strString = strString & ")"

                    If SQL_Write_DataSet("", strString, Nothing, Nothing, False) = True Then
                        ' Keeping the new id makes the next save run an UPDATE on this row instead
                        ' of inserting a second row.
                        mlHolidayID = lValue
                        SaveButton2.Enabled = False
                        DeleteButton2.Enabled = True
                    End If
                End If
            Else
                strString = "UPDATE HOLIDAYS SET "
                strString = strString & "HOLIDAYDATE='" & DatePicker.Value.ToString("yyyy-M-d") & "', "
                strString = strString & "HOLIDAYNOTES='" & AppSettings.AddSingleQuotes(NotesTextBox2.Text) & "', "
                strString = strString & "ISYEARLY=" & (AppSettings.BoolToShort(YearlyCheckBox.Checked)) & ""
                strString = strString & " WHERE HOLIDAYID=" & mlHolidayID & ""

                If SQL_Write_DataSet("", strString, Nothing, Nothing, False) = True Then
                    SaveButton2.Enabled = False
                    DeleteButton2.Enabled = True
                End If
            End If

            Cursor = Cursors.Arrow
        Catch ex As Exception
            Cursor = Cursors.Arrow
            MsgBox("An error occurred saving the Holiday." & Err.Description)
        End Try
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        mlHolidayID = -1
        SetLanguage()
    End Sub

    Private Sub SetLanguage()

        ' Each caption is looked up by a section name and default text, so the same labels are
        ' shared with other forms.
        Me.Text = AppSettings.FormatText("Cal_Holidays_Frm", "Negotiated Holiday", "", "", "")
        CloseButton.Text = AppSettings.FormatText("clsAppointment", "Cancel", "", "", "")
        SaveButton2.Text = AppSettings.FormatText("clsAppointment", "Save", "", "", "")
        DeleteButton2.Text = AppSettings.FormatText("CalendarNotesApp_Frm", "Delete", "", "", "")
        DateLabel2.Text = AppSettings.FormatText("Cal_Holidays_Frm", "Holiday Date:", "", "", "")
        NotesLabel2.Text = AppSettings.FormatText("Cal_Holidays_Frm", "Holiday Notes:", "", "", "")
        YearlyCheckBox.Text = AppSettings.FormatText("Cal_Holidays_Frm", "Repeat Yearly", "", "", "")
        Me.DetailsGroup2.Text = AppSettings.FormatText("Cal_Holidays_Frm", "Miscellaneous", "", "", "")
        DetailsTab2.Text = AppSettings.FormatText("Cal_Holidays_Frm", "Miscellaneous", "", "", "")
    End Sub

    Private Sub DeleteButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteButton2.Click
        If MsgBox("Are you sure you want to Delete this Profile?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' Delete is only enabled after a row was loaded or saved, so mlHolidayID holds a
            ' stored id here; the form closes only when the delete succeeds.
            If SQL_Write_DataSet("", "DELETE FROM HOLIDAYS WHERE HOLIDAYID=" & mlHolidayID & "", Nothing, Nothing, False) = True Then
                Me.Close()
            End If
        End If
    End Sub

    Private Sub DatePicker_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles DatePicker.ValueChanged
        ' The date, yearly and notes handlers all turn Save on, which both allows saving and
        ' triggers the unsaved-changes check in FormClosing.
        SaveButton2.Enabled = True
    End Sub


    Private Sub YearlyCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles YearlyCheckBox.CheckedChanged
        SaveButton2.Enabled = True
    End Sub

    Private Sub NotesTextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotesTextBox2.TextChanged
        SaveButton2.Enabled = True
    End Sub

    Private Sub SaveButton2_Clicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveButton2.Click
        Save_Close_Btn_Sub()
    End Sub

    Private Sub CloseButton_Clicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

End Class
