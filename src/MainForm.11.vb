' Keeps the main window's menus, toolbar buttons, status bar and layout in step with the
' application state held in AppSettings. UpdateMenuState runs in layers: a bulk enable or disable
' pass driven by open-database, tab and DisplayPage state, then a fixed set of items forced on,
' then per-mode overrides chosen by AppSettings.CommandTimeout. Each later layer overwrites the
' earlier ones, so their order matters. UpdateDatePicker refreshes the calendar for two of those
' modes and places the date picker, and it runs on every DatePicker value change. UpdateLayout
' positions the tabs and content area with offsets scaled by the screen DPI.
Partial Public Class MainForm
	Inherits System.Windows.Forms.Form

#Region "   Windows Form Designer generated code "

    Friend WithEvents ExportMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ClockLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ModeIdleMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ModePauseMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents CutMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ModeStopMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ModeScanMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents LanguageMenuItem As System.Windows.Forms.MenuItem
#End Region


    ''' <summary>
    ''' Rebuilds every menu and toolbar enabled or checked flag from scratch on each call. Callers
    ''' can therefore invoke it after any state change without tracking what was set before.
    ''' </summary>
    Public Sub UpdateMenuState()
        ' Or is not short-circuiting in VB, so IsDatabaseOpen is called even when there are no
        ' tabs. The title test below repeats the database check to tell the two failure cases
        ' apart.
        If MainTabs.Controls.Count < 1 Or AppSettings.IsDatabaseOpen() = False Then

            If AppSettings.IsDatabaseOpen() = False Then
                Me.Text = StringDecoder.DecodeString("", 59155)
            Else
                Me.Text = StringDecoder.DecodeString("", 58819)
            End If

            For i As Integer = 0 To MainToolBar.Buttons.Count - 1
                MainToolBar.Buttons(i).Enabled = False
            Next
            ' Only two menu levels are walked: top-level items and their direct children. Deeper
            ' submenus keep whatever state they had.
            For i As Integer = 0 To Menu.MenuItems.Count - 1
                Menu.MenuItems(i).Enabled = False
                For j As Integer = 0 To Menu.MenuItems(i).MenuItems.Count - 1
                    Menu.MenuItems(i).MenuItems(j).Enabled = False
                Next
            Next
            StatusBar.Enabled = False
        Else
            StatusBar.Enabled = True
            ' A negative DisplayPage takes the else branch. That branch disables everything except
            ' ExitMenuItem3, even though a database is open and tabs exist.
            If AppSettings.DisplayPage >= 0 Then
                For i As Integer = 0 To MainToolBar.Buttons.Count - 1
                    MainToolBar.Buttons(i).Enabled = True
                Next
                For i As Integer = 0 To Menu.MenuItems.Count - 1
                    Menu.MenuItems(i).Enabled = True
                    For j As Integer = 0 To Menu.MenuItems(i).MenuItems.Count - 1
                        Menu.MenuItems(i).MenuItems(j).Enabled = True
                    Next
                Next

                ' When offline, all three items are enabled unconditionally. Otherwise the edit
                ' and export permission flags decide.
                If AppSettings.IsOffline = True Then
                    EnableAllMenuItem.Enabled = True
                    LanguageMenuItem.Enabled = True
                    PrintMenuItem3.Enabled = True
                Else
                    EnableAllMenuItem.Enabled = AppSettings.AllowEdit
                    LanguageMenuItem.Enabled = AppSettings.AllowExport
                    PrintMenuItem3.Enabled = AppSettings.IsOffline
                End If
            Else

                For i As Integer = 0 To MainToolBar.Buttons.Count - 1
                    MainToolBar.Buttons(i).Enabled = False
                Next
                For i As Integer = 0 To Menu.MenuItems.Count - 1
                    Menu.MenuItems(i).Enabled = False
                    For j As Integer = 0 To Menu.MenuItems(i).MenuItems.Count - 1
                        Menu.MenuItems(i).MenuItems(j).Enabled = False
                    Next
                Next

                ExitMenuItem3.Enabled = True
            End If
        End If
        ' These items are switched on after the bulk passes, so they stay usable in every state,
        ' including when no database is open.
        ExportMenuItem.Enabled = True
        HelpMenuItem3.Enabled = True
        FileMenuItem.Enabled = True
        AboutMenuItem4.Enabled = True
        OptionsMenuItem2.Enabled = True
        AboutMenuItem3.Enabled = True
        NewMenuItem2.Enabled = True
        SearchMenuItem.Enabled = True


        ' Each of these items is re-enabled only when its caption is longer than five characters.
        ' A shorter or empty caption leaves the item in the state the bulk pass gave it.
        If Len(PasteMenuItem2.Text) > 5 Then

            PasteMenuItem2.Enabled = True
        End If
        If Len(CutMenuItem3.Text) > 5 Then

            CutMenuItem3.Enabled = True
        End If
        If Len(RecentFile3MenuItem.Text) > 5 Then

            RecentFile3MenuItem.Enabled = True
        End If
        If Len(CopyMenuItem3.Text) > 5 Then

            CopyMenuItem3.Enabled = True
        End If
        If Len(RecentFile5MenuItem.Text) > 5 Then

            RecentFile5MenuItem.Enabled = True
        End If

        ' Resetting these three buttons to disabled means only the mode branches below can turn
        ' them back on.
        ExtraToolButton.Enabled = False
        DetailsButton.Enabled = False
        EditButton.Enabled = False


        ' This guard is checked before the per-mode branches, so a missing database or empty tab
        ' set wins over any mode. For example, with CommandTimeout = 0 and no tabs, the mode menu
        ' is still disabled and both secondary split panels collapse.
        If AppSettings.CommandTimeout = 9 Or MainTabs.Controls.Count < 1 Or AppSettings.IsDatabaseOpen() = False Then
            ModeMenuItem.Enabled = False
            ExtraToolButton.Enabled = False
            DetailsButton.Enabled = False
            EditButton.Enabled = False
            MainSplitContainer.Panel2Collapsed = True
            ContentSplitContainer.Panel2Collapsed = True

            ModeIdleMenuItem.Checked = False
            CutMenuItem.Checked = False
            ModePauseMenuItem.Checked = False
            ModeStopMenuItem.Checked = False
            ModeScanMenuItem.Checked = False
            ExitMenuItem2.Checked = False
        ElseIf AppSettings.CommandTimeout = 0 Then
            ModeMenuItem.Enabled = True
            AppSettings.CommandTimeout = 0
            ModeIdleMenuItem.Checked = True
            CutMenuItem.Checked = False
            ModePauseMenuItem.Checked = False
            ModeStopMenuItem.Checked = False
            ModeScanMenuItem.Checked = False
            ExitMenuItem2.Checked = False

            ' ExtraToolButton depends on an open database again here. DetailsButton and EditButton
            ' do not.
            If AppSettings.IsDatabaseOpen() = True Then ExtraToolButton.Enabled = True
            DetailsButton.Enabled = True
            EditButton.Enabled = True

        ElseIf AppSettings.CommandTimeout = 6 Then
            ModeMenuItem.Enabled = True

            ModeIdleMenuItem.Checked = False
            CutMenuItem.Checked = False
            ModePauseMenuItem.Checked = False
            ModeStopMenuItem.Checked = False
            ModeScanMenuItem.Checked = False
            ExitMenuItem2.Checked = True

            If AppSettings.IsDatabaseOpen() = True Then ExtraToolButton.Enabled = True
            DetailsButton.Enabled = True
            EditButton.Enabled = True
            ReportMenuItem.Enabled = False
            PreviewMenuItem.Enabled = False
            ExportReportMenuItem.Enabled = False
        ElseIf AppSettings.CommandTimeout = 1 Then
            ModeMenuItem.Enabled = True

            ModeIdleMenuItem.Checked = False
            CutMenuItem.Checked = True
            ModePauseMenuItem.Checked = False
            ModeStopMenuItem.Checked = False
            ModeScanMenuItem.Checked = False
            ExitMenuItem2.Checked = False


            DetailsButton.Enabled = True
            EditButton.Enabled = True
            ReportMenuItem.Enabled = False
            PreviewMenuItem.Enabled = False
            ExportReportMenuItem.Enabled = False
        ElseIf AppSettings.CommandTimeout = 2 Then
            ModeMenuItem.Enabled = True

            ModeIdleMenuItem.Checked = False
            CutMenuItem.Checked = False
            ModePauseMenuItem.Checked = True
            ModeStopMenuItem.Checked = False
            ModeScanMenuItem.Checked = False
            ExitMenuItem2.Checked = False


            DetailsButton.Enabled = True
            EditButton.Enabled = True
            ReportMenuItem.Enabled = False
            PreviewMenuItem.Enabled = False
            ExportReportMenuItem.Enabled = False
        ElseIf AppSettings.CommandTimeout = 3 Then
            ModeMenuItem.Enabled = True

            ModeIdleMenuItem.Checked = False
            CutMenuItem.Checked = False
            ModePauseMenuItem.Checked = False
            ModeStopMenuItem.Checked = True
            ModeScanMenuItem.Checked = False
            ExitMenuItem2.Checked = False

            ' Mode 3 also disables printing and export buttons. Mode 4 does the same and
            ' additionally enables DeleteButton and SaveButton.
            PrintButton2.Enabled = False
            ExportButton.Enabled = False

            DetailsButton.Enabled = True
            EditButton.Enabled = True
            ReportMenuItem.Enabled = False
            PreviewMenuItem.Enabled = False
            ExportReportMenuItem.Enabled = False
        ElseIf AppSettings.CommandTimeout = 4 Then
            ModeMenuItem.Enabled = True

            ModeIdleMenuItem.Checked = False
            CutMenuItem.Checked = False
            ModePauseMenuItem.Checked = False
            ModeStopMenuItem.Checked = False
            ModeScanMenuItem.Checked = True
            ExitMenuItem2.Checked = False

            DeleteButton.Enabled = True
            SaveButton.Enabled = True
            PrintButton2.Enabled = False
            ExportButton.Enabled = False


            DetailsButton.Enabled = True
            EditButton.Enabled = True
            ReportMenuItem.Enabled = False
            PreviewMenuItem.Enabled = False
            ExportReportMenuItem.Enabled = False

        ElseIf AppSettings.CommandTimeout = 9 Then
            ModeMenuItem.Enabled = False

            ModeIdleMenuItem.Checked = False
            CutMenuItem.Checked = False
            ModePauseMenuItem.Checked = False
            ModeStopMenuItem.Checked = False
            ModeScanMenuItem.Checked = False
            ExitMenuItem2.Checked = False
            DetailsButton.Enabled = True
            EditButton.Enabled = True

            ReportMenuItem.Enabled = False
            PreviewMenuItem.Enabled = False
            ExportReportMenuItem.Enabled = False
        End If
        ' The lock check runs last so it overrides any enabling done by the bulk pass, whatever
        ' the mode.
        If AppSettings.IsLocked = True Then
            CopyButton.Enabled = False
            AuxToolButton.Enabled = False
        End If


        ' The clock label is cleared and painted light green on every refresh, whatever branch was
        ' taken.
        ClockLabel.Text = ""
        ClockLabel.BackColor = System.Drawing.Color.LightGreen

    End Sub
    ''' <summary>
    ''' Called from the DatePicker change handler as well as by other callers. Its calendar refresh
    ''' only happens in modes 0 and 6.
    ''' </summary>
    Public Sub UpdateDatePicker()
        If AppSettings.CommandTimeout = 0 Or AppSettings.CommandTimeout = 6 Then

            ' The calendar spans from the picked date to _dayOffset days later. For example, a
            ' picked date with _dayOffset = 6 gives an end date six days after it.
            _calendarView.SetupCalendarView(DatePicker.Value, DateAdd(Microsoft.VisualBasic.DateInterval.Day, _dayOffset, DatePicker.Value), False, True, False)
        End If
        ' The picker sits 2 pixels below the toolbar when the toolbar is shown, or 2 pixels from
        ' the top otherwise.
        If MainToolBar.Visible = True Then
            DatePicker.Top = MainToolBar.Height + 2
        Else
            DatePicker.Top = 2
        End If
    End Sub
    ''' <summary>
    ''' Positions the tabs and content area. The two branches differ only in whether room is left
    ''' for the visible toolbar.
    ''' </summary>
    Private Sub UpdateLayout()
        Dim scale As Double
        ' Offsets are designed for 96 DPI. At 144 DPI, scale is 1.5, so 77 becomes 115.5, and
        ' assigning it to an Integer property rounds it to 116.
        scale = _dpi / 96

        If MainToolBar.Visible = False Then

            Me.MainTabs.Top = 0

            ContentPanel.Height = 22 * scale
            ContentSplitContainer.Top = 22 * scale
            ' The height is recomputed from the status bar's top, so the split container always
            ' ends where the status bar starts.
            ContentSplitContainer.Height = Me.StatusBar.Top - ContentSplitContainer.Top
        Else
            Me.MainTabs.Top = 55 * scale
            ContentPanel.Height = 77 * scale
            ContentSplitContainer.Top = 77 * scale
            ContentSplitContainer.Height = Me.StatusBar.Top - ContentSplitContainer.Top
        End If
    End Sub
    Private Sub OnDateTimeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DatePicker.ValueChanged
        UpdateDatePicker()
    End Sub
End Class
