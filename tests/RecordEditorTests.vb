' Editors that write one record through modSQL on a fresh MariaDB database: an expense of an event
' (TransactionEditForm, J24) and a linked entry of a resource record (EntryEditorForm, as MainForm4 opens
' it for J10). Each form is shown, filled and saved with its own buttons, then opened again on the record.
<TestFixture>
Public Class RecordEditorTests
    Inherits ProgramTextFiles

    <SetUp>
    Public Sub CreateDatabase()
        TestDatabase.Create()
    End Sub

    <TearDown>
    Public Sub DropDatabase()
        TestDatabase.Drop()
    End Sub

    <Test, Timeout(60000)>
    Public Sub ExpenseOfAnEventIsSavedAndOpenedAgain()
        Dim expense As New TransactionEditForm With {.ParentId = 42, .EntryId = 0}
        Use(expense, Sub()
                         expense.DatePicker.Value = New Date(2026, 3, 2)
                         expense.AmountBox.Text = "12.50"
                         expense.DescriptionBox.Text = "Taxi to the venue"
                         expense.TypeBox.Text = "Travel"
                         expense.PaidCheckBox.Checked = True
                         expense.SaveButton.PerformClick()
                         Assert.IsTrue(expense.Saved)
                         Assert.IsFalse(expense.SaveButton.Enabled)
                     End Sub)
        Assert.AreEqual("42|2026-03-02|12.5|Taxi to the venue|Travel|1|0", TestDatabase.Execute(
            "SELECT CONCAT_WS('|', CtrlID, DATE(Xydatum), Amount, Description, Type, PaidByParty, Private) FROM tblFinances WHERE EntryID = " & expense.EntryId))

        Dim again As New TransactionEditForm With {.EntryId = expense.EntryId}
        Use(again, Sub()
                       Assert.AreEqual("12.50", again.AmountBox.Text)
                       Assert.AreEqual("Taxi to the venue", again.DescriptionBox.Text)
                       Assert.AreEqual(New Date(2026, 3, 2), again.DatePicker.Value.Date)
                       Assert.IsTrue(again.PaidCheckBox.Checked)
                       Assert.AreEqual(42, again.ParentId)
                       again.AmountBox.Text = "20"
                       again.SaveButton.PerformClick()
                   End Sub)
        Assert.AreEqual(20.0, CDbl(TestDatabase.Execute("SELECT Amount FROM tblFinances WHERE EntryID = " & expense.EntryId)))
        Assert.AreEqual(1L, CLng(TestDatabase.Execute("SELECT COUNT(*) FROM tblFinances")))
    End Sub

    <Test, Timeout(60000)>
    Public Sub NoteOfAResourceIsSavedAndChanged()
        ' MainForm4's "note" menu item: ParentId -2 (a resource), EntryId -3 (a new note)
        Dim note As New EntryEditorForm With {.ParentId = -2, .EntryId = -3, .FileNumber = 7}
        Use(note, Sub()
                      Assert.IsFalse(note.SaveButton.Enabled)
                      note.NameBox.Text = "Key is at the front desk"
                      note.SaveButton.PerformClick()
                      Assert.IsTrue(note.IsSaved)
                  End Sub)
        Assert.That(note.EntryId, Iz.GreaterThan(0))
        Assert.AreEqual("7|-2|3|Key is at the front desk", TestDatabase.Execute(
            "SELECT CONCAT_WS('|', EARecID, EARecType, EAType, EAPath) FROM EA_ATTACHMENTS WHERE EAID = " & note.EntryId))

        ' opened from the record's grid by its id
        Dim again As New EntryEditorForm With {.ParentId = -2, .EntryId = note.EntryId, .FileNumber = 7}
        Use(again, Sub()
                       Assert.AreEqual("Key is at the front desk", again.NameBox.Text)
                       Assert.AreEqual(3, again.TypeCombo.SelectedIndex)
                       again.NameBox.Text = "Key is with the caretaker"
                       again.SaveButton.PerformClick()
                       Assert.IsTrue(again.IsSaved)
                   End Sub)
        Assert.AreEqual("Key is with the caretaker", TestDatabase.Execute("SELECT GROUP_CONCAT(EAPath) FROM EA_ATTACHMENTS"))
    End Sub

    ' MainForm4's reminders tab lists the reminders set on the record (LoadGridData, its fourth tab).
    <Test, Timeout(60000)>
    Public Sub RemindersOfTheRecordAreListed()
        TestDatabase.Execute("INSERT INTO tblReminder_Classification (ClassificationID, ClassificationName) VALUES (1, 'Phone')")
        TestDatabase.Execute("INSERT INTO tblReminder (ReminderID, ReminderDescription, ClassificationID) VALUES (9, 'Call the caterer', 1)")
        TestDatabase.Execute("INSERT INTO tblReminder_Control (ReminderID, EventID, SubscriberID, ReminderDateTime) VALUES (9, 5, 3, '2026-03-02 09:00')")
        Dim record As New MainForm4
        Use(record, Sub()
                        record.IdTextBox.Text = "5"
                        record.MainTabs.SelectedIndex = 3
                        Assert.AreEqual("Call the caterer", record.DocsGrid(1, 0).Value)
                        Assert.AreEqual("3", record.DocsGrid(2, 0).Value)
                        Assert.AreEqual(FormatDateTime(New Date(2026, 3, 2), DateFormat.ShortDate), record.DocsGrid(3, 0).Value)
                    End Sub)
    End Sub

    ' The record's picture window (MainForm2) opens again at the size it was closed with.
    <Test, Timeout(60000)>
    Public Sub PictureWindowOpensAgainAtItsSize()
        Dim picture As New MainForm2
        Use(picture, Sub() picture.Size = New Drawing.Size(500, 420))
        Dim again As New MainForm2
        Use(again, Sub() Assert.AreEqual(New Drawing.Size(500, 420), again.Size))
    End Sub
End Class
