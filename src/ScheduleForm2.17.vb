' Fills a group tree from a shared groups table, keeps the start and end date pickers in order,
' and colours the form from a looked-up row. LoadGroups adds one top-level node per group, each
' with a placeholder child, then calls toolsMenu, CollapseTree and LoadScheduleTree in that order.
' CollapseTree passes either the selected group id or each expanded node to FillTreeView. The
' _allowCollapse flag is True only while LoadGroups rebuilds the tree. MatchesFilter checks a
' string against a packed list of keys, each followed by a 20-character Like pattern.
Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form

    Friend WithEvents RefreshMenuItem As System.Windows.Forms.ToolStripMenuItem

    Private Sub LoadGroups(Optional ByVal a As Boolean = False)
        ' Zero means no group is chosen yet, so the first row loaded becomes the selection.
        If _selectedGroupId > 0 Then Exit Sub
        Dim lm As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        _allowCollapse = True
        GroupTree.Nodes.Clear()
        Dim ln As String = ""
        ' ExtraFilter counts only above two characters: a leading "-" adds no name clause, a
        ' leading "_" is stripped first, anything else is used whole as a Like value.
        If Len(AppSettings.ExtraFilter) > 2 Then
            If AppSettings.ExtraFilter.Substring(0, 1) = "-" Then
                ln = ""
            ElseIf AppSettings.ExtraFilter.Substring(0, 1) = "_" Then
                ln = " AND dtblgroups.groupname Like " & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), False) & " "
            Else
                ln = " AND dtblgroups.groupname Like " & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & " "
            End If
        End If
        Try

            ' Only rows with gid above 1 are listed, sorted by name, with the optional name clause
            ' ANDed on.
            Dim lr() As DataRow = JallaTo.modSQL.Global_DataTable_Groups.Select("gid > 1" & ln, "groupname ASC")
            For I As Integer = 0 To lr.Length - 1
                Dim lp As DataRow = lr(I)
                If _selectedGroupId = 0 Then _selectedGroupId = CInt(lp("gid"))
                Dim lo As TreeNode = GroupTree.Nodes.Add(Convert.ToString(lp("gid")), AppSettings.CleanValue(Convert.ToString(lp("groupname"))))
                lo.ImageIndex = 0
                lo.SelectedImageIndex = 0
                ' The placeholder child shares the parent's gid key, so the node shows an expand
                ' marker before FillTreeView adds real children.
                lo.Nodes.Add(Convert.ToString(lp("gid")), "â")

            Next I

        Catch ex As Exception

        End Try

        toolsMenu()
        Cursor.Current = lm
        ' The flag is cleared before collapsing, so picker events raised afterwards follow the
        ' normal path.
        _allowCollapse = False
        CollapseTree(True)
        LoadScheduleTree()
    End Sub


    Private Sub CollapseTree(Optional ByVal a As Boolean = False)
        ' True collapses everything and refills only the selected group with no node; False
        ' refills each expanded top-level node with id 0.
        If a Then
            GroupTree.CollapseAll()
            If _selectedGroupId > 0 Then FillTreeView(Nothing, _selectedGroupId, False)
        Else
            For Each ln As TreeNode In GroupTree.Nodes
                If ln.IsExpanded Then FillTreeView(ln, 0, False)
            Next
        End If
    End Sub


    Private Function MatchesFilter(ByVal a As String, ByVal lm As String) As Boolean
        Dim lo, lp As Integer
        Dim ln, lq, lr As String
        If Len(lm) = 0 Then Return True   'NOTHING TO SEARCH FOR
        ' A leading "_" or "-" is a marker and is stripped before parsing.
        Dim ls As Boolean = lm.Substring(0, 1) = "_" Or lm.Substring(0, 1) = "-"
        If ls Then lm = lm.Substring(1)
        ' Each pass consumes through the next ";", reads the key up to the following ";", then
        ' takes 20 pattern characters; the key must occur in a, else False.
        While Len(lm) > 20
            lo = InStr(lm, ";")
            lm = lm.Substring(lo)
            lq = lm.Substring(0, InStr(lm, ";") - 1)
            If InStr(a, lq) < 1 Then
                Return False
            End If
            lp = InStr(lm, ";")
            lm = lm.Substring(lp)
            lr = lm.Substring(0, 20)
            lm = lm.Substring(20)
            ' InStr is 1-based, so for a = "xab:…" and key "ab", lo = 2 + 2 = 4, and the 20
            ' compared characters start at 0-based index 4, one character past the key.
            lo = InStr(a, lq) + Len(lq)
            ln = a.Substring(lo, 20)
            ' "*" becomes a literal "-", so it never acts as a wildcard; "?", "#" and brackets
            ' still do.
            lr = lr.Replace("*", "-")
            If ln Like lr Then   'COMPARE THEM
            Else
                Return False
            End If
        End While
        ' Parsing stops once 20 or fewer characters remain, so a shorter tail is ignored.
        Return True
    End Function


    Private Sub OnFromDateChanged(ByVal a As Object, ByVal lm As System.EventArgs) Handles StartDatePicker.ValueChanged, StartTimePicker.ValueChanged
        If Not _allowCollapse Then SaveButton.Enabled = True
        ' DateDiff(end, start) > 0 means start is at least a minute after end; date and time are
        ' joined as text, then parsed back.
        Dim ln As Boolean = DateDiff(DateInterval.Minute, Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)), Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))) > 0
        If ln Then
            ' Moving the end pickers raises OnToDateChanged through its Handles clause.
            EndDatePicker.Value = StartDatePicker.Value
            EndTimePicker.Value = StartTimePicker.Value
        End If
        SaveButton.Enabled = True
        _isDirty2 = True
        If Me.Visible Then
            ' The tree is refreshed only while the form is visible and the setting reads "0".
            If AppSettings.SettingValue("") = "0" Then
                CollapseTree(False)
            End If
        End If
    End Sub

    Private Sub OnToDateChanged(ByVal a As Object, ByVal lm As System.EventArgs) Handles EndTimePicker.ValueChanged, EndDatePicker.ValueChanged
        If Not _allowCollapse Then SaveButton.Enabled = True
        Dim ln As Boolean = DateDiff(DateInterval.Minute, Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)), Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))) > 0
        If ln Then
            EndDatePicker.Value = StartDatePicker.Value
            EndTimePicker.Value = StartTimePicker.Value
        End If
        SaveButton.Enabled = True
        _isDirty2 = True
    End Sub


    Private Function ApplyGroupColor(ByVal a As String) As Boolean

        ' Only the first row whose lid matches is used; with no match the function returns True.
        Dim lt As DataRow() = _dataSet.Tables(0).Select("lid = " & AppSettings.JoinColumnValues(Nothing, Nothing, a, False) & " ")

        If lt.GetUpperBound(0) >= 0 Then
            If IsNumeric(CStr(lt(0).Item("lbm"))) And IsNumeric(CStr(lt(0).Item("lfc"))) Then
                ' Colours are applied only when both values are numeric and lbm is none of the
                ' three listed values; both are Win32 colour integers.
                If Not (CInt(lt(0).Item("lbm")) = 16777215) And Not (CInt(lt(0).Item("lbm")) = 2039583) And Not (CInt(lt(0).Item("lbm")) = 0) Then
                    TypeComboBox.BackColor = System.Drawing.ColorTranslator.FromWin32(Convert.ToInt32(lt(0).Item("lbm")))
                    TypeComboBox.ForeColor = System.Drawing.ColorTranslator.FromWin32(Convert.ToInt32(lt(0).Item("lfc")))
                    ColorSwatch.BackColor = TypeComboBox.BackColor
                    StatusLabel.BackColor = TypeComboBox.BackColor
                    AccentLabel.BackColor = TypeComboBox.ForeColor
                End If
            End If
            Dim ln As String = CStr(lt(0).Item("note"))
            ' An empty or placeholder note returns True without a message.
            If ln = "" Or ln = "â" Then
                Return True
            Else
                Dim lo As String = "{" & ln & "{"
                ' The braces make the second character the note's first, so a note starting with
                ' "_" gets the exclamation icon.
                If lo.Substring(1, 1) = "_" Then
                    MsgBox(AppSettings.FormatText("", "Comment: " & CStr(lt(0).Item("groupname")) & vbCrLf & vbCrLf & lo, CStr(lt(0).Item("groupname")), CStr(lt(0).Item("note")), ""), MsgBoxStyle.Exclamation)
                Else
                    MsgBox(AppSettings.FormatText("", "Comment: " & CStr(lt(0).Item("groupname")) & vbCrLf & vbCrLf & lo, CStr(lt(0).Item("groupname")), CStr(lt(0).Item("note")), ""), MsgBoxStyle.Information)
                End If
            End If
            ' False is returned only for notes starting with "_"; every other path returns True.
            If CStr(lt(0).Item("note")).Substring(0, 1) = "_" Then Return False Else Return True
        End If
        Return True
    End Function

End Class
