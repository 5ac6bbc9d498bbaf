' Offers two helpers for the progress form. One asks the user before shortening an over-long text,
' which is passed by reference. The other centres the form over the bounds of
' Reporting.MainForm.AppContext when the form loads.
Partial Public Class ProgressForm
    Inherits System.Windows.Forms.Form

    '*******************************************************************
    ' Trims a string to its MAX size once the user confirms
    '*******************************************************************
    Private Sub ConfirmTruncate(ByVal fieldName As String, ByRef text As String, ByVal maxLength As Integer, ByVal itemName As String)
        If Len(text) > maxLength Then
            ' extraLength counts the characters that AppSettings.AddSingleQuotes adds. If it adds
            ' 2 and maxLength is 50, the text keeps 48 characters.
            Dim extraLength As Integer = (Len(AppSettings.AddSingleQuotes(text)) - Len(text))
            If MessageBox.Show(StringDecoder.DecodeString("", 61933) & fieldName & StringDecoder.DecodeString("", 62744) & itemName & StringDecoder.DecodeString("", 61863) & maxLength & StringDecoder.DecodeString("", 61325), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                ' Only a Yes answer changes text; on No the caller keeps the over-long value.
                text = text.Substring(0, (maxLength - extraLength))
            End If
        End If
    End Sub

    Private Sub CenterOnProgressBar(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With AppContext Left 100 and Width 800 and a form width of 200, Left becomes
        ' 100+400-100=400. Convert.ToInt32 rounds the Double that "/" produces.
        Me.Left = Convert.ToInt32(Reporting.MainForm.AppContext.Left + ((Reporting.MainForm.AppContext.Width / 2) - (Me.Width / 2)))
        Me.Top = Convert.ToInt32(Reporting.MainForm.AppContext.Top + ((Reporting.MainForm.AppContext.Height / 2) - (Me.Height / 2)))
    End Sub

End Class

