' Edits one row of tblFinances, chosen by EntryID. On load, a positive EntryId reads the existing
' row; otherwise the form prepares a new entry under ParentId. Any edit enables SaveButton, and
' that enabled state is the form's only unsaved-changes flag. SaveEntry inserts with a newly
' allocated ID or updates the existing row, then disables SaveButton and sets Saved. Closing while
' SaveButton is enabled either saves or prompts the user, depending on a setting. Callers must set
' EntryId or ParentId before the form loads, and can read Saved afterwards.
Imports JallaTo

Public Class TransactionEditForm

    ''' <summary>
    ''' Set to True after a successful insert, update or delete. Nothing in this form sets it back
    ''' to False, so it tells the caller whether any write happened while the form was open.
    ''' </summary>
    Private m_Saved As Boolean

    Public Sub New()
        InitializeComponent()
        SetCaptions()
    End Sub

    Public Property Saved() As Boolean
        Get
            Return m_Saved
        End Get
        Set(ByVal Value As Boolean)
            m_Saved = Value
        End Set
    End Property

    Private Sub SetCaptions()

        ' Each caption is looked up by key with a default text. The field labels below get a colon
        ' appended to whatever text comes back.
        CloseButton.Text = AppSettings.FormatText("cmd_close", "Cancel", "", "", "")
        DeleteButton.Text = AppSettings.FormatText("cmd_delete", "Delete", "", "", "")
        SaveButton.Text = AppSettings.FormatText("cmd_save", "Save", "", "", "")
        Me.Text = AppSettings.FormatText("cap_item", "Item", "", "", "")
        DetailsTabPage.Text = AppSettings.FormatText("cap_details", "Details", "", "", "")
        OptionsTabPage.Text = AppSettings.FormatText("cap_optional", "Optional", "", "", "")
        DetailsGroup.Text = AppSettings.FormatText("cap_details", "Details", "", "", "")
        OptionsGroup.Text = AppSettings.FormatText("cap_optional", "Optional", "", "", "")
        PrivateCheckBox.Text = AppSettings.FormatText("cap_private_income", "Private", "", "", "")
        PaidCheckBox.Text = AppSettings.FormatText("cap_paid_by_party", "Paid party", "", "", "")
        ReceiptedCheckBox.Text = AppSettings.FormatText("cap_paid_by_party", "Receipted", "", "", "")
        CentreLabel.Text = AppSettings.FormatText("cap_centre", "", "", "", "") & ":"
        AmountLabel.Text = AppSettings.FormatText("cap_amount", "", "", "", "") & ":"
        TypeLabel.Text = AppSettings.FormatText("cap_type", "", "", "", "") & ":"
        DescriptionLabel.Text = AppSettings.FormatText("cap_description", "Description", "", "", "") & ":"
        DateLabel.Text = AppSettings.FormatText("cap_date", "", "", "", "") & ":"

    End Sub

    ''' <summary>
    ''' Zero means a new, not yet stored entry. After a successful insert it holds the new ID, so a
    ''' later save becomes an UPDATE instead of a second INSERT.
    ''' </summary>
    Private m_EntryId As Integer

    Public Property EntryId() As Integer
        Get
            Return m_EntryId
        End Get
        Set(ByVal Value As Integer)
            m_EntryId = Value
        End Set
    End Property

    ''' <summary>
    ''' Written to CtrlID on save. For an existing entry, LoadData overwrites it with the stored
    ''' CtrlID.
    ''' </summary>
    Private m_ParentId As Integer

    Public Property ParentId() As Integer
        Get
            Return m_ParentId
        End Get
        Set(ByVal Value As Integer)
            m_ParentId = Value
        End Set
    End Property

    ''' <summary>
    ''' An enabled SaveButton means there are unsaved edits; if it is disabled, the form closes
    ''' without asking.
    ''' </summary>
    Private Sub Item_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim Result As DialogResult

        If SaveButton.Enabled = True Then
            ' A ConfirmSave value of "1" skips the question and saves automatically; any other
            ' value shows a Yes/No/Cancel box.
            If AppSettings.IniValue("Details", "ConfirmSave") = "1" Then
                Result = Windows.Forms.DialogResult.Yes
            Else
                Result = MessageBox.Show(AppSettings.FormatText("msg_save_changes", "", "", "", ""), "msg_save", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            End If

            ' Cancel keeps the form open. No falls through, so the form closes and the edits are
            ' discarded.
            If Result = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If

            If Result = Windows.Forms.DialogResult.Yes Then
                SaveEntry()
            End If
        End If

    End Sub

    Private Sub Item_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Only a positive ID is loaded from the database. Zero, or any negative value, is treated
        ' as a new entry.
        If m_EntryId > 0 Then
            Call LoadData()
            DeleteButton.Enabled = True
        Else
            Me.Text = AppSettings.FormatText("cap_item", "", "", "", "")
            ' A new entry needs a parent for its CtrlID, so without one the form closes straight
            ' away.
            If m_ParentId = 0 Then
                MsgBox("msg_error_creating_item_control_record")
                Me.Close()
            End If
        End If

        Me.AmountBox.Focus()

    End Sub

    Private Sub LoadData()

        If Not IsNumeric(m_EntryId) Then Exit Sub

        Dim SQL As String
        Dim objRow As System.Data.DataRow
        Dim objDataRows As System.Data.DataRow()

        ' m_EntryId is an Integer, so only digits go into the query text.
        SQL = "SELECT * FROM tblFinances WHERE EntryID = " & m_EntryId

        objDataRows = SQL_Read_DataSet(SQL, Nothing, False, False, False, False).Tables(0).Select

        ' GetUpperBound(0) is -1 for an empty array, so this branch runs only when at least one
        ' row matched; only the first row is used.
        If objDataRows.GetUpperBound(0) >= 0 Then
            objRow = objDataRows(0)

            Me.DatePicker.Value = FormatDateTime(objRow("Xydatum"), DateFormat.ShortDate)
            Me.m_ParentId = CInt(objRow("CtrlID"))
            Me.AmountBox.Text = "" & Convert.ToString(objRow("Amount"))
            ' Reformats a numeric amount with thousands separators and two decimals, e.g. 1234.5
            ' becomes "1,234.50" under the current culture's separators.
            If IsNumeric(Me.AmountBox.Text) = True Then Me.AmountBox.Text = Format(CDbl(Me.AmountBox.Text), "#,##0.00")
            Me.DescriptionBox.Text = "" & Convert.ToString(objRow("Description"))
            Me.TypeBox.Text = "" & Convert.ToString(objRow("Type"))
            Me.CentreBox.Text = "" & Convert.ToString(objRow("Centre"))
            Me.PaidCheckBox.Checked = CBool(objRow("PaidByParty"))
            Me.PrivateCheckBox.Checked = CBool(objRow("Private"))
            Me.ReceiptedCheckBox.Checked = CBool(objRow("Receipted"))
        Else
            MsgBox("msg_no_details_for_entry")
            Me.Close()
        End If

        ' Filling the controls above raises their change events, which enable SaveButton.
        ' Disabling it here marks the freshly loaded form as unchanged.
        SaveButton.Enabled = False

    End Sub

    ''' <summary>
    ''' Rebuilds the list every time it drops down, so it reflects values saved since the last
    ''' opening.
    ''' </summary>
    Private Sub txtCentre_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles CentreBox.DropDown

        Try
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            CentreBox.Items.Clear()

            Dim SQL As String
            Dim objRow As System.Data.DataRow
            Dim objDataRows As System.Data.DataRow()
            Dim intLoop As Integer

            SQL = "SELECT DISTINCT(Centre) FROM tblFinances"

            ' An empty filter selects every row, and the sort argument orders them by Centre.
            objDataRows = SQL_Read_DataSet(SQL, Nothing, False, False, False, False).Tables(0).Select("", "Centre")

            For intLoop = 0 To objDataRows.Length - 1
                objRow = objDataRows(intLoop)
                ' Empty values are skipped, and the Contains check keeps each centre in the list
                ' only once.
                If Len(objRow("Centre")) > 0 Then
                    If CentreBox.Items.Contains(objRow("Centre")) = False Then
                        CentreBox.Items.Add(objRow("Centre"))
                    End If
                End If
            Next intLoop

        Catch

            ' Any failure leaves a single message item in the list instead of the values.
            CentreBox.Items.Add("msg_unable_to_find_current_centres")

        Finally

            ' Runs on both success and failure, so the wait cursor never stays on.
            Me.Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Same rebuild, sort, skip-empty and de-duplicate steps as the centre list, applied to the
    ''' Type column.
    ''' </summary>
    Private Sub txtType_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles TypeBox.DropDown

        Try
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            TypeBox.Items.Clear()

            Dim SQL As String
            Dim objRow As System.Data.DataRow
            Dim objDataRows As System.Data.DataRow()
            Dim intLoop As Integer

            SQL = "SELECT DISTINCT(Type) FROM tblFinances"

            objDataRows = SQL_Read_DataSet(SQL, Nothing, False, False, False, False).Tables(0).Select("", "Type")

            For intLoop = 0 To objDataRows.Length - 1
                objRow = objDataRows(intLoop)
                If Len(objRow("Type")) > 0 Then
                    If TypeBox.Items.Contains(objRow("Type")) = False Then
                        TypeBox.Items.Add(objRow("Type"))
                    End If
                End If
            Next intLoop

        Catch

            TypeBox.Items.Add("msg_unable_to_find_current_types")

        Finally

            Me.Cursor = Cursors.Default

        End Try

    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        SaveEntry()
    End Sub

    ''' <summary>
    ''' Chooses INSERT when m_EntryId is zero and UPDATE otherwise. On a successful write it clears
    ''' the unsaved-changes flag and sets Saved.
    ''' </summary>
    Public Sub SaveEntry()

        Dim dblAmount As Double = 0.0#

        ' Non-numeric text such as "" or "abc" leaves the amount at 0, so the row is saved with 0.
        If IsNumeric(AmountBox.Text) Then dblAmount = CDbl(AmountBox.Text)

        Dim SQL As String = ""

        If m_EntryId = 0 Then

            ' A non-positive result means no ID could be allocated.
            Dim NewEntryID As Integer = SQL_Get_NextID(1, 0, 0)

            If NewEntryID <= 0 Then
                MsgBox("msg_invalid_item", MsgBoxStyle.Critical)
                Me.Close()
            Else
                SQL = "INSERT INTO tblFinances (EntryID, CtrlID, MaintStamp, Xydatum, "
                SQL &= "Amount,Description,Type,Centre,Private,PaidByParty,Receipted) "
                ' Dates are written as yyyy-MM-dd, and text fields are passed through
                ' AddSingleQuotes. Check boxes become numbers via BoolToShort and CInt, and
                ' MaintStamp comes from AppSettings.DisplayPage.
                SQL = SQL & "VALUES (" & CStr(NewEntryID) & ", " & CStr(m_ParentId) & ", " & CStr(AppSettings.DisplayPage) & ", '" & _
                      Me.DatePicker.Value.ToString("yyyy-MM-dd") & "','" & _
                      CStr(dblAmount) & "','" & _
                      AppSettings.AddSingleQuotes(DescriptionBox.Text) & "','" & _
                      AppSettings.AddSingleQuotes(TypeBox.Text) & "','" & _
                      AppSettings.AddSingleQuotes(CentreBox.Text) & "', " & _
                      CStr(CInt(AppSettings.BoolToShort(PrivateCheckBox.Checked))) & ", " & _
                      CStr(CInt(AppSettings.BoolToShort(PaidCheckBox.Checked))) & ", " & _
                      CStr(CInt(AppSettings.BoolToShort(ReceiptedCheckBox.Checked)))
                SQL &= ")"
                ' State changes only when the write succeeds. On failure SaveButton stays enabled,
                ' so closing asks again.
                If SQL_Write_DataSet("", SQL, Nothing, Nothing, False) Then
                    Me.m_EntryId = NewEntryID
                    SaveButton.Enabled = False
                    m_Saved = True
                End If

            End If

        Else

            ' Rewrites every editable column plus CtrlID and MaintStamp for the current EntryID.
            SQL = "UPDATE tblFinances SET "
            SQL = SQL & "CtrlID = " & CStr(Me.m_ParentId) & ", "
            SQL = SQL & "Xydatum ='" & Me.DatePicker.Value.ToString("yyyy-MM-dd") & "', "
            SQL = SQL & "Amount = " & CStr(dblAmount) & ", "
            SQL = SQL & "Description ='" & AppSettings.AddSingleQuotes(Me.DescriptionBox.Text) & "', "
            SQL = SQL & "Type = '" & AppSettings.AddSingleQuotes(Me.TypeBox.Text) & "', "
            SQL = SQL & "Centre = '" & AppSettings.AddSingleQuotes(Me.CentreBox.Text) & "', "
            SQL = SQL & "Private = " & CStr(CInt(AppSettings.BoolToShort(Me.PrivateCheckBox.Checked))) & ", "
            SQL = SQL & "PaidByParty = " & CStr(CInt(AppSettings.BoolToShort(Me.PaidCheckBox.Checked))) & ", "
            SQL = SQL & "Receipted = " & CStr(CInt(AppSettings.BoolToShort(Me.ReceiptedCheckBox.Checked))) & ", "
            SQL = SQL & "MaintStamp =  " & CStr(AppSettings.DisplayPage) & ""
            SQL = SQL & " WHERE EntryID = " & CStr(Me.m_EntryId)

            If SQL_Write_DataSet("", SQL, Nothing, Nothing, False) Then
                SaveButton.Enabled = False
                m_Saved = True
            End If

        End If

    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click

        ' Deletes only after the user answers Yes.
        If MsgBox(AppSettings.FormatText("msg_delete_entry_permanent", "", "", "", ""), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If SQL_Write_DataSet("", _
                                 "DELETE FROM tblFinances WHERE EntryID = " & CStr(Me.m_EntryId), Nothing, Nothing, False) = True Then
                ' Saved lets the caller know the row changed. The form closes only when the delete
                ' succeeded.
                m_Saved = True
                Me.Close()
            End If
        End If

    End Sub

    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AmountBox.KeyPress

        ' Allows digits, comma, period and minus; character code 8 (Backspace) is also let through
        ' below.
        Dim strOK As String = "0123456789,.-"

        ' InStr returns 0 when the key is not in the allowed set; such keys are swallowed by
        ' setting Handled.
        If InStr(1, strOK, e.KeyChar) <= 0 And Convert.ToInt32(e.KeyChar) <> 8 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Applies the same "#,##0.00" format as LoadData when focus leaves the box. If the text
    ''' actually changes, TextChanged fires and enables SaveButton.
    ''' </summary>
    Private Sub txtNumeric_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles AmountBox.LostFocus
        If IsNumeric(AmountBox.Text) Then
            AmountBox.Text = Format(CDbl(AmountBox.Text), "#,##0.00")
        End If

    End Sub

    ''' <summary>
    ''' Every input control's change event feeds this one handler. LoadData and SaveEntry switch the
    ''' flag off again.
    ''' </summary>
    Private Sub Item_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AmountBox.TextChanged, DescriptionBox.TextChanged, DatePicker.ValueChanged, ReceiptedCheckBox.CheckedChanged, PrivateCheckBox.CheckedChanged, PaidCheckBox.CheckedChanged, TypeBox.TextChanged, TypeBox.SelectedIndexChanged, CentreBox.TextChanged, CentreBox.SelectedIndexChanged
        SaveButton.Enabled = True
    End Sub

    Private Sub Item_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' The Focus call in Load runs before the form is visible, so focus is set again once the
        ' form is shown.
        If Me.Visible Then AmountBox.Focus()

    End Sub


End Class
