' Lets the user mark selected schedules in a grid as inactive and start a mailing run. The delete
' handler counts the selected rows, asks for confirmation, and builds a comma-separated ID list
' from their first cells. It then sends one UPDATE through SQL_Write_DataSet. On success it
' disables both buttons and reloads the grid through FillInDataGridSchedule.
Imports JallaTo

Partial Public Class MainForm3
    Inherits System.Windows.Forms.Form
    Private _pendingItems As ArrayList
#Region " Windows Form Designer generated code "

    Friend WithEvents RecordsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents SecondaryButton As System.Windows.Forms.Button
#End Region

    Private Sub OnDeleteClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        Try

            Dim rowsSelected As Integer
            Dim row As DataGridViewRow

            rowsSelected = 0

            ' Scans every row for its Selected flag, and the count is shown in the confirmation
            ' prompt.
            For Each row In RecordsGrid.Rows
                If row.Selected = True Then
                    rowsSelected += 1
                End If
            Next

            'only allow users to update if at least 1 row is selected
            If rowsSelected > 0 Then
                Dim confirm As DialogResult
                Dim updateList As String
                updateList = ""
                confirm = MessageBox.Show("Are you sure you want to update " & rowsSelected & " schedules?", "Confirm Update", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If confirm = Windows.Forms.DialogResult.Yes Then

                    For Each row In RecordsGrid.Rows
                        ' Only selected rows with a numeric first cell add an ID, so the prompt's
                        ' count can exceed the IDs sent.
                        If row.Selected = True AndAlso IsNumeric(row.Cells.Item(0).Value) = True Then
                            updateList = updateList & ", " & CType(row.Cells.Item(0).Value, String)
                        End If
                    Next

                    ' Every ID is prefixed with ", ", so the leading separator is stripped; IDs 12
                    ' and 7 give ", 12, 7", then "12, 7".
                    If updateList.StartsWith(", ") Then
                        updateList = updateList.Substring(2)
                    End If

                    ' Only rows still at sch_activate = 1 change, so repeating this on the same
                    ' rows has no further effect; on failure the buttons stay enabled.
                    If SQL_Write_DataSet("", "UPDATE tbl_data_schedules SET sch_activate = 0 " & _
                                "WHERE sch_activate = 1 AND sch_id IN (" + updateList + ")", Nothing, Nothing, False) = False Then
                        MsgBox("Unable to queue selected schedules for activation. Try again or restart JallaTo.", MsgBoxStyle.Critical)
                        Exit Sub
                    Else
                        ' The buttons stay disabled after the grid reloads.
                        Me.DeleteButton.Enabled = False
                        Me.SecondaryButton.Enabled = False
                        Me.FillInDataGridSchedule()
                    End If

                End If

            Else
                MsgBox("No schedules selected for update.", MsgBoxStyle.Information)
            End If


        Catch ex As Exception
            ' Err.Description carries the caught exception's message.
            MsgBox("Error attempting to queue selected schedules for updating." & vbNewLine & _
                   "The update may have been canceled." & vbNewLine & Err.Description)

        End Try
    End Sub


    Private Sub InitializeData(ByVal sender As Object, ByVal e As System.EventArgs) Handles SecondaryButton.Click
        ' Passes False for both SendMailings arguments, with no check of the grid's selection.
        SendMailings(False, False)
    End Sub

End Class
