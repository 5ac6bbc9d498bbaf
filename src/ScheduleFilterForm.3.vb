' Lets the user pick schedule filter groups from two tree views, one for resources and one for
' events. On load, the form restores its size or window state from an INI file, reads saved filter
' keys, then calls PopulateTrees to build root nodes from the shared group table and mark groups
' already held in FilterResourceList and FilterEventList. UpdateCountLabel recounts the numeric
' entries in both lists after the trees change. ClearFilters and the save-button handler empty
' both lists and reset the selected group. BrowseForFile picks a start folder and passes the
' chosen file to LoadFile.
Imports System.IO
Imports JallaTo.modSQL

Partial Public Class ScheduleFilterForm
    Inherits System.Windows.Forms.Form

    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim INI As New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("sa4h1h3a5", 62059))
        Dim params As String
        ' The default passed here equals the first Case value below, so a missing entry falls into
        ' that empty branch and leaves the designer size and position unchanged.
        params = INI.ReadString(StringDecoder.DecodeString("CLSet8=1+", 57640), StringDecoder.DecodeString("swo2n1", 58358), StringDecoder.DecodeString("swo2n1", 60942))

        Select Case params
            Case StringDecoder.DecodeString("swo2n1", 60942)
            Case StringDecoder.DecodeString("swo2n4", 60944)
                ' Any parse or overflow error is swallowed, so a bad width or height leaves
                ' whatever size was already applied. Convert.ToInt16 throws above 32767.
                Try
                    Me.Width = Convert.ToInt16(INI.ReadString(StringDecoder.DecodeString("CLSet8=1+", 57640), StringDecoder.DecodeString("swo14i4y2n1", 61194), StringDecoder.DecodeString("", 58112)))
                    Me.Height = Convert.ToInt16(INI.ReadString(StringDecoder.DecodeString("CLSet8=1+", 57640), StringDecoder.DecodeString("swo17v3ze7", 62680), StringDecoder.DecodeString("", 62212)))
                    ' Oversized forms shrink to 50 pixels under the primary screen size, then get
                    ' centered. For a 1920-wide screen and a stored width of 2000, the width
                    ' becomes 1870 and Left becomes (1920-1870)/2 = 25.
                    If Me.Width > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width Then
                        Me.Width = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - 50
                    End If
                    If Me.Height > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
                        Me.Height = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - 50
                    End If
                    Me.Left = Convert.ToInt16((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2)
                    Me.Top = Convert.ToInt16((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2)
                Catch
                Finally
                End Try
            Case StringDecoder.DecodeString("swo7p6k2p3n1", 60246)
                Me.WindowState = FormWindowState.Maximized
            Case Else
                Me.WindowState = FormWindowState.Normal
        End Select

        INI = Nothing

        If AppSettings.CommandTimeout = 6 Or AppSettings.CommandTimeout = 1 Or AppSettings.CommandTimeout = 3 Or AppSettings.CommandTimeout = 4 Then
        End If

        ' Both text boxes get the same formatted text.
        NameTextBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("os3pw4m6k1", 62800), StringDecoder.DecodeString("", 58822), "", "", "")
        FilterTextBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("os3pw4m6k1", 62800), StringDecoder.DecodeString("", 58822), "", "", "")

        ' The saved keys are read only when the matching SQL string is non-empty; otherwise the
        ' fields keep their earlier values. PopulateTrees relies on them, so they must be set
        ' before it runs.
        If Len(Filter_Resource_SQL) > 0 Then _currentFilterKey = AppSettings.IniValue(StringDecoder.DecodeString("ok2od1", 57544), StringDecoder.DecodeString("otf0ez7", 60074))
        If Len(Filter_Event_SQL) > 0 Then _currentFilterTitle = AppSettings.IniValue(StringDecoder.DecodeString("ok2od1", 57544), StringDecoder.DecodeString("hrolyq", 59790))

        PopulateTrees()

    End Sub

    Private Sub PopulateTrees()

        Dim was_resource, was_event As Boolean

        ' The current cursor is saved so it can be put back after the trees load, even if loading
        ' fails, because the Catch handles every error.
        Dim crs As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        If FilterEventList.Contains(StringDecoder.DecodeString("qpHAv4b2", 62856)) Then
            FileMenuItem.Checked = True
        Else
            FileMenuItem.Checked = False
        End If

        If FilterEventList.Contains(StringDecoder.DecodeString("qpHFp5d", 59777)) Then
            EnableFilterMenuItem.Checked = True
        Else
            EnableFilterMenuItem.Checked = False
        End If
        ' The clear item can only be used while the enable item is checked, and it is set before
        ' its own checked state.
        ClearFilterMenuItem.Enabled = EnableFilterMenuItem.Checked

        If FilterEventList.Contains(StringDecoder.DecodeString("qpHFp5v2", 59821)) Then
            ClearFilterMenuItem.Checked = True
        Else
            ClearFilterMenuItem.Checked = False
        End If

        EventTree.Nodes.Clear()
        ResourceTree.Nodes.Clear()

        Dim str_where As String = ""

        ' The first character of ExtraFilter picks how it is added to the row filter. One marker
        ' strips that character and passes the rest to JoinColumnValues. Any other first character
        ' passes the whole string. Strings of two characters or fewer add nothing.
        If Len(AppSettings.ExtraFilter) > 2 Then
            If AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("e", 61530) Then
            ElseIf AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("u", 59082) Then
                str_where = str_where & StringDecoder.DecodeString("esn5l1Km", 60368) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), False) & StringDecoder.DecodeString("Km", 59505)
            Else
                str_where = str_where & StringDecoder.DecodeString("ae", 61255) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & StringDecoder.DecodeString("Km", 59505)
            End If
        End If

        Try

            Dim drow_arry As System.Data.DataRow()
            Dim drow As System.Data.DataRow

            Dim scf As Integer
            Dim TV_z As System.Windows.Forms.TreeNode

            ' str_where is appended to the base filter expression, and the second argument sets
            ' the sort order of the returned group rows.
            drow_arry = Global_DataTable_Groups.Select(StringDecoder.DecodeString("h3ic7t5e3q3e4K5OsoZk6LfchXrsdiXhX1X", 63498) & str_where, StringDecoder.DecodeString("s3ic7t5e3q3e4g1ku2nj9", 63449))

            For scf = 0 To drow_arry.Length - 1

                drow = drow_arry(scf)

                ' A group gets a resource root node only when this flag column is false. The event
                ' tree checks its own flag below, so one row can appear in either tree, in both,
                ' or in neither.
                If CBool(drow(StringDecoder.DecodeString("jvk4b5x1n10H", 58589))) = False Then
                    TV_z = ResourceTree.Nodes.Add(Convert.ToString(drow(StringDecoder.DecodeString("k1j6e1", 58281))), AppSettings.CleanValue(Convert.ToString(drow(StringDecoder.DecodeString("jvk4b5x1n10i2", 61316)))))
                    TV_z.ImageIndex = 0
                    ' A single placeholder child gives the node an expand glyph before its real
                    ' children are loaded.
                    TV_z.Nodes.Add(Convert.ToString(drow(StringDecoder.DecodeString("k1j6e1", 58281))), StringDecoder.DecodeString("v2x5b4", 58403))
                    If FilterResourceList.Contains(TV_z.Name) Then
                        TV_z.BackColor = SystemColors.MenuHighlight
                        TV_z.ForeColor = Color.White
                    End If

                    ' The id is wrapped in the same decoded delimiter on both sides, so the
                    ' Contains test looks for the whole delimited token. was_resource limits
                    ' loading to the first matching group.
                    If _currentFilterKey.Contains(StringDecoder.DecodeString("t1", 60849) & CStr(drow(StringDecoder.DecodeString("k1j6e1", 58281))) & StringDecoder.DecodeString("t1", 60849)) Then
                        If was_resource = False Then
                            was_resource = True
                            PopulateResourceNodes(Nothing, CInt(drow(StringDecoder.DecodeString("k1j6e1", 58281))), False)
                        End If
                    End If

                End If
                If CBool(drow(StringDecoder.DecodeString("jvk4b5x1n10k6", 58318))) = False Then
                    TV_z = EventTree.Nodes.Add(Convert.ToString(drow(StringDecoder.DecodeString("k1j6e1", 58281))), AppSettings.CleanValue(Convert.ToString(drow(StringDecoder.DecodeString("jvk4b5x1n10i2", 61316)))))
                    TV_z.ImageIndex = 0
                    TV_z.Nodes.Add(Convert.ToString(drow(StringDecoder.DecodeString("k1j6e1", 58281))), StringDecoder.DecodeString("v2x5b4", 58403))
                    If FilterEventList.Contains(TV_z.Name) Then
                        TV_z.BackColor = SystemColors.MenuHighlight
                        TV_z.ForeColor = Color.White
                    End If

                    ' Mirrors the resource branch: only the first group whose delimited id appears
                    ' in _currentFilterTitle is passed to PopulateNode.
                    If _currentFilterTitle.Contains(StringDecoder.DecodeString("t1", 60849) & CStr(drow(StringDecoder.DecodeString("k1j6e1", 58281))) & StringDecoder.DecodeString("t1", 60849)) Then
                        If was_event = False Then
                            was_event = True
                            PopulateNode(Nothing, CInt(drow(StringDecoder.DecodeString("k1j6e1", 58281))), False)
                        End If
                    End If
                End If
            Next
        Catch
            MsgBox(StringDecoder.DecodeString("y2j1h3p6x1vXs8l1g1k7hXvsr8l4n11qXg1cXs5c2l3ysYX", 62925) & Err.Description)
        Finally
        End Try

        _isLoading = True
        _isLoading = False

        System.Windows.Forms.Cursor.Current = crs

        UpdateCountLabel()
    End Sub

    ''' <summary>
    ''' Counts only entries that IsNumeric accepts. For events {"3","7","x"} and resources {"2"},
    ''' the label is built from 1 and then 2.
    ''' </summary>
    Private Sub UpdateCountLabel()
        Dim intCounter As Integer
        For Each value As String In FilterEventList
            If IsNumeric(value) Then intCounter += 1
        Next
        Dim intCounterZ As Integer
        For Each value As String In FilterResourceList
            If IsNumeric(value) Then intCounterZ += 1
        Next

        ' When the marker entry checked in PopulateTrees is present, the event count is forced to
        ' zero, so the label then depends on resources alone.
        If FilterEventList.Contains(StringDecoder.DecodeString("qpHAv4b2", 62856)) Then
            intCounter = 0
        End If

        ' An empty label means neither list holds a numeric entry.
        If intCounter > 0 Or intCounterZ > 0 Then
            CountLabel.Text = StringDecoder.DecodeString("otf0e3x5", 58674) & intCounterZ & StringDecoder.DecodeString("t1", 60849) & intCounter & StringDecoder.DecodeString("Km", 59505)
        Else
            CountLabel.Text = ""
        End If
    End Sub

    Private Sub CollapseResourceTree()
        'collapse all nodes
        Dim zx As TreeNode
        ' Both collapse routines check EventGroupBox, not a box per tree, so disabling it stops
        ' both.
        If Not EventGroupBox.Enabled Then Exit Sub
        For Each zx In ResourceTree.Nodes
            If zx.IsExpanded Then               'collapse the node
                ' Each expanded root is passed to PopulateResourceNodes with id 0 and False, and
                ' the count is refreshed once after the loop.
                PopulateResourceNodes(zx, 0, False)
            End If
        Next
        UpdateCountLabel()
    End Sub

    Private Sub CollapseEventTree()
        'collapse all nodes
        Dim zx As TreeNode
        If Not EventGroupBox.Enabled Then Exit Sub
        For Each zx In EventTree.Nodes
            If zx.IsExpanded Then              'collapse the node
                PopulateNode(zx, 0, False)
            End If
        Next
        UpdateCountLabel()
    End Sub

    ''' <summary>
    ''' The lists are emptied before BuildFilterSql runs, so the rebuilt filter reflects no
    ''' selection.
    ''' </summary>
    Public Sub ClearFilters()

        FilterResourceList.Clear()
        FilterEventList.Clear()

        AppSettings.SelectedGroup = ""

        BuildFilterSql()
    End Sub

    ''' <summary>
    ''' Runs on the save button click. It resets both lists and the selected group, then removes the
    ''' per-config file only when _isDirty is false.
    ''' </summary>
    Private Sub OnFormClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton2.Click

        FilterResourceList.Clear()
        FilterEventList.Clear()

        AppSettings.SelectedGroup = ""

        If Not _isDirty Then
            ' The file name is built from the app data folder, ConfigValues(14) and a decoded
            ' suffix. It is deleted only when present.
            If File.Exists(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 60375) & AppSettings.ConfigValues(14) & StringDecoder.DecodeString("32pedl2py1lh2", 59694)) Then
                File.Delete(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 60375) & AppSettings.ConfigValues(14) & StringDecoder.DecodeString("32pedl2py1lh2", 59694))
            End If
        End If
    End Sub

#Region "Filter Events w DB"
    Private Sub OnBrowseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyButton3.Click
        BrowseForFile()
    End Sub

    Private Sub BrowseForFile()

        With FileChooser
            ' The start folder is set in steps, and later assignments win: the folder of
            ' ConfigValues(1), then the app data folder under SQL Server, then a non-empty stored
            ' setting when the other setting matches.
            .InitialDirectory = System.IO.Path.GetDirectoryName(AppSettings.ConfigValues(1))
        End With

        If Using_SQL_Server Then FileChooser.InitialDirectory = AppSettings.AppDataDirectory

        If AppSettings.SettingValue(StringDecoder.DecodeString("", 57716)) = StringDecoder.DecodeString("", 61084) Then
            If AppSettings.SettingValue(StringDecoder.DecodeString("", 61520)) <> "" Then FileChooser.InitialDirectory = AppSettings.SettingValue(StringDecoder.DecodeString("", 61520))
        End If

        FileChooser.Title = StringDecoder.DecodeString("", 58524)
        FileChooser.FileName = ""
        FileChooser.Filter = StringDecoder.DecodeString("", 59636)
        FileChooser.CheckPathExists = True

        If FileChooser.ShowDialog = DialogResult.OK Then
            ' A cancelled dialog or an empty file name ends without loading. Otherwise the file
            ' goes to LoadFile with both flags false.
            If FileChooser.FileName.Length = 0 Then Exit Sub
            If FileChooser.CheckFileExists = False Then
                Exit Sub
            End If

            LoadFile(FileChooser.FileName, False, False)

        End If

    End Sub

#End Region

End Class
