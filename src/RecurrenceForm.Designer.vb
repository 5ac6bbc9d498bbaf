<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecurrenceForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RecurrenceForm))
        Me.PeriodSelector = New System.Windows.Forms.TabControl
        Me.HoursPage = New System.Windows.Forms.TabPage
        Me.HoursLabel = New System.Windows.Forms.Label
        Me.HoursBox = New System.Windows.Forms.TextBox
        Me.HoursOption = New System.Windows.Forms.RadioButton
        Me.DailyPage = New System.Windows.Forms.TabPage
        Me.DailyAltOption = New System.Windows.Forms.RadioButton
        Me.DailyLabel = New System.Windows.Forms.Label
        Me.DayCountBox = New System.Windows.Forms.TextBox
        Me.DailyOption = New System.Windows.Forms.RadioButton
        Me.WeeklyPage = New System.Windows.Forms.TabPage
        Me.SundayCheck = New System.Windows.Forms.CheckBox
        Me.SaturdayCheck = New System.Windows.Forms.CheckBox
        Me.FridayCheck = New System.Windows.Forms.CheckBox
        Me.ThursdayCheck = New System.Windows.Forms.CheckBox
        Me.WednesdayCheck = New System.Windows.Forms.CheckBox
        Me.TuesdayCheck = New System.Windows.Forms.CheckBox
        Me.MondayCheck = New System.Windows.Forms.CheckBox
        Me.WeeksLabel = New System.Windows.Forms.Label
        Me.WeeksBox = New System.Windows.Forms.TextBox
        Me.EveryWeeksLabel = New System.Windows.Forms.Label
        Me.MonthlyPage = New System.Windows.Forms.TabPage
        Me.MonthOfLabel = New System.Windows.Forms.Label
        Me.MonthDayCombo = New System.Windows.Forms.ComboBox
        Me.MonthPeriodCombo = New System.Windows.Forms.ComboBox
        Me.FixedMonthDayOption = New System.Windows.Forms.RadioButton
        Me.MonthlyDayLabel = New System.Windows.Forms.Label
        Me.MonthsBox = New System.Windows.Forms.TextBox
        Me.MonthsLabel = New System.Windows.Forms.Label
        Me.MonthDayBox = New System.Windows.Forms.TextBox
        Me.FixedDateOption = New System.Windows.Forms.RadioButton
        Me.YearlyPage = New System.Windows.Forms.TabPage
        Me.YearMonthBox2 = New System.Windows.Forms.ComboBox
        Me.YearlyLabel = New System.Windows.Forms.Label
        Me.YearDayBox = New System.Windows.Forms.ComboBox
        Me.YearPeriodBox = New System.Windows.Forms.ComboBox
        Me.YearlyRelativeOption = New System.Windows.Forms.RadioButton
        Me.YearMonthBox = New System.Windows.Forms.ComboBox
        Me.YearDateBox = New System.Windows.Forms.TextBox
        Me.YearlyFixedOption = New System.Windows.Forms.RadioButton
        Me.EndGroup = New System.Windows.Forms.GroupBox
        Me.OccurrencesLabel = New System.Windows.Forms.Label
        Me.OccurrencesBox = New System.Windows.Forms.TextBox
        Me.EndDatePicker = New System.Windows.Forms.DateTimePicker
        Me.EndByDateOption = New System.Windows.Forms.RadioButton
        Me.EndByCountOption = New System.Windows.Forms.RadioButton
        Me.NoEndOption = New System.Windows.Forms.RadioButton
        Me.CloseButton = New System.Windows.Forms.Button
        Me.SaveButton = New System.Windows.Forms.Button
        Me.SeriesOptionsGroup = New System.Windows.Forms.GroupBox
        Me.JoinSeriesCheck = New System.Windows.Forms.CheckBox
        Me.ParentOneCheck = New System.Windows.Forms.CheckBox
        Me.ParentManyCheck = New System.Windows.Forms.CheckBox
        Me.PeriodSelector.SuspendLayout()
        Me.HoursPage.SuspendLayout()
        Me.DailyPage.SuspendLayout()
        Me.WeeklyPage.SuspendLayout()
        Me.MonthlyPage.SuspendLayout()
        Me.YearlyPage.SuspendLayout()
        Me.EndGroup.SuspendLayout()
        Me.SeriesOptionsGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'PeriodSelector
        '
        Me.PeriodSelector.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PeriodSelector.Controls.Add(Me.HoursPage)
        Me.PeriodSelector.Controls.Add(Me.DailyPage)
        Me.PeriodSelector.Controls.Add(Me.WeeklyPage)
        Me.PeriodSelector.Controls.Add(Me.MonthlyPage)
        Me.PeriodSelector.Controls.Add(Me.YearlyPage)
        Me.PeriodSelector.Location = New System.Drawing.Point(12, 12)
        Me.PeriodSelector.Name = ""
        Me.PeriodSelector.SelectedIndex = 0
        Me.PeriodSelector.Size = New System.Drawing.Size(370, 131)
        Me.PeriodSelector.TabIndex = 0
        '
        'HoursPage
        '
        Me.HoursPage.Controls.Add(Me.HoursLabel)
        Me.HoursPage.Controls.Add(Me.HoursBox)
        Me.HoursPage.Controls.Add(Me.HoursOption)
        Me.HoursPage.Location = New System.Drawing.Point(4, 22)
        Me.HoursPage.Name = ""
        Me.HoursPage.Size = New System.Drawing.Size(362, 105)
        Me.HoursPage.TabIndex = 4
        Me.HoursPage.Text = ""
        Me.HoursPage.UseVisualStyleBackColor = True
        '
        'HoursLabel
        '
        Me.HoursLabel.AutoSize = True
        Me.HoursLabel.Location = New System.Drawing.Point(110, 22)
        Me.HoursLabel.Name = ""
        Me.HoursLabel.Size = New System.Drawing.Size(33, 13)
        Me.HoursLabel.TabIndex = 5
        Me.HoursLabel.Text = ""
        '
        'HoursBox
        '
        Me.HoursBox.Location = New System.Drawing.Point(74, 19)
        Me.HoursBox.Name = ""
        Me.HoursBox.Size = New System.Drawing.Size(30, 20)
        Me.HoursBox.TabIndex = 4
        Me.HoursBox.Text = ""
        '
        'HoursOption
        '
        Me.HoursOption.AutoSize = True
        Me.HoursOption.Checked = True
        Me.HoursOption.Location = New System.Drawing.Point(19, 20)
        Me.HoursOption.Name = ""
        Me.HoursOption.Size = New System.Drawing.Size(52, 17)
        Me.HoursOption.TabIndex = 3
        Me.HoursOption.TabStop = True
        Me.HoursOption.Text = ""
        Me.HoursOption.UseVisualStyleBackColor = True
        '
        'DailyPage
        '
        Me.DailyPage.Controls.Add(Me.DailyAltOption)
        Me.DailyPage.Controls.Add(Me.DailyLabel)
        Me.DailyPage.Controls.Add(Me.DayCountBox)
        Me.DailyPage.Controls.Add(Me.DailyOption)
        Me.DailyPage.Location = New System.Drawing.Point(4, 22)
        Me.DailyPage.Name = ""
        Me.DailyPage.Padding = New System.Windows.Forms.Padding(3)
        Me.DailyPage.Size = New System.Drawing.Size(362, 105)
        Me.DailyPage.TabIndex = 0
        Me.DailyPage.Text = ""
        Me.DailyPage.UseVisualStyleBackColor = True
        '
        'DailyAltOption
        '
        Me.DailyAltOption.AutoSize = True
        Me.DailyAltOption.Location = New System.Drawing.Point(19, 47)
        Me.DailyAltOption.Name = ""
        Me.DailyAltOption.Size = New System.Drawing.Size(101, 17)
        Me.DailyAltOption.TabIndex = 3
        Me.DailyAltOption.TabStop = True
        Me.DailyAltOption.Text = ""
        Me.DailyAltOption.UseVisualStyleBackColor = True
        '
        'DailyLabel
        '
        Me.DailyLabel.AutoSize = True
        Me.DailyLabel.Location = New System.Drawing.Point(110, 22)
        Me.DailyLabel.Name = ""
        Me.DailyLabel.Size = New System.Drawing.Size(29, 13)
        Me.DailyLabel.TabIndex = 2
        Me.DailyLabel.Text = ""
        '
        'DayCountBox
        '
        Me.DayCountBox.Location = New System.Drawing.Point(74, 19)
        Me.DayCountBox.Name = ""
        Me.DayCountBox.Size = New System.Drawing.Size(30, 20)
        Me.DayCountBox.TabIndex = 1
        Me.DayCountBox.Text = ""
        '
        'DailyOption
        '
        Me.DailyOption.AutoSize = True
        Me.DailyOption.Checked = True
        Me.DailyOption.Location = New System.Drawing.Point(19, 20)
        Me.DailyOption.Name = ""
        Me.DailyOption.Size = New System.Drawing.Size(52, 17)
        Me.DailyOption.TabIndex = 0
        Me.DailyOption.TabStop = True
        Me.DailyOption.Text = ""
        Me.DailyOption.UseVisualStyleBackColor = True
        '
        'WeeklyPage
        '
        Me.WeeklyPage.Controls.Add(Me.SundayCheck)
        Me.WeeklyPage.Controls.Add(Me.SaturdayCheck)
        Me.WeeklyPage.Controls.Add(Me.FridayCheck)
        Me.WeeklyPage.Controls.Add(Me.ThursdayCheck)
        Me.WeeklyPage.Controls.Add(Me.WednesdayCheck)
        Me.WeeklyPage.Controls.Add(Me.TuesdayCheck)
        Me.WeeklyPage.Controls.Add(Me.MondayCheck)
        Me.WeeklyPage.Controls.Add(Me.WeeksLabel)
        Me.WeeklyPage.Controls.Add(Me.WeeksBox)
        Me.WeeklyPage.Controls.Add(Me.EveryWeeksLabel)
        Me.WeeklyPage.Location = New System.Drawing.Point(4, 22)
        Me.WeeklyPage.Name = ""
        Me.WeeklyPage.Padding = New System.Windows.Forms.Padding(3)
        Me.WeeklyPage.Size = New System.Drawing.Size(362, 105)
        Me.WeeklyPage.TabIndex = 1
        Me.WeeklyPage.Text = ""
        Me.WeeklyPage.UseVisualStyleBackColor = True
        '
        'SundayCheck
        '
        Me.SundayCheck.AutoSize = True
        Me.SundayCheck.Location = New System.Drawing.Point(189, 71)
        Me.SundayCheck.Name = ""
        Me.SundayCheck.Size = New System.Drawing.Size(62, 17)
        Me.SundayCheck.TabIndex = 9
        Me.SundayCheck.Text = ""
        Me.SundayCheck.UseVisualStyleBackColor = True
        '
        'SaturdayCheck
        '
        Me.SaturdayCheck.AutoSize = True
        Me.SaturdayCheck.Location = New System.Drawing.Point(104, 71)
        Me.SaturdayCheck.Name = ""
        Me.SaturdayCheck.Size = New System.Drawing.Size(68, 17)
        Me.SaturdayCheck.TabIndex = 8
        Me.SaturdayCheck.Text = ""
        Me.SaturdayCheck.UseVisualStyleBackColor = True
        '
        'FridayCheck
        '
        Me.FridayCheck.AutoSize = True
        Me.FridayCheck.Location = New System.Drawing.Point(19, 71)
        Me.FridayCheck.Name = ""
        Me.FridayCheck.Size = New System.Drawing.Size(54, 17)
        Me.FridayCheck.TabIndex = 7
        Me.FridayCheck.Text = ""
        Me.FridayCheck.UseVisualStyleBackColor = True
        '
        'ThursdayCheck
        '
        Me.ThursdayCheck.AutoSize = True
        Me.ThursdayCheck.Location = New System.Drawing.Point(274, 48)
        Me.ThursdayCheck.Name = ""
        Me.ThursdayCheck.Size = New System.Drawing.Size(70, 17)
        Me.ThursdayCheck.TabIndex = 6
        Me.ThursdayCheck.Text = ""
        Me.ThursdayCheck.UseVisualStyleBackColor = True
        '
        'WednesdayCheck
        '
        Me.WednesdayCheck.AutoSize = True
        Me.WednesdayCheck.Location = New System.Drawing.Point(189, 48)
        Me.WednesdayCheck.Name = ""
        Me.WednesdayCheck.Size = New System.Drawing.Size(83, 17)
        Me.WednesdayCheck.TabIndex = 5
        Me.WednesdayCheck.Text = ""
        Me.WednesdayCheck.UseVisualStyleBackColor = True
        '
        'TuesdayCheck
        '
        Me.TuesdayCheck.AutoSize = True
        Me.TuesdayCheck.Location = New System.Drawing.Point(104, 48)
        Me.TuesdayCheck.Name = ""
        Me.TuesdayCheck.Size = New System.Drawing.Size(67, 17)
        Me.TuesdayCheck.TabIndex = 4
        Me.TuesdayCheck.Text = ""
        Me.TuesdayCheck.UseVisualStyleBackColor = True
        '
        'MondayCheck
        '
        Me.MondayCheck.AutoSize = True
        Me.MondayCheck.Location = New System.Drawing.Point(19, 48)
        Me.MondayCheck.Name = ""
        Me.MondayCheck.Size = New System.Drawing.Size(64, 17)
        Me.MondayCheck.TabIndex = 3
        Me.MondayCheck.Text = ""
        Me.MondayCheck.UseVisualStyleBackColor = True
        '
        'WeeksLabel
        '
        Me.WeeksLabel.AutoSize = True
        Me.WeeksLabel.Location = New System.Drawing.Point(123, 22)
        Me.WeeksLabel.Name = ""
        Me.WeeksLabel.Size = New System.Drawing.Size(51, 13)
        Me.WeeksLabel.TabIndex = 2
        Me.WeeksLabel.Text = ""
        '
        'WeeksBox
        '
        Me.WeeksBox.Location = New System.Drawing.Point(87, 19)
        Me.WeeksBox.Name = ""
        Me.WeeksBox.Size = New System.Drawing.Size(30, 20)
        Me.WeeksBox.TabIndex = 1
        Me.WeeksBox.Text = ""
        '
        'EveryWeeksLabel
        '
        Me.EveryWeeksLabel.AutoSize = True
        Me.EveryWeeksLabel.Location = New System.Drawing.Point(16, 22)
        Me.EveryWeeksLabel.Name = ""
        Me.EveryWeeksLabel.Size = New System.Drawing.Size(65, 13)
        Me.EveryWeeksLabel.TabIndex = 0
        Me.EveryWeeksLabel.Text = ""
        '
        'MonthlyPage
        '
        Me.MonthlyPage.Controls.Add(Me.MonthOfLabel)
        Me.MonthlyPage.Controls.Add(Me.MonthDayCombo)
        Me.MonthlyPage.Controls.Add(Me.MonthPeriodCombo)
        Me.MonthlyPage.Controls.Add(Me.FixedMonthDayOption)
        Me.MonthlyPage.Controls.Add(Me.MonthlyDayLabel)
        Me.MonthlyPage.Controls.Add(Me.MonthsBox)
        Me.MonthlyPage.Controls.Add(Me.MonthsLabel)
        Me.MonthlyPage.Controls.Add(Me.MonthDayBox)
        Me.MonthlyPage.Controls.Add(Me.FixedDateOption)
        Me.MonthlyPage.Location = New System.Drawing.Point(4, 22)
        Me.MonthlyPage.Name = ""
        Me.MonthlyPage.Size = New System.Drawing.Size(362, 105)
        Me.MonthlyPage.TabIndex = 2
        Me.MonthlyPage.Text = ""
        Me.MonthlyPage.UseVisualStyleBackColor = True
        '
        'MonthOfLabel
        '
        Me.MonthOfLabel.AutoSize = True
        Me.MonthOfLabel.Location = New System.Drawing.Point(224, 49)
        Me.MonthOfLabel.Name = ""
        Me.MonthOfLabel.Size = New System.Drawing.Size(75, 13)
        Me.MonthOfLabel.TabIndex = 8
        Me.MonthOfLabel.Text = ""
        '
        'MonthDayCombo
        '
        Me.MonthDayCombo.FormattingEnabled = True
        Me.MonthDayCombo.Items.AddRange(New Object() {"", "", "", "", "", "", ""})
        Me.MonthDayCombo.Location = New System.Drawing.Point(136, 46)
        Me.MonthDayCombo.Name = ""
        Me.MonthDayCombo.Size = New System.Drawing.Size(82, 21)
        Me.MonthDayCombo.TabIndex = 7
        Me.MonthDayCombo.Text = ""
        '
        'MonthPeriodCombo
        '
        Me.MonthPeriodCombo.FormattingEnabled = True
        Me.MonthPeriodCombo.Items.AddRange(New Object() {"", "", "", "", ""})
        Me.MonthPeriodCombo.Location = New System.Drawing.Point(69, 46)
        Me.MonthPeriodCombo.Name = ""
        Me.MonthPeriodCombo.Size = New System.Drawing.Size(61, 21)
        Me.MonthPeriodCombo.TabIndex = 6
        Me.MonthPeriodCombo.Text = ""
        '
        'FixedMonthDayOption
        '
        Me.FixedMonthDayOption.AutoSize = True
        Me.FixedMonthDayOption.Location = New System.Drawing.Point(19, 47)
        Me.FixedMonthDayOption.Name = ""
        Me.FixedMonthDayOption.Size = New System.Drawing.Size(44, 17)
        Me.FixedMonthDayOption.TabIndex = 5
        Me.FixedMonthDayOption.TabStop = True
        Me.FixedMonthDayOption.Text = ""
        Me.FixedMonthDayOption.UseVisualStyleBackColor = True
        '
        'MonthlyDayLabel
        '
        Me.MonthlyDayLabel.AutoSize = True
        Me.MonthlyDayLabel.Location = New System.Drawing.Point(192, 22)
        Me.MonthlyDayLabel.Name = ""
        Me.MonthlyDayLabel.Size = New System.Drawing.Size(41, 13)
        Me.MonthlyDayLabel.TabIndex = 4
        Me.MonthlyDayLabel.Text = ""
        '
        'MonthsBox
        '
        Me.MonthsBox.Location = New System.Drawing.Point(156, 19)
        Me.MonthsBox.Name = ""
        Me.MonthsBox.Size = New System.Drawing.Size(30, 20)
        Me.MonthsBox.TabIndex = 3
        Me.MonthsBox.Text = ""
        '
        'MonthsLabel
        '
        Me.MonthsLabel.AutoSize = True
        Me.MonthsLabel.Location = New System.Drawing.Point(105, 22)
        Me.MonthsLabel.Name = ""
        Me.MonthsLabel.Size = New System.Drawing.Size(45, 13)
        Me.MonthsLabel.TabIndex = 2
        Me.MonthsLabel.Text = ""
        '
        'MonthDayBox
        '
        Me.MonthDayBox.AcceptsReturn = True
        Me.MonthDayBox.Location = New System.Drawing.Point(69, 19)
        Me.MonthDayBox.Name = ""
        Me.MonthDayBox.Size = New System.Drawing.Size(30, 20)
        Me.MonthDayBox.TabIndex = 1
        Me.MonthDayBox.Text = ""
        '
        'FixedDateOption
        '
        Me.FixedDateOption.AutoSize = True
        Me.FixedDateOption.Checked = True
        Me.FixedDateOption.Location = New System.Drawing.Point(19, 20)
        Me.FixedDateOption.Name = ""
        Me.FixedDateOption.Size = New System.Drawing.Size(44, 17)
        Me.FixedDateOption.TabIndex = 0
        Me.FixedDateOption.TabStop = True
        Me.FixedDateOption.Text = ""
        Me.FixedDateOption.UseVisualStyleBackColor = True
        '
        'YearlyPage
        '
        Me.YearlyPage.Controls.Add(Me.YearMonthBox2)
        Me.YearlyPage.Controls.Add(Me.YearlyLabel)
        Me.YearlyPage.Controls.Add(Me.YearDayBox)
        Me.YearlyPage.Controls.Add(Me.YearPeriodBox)
        Me.YearlyPage.Controls.Add(Me.YearlyRelativeOption)
        Me.YearlyPage.Controls.Add(Me.YearMonthBox)
        Me.YearlyPage.Controls.Add(Me.YearDateBox)
        Me.YearlyPage.Controls.Add(Me.YearlyFixedOption)
        Me.YearlyPage.Location = New System.Drawing.Point(4, 22)
        Me.YearlyPage.Name = ""
        Me.YearlyPage.Size = New System.Drawing.Size(362, 105)
        Me.YearlyPage.TabIndex = 3
        Me.YearlyPage.Text = ""
        Me.YearlyPage.UseVisualStyleBackColor = True
        '
        'YearMonthBox2
        '
        Me.YearMonthBox2.FormattingEnabled = True
        Me.YearMonthBox2.Items.AddRange(New Object() {"", "", "", "", "", "", "", "", "", "", "", ""})
        Me.YearMonthBox2.Location = New System.Drawing.Point(253, 46)
        Me.YearMonthBox2.Name = ""
        Me.YearMonthBox2.Size = New System.Drawing.Size(88, 21)
        Me.YearMonthBox2.TabIndex = 9
        Me.YearMonthBox2.Text = ""
        '
        'YearlyLabel
        '
        Me.YearlyLabel.AutoSize = True
        Me.YearlyLabel.Location = New System.Drawing.Point(231, 49)
        Me.YearlyLabel.Name = ""
        Me.YearlyLabel.Size = New System.Drawing.Size(16, 13)
        Me.YearlyLabel.TabIndex = 8
        Me.YearlyLabel.Text = ""
        '
        'YearDayBox
        '
        Me.YearDayBox.FormattingEnabled = True
        Me.YearDayBox.Items.AddRange(New Object() {"", "", "", "", "", "", ""})
        Me.YearDayBox.Location = New System.Drawing.Point(143, 46)
        Me.YearDayBox.Name = ""
        Me.YearDayBox.Size = New System.Drawing.Size(82, 21)
        Me.YearDayBox.TabIndex = 7
        Me.YearDayBox.Text = ""
        '
        'YearPeriodBox
        '
        Me.YearPeriodBox.FormattingEnabled = True
        Me.YearPeriodBox.Items.AddRange(New Object() {"", "", "", "", ""})
        Me.YearPeriodBox.Location = New System.Drawing.Point(77, 46)
        Me.YearPeriodBox.Name = ""
        Me.YearPeriodBox.Size = New System.Drawing.Size(61, 21)
        Me.YearPeriodBox.TabIndex = 6
        Me.YearPeriodBox.Text = ""
        '
        'YearlyRelativeOption
        '
        Me.YearlyRelativeOption.AutoSize = True
        Me.YearlyRelativeOption.Location = New System.Drawing.Point(19, 47)
        Me.YearlyRelativeOption.Name = ""
        Me.YearlyRelativeOption.Size = New System.Drawing.Size(44, 17)
        Me.YearlyRelativeOption.TabIndex = 5
        Me.YearlyRelativeOption.TabStop = True
        Me.YearlyRelativeOption.Text = ""
        Me.YearlyRelativeOption.UseVisualStyleBackColor = True
        '
        'YearMonthBox
        '
        Me.YearMonthBox.FormattingEnabled = True
        Me.YearMonthBox.Items.AddRange(New Object() {"", "", "", "", "", "", "", "", "", "", "", ""})
        Me.YearMonthBox.Location = New System.Drawing.Point(77, 19)
        Me.YearMonthBox.Name = ""
        Me.YearMonthBox.Size = New System.Drawing.Size(91, 21)
        Me.YearMonthBox.TabIndex = 4
        Me.YearMonthBox.Text = ""
        '
        'YearDateBox
        '
        Me.YearDateBox.Location = New System.Drawing.Point(174, 19)
        Me.YearDateBox.Name = ""
        Me.YearDateBox.Size = New System.Drawing.Size(30, 20)
        Me.YearDateBox.TabIndex = 3
        Me.YearDateBox.Text = ""
        '
        'YearlyFixedOption
        '
        Me.YearlyFixedOption.AutoSize = True
        Me.YearlyFixedOption.Checked = True
        Me.YearlyFixedOption.Location = New System.Drawing.Point(19, 20)
        Me.YearlyFixedOption.Name = ""
        Me.YearlyFixedOption.Size = New System.Drawing.Size(52, 17)
        Me.YearlyFixedOption.TabIndex = 1
        Me.YearlyFixedOption.TabStop = True
        Me.YearlyFixedOption.Text = ""
        Me.YearlyFixedOption.UseVisualStyleBackColor = True
        '
        'EndGroup
        '
        Me.EndGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EndGroup.Controls.Add(Me.OccurrencesLabel)
        Me.EndGroup.Controls.Add(Me.OccurrencesBox)
        Me.EndGroup.Controls.Add(Me.EndDatePicker)
        Me.EndGroup.Controls.Add(Me.EndByDateOption)
        Me.EndGroup.Controls.Add(Me.EndByCountOption)
        Me.EndGroup.Controls.Add(Me.NoEndOption)
        Me.EndGroup.Location = New System.Drawing.Point(12, 149)
        Me.EndGroup.Name = ""
        Me.EndGroup.Size = New System.Drawing.Size(366, 108)
        Me.EndGroup.TabIndex = 1
        Me.EndGroup.TabStop = False
        Me.EndGroup.Text = ""
        '
        'OccurrencesLabel
        '
        Me.OccurrencesLabel.AutoSize = True
        Me.OccurrencesLabel.Location = New System.Drawing.Point(133, 48)
        Me.OccurrencesLabel.Name = ""
        Me.OccurrencesLabel.Size = New System.Drawing.Size(66, 13)
        Me.OccurrencesLabel.TabIndex = 9
        Me.OccurrencesLabel.Text = ""
        '
        'OccurrencesBox
        '
        Me.OccurrencesBox.Location = New System.Drawing.Point(97, 45)
        Me.OccurrencesBox.Name = ""
        Me.OccurrencesBox.Size = New System.Drawing.Size(30, 20)
        Me.OccurrencesBox.TabIndex = 6
        Me.OccurrencesBox.Text = ""
        '
        'EndDatePicker
        '
        Me.EndDatePicker.Location = New System.Drawing.Point(97, 71)
        Me.EndDatePicker.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.EndDatePicker.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.EndDatePicker.Name = ""
        Me.EndDatePicker.Size = New System.Drawing.Size(127, 20)
        Me.EndDatePicker.TabIndex = 5
        Me.EndDatePicker.Value = New Date(2008, 7, 20, 0, 0, 0, 0)
        '
        'EndByDateOption
        '
        Me.EndByDateOption.AutoSize = True
        Me.EndByDateOption.Location = New System.Drawing.Point(23, 73)
        Me.EndByDateOption.Name = ""
        Me.EndByDateOption.Size = New System.Drawing.Size(58, 17)
        Me.EndByDateOption.TabIndex = 4
        Me.EndByDateOption.Text = ""
        Me.EndByDateOption.UseVisualStyleBackColor = True
        '
        'EndByCountOption
        '
        Me.EndByCountOption.AutoSize = True
        Me.EndByCountOption.Checked = True
        Me.EndByCountOption.Location = New System.Drawing.Point(23, 46)
        Me.EndByCountOption.Name = ""
        Me.EndByCountOption.Size = New System.Drawing.Size(68, 17)
        Me.EndByCountOption.TabIndex = 3
        Me.EndByCountOption.TabStop = True
        Me.EndByCountOption.Text = ""
        Me.EndByCountOption.UseVisualStyleBackColor = True
        '
        'NoEndOption
        '
        Me.NoEndOption.AutoSize = True
        Me.NoEndOption.Enabled = False
        Me.NoEndOption.Location = New System.Drawing.Point(23, 19)
        Me.NoEndOption.Name = ""
        Me.NoEndOption.Size = New System.Drawing.Size(84, 17)
        Me.NoEndOption.TabIndex = 2
        Me.NoEndOption.Text = ""
        Me.NoEndOption.UseVisualStyleBackColor = True
        Me.NoEndOption.Visible = False
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(306, 365)
        Me.CloseButton.Name = ""
        Me.CloseButton.Size = New System.Drawing.Size(72, 24)
        Me.CloseButton.TabIndex = 4
        Me.CloseButton.Text = ""
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.ImageIndex = 0
        Me.SaveButton.Location = New System.Drawing.Point(226, 365)
        Me.SaveButton.Name = ""
        Me.SaveButton.Size = New System.Drawing.Size(72, 24)
        Me.SaveButton.TabIndex = 3
        Me.SaveButton.Text = ""
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'SeriesOptionsGroup
        '
        Me.SeriesOptionsGroup.Controls.Add(Me.ParentManyCheck)
        Me.SeriesOptionsGroup.Controls.Add(Me.ParentOneCheck)
        Me.SeriesOptionsGroup.Controls.Add(Me.JoinSeriesCheck)
        Me.SeriesOptionsGroup.Location = New System.Drawing.Point(12, 263)
        Me.SeriesOptionsGroup.Name = ""
        Me.SeriesOptionsGroup.Size = New System.Drawing.Size(366, 91)
        Me.SeriesOptionsGroup.TabIndex = 2
        Me.SeriesOptionsGroup.TabStop = False
        Me.SeriesOptionsGroup.Text = ""
        '
        'JoinSeriesCheck
        '
        Me.JoinSeriesCheck.Checked = True
        Me.JoinSeriesCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.JoinSeriesCheck.Location = New System.Drawing.Point(6, 19)
        Me.JoinSeriesCheck.Name = ""
        Me.JoinSeriesCheck.Size = New System.Drawing.Size(354, 19)
        Me.JoinSeriesCheck.TabIndex = 0
        Me.JoinSeriesCheck.Text = ""
        Me.JoinSeriesCheck.UseVisualStyleBackColor = True
        '
        'ParentOneCheck
        '
        Me.ParentOneCheck.Location = New System.Drawing.Point(6, 44)
        Me.ParentOneCheck.Name = ""
        Me.ParentOneCheck.Size = New System.Drawing.Size(354, 19)
        Me.ParentOneCheck.TabIndex = 1
        Me.ParentOneCheck.Text = ""
        Me.ParentOneCheck.UseVisualStyleBackColor = True
        '
        'ParentManyCheck
        '
        Me.ParentManyCheck.Location = New System.Drawing.Point(6, 69)
        Me.ParentManyCheck.Name = ""
        Me.ParentManyCheck.Size = New System.Drawing.Size(354, 19)
        Me.ParentManyCheck.TabIndex = 2
        Me.ParentManyCheck.Text = ""
        Me.ParentManyCheck.UseVisualStyleBackColor = True
        '
        'RecurrenceForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(392, 401)
        Me.Controls.Add(Me.SeriesOptionsGroup)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.EndGroup)
        Me.Controls.Add(Me.PeriodSelector)
        Me.Name = ""
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ""
        Me.PeriodSelector.ResumeLayout(False)
        Me.HoursPage.ResumeLayout(False)
        Me.HoursPage.PerformLayout()
        Me.DailyPage.ResumeLayout(False)
        Me.DailyPage.PerformLayout()
        Me.WeeklyPage.ResumeLayout(False)
        Me.WeeklyPage.PerformLayout()
        Me.MonthlyPage.ResumeLayout(False)
        Me.MonthlyPage.PerformLayout()
        Me.YearlyPage.ResumeLayout(False)
        Me.YearlyPage.PerformLayout()
        Me.EndGroup.ResumeLayout(False)
        Me.EndGroup.PerformLayout()
        Me.SeriesOptionsGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PeriodSelector As System.Windows.Forms.TabControl
    Friend WithEvents DailyPage As System.Windows.Forms.TabPage
    Friend WithEvents DayCountBox As System.Windows.Forms.TextBox
    Friend WithEvents DailyOption As System.Windows.Forms.RadioButton
    Friend WithEvents WeeklyPage As System.Windows.Forms.TabPage
    Friend WithEvents MonthlyPage As System.Windows.Forms.TabPage
    Friend WithEvents YearlyPage As System.Windows.Forms.TabPage
    Friend WithEvents EndGroup As System.Windows.Forms.GroupBox
    Friend WithEvents DailyAltOption As System.Windows.Forms.RadioButton
    Friend WithEvents DailyLabel As System.Windows.Forms.Label
    Friend WithEvents ThursdayCheck As System.Windows.Forms.CheckBox
    Friend WithEvents WednesdayCheck As System.Windows.Forms.CheckBox
    Friend WithEvents TuesdayCheck As System.Windows.Forms.CheckBox
    Friend WithEvents MondayCheck As System.Windows.Forms.CheckBox
    Friend WithEvents WeeksLabel As System.Windows.Forms.Label
    Friend WithEvents WeeksBox As System.Windows.Forms.TextBox
    Friend WithEvents EveryWeeksLabel As System.Windows.Forms.Label
    Friend WithEvents SundayCheck As System.Windows.Forms.CheckBox
    Friend WithEvents SaturdayCheck As System.Windows.Forms.CheckBox
    Friend WithEvents FridayCheck As System.Windows.Forms.CheckBox
    Friend WithEvents MonthlyDayLabel As System.Windows.Forms.Label
    Friend WithEvents MonthsBox As System.Windows.Forms.TextBox
    Friend WithEvents MonthsLabel As System.Windows.Forms.Label
    Friend WithEvents MonthDayBox As System.Windows.Forms.TextBox
    Friend WithEvents FixedDateOption As System.Windows.Forms.RadioButton
    Friend WithEvents YearlyFixedOption As System.Windows.Forms.RadioButton
    Friend WithEvents YearlyLabel As System.Windows.Forms.Label
    Friend WithEvents YearDayBox As System.Windows.Forms.ComboBox
    Friend WithEvents YearPeriodBox As System.Windows.Forms.ComboBox
    Friend WithEvents YearlyRelativeOption As System.Windows.Forms.RadioButton
    Friend WithEvents YearMonthBox As System.Windows.Forms.ComboBox
    Friend WithEvents YearDateBox As System.Windows.Forms.TextBox
    Friend WithEvents YearMonthBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents OccurrencesLabel As System.Windows.Forms.Label
    Friend WithEvents OccurrencesBox As System.Windows.Forms.TextBox
    Friend WithEvents EndDatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents EndByDateOption As System.Windows.Forms.RadioButton
    Friend WithEvents EndByCountOption As System.Windows.Forms.RadioButton
    Friend WithEvents NoEndOption As System.Windows.Forms.RadioButton
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents MonthDayCombo As System.Windows.Forms.ComboBox
    Friend WithEvents MonthPeriodCombo As System.Windows.Forms.ComboBox
    Friend WithEvents FixedMonthDayOption As System.Windows.Forms.RadioButton
    Friend WithEvents MonthOfLabel As System.Windows.Forms.Label
    Friend WithEvents HoursPage As System.Windows.Forms.TabPage
    Friend WithEvents HoursLabel As System.Windows.Forms.Label
    Friend WithEvents HoursBox As System.Windows.Forms.TextBox
    Friend WithEvents HoursOption As System.Windows.Forms.RadioButton
    Friend WithEvents SeriesOptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents JoinSeriesCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ParentManyCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ParentOneCheck As System.Windows.Forms.CheckBox
End Class
