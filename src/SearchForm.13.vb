' Applies one set of edits, chosen in an EditOptionsDialog, to every appointment row in the form's
' first data table. After guard checks and confirmations, each row's record is loaded into a
' ScheduleForm2 instance that is never shown here. Its variable list, colours, flag, group, text
' fields and dates are changed through that form's controls, and SaveSchedule writes the record
' back. Each instance is closed and disposed per row; afterwards the results are refreshed or this
' form closes, depending on _closeAfterSave, and any exception ends the whole run with a message
' box.
Partial Public Class SearchForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region " Help Library "

	Private Sub ApplyBulkEdits()


		' Guard on AppSettings.Comment: when it is longer than three characters and the checked
		' character matches, an error notice is shown and the method leaves before any dialog
		' opens or any record is touched.
		If Len(AppSettings.Comment) > 3 Then

			If AppSettings.Comment.Substring(1, 1) = "" Then
				MsgBox(AppSettings.FormatText("We are sorry to report that an error has occured. (ERR:1026)", "The developers of JallaTo have been notified. We apologise for any inconvenience.", "", "", ""), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
				Exit Sub
			End If
		End If

		' Everything below runs inside one Try, so an exception on any row stops the remaining
		' rows, and the completion message and refresh are skipped.
		Try
			AppSettings.BatchSize = 0

			AppSettings.AddToList(-1)

			Dim dlg As New EditOptionsDialog
			dlg.ShowDialog()
			If dlg.DialogResult <> Windows.Forms.DialogResult.OK Then Exit Sub


			If dlg.DeleteVariablesCheck.Checked = False Then
				' Nothing to do: with deletion unticked and none of the nine other edit options
				' ticked, the method leaves without any further prompt.
				If dlg.AddVariablesCheck.Checked = False And dlg.ColourCheck.Checked = False And dlg.EndDateCheck.Checked = False And dlg.EndTimeCheck.Checked = False And dlg.FlagCheck.Checked = False And dlg.FindReplaceCheck.Checked = False And dlg.StartDateCheck.Checked = False And dlg.StartTimeCheck.Checked = False And dlg.GroupCheck.Checked = False Then
					Exit Sub
				End If
			End If

			' The absence warning is skipped only when the run sets the flag to unticked. Only Yes
			' continues; No and Cancel both leave. The count shown is GetUpperBound(0)+1, so three
			' matching rows give an upper bound of 2 and a displayed 3.
			If dlg.FlagCheck.Checked = False Or (dlg.FlagCheck.Checked = True And dlg.FlagValueCheck.Checked = True) Then
				Dim absenceRows As DataRow() = _dataSet.Tables(0).Select("apptNature LIKE 'Absence%'")
				If absenceRows.GetUpperBound(0) >= 0 Then
					Dim answer As DialogResult = MessageBox.Show(AppSettings.FormatText("You are about to delete appointments relating to absence.", "Do you have permission to do so?", CStr(absenceRows.GetUpperBound(0) + 1), "", ""), "Manage appointments", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
					If answer = Windows.Forms.DialogResult.Cancel Then Exit Sub
					If answer = Windows.Forms.DialogResult.No Then Exit Sub
				End If
			End If

			' The number shown comes from ResultsGrid4's row count, while the loop below walks the
			' rows of _dataSet.Tables(0).
			If MessageBox.Show("You are about to amend (" & ResultsGrid4.Rows.Count & ") appointments. Do you wish to continue?", "Manage appointments", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then Exit Sub

			Dim foreColour As Integer = 0
			Dim backColour As Integer = 0

			If dlg.AddVariablesCheck.Checked = True Then
				If Len(dlg.AddVariablesText.Text) > 2 Then
					' Each comma-separated ID that passes IsNumeric is looked up, and the colours
					' are overwritten on every hit. With "4,9" where both exist, the colours of
					' variable 9 are the ones applied.
					For Each varId As String In dlg.AddVariablesText.Text.Split(",")
						If IsNumeric(varId) = True Then
							Dim sql As String = "SELECT TOP 1 * FROM Variables WHERE VariableID = " & Convert.ToInt32(varId) & ""
							Dim ds As DataSet = Nothing
							' ds goes in as Nothing; rows are read from the first table of the
							' returned DataSet, and an ID with no row leaves the colours
							' unchanged.
							Dim varRows As DataRow() = JallaTo.modSQL.SQL_Read_DataSet(sql, ds, False, False, False, False).Tables(0).Select
							If varRows.GetUpperBound(0) >= 0 Then
								foreColour = varRows(0)("VariableColour")
								backColour = varRows(0)("VariableBackColour")
							End If
						End If
					Next
				End If
			End If

			' Set after a row whose save leaves IsDirty False; the next row then asks first, and
			' No ends the loop. The completion message still follows.
			Dim askConfirm As Boolean = False
			For Each row As DataRow In _dataSet.Tables(0).Select()
				Dim appt As ScheduleForm2

				'ask to confirm if any already have been done
				If askConfirm = True Then
					If MessageBox.Show("Are you sure you wish to save all changes?", "Manage appointments", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then Exit For
					askConfirm = False
				End If

				appt = New ScheduleForm2
				appt.LoadEntry(0, CInt(row("RecordID")), "", "")

				' Records with IsFiltered set are skipped unless this run clears the flag (flag
				' option ticked, value unticked).
				If appt.IsFiltered = False Or (dlg.FlagCheck.Checked = True And dlg.FlagValueCheck.Checked = False) Then

					' The variable list is a pipe-delimited string such as "|3|7|", edited by the
					' delete and add blocks below before it is assigned to appt.DateFormat.
					Dim variables As String = row("Variables")

					'delete variables
					If dlg.DeleteVariablesCheck.Checked = True Then
						If Len(dlg.DeleteVariablesText.Text) >= 2 Then
							' The literal "NONE" clears every variable. Otherwise, with "|3|7|"
							' and delete "3", Replace("|3|","|") gives "|7|". Deleting "7" as well
							' gives "|", which the check below turns into "".
							If dlg.DeleteVariablesText.Text = "NONE" Then
								variables = ""
							Else
								For Each delId As String In dlg.DeleteVariablesText.Text.Split(",")
									If IsNumeric(delId) Then
										variables = variables.Replace("|" & delId & "|", "|")
										variables = variables.Replace("||", "|")
									End If
								Next

								variables = variables.Replace("||", "|")

								If variables = "|" Then variables = "" 'if last variable is deleted, then remove |
							End If

							appt.DateFormat = variables
						End If
					End If


					'add variables
					If dlg.AddVariablesCheck.Checked = True Then
						If Len(dlg.AddVariablesText.Text) > 2 Then

							' The variable colours are applied only when foreColour is none of the
							' three excluded values, and both colours are taken from the last
							' variable found above.
							If IsNumeric(foreColour) And IsNumeric(backColour) Then
								If Not foreColour = &HFFFFFF And (Not foreColour = &H1F1F1F And Not foreColour = &H0) Then
									appt.StatusLabel.BackColor = ColorTranslator.FromWin32(Convert.ToInt32(foreColour))
									appt.AccentLabel.BackColor = ColorTranslator.FromWin32(Convert.ToInt32(backColour))
								End If
							End If

							' Adding "8" to "|5|" appends "|8|" to give "|5||8|", and collapsing
							' "||" yields "|5|8|". An ID already present is not added twice, and
							' an empty list with "5" becomes "|5|".
							For Each addId As String In dlg.AddVariablesText.Text.Split(",")
								If IsNumeric(addId) Then
									If variables.Contains("|" & addId & "|") = False Then variables = variables & "|" & addId & "|"
									variables = variables.Replace("||", "|")
								End If
							Next

							variables = variables.Replace("||", "|")

							If variables = "|" Then variables = ""

							appt.DateFormat = variables
						End If
					End If


					' The plain colour option runs after the variable colours, so when both are
					' ticked its colour wins on StatusLabel.
					If dlg.ColourCheck.Checked = True Then appt.StatusLabel.BackColor = dlg.ColourBox.BackColor
					If dlg.FlagCheck.Checked = True Then appt.IsFiltered = dlg.FlagValueCheck.Checked
					If dlg.GroupCheck.Checked = True Then appt.GroupCombo.SelectedIndex = dlg.GroupCombo.SelectedIndex

					'find and replace
					If dlg.FindReplaceCheck.Checked = True Then
						' Carriage returns, line feeds and tabs are stripped from both texts for
						' every field except indexes 1 and 9. The dialog's own text is changed, so
						' later rows see the stripped value.
						If dlg.FindReplaceFieldCombo.SelectedIndex <> 1 And dlg.FindReplaceFieldCombo.SelectedIndex <> 9 Then
							dlg.FindText.Text = dlg.FindText.Text.Replace(Chr(13), "")
							dlg.FindText.Text = dlg.FindText.Text.Replace(Chr(10), "")
							dlg.FindText.Text = dlg.FindText.Text.Replace(Chr(9), "")
							dlg.ReplaceText.Text = dlg.ReplaceText.Text.Replace(Chr(13), "")
							dlg.ReplaceText.Text = dlg.ReplaceText.Text.Replace(Chr(10), "")
							dlg.ReplaceText.Text = dlg.ReplaceText.Text.Replace(Chr(9), "")
						End If

						' Mode 0 overwrites the chosen field with FindText itself; ReplaceText is
						' used only by mode 3.
						If dlg.FindReplaceModeCombo.SelectedIndex = 0 Then 'replace
							If dlg.FindReplaceFieldCombo.SelectedIndex = 0 Then
								appt.TypeComboBox.Text = dlg.FindText.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 1 Then
								appt.DescriptionTextBox2.Text = dlg.FindText.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 2 Then
								appt.CategoryComboBox2.Text = dlg.FindText.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 3 Then
								appt.SortCombo.Text = dlg.FindText.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 4 Then
								appt.ValueBox.Text = dlg.FindText.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 5 Then
								appt.CodeTextBox.Text = dlg.FindText.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 6 Then
								appt.ViewCombo.Text = dlg.FindText.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 7 Then
								appt.OperatorCombo.Text = dlg.FindText.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 8 Then
								appt.FilterComboBox.Text = dlg.FindText.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 9 Then
								appt.NameBox.Text = dlg.FindText.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 10 Then
								appt.RegionCombo.Text = dlg.FindText.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 11 Then
								appt.CategoryCombo.Text = dlg.FindText.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 12 Then
								appt.StatusCombo.Text = dlg.FindText.Text
							End If
						ElseIf dlg.FindReplaceModeCombo.SelectedIndex = 1 Then 'append
							' Append and prepend have no branch for field indexes 2 to 5, so those
							' fields are left unchanged in these two modes.
							If dlg.FindReplaceFieldCombo.SelectedIndex = 0 Then
								appt.TypeComboBox.Text &= dlg.FindText.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 1 Then
								appt.DescriptionTextBox2.Text &= dlg.FindText.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 6 Then
								appt.ViewCombo.Text &= dlg.FindText.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 7 Then
								appt.OperatorCombo.Text &= dlg.FindText.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 8 Then
								appt.FilterComboBox.Text &= dlg.FindText.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 9 Then
								appt.NameBox.Text &= dlg.FindText.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 10 Then
								appt.RegionCombo.Text &= dlg.FindText.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 11 Then
								appt.CategoryCombo.Text &= dlg.FindText.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 12 Then
								appt.StatusCombo.Text &= dlg.FindText.Text
							End If

						ElseIf dlg.FindReplaceModeCombo.SelectedIndex = 2 Then 'prepend
							If dlg.FindReplaceFieldCombo.SelectedIndex = 0 Then
								appt.TypeComboBox.Text = dlg.FindText.Text & appt.TypeComboBox.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 1 Then
								appt.DescriptionTextBox2.Text = dlg.FindText.Text & appt.DescriptionTextBox2.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 6 Then
								appt.ViewCombo.Text = dlg.FindText.Text & appt.ViewCombo.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 7 Then
								appt.OperatorCombo.Text = dlg.FindText.Text & appt.OperatorCombo.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 8 Then
								appt.FilterComboBox.Text = dlg.FindText.Text & appt.FilterComboBox.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 9 Then
								appt.NameBox.Text = dlg.FindText.Text & appt.NameBox.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 10 Then
								appt.RegionCombo.Text = dlg.FindText.Text & appt.RegionCombo.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 11 Then
								appt.CategoryCombo.Text = dlg.FindText.Text & appt.CategoryCombo.Text
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 12 Then
								appt.StatusCombo.Text = dlg.FindText.Text & appt.StatusCombo.Text
							End If

						ElseIf dlg.FindReplaceModeCombo.SelectedIndex = 3 Then '     "Replace with"
							If dlg.FindReplaceFieldCombo.SelectedIndex = 0 Then
								' String.Replace is case-sensitive and replaces every occurrence.
								' An empty FindText makes it throw ArgumentException, which the
								' Catch turns into the error box.
								appt.TypeComboBox.Text = appt.TypeComboBox.Text.Replace(dlg.FindText.Text, dlg.ReplaceText.Text)
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 1 Then
								appt.DescriptionTextBox2.Text = appt.DescriptionTextBox2.Text.Replace(dlg.FindText.Text, dlg.ReplaceText.Text)
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 2 Then
								appt.CategoryComboBox2.Text = appt.CategoryComboBox2.Text.Replace(dlg.FindText.Text, dlg.ReplaceText.Text)
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 3 Then
								appt.SortCombo.Text = appt.SortCombo.Text.Replace(dlg.FindText.Text, dlg.ReplaceText.Text)
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 4 Then
								appt.ValueBox.Text = appt.ValueBox.Text.Replace(dlg.FindText.Text, dlg.ReplaceText.Text)
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 5 Then
								appt.CodeTextBox.Text = appt.CodeTextBox.Text.Replace(dlg.FindText.Text, dlg.ReplaceText.Text)
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 6 Then
								appt.ViewCombo.Text = appt.ViewCombo.Text.Replace(dlg.FindText.Text, dlg.ReplaceText.Text)
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 7 Then
								appt.OperatorCombo.Text = appt.OperatorCombo.Text.Replace(dlg.FindText.Text, dlg.ReplaceText.Text)
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 8 Then
								appt.FilterComboBox.Text = appt.FilterComboBox.Text.Replace(dlg.FindText.Text, dlg.ReplaceText.Text)
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 9 Then
								appt.NameBox.Text = appt.NameBox.Text.Replace(dlg.FindText.Text, dlg.ReplaceText.Text)
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 10 Then
								appt.RegionCombo.Text = appt.RegionCombo.Text.Replace(dlg.FindText.Text, dlg.ReplaceText.Text)
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 11 Then
								appt.CategoryCombo.Text = appt.CategoryCombo.Text.Replace(dlg.FindText.Text, dlg.ReplaceText.Text)
							ElseIf dlg.FindReplaceFieldCombo.SelectedIndex = 12 Then
								appt.StatusCombo.Text = appt.StatusCombo.Text.Replace(dlg.FindText.Text, dlg.ReplaceText.Text)
							End If
						End If
					End If


					' Each date and time is copied as a whole value, so every selected record
					' receives the same start and end regardless of its current dates.
					If dlg.StartDateCheck.Checked = True Then appt.StartDatePicker.Value = dlg.StartDatePicker.Value
					If dlg.EndDateCheck.Checked = True Then appt.EndDatePicker.Value = dlg.EndDatePicker.Value
					If dlg.StartTimeCheck.Checked = True Then appt.StartTimePicker.Value = dlg.StartTimePicker.Value
					If dlg.EndTimeCheck.Checked = True Then appt.EndTimePicker.Value = dlg.EndTimePicker.Value

					' Only rows that passed the flag test reach this save. IsDirty is read
					' straight afterwards to decide whether the next row asks for confirmation.
					appt.SaveSchedule(False, False, False, False, False, False)

					'ask to confirm if does not save
					If appt.IsDirty = False Then askConfirm = True
				End If

				' Every row's form is closed and disposed, including rows skipped by the flag
				' test, so no instance outlives its iteration.
				appt.Close()
				appt.Dispose()
				appt = Nothing
			Next

			MessageBox.Show("Task completed.", "Manage appointments", MessageBoxButtons.OK, MessageBoxIcon.Information)

			' RefreshResults("") reloads the grid for further work; when _closeAfterSave is set,
			' the search form closes instead.
			If _closeAfterSave = False Then RefreshResults("") Else Close()
			dlg.Dispose()
		Catch ex As Exception
			' The message uses the VB Err object, which the Catch fills from ex, so it shows the
			' exception's message.
			MsgBox("Error: " & Err.Description)
		End Try

	End Sub


#End Region

End Class
