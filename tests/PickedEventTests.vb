' The picked event's id (AppSettings.PageSize) reaching the appointment editor (J7), and handlers that
' the first commit left unjoined, reached from their controls: the bar menu's closing (J5), the options'
' colour label (J13), the group editor's Load and FormClosing (J14). The database stays closed, so the
' editor's hidden record query ends in its message box, which the guard answers and names. Also the
' options' copy of profile files (J13) and the group editor's buttons and failed save (J14).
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

    ' The options' copy button keeps the user's own copy of a shared profile file in a dated folder beside it.
    <Test, Timeout(60000)>
    Public Sub CopyingProfileFilesKeepsTheUsersCopyInADatedFolder()
        Dim sharedFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), AppSettings.AppName, "Scheduler files")
        Dim userFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), AppSettings.AppName, "Scheduler files")
        Dim name As String = Guid.NewGuid().ToString("N") & ".sched"
        Directory.CreateDirectory(sharedFolder)
        Directory.CreateDirectory(userFolder)
        File.WriteAllText(Path.Combine(sharedFolder, name), "shared")
        File.WriteAllText(Path.Combine(userFolder, name), "own")
        Dim stamps As String() = {Now.ToString("yyyyMMddHHmm"), Now.AddMinutes(1).ToString("yyyyMMddHHmm")}
        Using guard As New ModalGuard   ' answers No to copying the shared file over the user's own
            Dim options As New OptionsForm
            Try
                GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(options.SecondaryButton, {EventArgs.Empty})
                Assert.IsTrue(Array.Exists(stamps, Function(s) File.Exists(Path.Combine(userFolder, s, name))), guard.Report)
            Finally
                options.Dispose()
                File.Delete(Path.Combine(sharedFolder, name))
                File.Delete(Path.Combine(userFolder, name))
                For Each s As String In stamps
                    Dim kept As String = Path.Combine(userFolder, s)
                    If Directory.Exists(kept) Then File.Delete(Path.Combine(kept, name)) : Directory.Delete(kept)
                Next
            End Try
        End Using
    End Sub

    ' The group editor's buttons are captioned by what they run: delete and save.
    <Test, Timeout(60000)>
    Public Sub GroupEditorsButtonsAreCaptionedAsTheyAct()
        Dim editor As New OptionsForm2
        Try
            ' SaveButton runs the delete flow (SaveSchedule), ApplyButton saves (SavePages)
            Assert.AreEqual(AppSettings.FormatText("Delete", "Delete", "", "", ""), editor.SaveButton.Text)
            Assert.AreEqual(AppSettings.FormatText("Save/Add", "Save/Add", "", "", ""), editor.ApplyButton.Text)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' A new group whose write fails stays new, so the next save inserts it.
    <Test, Timeout(60000)>
    Public Sub NewGroupThatFailedToSaveIsStillNew()
        Dim editor As New OptionsForm2
        Dim allowEdit As Boolean = AppSettings.AllowEdit
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim isNew = GetType(OptionsForm2).GetField("_isDirty", flags)
        Using guard As New ModalGuard
            Try
                AppSettings.AllowEdit = True
                Dim groups As New DataSet
                groups.Tables.Add()
                GetType(OptionsForm2).GetField("_dataSet", flags).SetValue(editor, groups)
                editor.PageTree.Nodes.Add("0", "root")
                editor.IdTextBox.Text = "5"
                isNew.SetValue(editor, True)   ' as CreateSchedule leaves a group not written yet
                JallaTo.modSQL.bForceError = True   ' the database write fails
                GetType(OptionsForm2).GetMethod("SavePages", flags).Invoke(editor, Nothing)
                Assert.IsTrue(CBool(isNew.GetValue(editor)), guard.Report)
            Finally
                JallaTo.modSQL.bForceError = False
                AppSettings.AllowEdit = allowEdit
                editor.Dispose()
            End Try
        End Using
    End Sub
End Class
