' A dialog that shows either a numbered tip, which the user can hide for good, or a custom message
' that closes itself after a countdown. LoadEntry must run before the form loads. With no message,
' it reads a flag string from the workstation options file and returns 0 when that tip index is
' flagged hidden, or otherwise the index. With a message, it only stores the text. On load the
' form fills in the tip text or starts the timer, and closing with the box checked writes the flag
' back.
Option Strict Off
Option Explicit On
Public Class TipDialog
	Inherits System.Windows.Forms.Form
	
	Dim iVal As Integer
	Dim sMSG As String = ""
	Dim sSql As String = ""
	Dim colLabels As New ArrayList
	Dim iCycle As Short = 10
    Dim stThis As String = ""
    Public Function LoadEntry(ByVal iHide As Integer, Optional ByVal sMessage As String = "", Optional ByVal sToolTip As String = "") As Integer
        stThis = sToolTip
        If Len(sMessage) = 0 Then
            iVal = iHide
            Dim qd As New IniFile(AppSettings.AppDataDirectory & "/Workstation/Options.moptions")
            sSql = qd.ReadString("Hide", "Message", "")
            ' Short flag strings get 29 dashes appended, so an empty stored value becomes 29
            ' dashes and indexes 0 to 28 read "-".
            If Len(sSql) < 30 Then sSql = sSql & "-----------------------------"
            qd = Nothing
            ' A "0" at the tip's position marks it hidden.
            If sSql.Substring(iVal, 1) = "0" Then iVal = 0 'we do not need to show that dialog again
            Return iVal
        Else
            sMSG = sMessage
        End If
    End Function

    Private Sub TipDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If HideCheckBox.Checked Then
            ' Replaces the character at the tip index with "0", so "---" with index 1 becomes
            ' "-0-".
            sSql = String.Concat(sSql.Substring(0, iVal), "0", sSql.Substring(iVal + 1))
            Dim qd As New IniFile(AppSettings.AppDataDirectory & "/Workstation/Options.moptions")
            qd.WriteString("Hide", "Message", sSql)
            qd = Nothing
        End If
    End Sub

	Private Sub TipDialog_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        
		' These default texts are indexed by tip number, and the entry for the current index is
		' the fallback text passed to FormatText.
		colLabels.Add("this dialog will close in 10s")
		colLabels.Add("this dialog will close in 9s")
		colLabels.Add("this dialog will close in 8s")
		colLabels.Add("this dialog will close in 7s")
		colLabels.Add("this dialog will close in 6s")
		colLabels.Add("this dialog will close in 5s")
		colLabels.Add("this dialog will close in 4s")
		colLabels.Add("this dialog will close in 3s")
		colLabels.Add("this dialog will close in 2s")
		colLabels.Add("this dialog will close in 1s")
		colLabels.Add("this dialog will close in 9s")
		colLabels.Add("this dialog will close in 8s")
		colLabels.Add("this dialog will close in 7s")
		colLabels.Add("this dialog will close in 6s")
		colLabels.Add("this dialog will close in 5s")
		colLabels.Add("this dialog will close in 4s")
		colLabels.Add("this dialog will close in 3s")
		colLabels.Add("this dialog will close in 2s")
        ' In tip mode there is no timer, and "$1" is replaced by the tooltip text given to
        ' LoadEntry.
        If Len(sMSG) = 0 Then
            colLabels(iVal) = AppSettings.FormatText("Canvas" & CStr(iVal), CStr(colLabels(iVal)), "", "", "")
            colLabels(iVal) = CStr(colLabels(iVal)).Replace("$1", stThis)
            MessageLabel.Text = CStr(colLabels(iVal))
            Exit Sub
        End If
		
		' In message mode the checkbox is hidden, so closing never changes the flags.
		CountdownTimer.Enabled = True
		HideCheckBox.Enabled = False
		HideCheckBox.Visible = False
		MessageLabel.Text = sMSG
		CountdownLabel.Text = "this dialog will close in " & iCycle & "s"
		CountdownLabel.Visible = True
	End Sub

	Private Sub OkButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OkButton.Click
		Me.Close()
	End Sub
	
	Private Sub CountdownTimer_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CountdownTimer.Tick
		'decrement
		iCycle = iCycle - 1
		CountdownLabel.Text = "this dialog will close in " & iCycle & "s"
		CountdownLabel.Refresh()
		' Starting from 10, the tenth tick reaches 0 and closes the form.
		If iCycle <= 0 Then
			Me.Close()
		End If
	End Sub
End Class
