Partial Class PermissionsForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents ActionButton As System.Windows.Forms.Button
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents GeneralTab As System.Windows.Forms.TabPage
    Friend WithEvents DisplayGroup As System.Windows.Forms.GroupBox
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IconList As System.Windows.Forms.ImageList
    Friend WithEvents HintTips As System.Windows.Forms.ToolTip
    Friend WithEvents AllowViewCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ReportsEditCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SettingsEditCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FontLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptionLabel2 As System.Windows.Forms.Label
    Friend WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NoteLabel2 As System.Windows.Forms.Label
    Friend WithEvents NotesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BackupCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CanEditCheck As System.Windows.Forms.CheckBox
    Friend WithEvents AdminCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents EmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ExtensionLabel As System.Windows.Forms.Label
    Friend WithEvents AdvancedTab As System.Windows.Forms.TabPage
    Friend WithEvents EditorTab As System.Windows.Forms.TabPage
    Friend WithEvents ColorsTab As System.Windows.Forms.TabPage
    Friend WithEvents ColorGroup As System.Windows.Forms.GroupBox
    Friend WithEvents BehaviorGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ReadAllCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PreviewPanel As System.Windows.Forms.Panel
    Friend WithEvents OwnOnlyCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ReadInvoicesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ReadReportsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AdminGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents LargeIconsCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ConfirmExitCheck As System.Windows.Forms.CheckBox
    Friend WithEvents RecentFilesCheck As System.Windows.Forms.CheckBox
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents AutoIndentCheck As System.Windows.Forms.CheckBox
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents DeleteOrdersCheckBox As System.Windows.Forms.CheckBox
End Class
