' A settings dialog with four check boxes whose state is read from one INI section on load and
' written back to it on OK. The first box excludes the other three: checking it clears them, and
' checking any of them clears it. Cancel closes the dialog without writing anything.
Imports System.Windows.Forms
Public Class SettingsDialog

    Private Sub OkBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkBtn.Click
        ' Each box is stored under the same section and keys that the Load handler reads, as the
        ' string form of the BoolToShort result.
        AppSettings.IniValue(StringDecoder.DecodeString("", 63049), StringDecoder.DecodeString("", 62441)) = CStr(AppSettings.BoolToShort(FirstCheckBox.Checked))
        AppSettings.IniValue(StringDecoder.DecodeString("", 63049), StringDecoder.DecodeString("", 62551)) = CStr(AppSettings.BoolToShort(SecondCheckBox.Checked))
        AppSettings.IniValue(StringDecoder.DecodeString("", 63049), StringDecoder.DecodeString("", 59281)) = CStr(AppSettings.BoolToShort(ThirdCheckBox.Checked))
        AppSettings.IniValue(StringDecoder.DecodeString("", 63049), StringDecoder.DecodeString("", 58163)) = CStr(AppSettings.BoolToShort(FourthCheckBox.Checked))
        ' Setting DialogResult before Close lets the code that called ShowDialog see OK; Cancel
        ' does the same with Cancel.
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub CancelBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' The second, third and fourth boxes can be checked together; each of them only clears the
    ''' first box.
    ''' </summary>
    Private Sub SecondCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SecondCheckBox.CheckedChanged
        If SecondCheckBox.Checked Then
            FirstCheckBox.Checked = False
        End If
    End Sub

    Private Sub FirstCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FirstCheckBox.CheckedChanged
        ' Unchecking the other boxes raises their CheckedChanged handlers, but those act only when
        ' checked, so the handlers do not bounce back and forth.
        If FirstCheckBox.Checked Then
            SecondCheckBox.Checked = False
            ThirdCheckBox.Checked = False
            FourthCheckBox.Checked = False
        End If
    End Sub

    Private Sub ThirdCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ThirdCheckBox.CheckedChanged
        If ThirdCheckBox.Checked Then
            FirstCheckBox.Checked = False
        End If
    End Sub

    Private Sub FourthCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FourthCheckBox.CheckedChanged
        If FourthCheckBox.Checked Then
            FirstCheckBox.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Evento para setar o texto do forrmulário
    ''' </summary>
    Private Sub SettingsDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Every caption comes from AppSettings.FormatText with a pair of decoded strings, and the
        ' last three arguments are always empty.
        Me.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60543), StringDecoder.DecodeString("", 62944), "", "", "")
        CancelBtn.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59607), StringDecoder.DecodeString("", 59682), "", "", "")
        OkBtn.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57894), StringDecoder.DecodeString("", 63643), "", "", "")
        FirstCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62270), StringDecoder.DecodeString("", 61713), "", "", "")
        SecondCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61566), StringDecoder.DecodeString("", 60362), "", "", "")
        ThirdCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57914), StringDecoder.DecodeString("", 58270), "", "", "")
        FourthCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57712), StringDecoder.DecodeString("", 61092), "", "", "")
        MessageLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61132), StringDecoder.DecodeString("", 61911), "", "", "")

        ' The second to fourth boxes are checked only when the stored value equals one decoded
        ' value and the box is enabled. The non-short-circuit And evaluates both sides.
        If AppSettings.IniValue(StringDecoder.DecodeString("", 63049), StringDecoder.DecodeString("", 62551)) = StringDecoder.DecodeString("", 61084) And SecondCheckBox.Enabled Then
            SecondCheckBox.Checked = True
        End If
        If AppSettings.IniValue(StringDecoder.DecodeString("", 63049), StringDecoder.DecodeString("", 59281)) = StringDecoder.DecodeString("", 61084) And ThirdCheckBox.Enabled Then
            ThirdCheckBox.Checked = True
        End If
        If AppSettings.IniValue(StringDecoder.DecodeString("", 63049), StringDecoder.DecodeString("", 58163)) = StringDecoder.DecodeString("", 61084) And FourthCheckBox.Enabled Then
            FourthCheckBox.Checked = True
        End If
        ' The first box is handled last and uses inequality with a different decoded value, so any
        ' stored value other than that one checks it. Its handler then clears boxes two to four,
        ' overriding the lines above.
        If AppSettings.IniValue(StringDecoder.DecodeString("", 63049), StringDecoder.DecodeString("", 62441)) <> StringDecoder.DecodeString("", 60944) Then
            FirstCheckBox.Checked = True
        End If
    End Sub
End Class
