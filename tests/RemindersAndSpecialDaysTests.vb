' Forms of issue 11: the special days list with its editor (J22), the due reminders (J21,
' MainForm.ShowReminders), the skills to assign to resources (J23, SkillAssignmentForm as the
' appointment editor opens it; adding asks a question first), the skill tree (SkillRequirementForm)
' and the e-mail body view and the four-option settings dialog (J28).
<TestFixture>
Public Class RemindersAndSpecialDaysTests
    Inherits ProgramTextFiles

    <SetUp>
    Public Sub CreateDatabase()
        TestDatabase.Create()
    End Sub

    <TearDown>
    Public Sub DropDatabase()
        JallaTo.modSQL.Global_DataTable_SpecialDays = Nothing
        TestDatabase.Drop()
    End Sub

    <Test, Timeout(60000)>
    Public Sub SpecialDayIsSavedListedAndHandedToTheSchedule()
        Dim editor As New ScheduleEntryForm With {.EntryId = 0}
        Use(editor, Sub()
                        editor.DatePicker.Value = New Date(2026, 12, 24)
                        editor.NotesTextBox2.Text = "Christmas Eve"
                        editor.YearlyCheckBox.Checked = True
                        editor.SaveButton2.PerformClick()
                        Assert.IsFalse(editor.SaveButton2.Enabled, "saved")
                    End Sub)

        Dim list As New SpecialDaysForm
        Use(list, Sub()
                      Dim days = list.DaysGrid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) CInt(r.Cells(0).Value) > 0).ToList()
                      Assert.AreEqual(1, days.Count)
                      Assert.AreEqual(editor.EntryId, CInt(days(0).Cells(0).Value))
                      Assert.AreEqual("Christmas Eve", days(0).Cells(2).Value)
                  End Sub)
        ' closing the list refreshes the table the schedule draws special days from
        Dim cached = JallaTo.modSQL.Global_DataTable_SpecialDays.Select("HOLIDAYID = " & editor.EntryId)
        Assert.AreEqual(1, cached.Length)
        Assert.AreEqual(New Date(2026, 12, 24), CDate(cached(0)("HOLIDAYDATE")).Date)
    End Sub

    <Test, Timeout(60000)>
    Public Sub SpecialDayOpenedFromTheListIsChanged()
        TestDatabase.Execute("INSERT INTO HOLIDAYS VALUES (9, '2026-05-01', 'May Day', 0)")
        Dim editor As New ScheduleEntryForm With {.EntryId = 9}
        Use(editor, Sub()
                        Assert.AreEqual("May Day", editor.NotesTextBox2.Text)
                        Assert.AreEqual(New Date(2026, 5, 1), editor.DatePicker.Value.Date)
                        Assert.IsFalse(editor.SaveButton2.Enabled)
                        editor.DatePicker.Value = New Date(2026, 5, 4)
                        editor.YearlyCheckBox.Checked = True
                        editor.SaveButton2.PerformClick()
                    End Sub)
        Assert.AreEqual("2026-05-04|May Day|1", TestDatabase.Execute("SELECT CONCAT_WS('|', DATE(HOLIDAYDATE), HOLIDAYNOTES, ISYEARLY) FROM HOLIDAYS"))
    End Sub

    <Test, Timeout(60000)>
    Public Sub DueReminderIsListedAndSnoozed()
        Dim due As Date = Now.AddMinutes(-10)
        TestDatabase.Execute("INSERT INTO Schedule (ID, Subject, Description, lngStartDateTime, Users, UserID, Event_Reminder, dtmStartDate, dtmEndDate, LastModified, Approved, Color) VALUES " &
                             "(5, 'Call the caterer', 'menu', " & due.ToString("yyyyMMddHHmmss") & ", ';" & AppSettings.DisplayPage & ";', " & AppSettings.DisplayPage & ", -1, NOW(), NOW(), NOW(), '', 255), " &
                             "(6, 'Next week', '', " & Now.AddDays(7).ToString("yyyyMMddHHmmss") & ", ';" & AppSettings.DisplayPage & ";', " & AppSettings.DisplayPage & ", -1, NOW(), NOW(), NOW(), '', 0), " &
                             "(7, 'Book the room', '', " & due.ToString("yyyyMMddHHmmss") & ", ';" & AppSettings.DisplayPage & ";', " & AppSettings.DisplayPage & ", -1, NOW() + INTERVAL 1 HOUR, NOW(), NOW(), '', 0)")
        Dim reminders As New SnoozeReminderForm
        Using guard As New ModalGuard
            Assert.IsTrue(reminders.RefreshReminders(), "a reminder is due")
            Assert.AreEqual("", guard.Report, "a message box opened")
        End Using
        Dim listed = reminders.RemindersGrid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).ToList()
        Assert.AreEqual(2, listed.Count)
        Assert.AreEqual(5, CInt(listed(0).Cells(0).Value))
        Dim shown As String = String.Join("|", listed(0).Cells.Cast(Of DataGridViewCell)().Select(Function(c) Convert.ToString(c.Value)))
        StringAssert.Contains("Call the caterer", shown)
        Dim subjectColumn = reminders.RemindersGrid.Columns.Cast(Of DataGridViewColumn)().First(Function(c) c.HeaderText = "Subject").Index
        Dim underSubject = listed(0).Cells(subjectColumn).Value
        Use(reminders, Sub()
                           reminders.RemindersGrid.CurrentCell = reminders.RemindersGrid.Rows(0).Cells(0)
                           reminders.IntervalComboBox.SelectedIndex = 1 ' 15 minutes
                           reminders.SnoozeButton.PerformClick()
                           ' the list is read again without the snoozed reminder
                           Assert.AreEqual(7, CInt(reminders.RemindersGrid.Rows(0).Cells(0).Value))
                           Assert.AreEqual(1, reminders.RemindersGrid.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))
                       End Sub)
        Dim snoozedUntil As Date = Date.ParseExact(CStr(TestDatabase.Execute("SELECT Snooze FROM Schedule WHERE ID = 5")), "yyyyMMddHHmmss", Nothing)
        Assert.That(snoozedUntil, Iz.EqualTo(Now.AddMinutes(15)).Within(2).Minutes)
        Assert.AreEqual("5|Snoozed", TestDatabase.Execute("SELECT CONCAT_WS('|', EventID, Action) FROM EventLog"))
        ' the list shows each value under its own heading
        Assert.AreEqual("Call the caterer", underSubject, "under the Subject heading: " & shown)
    End Sub

    <Test, Timeout(60000)>
    Public Sub EmailViewClosedWithoutSavingAnswersNo()
        Dim view As New EmailForm
        Use(view, Sub()
                      view.CloseButton.PerformClick()
                      Assert.AreEqual(DialogResult.No, view.DialogResult)
                  End Sub)
    End Sub

    ' The four-option settings dialog keeps its options (in OP.ini) when OK is pressed, and none on Cancel.
    <Test, Timeout(60000)>
    Public Sub SettingsAreKeptOnOkOnly()
        Dim options As String = AppSettings.AppDataDirectory & "OP.ini"
        Dim old As Byte() = If(File.Exists(options), File.ReadAllBytes(options), Nothing)
        Try
            File.Delete(options)
            Dim settings As New SettingsDialog
            Use(settings, Sub()
                              settings.SecondCheckBox.Checked = Not settings.SecondCheckBox.Checked
                              settings.CancelBtn.PerformClick()
                          End Sub)
            Assert.IsFalse(File.Exists(options), "kept when cancelled")
            settings = New SettingsDialog
            Use(settings, Sub() settings.OkBtn.PerformClick())
            Assert.IsTrue(File.Exists(options), "kept on OK")
        Finally
            If old Is Nothing Then File.Delete(options) Else File.WriteAllBytes(options, old)
        End Try
    End Sub

    <Test, Timeout(60000)>
    Public Sub SkillsOfTheChosenResourcesAreOfferedForAssignment()
        TestDatabase.Execute("INSERT INTO skill_tb (skill_id, skill_name) VALUES (1, 'First aid'), (2, 'Forklift'), (3, 'Welding')")
        TestDatabase.Execute("INSERT INTO resource_tb (resource_id, resource_name, skill_ids) VALUES (10, 'Ann', ',1,'), (11, 'Bob', ',2,'), (12, 'Cy', ',3,')")
        TestDatabase.Execute("INSERT INTO resource_skills_tb (resource_id, skill_id) VALUES (10, 1), (11, 2), (12, 3), (12, 1)")
        ' the appointment's highlighted resources and its skills
        Dim picker As New SkillAssignmentForm With {.ResourceFilter = "10,11", .SkillFilter = "1"}
        Use(picker, Sub()
                        Dim cells = Function(grid As DataGridView) grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToList()
                        CollectionAssert.AreEqual({"First aid", "Forklift"}, cells(picker.SkillsGrid))
                        CollectionAssert.AreEqual({"Ann", "Cy"}, cells(picker.ResourcesGrid))
                    End Sub)
    End Sub

    <Test, Timeout(60000)>
    Public Sub DismissedReminderIsMarkedComplete()
        TestDatabase.Execute("INSERT INTO Schedule (ID, Subject, Description, lngStartDateTime, Users, UserID, Event_Reminder, dtmStartDate, dtmEndDate, LastModified, Approved, Color) VALUES (5, 'Call', '', " &
                             Now.AddMinutes(-10).ToString("yyyyMMddHHmmss") & ", ';" & AppSettings.DisplayPage & ";', " & AppSettings.DisplayPage & ", -1, NOW(), NOW(), NOW(), '', 0), (6, 'Write', '', " &
                             Now.AddMinutes(-10).ToString("yyyyMMddHHmmss") & ", ';" & AppSettings.DisplayPage & ";', " & AppSettings.DisplayPage & ", -1, NOW() + INTERVAL 1 HOUR, NOW(), NOW(), '', 0)")
        Dim reminders As New SnoozeReminderForm
        ' the confirmation is answered Yes, any other box No
        Dim answer As New Timer With {.Interval = 100}
        AddHandler answer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.DialogResult = If(f.Text = "Dismiss Event", DialogResult.Yes, DialogResult.No))
        answer.Start()
        reminders.Show()
        reminders.RefreshReminders()
        reminders.RemindersGrid.CurrentCell = reminders.RemindersGrid.Rows(0).Cells(0)
        reminders.DismissButton.PerformClick()
        answer.Dispose()
        ' the list is read again without the dismissed reminder
        Dim left = reminders.RemindersGrid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CInt(r.Cells(0).Value)).ToList()
        reminders.Dispose()
        CollectionAssert.AreEqual({6}, left)
        Assert.AreEqual("COMP", TestDatabase.Execute("SELECT Approved FROM Schedule WHERE ID = 5"))
        Assert.AreEqual("5|Dismissed", TestDatabase.Execute("SELECT CONCAT_WS('|', EventID, Action) FROM EventLog"))
    End Sub

    <Test, Timeout(60000)>
    Public Sub ExpandedSkillListsItsLinkedGroups()
        TestDatabase.Execute("INSERT INTO SKILLS (SID, Name) VALUES (1, 'Welding'), (2, 'First aid')")
        TestDatabase.Execute("INSERT INTO SKILL_GROUPS (DID, Name) VALUES (10, 'Basic'), (11, 'Advanced')")
        TestDatabase.Execute("INSERT INTO LINK_SKILLS_GROUPS (SID, DID) VALUES (1, 10), (1, 11), (2, 10)")
        Dim tree As New SkillRequirementForm
        Use(tree, Sub()
                      Dim welding As TreeNode = tree.TreeViewSkills.Nodes("1")
                      welding.Expand()
                      CollectionAssert.AreEqual({"Advanced", "Basic"}, welding.Nodes.Cast(Of TreeNode)().Where(Function(n) n.Name <> "DIR1a2").Select(Function(n) n.Text).ToList())
                  End Sub)
    End Sub
End Class
