Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class ScheduleForm4
	Inherits System.Windows.Forms.Form
	
    Private Sub ScheduleKeyDown(ByVal sender As Object, ByVal e As AxCTSCHEDULELib._DctScheduleEvents_KeyDownEvent) Handles ScheduleControl.KeyDownEvent
        _dragStartX = e.keyCode
        If _dragStartX = 17 Then
            ScheduleControl.DisplayOnly = True
            _scheduleToolTip.Active = False
        End If

    End Sub

    Private Sub ScheduleKeyUp(ByVal sender As Object, ByVal e As AxCTSCHEDULELib._DctScheduleEvents_KeyUpEvent) Handles ScheduleControl.KeyUpEvent
        Dim n As Integer
        Dim i, j, k As Short
        _scheduleToolTip.Active = False
        If Len(AppSettings.Caption) > 2 And e.keyCode = 17 Then
            For i = 0 To CShort(ScheduleControl.ListCount - 1)
                For j = 0 To CShort(ScheduleControl.BarCount(i))
                    If (VB.Chr(34) & AppSettings.Caption & VB.Chr(34)).Contains(VB.Chr(34) & ScheduleControl.BarKeyID(i, j) & VB.Chr(34)) Then
                        ScheduleControl.BarBorderColor(i, j) = 0
                        Exit For
                    End If
                Next
            Next
            For k = 0 To CShort(Len(AppSettings.Caption) - 1)
                If AppSettings.Caption.Substring(k, 1) = VB.Chr(34) Then
                    n = n + 1
                End If
                If n > 1 Then Exit For
            Next
            If n > 1 Then
                _savedPath = AppSettings.Caption
                Dim optform As New SearchForm()
                optform.PopulateForm(True, True)
                optform.RefreshResults(VB.Chr(34) & _savedPath & VB.Chr(34))
                optform.ShowDialog()
                optform.Dispose()
                ClearState()
                Me.RefreshSchedule(False)
            End If
        End If
        _dragStartX = 0
    End Sub

    Private Sub MenuClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosingEventArgs) Handles BarContextMenu.Closing
        AppSettings.Caption = ""
    End Sub

    Private Sub OpenEditor(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowRelatedMenuItem.Click
        Try
            Dim optform As New SearchForm()

            With optform
                .SelectedCount = -1
                .PopulateForm(False, False)
                .IsBusy = True
                .FormatCombo.SelectedIndex = .FormatCombo.Items.Count - 1
                .FilterBox.Text = ScheduleControl.ItemCargo(ScheduleControl.ListIndex)
                .ThemeComboBox.SelectedIndex = 1
                .LocaleComboBox.SelectedIndex = 1
                .PathTextBox.Text = ScheduleControl.ItemCargo(ScheduleControl.ListIndex)
                .LoadSchedule()
            End With

            optform.ShowDialog()
            optform.Dispose()
        Catch ex As Exception
            MsgBox("Error: " & Err.Description)
        End Try
    End Sub
End Class
