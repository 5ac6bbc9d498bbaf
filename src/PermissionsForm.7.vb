' Fills the group combo box from a database query and keeps _groupNames in step with it, so that
' each combo index maps to the stored value at the same index. Changing the selection enables
' ActionButton and calls mResShowResource. The delete button asks for confirmation, then resets
' the text fields and marks the form as changed.
Option Strict On
Option Explicit On

Imports JallaTo

Partial Public Class PermissionsForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents canNotEditRadio As System.Windows.Forms.RadioButton

#Region " Managing Types "
    Private Sub LoadScheduleList(Optional ByVal iLocType As Integer = 0)
        Dim con As ComboBox.ObjectCollection = GroupComboBox.Items
        con.Clear()
        Dim hsf As ArrayList = _groupNames
        hsf.Clear()

        'add an empty entry for resources with no type
        GroupComboBox.Items.Add(StringDecoder.DecodeString("", 62419))
        ' Index 0 is a blank entry in both lists, so resources with no type line up with the same
        ' position in the combo and in _groupNames.
        _groupNames.Add(Space(0))

        Try
            Dim sSQL As String
            Dim oTypes As DataRow(), odt As DataRow
            Dim ds As DataSet = Nothing
            sSQL = StringDecoder.DecodeString("", 63242)
            ' The empty filter keeps every row, and the second argument sorts the rows by the same
            ' column that supplies the display text.
            oTypes = SQL_Read_DataSet(sSQL, ds, False, False, False, False).Tables(0).Select("", StringDecoder.DecodeString("", 61316))
            For Each odt In oTypes
                GroupComboBox.Items.Add(AppSettings.CleanValue(CStr(odt.Item(StringDecoder.DecodeString("", 61316)))))
                _groupNames.Add(Convert.ToString(odt.Item(StringDecoder.DecodeString("", 58281))))
            Next
        Catch ex As Exception
            GroupComboBox.DataSource = Nothing
            ' On failure, only the error text is added to the combo, and _groupNames gets no
            ' matching entry.
            GroupComboBox.Items.Add(StringDecoder.DecodeString("", 62925) & Err.Description)
        Finally
        End Try
        ' Clearing the items leaves the index at -1, so setting it to 0 raises
        ' SelectedIndexChanged, which runs EnableActionOnClick.
        GroupComboBox.SelectedIndex = 0

    End Sub
#End Region

    Private Sub EnableActionOnClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupComboBox.SelectedIndexChanged

        ActionButton.Enabled = (True)
        mResShowResource()

    End Sub

    Private Sub ResetFormOnConfirm(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteButton.Click

        Dim checkUsers As Boolean

        checkUsers = (System.Windows.Forms.MessageBox.Show(StringDecoder.DecodeString("", 58892), StringDecoder.DecodeString("", 58085), _
               System.Windows.Forms.MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes)


        ' Only a Yes answer clears the fields. Setting _isDirty records the reset as an unsaved
        ' change.
        If checkUsers Then
            NameTextBox.Text = StringDecoder.DecodeString("", 60944)
            CodeTextBox.Text = Space(0)
            DescriptionTextBox.Text = Space(0)
            EmailTextBox.Text = Space(0)
            NotesTextBox.Text = Space(0)
            _isDirty = (1 = 1)
            CodeTextBox.Focus()
        End If

    End Sub

    Private Sub TreeViewSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ExpandableTreeView.AfterSelect
    End Sub
End Class
