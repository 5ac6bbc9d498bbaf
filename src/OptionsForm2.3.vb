' Edits the records held in the first table of _dataSet, keyed by nStaffID, through a detail panel
' and a tree. ApplyLocalizedText sets the captions, and UpdateButtonStates enables or disables the
' tabs, buttons and detail controls from the ID box and AppSettings.CacheReady. ClearInputs resets
' the inputs and empties PageTree. LoadSelectedRecord fills the detail controls from the row
' matching IdTextBox. LoadTree rebuilds PageTree from the same table, with AddChildNodes adding
' deeper levels recursively. _dataSet must be filled before either loader runs, and LoadTree sets
' _isLoading and _isDirty2 to True while it rebuilds and resets both to False at the end.
Partial Public Class OptionsForm2
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label9 As System.Windows.Forms.Label

#Region " Form Setup"
    ''' <summary>
    ''' Each caption comes from AppSettings.FormatText given two texts and three empty arguments;
    ''' only DescriptionLabel has a colon appended to the returned text.
    ''' </summary>
    Private Sub ApplyLocalizedText()
        Me.Text = AppSettings.FormatText("VBJallaTo:", "Configure VBJallaTo", "", "", "")
        Me.SaveButton.Text = AppSettings.FormatText("Delete", "Delete", "", "", "")
        Me.ApplyButton.Text = AppSettings.FormatText("Save/Add", "Save/Add", "", "", "")
        Me.CloseButton.Text = AppSettings.FormatText("OK", "OK", "", "", "")
        Me.DetailsGroup.Text = AppSettings.FormatText("Administrator Details", "Administrator Details", "", "", "")
        Me.DetailsTab.Text = AppSettings.FormatText("Security Groups", "Security Groups", "", "", "")
        Me.SearchLabel.Text = AppSettings.FormatText("Admin. Login", "Admin. Login", "", "", "")
        Me.ModifiedLabel.Text = AppSettings.FormatText("Password:", "Password:", "", "", "")
        Me.DescriptionLabel.Text = AppSettings.FormatText("Rights:", "Rights", "", "", "") + ":"
        Me.AdvancedTab.Text = AppSettings.FormatText("Production Lines", "Production Lines:", "", "", "")
        Me.HideMainCheck.Text = AppSettings.FormatText("Change Password", "New Pass.", "", "", "")
        Me.ActiveCheck.Text = AppSettings.FormatText("IsActive", "Active", "", "", "")
        Me.IsDefaultCheck.Text = AppSettings.FormatText("Calculate", "Calculate", "", "", "")
        Me.LabelsGroup.Text = AppSettings.FormatText("Section Formatting", "Section Formatting", "", "", "")
        Me.Label1Text.Text = AppSettings.FormatText("Font name", "Font name", "", "", "")
        Me.Label2Text.Text = AppSettings.FormatText("Font size", "Font size", "", "", "")
        Me.Label3Text.Text = AppSettings.FormatText("Bold", "Bold", "", "", "")
        Me.Label4Text.Text = AppSettings.FormatText("Italic", "Italic", "", "", "")
        Me.Label5Text.Text = AppSettings.FormatText("Underline", "Underline", "", "", "")
        Me.Label6Text.Text = AppSettings.FormatText("Toolbar 2", "Toolbar 2", "", "", "")
        Me.Label7Text.Text = AppSettings.FormatText("Image", "Image", "", "", "")
        Me.Label8Text.Text = AppSettings.FormatText("Text colour", "Text colour", "", "", "")
        Me.Label9Text.Text = AppSettings.FormatText("Background", "Background", "", "", "")
        Me.KeyLabel.Text = AppSettings.FormatText("Indentation", "Indentation", "", "", "")
        Me.HeaderLabel.Text = AppSettings.FormatText("Point Size:", "Point Size", "", "", "")
    End Sub
#End Region
#Region " Miscellaneous"
    Private Sub UpdateButtonStates()
        ' The ID counts as unusable when it equals the decoded value that ClearInputs writes, or
        ' is not numeric; DetailsTab still stays enabled in that case.
        If IdTextBox.Text = StringDecoder.DecodeString("", 60944) Or IsNumeric(IdTextBox.Text) = False Then
            AdvancedTab.Enabled = False
            SaveButton.Enabled = False
            For Each ctl As Control In Me.DetailsGroup.Controls
                ctl.Enabled = False
            Next
            Me.DetailsTab.Enabled = True
            ApplyButton.Enabled = False
        Else
            Me.DetailsTab.Enabled = True
            AdvancedTab.Enabled = True
            SaveButton.Enabled = True
            ' This branch enables DetailsGroup and its controls but leaves ApplyButton in whatever
            ' state it already had.
            For Each ctl As Control In Me.DetailsGroup.Controls
                ctl.Enabled = True
            Next
            Me.DetailsGroup.Enabled = True
        End If
        ' This check runs after both branches, so a True CacheReady overrides them and leaves
        ' DetailsTab, AdvancedTab and SaveButton disabled whatever the ID holds.
        If AppSettings.CacheReady = True Then
            Me.DetailsTab.Enabled = False
            AdvancedTab.Enabled = False
            SaveButton.Enabled = False
        End If
    End Sub
#End Region
    Private Sub ClearInputs()
        ' This is the same decoded value that UpdateButtonStates treats as no usable ID.
        IdTextBox.Text = StringDecoder.DecodeString("", 60944)
        Me.ContentBox.Text = ""
        Me.ActiveCheck.Checked = False
        Me.HideMainCheck.Checked = False
        Me.PageTree.Nodes.Clear()
    End Sub
    Private Sub LoadSelectedRecord()
        ' The guard also keeps non-numeric text out of the Select filter below, because the ID
        ' text is concatenated straight into the expression.
        If IsNumeric(IdTextBox.Text) = False Then Exit Sub

        Dim row As DataRow
        Dim rows As DataRow()
        Dim parts() As String
        ' Select returns an empty array when nothing matches, so GetUpperBound(0) is -1 and
        ' control goes to the message branch.
        rows = _dataSet.Tables(0).Select("nStaffID=" + IdTextBox.Text)
        If rows.GetUpperBound(0) >= 0 Then
            row = rows(0)
            ContentBox.Text = "" + Convert.ToString(row("strPassword"))
            ' Colours are stored as Win32 colour integers in text form; an empty or non-numeric
            ' value makes Convert.ToInt32 throw here.
            ContentBox.ForeColor = System.Drawing.ColorTranslator.FromWin32(Convert.ToInt32(Convert.ToString(row("foreColour"))))
            ContentBox.BackColor = System.Drawing.ColorTranslator.FromWin32(Convert.ToInt32(Convert.ToString(row("backColour"))))
            Me.ForeColorSwatch.BackColor = ContentBox.ForeColor
            Me.BackColorSwatch.BackColor = ContentBox.BackColor
            ActiveCheck.Checked = row("isActive")
            Me.IsDefaultCheck.Checked = row("iscalc")
            Me.HideMainCheck.Checked = row("pUpdate")
            ' The appended comma adds one part, so a stored value needs at least 15
            ' comma-separated fields to reach an upper bound of 15; for example, ten stored fields
            ' give 11 parts, an upper bound of 10, and the default captions.
            Dim fontText As String = Convert.ToString(row("font")) + ","
            Dim separators As Char() = {","c}
            parts = fontText.Split(separators)
            If parts.GetUpperBound(0) < 15 Then
                'had no custom setup for this colum so huse default
                Label1Text.Text = AppSettings.FormatText("Font name", "Font name", "", "", "")
                Label2Text.Text = AppSettings.FormatText("Font size", "Font size", "", "", "")
                Label3Text.Text = AppSettings.FormatText("Bold", "Bold", "", "", "")
                Label4Text.Text = AppSettings.FormatText("Italic", "Italic", "", "", "")
                Label5Text.Text = AppSettings.FormatText("Underline", "Underline", "", "", "")
                Me.Label6Text.Text = AppSettings.FormatText("Toolbar 2", "Toolbar 2", "", "", "")
                Me.Label7Text.Text = AppSettings.FormatText("Image", "Image", "", "", "")
                Me.Label8Text.Text = AppSettings.FormatText("Text colour", "Text colour", "", "", "")
                Me.Label9Text.Text = AppSettings.FormatText("Background", "Background", "", "", "")
                Me.Label10Text.Text = AppSettings.FormatText("Indentation", "Indentation", "", "", "")
            Else
                ' Only the first ten parts are shown, although this branch needs at least sixteen
                ' parts.
                Label1Text.Text = parts(0)
                Label2Text.Text = parts(1)
                Label3Text.Text = parts(2)
                Label4Text.Text = parts(3)
                Label5Text.Text = parts(4)
                Me.Label6Text.Text = parts(5)
                Me.Label7Text.Text = parts(6)
                Me.Label8Text.Text = parts(7)
                Me.Label9Text.Text = parts(8)
                Me.Label10Text.Text = parts(9)
            End If
            ' A text value of "Calculated" in iscalc also ticks the box, on top of the Boolean
            ' assignment above.
            If CStr(row("iscalc")) = "Calculated" Then Me.IsDefaultCheck.Checked = True
            Me._lastSavedTicks = "" + Convert.ToString(row("scedist"))
            ' A ticked box forces CountInput to 1 and is then cleared again; a valid intIndent
            ' below can still replace that 1.
            If Me.IsDefaultCheck.Checked = True Then
                Me.CountInput.Value = 1
                Me.IsDefaultCheck.Checked = False
            End If
            ' These writes change the cached DataRow itself. First each run of two single quotes
            ' followed by a double quote, then each remaining pair of single quotes, becomes one
            ' double quote.
            row("strDescription") = CStr(row("strDescription")).Replace("''""", """").Replace("''", """")
            row("strInstructions") = CStr(row("strInstructions")).Replace("''""", """").Replace("''", """")
            ' The indent and the font size are applied only when numeric and from 1 to 100; a
            ' value such as 0 or 250 leaves the control unchanged.
            If IsNumeric(row("intIndent")) Then
                If CLng(row("intIndent")) > 0 And CLng(row("intIndent")) < 101 Then
                    CountInput.Value = row("intIndent")
                End If
            End If
            If IsNumeric(row("intFontSize")) Then
                If CLng(row("intFontSize")) > 0 And CLng(row("intFontSize")) < 101 Then
                    Me.EndPageUpDown.Value = row("intFontSize")
                End If
            End If
        Else
            MsgBox("Can't Lookup User details.", MsgBoxStyle.Information)
        End If
        ' ApplyButton is disabled both after a successful load and after the failed lookup, but
        ' not when the numeric guard exits early.
        ApplyButton.Enabled = False
    End Sub
    Private Sub LoadTree()
        ' The cursor in effect beforehand is kept so that both the error path and the normal end
        ' can restore it.
        Dim oldCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Me._isDirty2 = True
        _isLoading = True
        PageTree.Nodes.Clear()
        Dim childNode As TreeNode
        ' The root node's key and text come from decoded strings, and every first-level row hangs
        ' beneath it.
        Dim rootNode As TreeNode = PageTree.Nodes.Add(StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 58280))
        rootNode.ImageIndex = 0
        rootNode.SelectedImageIndex = 0
        Try
            ' The decoded filter and sort choose the first-level rows. Each row becomes a node
            ' keyed by the decoded column and labelled with strPassword after
            ' AppSettings.CleanValue.
            For Each row As DataRow In _dataSet.Tables(0).Select(StringDecoder.DecodeString("", 63498), StringDecoder.DecodeString("", 63387))
                childNode = rootNode.Nodes.Add(Convert.ToString(row(StringDecoder.DecodeString("", 58281))), AppSettings.CleanValue(Convert.ToString(row("strPassword"))))
                childNode.ImageIndex = 0
                childNode.SelectedImageIndex = 0
                ' Only first-level nodes are compared with _selectedNodeId, as a Double, so a node
                ' added deeper by AddChildNodes is never reselected.
                If CDbl(row(StringDecoder.DecodeString("", 58281))) = _selectedNodeId Then PageTree.SelectedNode = childNode
                Me.AddChildNodes(CLng(row(StringDecoder.DecodeString("", 58281))), childNode)
            Next
        Catch ex As Exception
            ' After the message, execution continues below, so a failure leaves a partial tree
            ' that is still expanded and the flags are still reset.
            System.Windows.Forms.Cursor.Current = oldCursor
            MsgBox(StringDecoder.DecodeString("", 62925) & Err.Description, MsgBoxStyle.OkOnly)
        End Try
        rootNode.Expand()
        _isLoading = False
        _isDirty2 = False
        System.Windows.Forms.Cursor.Current = oldCursor
    End Sub
    Private Sub AddChildNodes(ByVal parentId As Long, ByVal parentNode As TreeNode)
        Dim childNode As TreeNode = Nothing
        ' The filter is a decoded prefix followed by parentId, with a decoded sort. Each matching
        ' row recurses one level deeper, so the call depth follows the depth of the hierarchy, and
        ' a row that names itself as parent would recurse without end.
        Dim rows As DataRow() = _dataSet.Tables(0).Select(StringDecoder.DecodeString("", 62306) & Convert.ToString(parentId), StringDecoder.DecodeString("", 62085))
        For Each row As DataRow In rows
            childNode = parentNode.Nodes.Add(Convert.ToString(row(StringDecoder.DecodeString("", 58281))), Convert.ToString(row("strPassword")))
            childNode.ImageIndex = 0
            childNode.SelectedImageIndex = 0
            Me.AddChildNodes(CLng(row(StringDecoder.DecodeString("", 58281))), childNode)
        Next
        childNode = Nothing
    End Sub
End Class
