Partial Class ExportForm
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents GeneralTab As System.Windows.Forms.TabPage
    Friend WithEvents AdvancedTab As System.Windows.Forms.TabPage
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents ModeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ModeLabel As System.Windows.Forms.Label
    Friend WithEvents StartDatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents EndDatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents DetailTabs As System.Windows.Forms.TabControl
    Friend WithEvents DetailPageOne As System.Windows.Forms.TabPage
    Friend WithEvents DailyRadio As System.Windows.Forms.RadioButton
    Friend WithEvents DoubleSidedRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents CollateCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents IconPictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PreviewPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents PrintJob As System.Drawing.Printing.PrintDocument
    Friend WithEvents DetailPageTwo As System.Windows.Forms.TabPage
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents CopiesLabel As System.Windows.Forms.Label
    Friend WithEvents FirstInputBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondInputBox As System.Windows.Forms.TextBox
    Friend WithEvents NotesBox As System.Windows.Forms.TextBox
    Friend WithEvents FourthInputBox As System.Windows.Forms.TextBox
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents OrientationLabel As System.Windows.Forms.Label
    Friend WithEvents FooterLabel As System.Windows.Forms.Label
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents ModeRadioOne As System.Windows.Forms.RadioButton
    Friend WithEvents LandscapeRadio As System.Windows.Forms.RadioButton
    Friend WithEvents MarginLabel As System.Windows.Forms.Label
    Friend WithEvents ColorCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label
    Friend WithEvents EventTab As System.Windows.Forms.TabPage
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents ArchiveCheck As System.Windows.Forms.CheckBox
    Friend WithEvents RightPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents IconPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents PageWidthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HighQualityCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ActiveCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ColorLabel As System.Windows.Forms.Label
#End Region

End Class
