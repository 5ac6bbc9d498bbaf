' The picked event's id (AppSettings.PageSize) reaching the appointment editor (J7), and handlers that
' the first commit left unjoined, reached from their controls: the bar menu's closing (J5), the options'
' colour label (J13), the group editor's Load and FormClosing (J14). The database stays closed, so the
' editor's hidden record query ends in its message box, which the guard answers and names.
<TestFixture>
Public Class PickedEventTests

    ' Raises one of the schedule control's events, as the control does on a mouse action.
    Private Shared Sub Raise(ByVal control As Object, ByVal name As String, ByVal args As Object)
        Dim handlers = CType(control.GetType().GetField(name & "Event", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(control), [Delegate])
        handlers.DynamicInvoke(control, args)
    End Sub

    <Test, Timeout(60000)>
    Public Sub DoubleClickedBarOpensItsEventInTheEditor()
        Dim view As New ScheduleForm4
        Using guard As New ModalGuard
            Reporting.MainForm.AppContext = New MainForm   ' the editor starts from the main window's date
            Try
                Dim row As Integer = view.ScheduleControl.AddItem("row")
                view.ScheduleControl.AddKeyTimeBar(row, 480, 600, AppSettings.ToDayNumber(Date.Today), AppSettings.ToDayNumber(Date.Today), "5")
                Raise(view.ScheduleControl, "BarDblClick", New AxCTSCHEDULELib._DctScheduleEvents_BarDblClickEvent(CShort(row), 1))
                Dim until As Date = Date.Now.AddSeconds(10)
                While guard.Shown.Count = 0 And Date.Now < until
                    Application.DoEvents()
                End While
                Assert.AreEqual(5, AppSettings.PageSize)
                StringAssert.Contains("ScheduleForm2.LoadRecord < ScheduleForm2.LoadEntry < ScheduleForm4.ShowEditor", guard.Report)
            Finally
                AppSettings.PageSize = 0
                view.Dispose()
                Reporting.MainForm.AppContext.Dispose()
                Reporting.MainForm.AppContext = Nothing
            End Try
        End Using
    End Sub

    <Test, Timeout(60000)>
    Public Sub ClosingTheBarMenuDropsTheMultiSelection()
        Dim view As New ScheduleForm4
        Try
            AppSettings.Caption = """5""6"
            view.BarContextMenu.Show(New Drawing.Point(10, 10))
            view.BarContextMenu.Close()
            Assert.AreEqual("", AppSettings.Caption)
        Finally
            AppSettings.Caption = ""
            view.Dispose()
        End Try
    End Sub

    <Test, Timeout(60000)>
    Public Sub ColourLabelOpensTheColourPicker()
        Using guard As New ModalGuard
            Dim options As New OptionsForm
            Try
                Dim click = GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                options.ColorSampleLabel.BackColor = Drawing.Color.Red
                click.Invoke(options.ColorSampleLabel, {EventArgs.Empty})
                StringAssert.Contains("OptionsForm.OnChooseColorClick", guard.Report)
                Assert.AreEqual(Drawing.Color.Red.ToArgb(), options.ColorSampleLabel.ForeColor.ToArgb())
                ' a second pick reads back the custom colours that the first one kept
                guard.Shown.Clear()
                click.Invoke(options.ColorSampleLabel, {EventArgs.Empty})
                Assert.AreEqual(1, guard.Shown.Count, guard.Report)   ' the picker alone, no error box
            Finally
                options.Dispose()
            End Try
        End Using
    End Sub

    <Test, Timeout(60000)>
    Public Sub GroupEditorLoadsAndAsksOnClosing()
        Dim editor As New OptionsForm2
        Dim allowEdit As Boolean = AppSettings.AllowEdit
        Using guard As New ModalGuard
            Try
                AppSettings.AllowEdit = False   ' a user without the right to edit: its Load disables the editor
                editor.Show()
                Application.DoEvents()
                Assert.IsFalse(editor.ContentBox.Enabled)
                editor.ApplyButton.Enabled = True   ' a change not saved yet: closing asks about it
                editor.Close()
                StringAssert.Contains("< OptionsForm2.OnFormClosing", guard.Report)
            Finally
                AppSettings.AllowEdit = allowEdit
                editor.Dispose()
            End Try
        End Using
    End Sub
End Class
