' Manages schedule records held as rows in the first table of _dataSet and shown as nodes in
' PageTree. CreateSchedule gets a fresh ID from the database, adds a new row and reloads the tree.
' Typing in ContentBox enables ApplyButton, and leaving ContentBox copies its text into the
' matching row and tree node. SaveSchedule, run by SaveButton, checks two queries keyed on the ID,
' asks for confirmation and writes one statement. IdTextBox.Text is the shared key for the row
' lookups, the tree search and SaveSchedule.
Option Strict Off
Option Explicit On
Imports JallaTo

Partial Public Class OptionsForm2
	Inherits System.Windows.Forms.Form
	
	'Database variables
	
	'Control data/security variables
	
	Public Sub CreateSchedule(Optional ByVal CheckForUnique As Boolean = False)
		
		Dim ln_NextID As Integer
		Dim lr_Row As DataRow
		Dim lb_Confirmed As Boolean
		
		' Passing CheckForUnique as True skips the Yes/No prompt and goes on as if the user
		' confirmed.
		If Not CheckForUnique Then
			If MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 61150), StringDecoder.DecodeString("", 63119), "", "", ""), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
				lb_Confirmed = True
			End If
		Else
			lb_Confirmed = True
		End If
		
		If Not lb_Confirmed Then
			Exit Sub
		End If
		
		_isDirty = True
		' An enabled ApplyButton means there are unapplied edits. Yes saves them through SavePages
		' first, No goes on without saving, and Cancel stops before any row is added.
		If ApplyButton.Enabled = True Then
			Dim ld_Response As DialogResult = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 62475), StringDecoder.DecodeString("", 58085), "", "", ""), StringDecoder.DecodeString("", 58085), System.Windows.Forms.MessageBoxButtons.YesNoCancel, System.Windows.Forms.MessageBoxIcon.Question)
			If ld_Response = System.Windows.Forms.DialogResult.Cancel Then
				Exit Sub
			ElseIf ld_Response = System.Windows.Forms.DialogResult.Yes Then 
				Call Me.SavePages()
			End If
		End If
		
		ln_NextID = SQL_Get_NextID(1, 0, 0)
		' A result below 1 counts as failure, so the user is told and the form closes with no row
		' added.
		If ln_NextID < 1 Then
			MsgBox(StringDecoder.DecodeString("", 62001), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
			Close()
			Exit Sub
		End If
		
		Call ClearInputs()
		
		' The new row gets the fresh ID, fixed values in two more columns and decoded default
		' text, which LoadTree then shows as a node.
		lr_Row = _dataSet.Tables(0).NewRow
		lr_Row.Item(StringDecoder.DecodeString("", 58281)) = ln_NextID
		lr_Row.Item(StringDecoder.DecodeString("", 59709)) = 999
		lr_Row.Item(StringDecoder.DecodeString("", 62739)) = 0
		lr_Row.Item(StringDecoder.DecodeString("", 61316)) = StringDecoder.DecodeString("", 58279)
		_dataSet.Tables(0).Rows.Add(lr_Row)
		
		'Fill in all the blanks
		IdTextBox.Text = ln_NextID.ToString
		Call LoadTree()
		Call UpdateButtonStates()
		' Changes made above can raise ContentBox.TextChanged, which enables ApplyButton through
		' EnableSaveButton, so both buttons are reset afterwards.
		ApplyButton.Enabled = False
		SaveButton.Enabled = False
		ContentBox.Focus()
		' Placing the caret after the default text lets the user type straight on.
		ContentBox.SelectionStart = Len(ContentBox.Text)
		
	End Sub
	
	Private Sub RenameSelectedNode(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ContentBox.LostFocus
		
		' The filter is a decoded prefix followed by the IdTextBox text. With no match the row is
		' left alone, but the tree is still searched.
		Dim lr_Rows() As DataRow = _dataSet.Tables(0).Select(StringDecoder.DecodeString("", 63385) & IdTextBox.Text)
		
		If lr_Rows.GetUpperBound(0) >= 0 Then
			lr_Rows(0).Item(StringDecoder.DecodeString("", 61316)) = ContentBox.Text
		End If
		
		Dim lr_Node As TreeNode = Nothing
		Dim lr_Node2 As TreeNode
		
		'Find the corresponding Node in the tree view
		For Each lr_Node2 In PageTree.Nodes
			lr_Node = FindNodeByName(lr_Node2)
			If Not lr_Node Is Nothing Then
				Exit For
			End If
		Next lr_Node2
		
		If Not lr_Node Is Nothing Then
			lr_Node.Text = ContentBox.Text
		End If
		
	End Sub
	
	Private Function FindNodeByName(ByVal aaNode As TreeNode) As TreeNode
		
		'Purpose : If the aaNode is the searched one (same key) return it otherwise check all the children
		
		Dim lr_Node As TreeNode
		Dim lr_ReturnNode As TreeNode
		Dim ls_Find As String
		
		' The search is depth-first in pre-order: each child's Name is compared before its own
		' subtree is searched, so the first match in tree order wins. A node with no children
		' gives Nothing.
		For Each lr_Node In aaNode.Nodes
			ls_Find = lr_Node.Name
			If ls_Find = IdTextBox.Text Then
				FindNodeByName = lr_Node
				Exit Function
			End If
			lr_ReturnNode = FindNodeByName(lr_Node)
			If Not lr_ReturnNode Is Nothing Then
				FindNodeByName = lr_ReturnNode
				Exit Function
			End If
		Next lr_Node
		
		'nothing has been found in children, so return nothing
		FindNodeByName = Nothing
		
	End Function
	
	Private Sub EnableSaveButton(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ContentBox.TextChanged, ActiveCheck.CheckedChanged, HideMainCheck.CheckedChanged
		ApplyButton.Enabled = True
	End Sub
	
	Private Sub SaveButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SaveButton.Click
		Me.SaveSchedule(False)
	End Sub
	
	Public Sub SaveSchedule(Optional ByVal CheckForUnique As Boolean = False)
		
		' Editing is blocked only when the app is online and lacks edit rights; offline mode
		' always passes.
		If Not AppSettings.IsOffline And Not AppSettings.AllowEdit Then
			MsgBox(StringDecoder.DecodeString("", 60948), MsgBoxStyle.Critical)
			Exit Sub
		End If
		
		Dim ls_SQL As String
		Dim lr_Rows() As DataRow
		Dim ln_Rec As DataSet
		Dim lr_Entry As ArrayList
		Dim ln_ID As Long
		
		' An ID that does not parse as a Long makes the method return silently, so only parsable
		' text is concatenated into the queries below.
		If Not Long.TryParse(IdTextBox.Text, ln_ID) Then
			Exit Sub
		End If
		
		'Make sure that the record is not in use, if so, then exit
		ls_SQL = StringDecoder.DecodeString("", 58349) & IdTextBox.Text & ""
		ln_Rec = SQL_Read_DataSet(ls_SQL, Nothing, False, False, False, False)
		' Any row returned by either check stops the method with a message, and nothing is
		' written.
		If ln_Rec.Tables(0).Rows.Count >= 1 Then
			MsgBox(StringDecoder.DecodeString("", 59396), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
			Exit Sub
		End If
		
		'Make sure that no child elements exist for the record
		ls_SQL = StringDecoder.DecodeString("", 57457) & IdTextBox.Text
		lr_Rows = SQL_Read_DataSet(ls_SQL, Nothing, False, False, False, False).Tables(0).Select()
		If lr_Rows.GetUpperBound(0) >= 0 Then
			MsgBox(StringDecoder.DecodeString("", 61021), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
			Exit Sub
		End If
		lr_Rows = Nothing
		
		'Ask the user if they really want to delete this record
		
		If Not CheckForUnique Then
			' Only Yes continues; No and Cancel both exit.
			Dim ld_Response As DialogResult = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 62069), StringDecoder.DecodeString("", 62310), ContentBox.Text, "", ""), StringDecoder.DecodeString("", 58085), System.Windows.Forms.MessageBoxButtons.YesNoCancel, System.Windows.Forms.MessageBoxIcon.Question)
			If ld_Response = System.Windows.Forms.DialogResult.Cancel Then
				Exit Sub
			ElseIf ld_Response = System.Windows.Forms.DialogResult.No Then 
				Exit Sub
			End If
		End If
		
		AppSettings.AddToList(-1)
		lr_Entry = New ArrayList
		lr_Entry.Add(StringDecoder.DecodeString("", 61947) & IdTextBox.Text)
		
		' On success, pending edits are cleared and the form closes. On failure a message is shown
		' and the form stays open.
		If SQL_Write_DataSet("", "", lr_Entry, Nothing, False) Then
			ApplyButton.Enabled = False
			Me.Close()
		Else
			MsgBox(StringDecoder.DecodeString("", 63284), MsgBoxStyle.OkOnly)
		End If
		
	End Sub
	
	''' <summary>
	''' Handles ApplyButton and only calls SavePages.
	''' </summary>
	Private Sub DeleteButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ApplyButton.Click
		Me.SavePages()
	End Sub
End Class
