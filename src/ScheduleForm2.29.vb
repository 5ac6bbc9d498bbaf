' Rebuilds the children of one resource node in GroupTree from database queries, optionally
' recursing into descendants. FillTreeView first finds the top-level node by ID, then builds SQL
' filter fragments from the description box, the highlight keys, ExtraFilter and the date pickers.
' It merges the fetched rows into the shared _dataSet and adds one child node per row, colouring
' each from _sourceText, _addedItems and _editedText. It keeps state in _flaggedNodes,
' _addedItems, _dataSet and _allowCollapse across calls.
Imports JallaTo

Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' t may be Nothing, in which case A_ResourceID selects a top-level node; A_Reload forces the
    ''' description filter to be dropped and its box reset.
    ''' </summary>
    Private Sub FillTreeView(ByVal t As TreeNode, Optional ByVal A_ResourceID As Integer = 0, Optional ByVal A_Reload As Boolean = False)
        'Fills a treeview with values from the database
        Dim aNode As TreeNode
        Dim tNode As TreeNode
        Dim NodeCount As Integer
        Dim sSQL As String
        Dim chtview_w As String
        Dim appobj As String
        Dim ds As DataSet
        Dim ds2 As DataSet
        Dim ds3 As DataSet
        Dim dsChildren As DataSet
        Dim strRedEvents As String
        Dim sStatus As String
        Dim dr As DataRow
        Dim lngBevents As Integer
        GroupTree.ShowPlusMinus = True
        If t Is Nothing Then
            ' Every top-level node name must convert with CLng, or the search throws before any
            ' match is found.
            For Each tNode In GroupTree.Nodes
                If CLng(tNode.Name) = A_ResourceID Then
                    t = tNode
                    Exit For
                End If
            Next
        End If
        If Not (t Is Nothing) Then
            'Check to see if this is a top level node; if not locate
            'the top level node

            If Not (t.Parent Is Nothing) Then
                ' A child that shares its parent's key is the placeholder added further down to
                ' show a plus sign, so filling it is skipped.
                If t.Parent.Name = t.Name Then
                    GroupTree.Visible = True
                    Exit Sub
                End If
            End If
            aNode = t.Parent
            ' The depth is counted only as a guard: past 15 ancestors the method leaves without
            ' touching the nodes and without making GroupTree visible.
            Do While Not (aNode Is Nothing)
                NodeCount = NodeCount + 1
                If NodeCount > 15 Then Exit Sub
                aNode = aNode.Parent
            Loop
            aNode = Nothing
            ' _allowCollapse stays True while the children are rebuilt; a recursive call resets it
            ' to False when it finishes, so the rest of the outer call runs with it False.
            _allowCollapse = True
            t.Nodes.Clear()

            'get chart view so we dont get anything else back...
            chtview_w = DescriptionTextBox.Text
            ' Matching the formatted default text, or a reload, means no view clause is added;
            ' otherwise the box text, with one substring replaced, is wrapped into a clause that
            ' also carries the joined _currentKey.
            If chtview_w = AppSettings.FormatText(StringDecoder.DecodeString("", 62800), StringDecoder.DecodeString("", 58822), "", "", "") Or A_Reload Then
                chtview_w = ""
                DescriptionTextBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62800), StringDecoder.DecodeString("", 58822), "", "", "")
            Else
                chtview_w = StringDecoder.DecodeString("", 59799) & chtview_w.Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 62058)
                chtview_w = chtview_w & StringDecoder.DecodeString("", 60234) & AppSettings.JoinColumnValues(Nothing, Nothing, _currentKey, False) & StringDecoder.DecodeString("", 63238)
            End If

            appobj = ""
            strRedEvents = ""

            lngBevents = 0
            ' Positive keys collect into strRedRes and negative keys, with the minus stripped,
            ' into strBlackRes; both start at "-1", so their IN lists are never empty. Example:
            ' "5,-7,x" gives "-1,5", "-1,7" and lngBevents 2, since "x" is skipped.
            If ClearMenuItem2.Checked And Len(_highlightKeys) > 1 Then

                Dim strRedRes As String = "-1"
                Dim strBlackRes As String = "-1"
                For Each oitem As String In _highlightKeys.Split(","c)
                    If IsNumeric(oitem) Then
                        lngBevents = lngBevents + 1
                        If CInt(oitem) > 0 Then
                            strRedRes = strRedRes & "," & oitem

                        Else
                            strBlackRes = strBlackRes & "," & oitem.Replace("-", "")
                        End If
                    End If
                Next
                'need to get a list of the black resources resources
                Dim TestBlack As String = ""
                ds2 = SQL_Read_DataSet(StringDecoder.DecodeString("", 60946) & TestBlack & StringDecoder.DecodeString("", 57351) & strRedRes & "))", Nothing, False, False, False, False)
                ds3 = SQL_Read_DataSet("select ResourceID , PARENTID from resources Where  PARENTID IN (" & strBlackRes & ")", Nothing, False, False, False, False)
                Dim bevents As Integer = 0
                Dim revents As Integer = 0

                ' Counts are taken again by sign, so a key of 0 adds to lngBevents but to neither
                ' bevents nor revents. For "5,-7,0", lngBevents is 3, bevents is 1 and revents is
                ' 1.
                For Each oitem As String In _highlightKeys.Split(","c)
                    If IsNumeric(oitem) Then

                        If CInt(oitem) > 0 Then
                            bevents = bevents + 1
                        End If
                        If CInt(oitem) < 0 Then
                            revents = revents + 1
                        End If
                    End If
                Next
                strRedEvents = ""
                ' Rows of ds2 are kept only when their counted column reaches bevents, unless
                ' EditMenuItem2 is checked. The list starts with 0, so an empty result still
                ' yields valid SQL.
                If bevents > 0 Then
                    strRedEvents = strRedEvents & " AND " & StringDecoder.DecodeString("", 58281) & " IN (0"
                    For Each r As DataRow In ds2.Tables(0).Select
                        If CInt(r(StringDecoder.DecodeString("", 61298))) >= bevents Or EditMenuItem2.Checked Then
                            strRedEvents = strRedEvents & "," & CStr(r(StringDecoder.DecodeString("", 58281)))
                        End If
                    Next
                    strRedEvents = strRedEvents & ")"
                End If

                ' Each row ds3 returned for the negated keys is excluded from the main query.
                If revents > 0 Then
                    strRedEvents = strRedEvents & " AND NOT " & StringDecoder.DecodeString("", 58281) & " IN (0"
                    For Each r As DataRow In ds3.Tables(0).Select
                        strRedEvents = strRedEvents & "," & CStr(r(StringDecoder.DecodeString("", 58281)))
                    Next
                    strRedEvents = strRedEvents & ")"
                End If


            End If

            Dim tq As String = ""
            ' ExtraFilter needs more than two characters to apply. A leading "7" adds nothing, a
            ' leading "6" joins the rest after that character, and any other value is joined
            ' whole.
            If Len(AppSettings.ExtraFilter) > 2 Then
                If AppSettings.ExtraFilter.Substring(0, 1) = "7" Then
                    tq = ""
                ElseIf AppSettings.ExtraFilter.Substring(0, 1) = "6" Then
                    tq = StringDecoder.DecodeString("", 60665) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), False) & StringDecoder.DecodeString("", 59505)
                Else
                    tq = StringDecoder.DecodeString("", 62239) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & StringDecoder.DecodeString("", 59505)
                End If
            End If
            ' RetryCount is spliced into this query, and the same value later decides whether the
            ' overflow node is appended; the IDs of the resulting rows are joined into appobj.
            appobj = AppSettings.JoinColumnValues(SQL_Read_DataSet(StringDecoder.DecodeString("", 63206) & CStr(AppSettings.RetryCount) & StringDecoder.DecodeString("", 61585) & t.Name & strRedEvents & chtview_w & _filterText & tq, Nothing, False, False, False, False).Tables(0).Select(), StringDecoder.DecodeString("", 57465), "", False)

            Dim appts As DataRow()
            If True Or SaveMenuItem3.Checked Then
                _flaggedNodes.Clear()
                ' The date and time pickers are merged by formatting to strings and parsing back
                ' with CDate, so the round trip depends on the current culture's short-date and
                ' long-time formats.
                Dim d1 As Date = CDate(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))
                Dim d2 As Date = CDate(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))


                ' Val turns non-numeric IdTextBox text into 0; d2 and d1 are formatted with the
                ' same pattern.
                Dim sXF As String = StringDecoder.DecodeString("", 60493) & CLng(Val(IdTextBox.Text)) & StringDecoder.DecodeString("", 59874) & d2.ToString(StringDecoder.DecodeString("", 60637)) & StringDecoder.DecodeString("", 59718) & d1.ToString(StringDecoder.DecodeString("", 60637)) & StringDecoder.DecodeString("", 60560) & appobj & StringDecoder.DecodeString("", 59505)

                If Using_SQL_Server Then sXF = sXF.Replace(StringDecoder.DecodeString("", 63562), StringDecoder.DecodeString("", 62043))

                Dim stmp As String = StringDecoder.DecodeString("", 57930)
                Dim dstr As DataSet = SQL_Read_DataSet(sXF, Nothing, False, False, False, False)
                Dim appobj_new As String = appobj
                ' Each ID returned is removed from appobj_new, so appobj_new keeps only IDs that
                ' were not returned. The returned IDs are gathered in stmp and recorded in
                ' _flaggedNodes for colouring.
                For Each dr In dstr.Tables(0).Select()
                    appobj_new = StringDecoder.DecodeString("", 60849) & appobj_new
                    appobj_new = appobj_new.Replace(StringDecoder.DecodeString("", 60849) & CStr(dr(StringDecoder.DecodeString("", 57465))) & StringDecoder.DecodeString("", 60849), StringDecoder.DecodeString("", 60849))
                    stmp = stmp & StringDecoder.DecodeString("", 60849) & CStr(dr(StringDecoder.DecodeString("", 57465)))
                    _flaggedNodes.Add(CStr(dr(StringDecoder.DecodeString("", 57465))))
                Next
                ' Only with SaveMenuItem3 checked is appobj narrowed to the remaining IDs plus the
                ' IDs that the stmp query returns.
                If SaveMenuItem3.Checked Then
                    appobj = AppSettings.JoinColumnValues(Nothing, Nothing, appobj_new, False)
                    dstr = Nothing
                    Dim sSQLS As String = StringDecoder.DecodeString("", 63206) & CStr(AppSettings.RetryCount) & StringDecoder.DecodeString("", 61556) & stmp & StringDecoder.DecodeString("", 59505)
                    Dim RID As String = AppSettings.JoinColumnValues(SQL_Read_DataSet(sSQLS, Nothing, False, False, False, False).Tables(0).Select(), StringDecoder.DecodeString("", 58281), "", False)

                    appobj = AppSettings.JoinColumnValues(Nothing, Nothing, appobj & StringDecoder.DecodeString("", 60849) & RID, False)

                End If
            End If

            sStatus = ""
            ' Parts of the status text are joined with a separator only when both are present;
            ' LogoBox is enabled exactly when some status text exists.
            If SaveMenuItem3.Checked Then sStatus = AppSettings.FormatText(StringDecoder.DecodeString("", 57873), StringDecoder.DecodeString("", 60133), "", "", "")
            If lngBevents > 0 Then
                If Len(sStatus) > 0 Then sStatus = sStatus & StringDecoder.DecodeString("", 60468)
                sStatus = sStatus & CStr(lngBevents) & StringDecoder.DecodeString("", 61491) & AppSettings.FormatText(StringDecoder.DecodeString("", 57903), StringDecoder.DecodeString("", 63152), "", "", "")
            End If
            If sStatus = "" Then
                LogoBox.Visible = False
                LogoBox.Enabled = False
            Else
                StatusLabel2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57400), StringDecoder.DecodeString("", 59227), "", "", "") & sStatus
                LogoBox.Visible = True
                LogoBox.Enabled = True
            End If

            ds = SQL_Read_DataSet(StringDecoder.DecodeString("", 62723) & appobj & StringDecoder.DecodeString("", 59026), Nothing, False, False, False, False)
            ' _addedItems ends up as the flagged IDs that also appear among the rows fetched for
            ' this node.
            _addedItems.Clear()
            For Each sItem As String In _flaggedNodes
                If ds.Tables(0).Select(StringDecoder.DecodeString("", 63385) & sItem & StringDecoder.DecodeString("", 62985)).GetUpperBound(0) >= 0 Then _addedItems.Add(sItem)
            Next
            ' _dataSet is created once and keyed on the ID column, so later Merge calls update
            ' rows that share a key instead of adding them again.
            If _dataSet Is Nothing Then
                sSQL = StringDecoder.DecodeString("", 62412)
                _dataSet = SQL_Read_DataSet(sSQL, Nothing, False, False, False, False)
                _dataSet.Tables(0).PrimaryKey = New DataColumn() {_dataSet.Tables(0).Columns(StringDecoder.DecodeString("", 58281))}
                _dataSet.Tables(0).Columns(StringDecoder.DecodeString("", 58281)).Unique = True
            End If
            _dataSet.Merge(ds)
            AddGroupNodes(CLng(t.Name), t)
            ' Child existence is fetched in one query for all fetched IDs rather than one query
            ' per node.
            dsChildren = SQL_Read_DataSet(StringDecoder.DecodeString("", 60244) & AppSettings.JoinColumnValues(ds.Tables(0).Select(), StringDecoder.DecodeString("", 58281), "", False) & StringDecoder.DecodeString("", 59505), Nothing, False, False, False, False)

            appts = ds.Tables(0).Select("", StringDecoder.DecodeString("", 63449))
            If appts.GetUpperBound(0) >= 0 Then
                For Each dr In appts


                    ' The node key is the raw ID, which later lookups in _sourceText, _currentKey
                    ' and _editedText depend on, while only the text is passed through CleanValue.
                    tNode = t.Nodes.Add(Convert.ToString(dr(StringDecoder.DecodeString("", 58281))), AppSettings.CleanValue(Convert.ToString(dr(StringDecoder.DecodeString("", 61316)))))
                    tNode.ToolTipText = toolsButton(dr)
                    tNode.ImageIndex = 1
                    tNode.SelectedImageIndex = 1
                    ' Keys are matched with a separator on both sides, so an ID such as 12 does
                    ' not match inside 112.
                    If _sourceText.Contains(StringDecoder.DecodeString("", 60849) & tNode.Name & StringDecoder.DecodeString("", 60849)) Then
                        tNode.BackColor = SystemColors.MenuHighlight
                        tNode.ForeColor = Color.White
                        If _addedItems.Contains(CStr(dr(StringDecoder.DecodeString("", 58281)))) Then
                            tNode.BackColor = Color.Red
                            tNode.ForeColor = Color.White
                        End If
                        'Start checking avalibility here.
                        Dim aval As Integer = 1

                        If Len(_editedText) > 2 Then
                            ' InStr returns 1-based positions, or 0 when absent, while Substring
                            ' is 0-based. startat used as an index therefore starts one character
                            ' past the start of the marker, and atlen measures up to the next
                            ' separator. All three must be positive before aval replaces its
                            ' default of 1.
                            Dim ltag As Integer = InStr(_editedText, StringDecoder.DecodeString("", 60849) & tNode.Name & StringDecoder.DecodeString("", 57386), CompareMethod.Binary)
                            Dim startat As Integer = InStr(ltag + 1, _editedText, StringDecoder.DecodeString("", 57386), CompareMethod.Binary)
                            Dim atlen As Integer = InStr(_editedText.Substring(startat + 1), StringDecoder.DecodeString("", 60849), CompareMethod.Binary)

                            If ltag > 0 And startat > 0 And atlen > 0 Then
                                aval = CInt(_editedText.Substring(startat, atlen))
                            End If
                            ' Text gets the aval suffix when aval exceeds 1 or the row's flag
                            ' column equals 2.
                            If aval > 1 Or CInt(dr(StringDecoder.DecodeString("", 59036))) = 2 Then
                                tNode.Text = tNode.Text & StringDecoder.DecodeString("", 63623) & CStr(aval) & StringDecoder.DecodeString("", 58796)
                            End If
                            ' Negative aval codes pick icons out of order: -1→3, -2→4, -3→5, -4→7,
                            ' -5→6; other values keep icon 1.
                            If aval = -1 Then
                                tNode.ImageIndex = 3
                                tNode.SelectedImageIndex = 3
                            ElseIf aval = -2 Then
                                tNode.ImageIndex = 4
                                tNode.SelectedImageIndex = 4
                            ElseIf aval = -3 Then
                                tNode.ImageIndex = 5
                                tNode.SelectedImageIndex = 5
                            ElseIf aval = -4 Then
                                tNode.ImageIndex = 7
                                tNode.SelectedImageIndex = 7
                            ElseIf aval = -5 Then
                                tNode.ImageIndex = 6
                                tNode.SelectedImageIndex = 6
                            End If
                        End If
                    Else
                        ' Nodes outside _sourceText get only a red foreground when they were
                        ' added, with no back colour.
                        If _addedItems.Contains(CStr(dr(StringDecoder.DecodeString("", 58281)))) Then tNode.ForeColor = Color.Red
                    End If
                    AddGroupNodes(CLng(dr(StringDecoder.DecodeString("", 58281))), tNode)
                    ' A placeholder child with the parent's own key makes the node expandable
                    ' without loading its children; the early exit above recognises it.
                    If dsChildren.Tables(0).Select(StringDecoder.DecodeString("", 62319) & Convert.ToString(dr(StringDecoder.DecodeString("", 58281)))).GetUpperBound(0) >= 0 Then


                        tNode.Nodes.Add(Convert.ToString(dr(StringDecoder.DecodeString("", 58281))), StringDecoder.DecodeString("", 60743))
                    End If
                    ' Nodes whose ID appears in _currentKey are filled recursively so they reopen
                    ' expanded; the depth guard bounds this recursion.
                    If _currentKey.Contains(StringDecoder.DecodeString("", 60849) & Convert.ToString(dr(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60849)) Then
                        FillTreeView(tNode, 0, False)
                    End If
                Next
                ' GetUpperBound is the count minus 1, so the overflow node appears when the row
                ' count reaches RetryCount.
                If appts.GetUpperBound(0) >= (AppSettings.RetryCount - 1) Then
                    aNode = t.Nodes.Add(StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 58101) & CStr(AppSettings.RetryCount) & StringDecoder.DecodeString("", 59505))
                    aNode.ImageIndex = 1
                    aNode.SelectedImageIndex = 1
                End If
            End If

            ' An empty result still gets one informational child so the expanded node is never
            ' blank.
            If t.Nodes.Count = 0 Then
                aNode = t.Nodes.Add(StringDecoder.DecodeString("", 60944), AppSettings.FormatText(StringDecoder.DecodeString("", 57891), StringDecoder.DecodeString("", 57523), "", "", "") & StringDecoder.DecodeString("", 61491) & AppSettings.FormatText(StringDecoder.DecodeString("", 63461), StringDecoder.DecodeString("", 59533), "", "", ""))
                aNode.ImageIndex = 1
                aNode.SelectedImageIndex = 1
            End If
            t.Expand()
            t.EnsureVisible()

            _allowCollapse = False
        End If

        ' GroupTree is made visible even when no node matched A_ResourceID.
        GroupTree.Visible = True
    End Sub


End Class
