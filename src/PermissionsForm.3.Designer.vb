Partial Class PermissionsForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents DeleteInvoicesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ModifyAllCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ModifyOrdersCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FourthOptionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FifthOptionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ExpandableTreeView As System.Windows.Forms.TreeView
    Friend WithEvents NavigationTreeView As System.Windows.Forms.TreeView
    Friend WithEvents StatusLabel2 As System.Windows.Forms.Label
    Friend WithEvents SecondTreeView As System.Windows.Forms.TreeView
    Friend WithEvents ArchiveCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PrintCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents EighthOptionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ImportCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ShareCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GeneralTabPage As System.Windows.Forms.TabPage
    Friend WithEvents BorderGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents EleventhOptionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CommentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NameLabel2 As System.Windows.Forms.Label
    Friend WithEvents CanEditRadio As System.Windows.Forms.RadioButton
    Friend WithEvents CanNotSeeRadio As System.Windows.Forms.RadioButton
    Friend WithEvents PageReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents FourthRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ResizeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AdvancedTabPage As System.Windows.Forms.TabPage
    Friend WithEvents AdvancedGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents AdvancedLabel As System.Windows.Forms.Label
    Friend WithEvents FirstNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents MinValueNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents ProfileComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents ActiveCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FooterLabel As System.Windows.Forms.Label
End Class
