' Keeps the options form's controls enabled or disabled according to the check boxes that govern
' them, recomputing all the dependent controls in one pass. The `_isInitialized` field guards the
' pass, so a call made while a pass is still running returns at once instead of nesting.
Partial Public Class OptionsForm
    Inherits System.Windows.Forms.Form

#Region " Windows Code "

#End Region

    Private Sub UpdateControlStates()
        ' A call that arrives while a pass is running returns here, so passes never nest; the flag
        ' stays set until the last assignment below.
        If Me._isInitialized Then Exit Sub
        Me._isInitialized = True

        ' The interval and auto-start controls need only one of the two check boxes. For example,
        ' with EnableSyncCheckBox unchecked and CheckBoxThirteen checked, they are still enabled.
        Me.IntervalNumeric.Enabled = Me.EnableSyncCheckBox.Checked Or Me.CheckBoxThirteen.Checked
        Me.IntervalLabel.Enabled = Me.EnableSyncCheckBox.Checked Or Me.CheckBoxThirteen.Checked
        Me.AutoStartCheckBox.Enabled = Me.EnableSyncCheckBox.Checked Or Me.CheckBoxThirteen.Checked

        ' This group needs EnableSyncCheckBox checked and MainCheckBox unchecked. With both
        ' checked, these are disabled, while ColorSampleLabel and MainCheckBox stay enabled.
        Me.FileLabel.Enabled = Me.EnableSyncCheckBox.Checked And (Not Me.MainCheckBox.Checked)
        Me.FifthCaptionLabel.Enabled = Me.EnableSyncCheckBox.Checked And (Not Me.MainCheckBox.Checked)
        Me.AccountLabel.Enabled = Me.EnableSyncCheckBox.Checked And (Not Me.MainCheckBox.Checked)
        Me.SecondCaptionLabel.Enabled = Me.EnableSyncCheckBox.Checked And (Not Me.MainCheckBox.Checked)
        Me.ColorSampleLabel.Enabled = Me.EnableSyncCheckBox.Checked
        Me.MainCheckBox.Enabled = Me.EnableSyncCheckBox.Checked
        Me.TenthCheckBox2.Enabled = Me.CheckBoxThirteen.Checked
        ' The retry controls follow EleventhCheckBox2 alone, whatever the sync settings.
        Me.RetryDelayTextBox.Enabled = Me.EleventhCheckBox2.Checked
        Me.RetryLabel.Enabled = Me.EleventhCheckBox2.Checked
        Me.FifthButton2.Enabled = Me.EleventhCheckBox2.Checked
        Me.LabelTen.Enabled = Me.EleventhCheckBox2.Checked
        Me.CountUpDown.Enabled = Me.EleventhCheckBox2.Checked
        ' This control has the inverse rule: it is enabled only while ManualSyncCheckBox is
        ' unchecked.
        Me.FourteenthCheckBox.Enabled = Not Me.ManualSyncCheckBox.Checked

        Me.FourthValueBox.Enabled = Me.EnableSyncCheckBox.Checked And (Not Me.MainCheckBox.Checked)
        Me.ThirdValueBox.Enabled = Me.EnableSyncCheckBox.Checked And (Not Me.MainCheckBox.Checked)
        Me.PasswordBox.Enabled = Me.EnableSyncCheckBox.Checked And (Not Me.MainCheckBox.Checked)
        ' FirstValueBox and SenderNameBox depend only on EnableSyncCheckBox, so they stay usable
        ' when MainCheckBox is checked.
        Me.FirstValueBox.Enabled = Me.EnableSyncCheckBox.Checked
        Me.SenderNameBox.Enabled = Me.EnableSyncCheckBox.Checked

        Me.FifthValueBox.Enabled = Me.EnableSyncCheckBox.Checked And (Not Me.MainCheckBox.Checked)

        Me.DeleteAfterSyncCheckBox.Enabled = Me.EnableSyncCheckBox.Checked And (Not Me.MainCheckBox.Checked)
        Me.BrowseButton.Enabled = Me.EnableSyncCheckBox.Checked And (Not Me.MainCheckBox.Checked)

        ' These proxy fields need CheckBoxThirteen checked and TenthCheckBox2 unchecked.
        ' AuthTokenTextBox takes the opposite side of TenthCheckBox2, so with CheckBoxThirteen
        ' checked exactly one of the two groups is enabled.
        Me.ProxyPasswordTextBox.Enabled = Me.CheckBoxThirteen.Checked And Not Me.TenthCheckBox2.Checked
        Me.ProxyHostTextBox.Enabled = Me.CheckBoxThirteen.Checked And Not Me.TenthCheckBox2.Checked
        Me.ProxyPortTextBox.Enabled = Me.CheckBoxThirteen.Checked And Not Me.TenthCheckBox2.Checked
        Me.CheckBoxTwentyOne.Enabled = Me.CheckBoxThirteen.Checked And Not Me.TenthCheckBox2.Checked
        Me.TenthCheckBox2.Enabled = Me.CheckBoxThirteen.Checked
        Me.ProxyUserTextBox.Enabled = Me.CheckBoxThirteen.Checked And Not Me.TenthCheckBox2.Checked

        Me.SecondButton.Enabled = Me.CheckBoxThirteen.Checked
        Me.AuthTokenTextBox.Enabled = Me.CheckBoxThirteen.Checked And Me.TenthCheckBox2.Checked
        Me.LabelThirteen.Enabled = Me.CheckBoxThirteen.Checked And Not Me.TenthCheckBox2.Checked
        Me.LabelFourteen.Enabled = Me.CheckBoxThirteen.Checked And Not Me.TenthCheckBox2.Checked
        Me.LabelFifteen.Enabled = Me.CheckBoxThirteen.Checked And Not Me.TenthCheckBox2.Checked
        Me.LabelSixteen.Enabled = Me.CheckBoxThirteen.Checked And Not Me.TenthCheckBox2.Checked
        ' AuthMethodLabel follows TenthCheckBox2 alone, without the CheckBoxThirteen condition.
        Me.AuthMethodLabel.Enabled = Me.TenthCheckBox2.Checked

        ' The log settings follow CheckBoxTwenty.
        Me.CheckBoxFourteen.Enabled = Me.CheckBoxTwenty.Checked
        Me.LogFileNameTextBox.Enabled = Me.CheckBoxTwenty.Checked
        Me.FirstTextBox2.Enabled = Me.CheckBoxTwenty.Checked

        ' These three options are usable only while AdvancedCheckBox is checked.
        Me.NotifyCheckBox.Enabled = Me.AdvancedCheckBox.Checked
        Me.CertificateCheckBox.Enabled = Me.AdvancedCheckBox.Checked
        Me.CheckBoxEighteen.Enabled = Me.AdvancedCheckBox.Checked

        ' Clearing the flag lets the next call run a full pass.
        Me._isInitialized = False
    End Sub

End Class
