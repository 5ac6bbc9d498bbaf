''' <summary>
''' A dialog that reports the user's choice through DialogResult: closing gives No, while saving
''' gives Yes only after the user confirms a Yes/No prompt.
''' </summary>
Public Class EmailForm

    Inherits System.Windows.Forms.Form

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        ' Set before Close so that a caller of ShowDialog reads No.
        Me.DialogResult = System.Windows.Forms.DialogResult.No
        Me.Close()
    End Sub
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        ' Answering No keeps the form open and leaves DialogResult unchanged.
        If MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 63010), StringDecoder.DecodeString("", 62896), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Me.DialogResult = Windows.Forms.DialogResult.Yes
            Me.Close()
        End If
    End Sub

End Class
