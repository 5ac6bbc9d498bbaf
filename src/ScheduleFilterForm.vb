' Handles closing of the filter form. A Cancel close with an active event or resource filter SQL
' shows a message and keeps the form open. Any other close not made with OK clears both filter
' lists, blanks the data file path and deletes a file in the app data directory named from
' ConfigValues(14). Every close that is allowed then rebuilds the filter SQL and writes the window
' state, size and position to an INI file. It also writes the first numeric entry of the filter
' key and of the filter title.
Partial Public Class ScheduleFilterForm
    Inherits System.Windows.Forms.Form

    Private Sub SaveLayoutOnClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If DialogResult = Windows.Forms.DialogResult.Cancel Then
            ' Len returns 0 for Nothing, so filter strings that were never set count as empty and
            ' do not block the close.
            If Len(JallaTo.modSQL.Filter_Event_SQL) > 0 Or Len(JallaTo.modSQL.Filter_Resource_SQL) > 0 Then
                MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 57793), StringDecoder.DecodeString("", 63387), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Setting e.Cancel keeps the form open, and Exit Sub skips the clearing and the
                ' layout save below.
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' Besides Cancel with no filters, this also catches closes with no result set.
        If DialogResult <> System.Windows.Forms.DialogResult.OK Then
            JallaTo.modSQL.FilterResourceList.Clear()
            JallaTo.modSQL.FilterEventList.Clear()
            AppSettings.DataFilePath = ""

            If IO.File.Exists(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 60375) & AppSettings.ConfigValues(14) & StringDecoder.DecodeString("", 59694)) = True Then
                IO.File.Delete(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 60375) & AppSettings.ConfigValues(14) & StringDecoder.DecodeString("", 59694))
            End If
        End If

        ' Runs after the clearing above, so on a non-OK close it sees the emptied lists.
        BuildFilterSql()

        Dim WLayout As New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))

        ' The state is stored as its integer value, for example Maximized as 2.
        WLayout.WriteString(StringDecoder.DecodeString("", 57640), StringDecoder.DecodeString("", 58358), Convert.ToString(CInt(Me.WindowState)))
        WLayout.WriteString(StringDecoder.DecodeString("", 57640), StringDecoder.DecodeString("", 61194), Convert.ToString(Me.Width))
        WLayout.WriteString(StringDecoder.DecodeString("", 57640), StringDecoder.DecodeString("", 62680), Convert.ToString(Me.Height))
        WLayout.WriteString(StringDecoder.DecodeString("", 57640), StringDecoder.DecodeString("", 59431), Convert.ToString(Me.Top))
        WLayout.WriteString(StringDecoder.DecodeString("", 57640), StringDecoder.DecodeString("", 62728), Convert.ToString(Me.Left))

        ' Only the first numeric comma-separated piece is saved, so "a,12,7" writes 12; if no
        ' piece is numeric, this key is not written.
        Dim columnArray1() As String = _currentFilterKey.Split(","c)
        Dim strColumn1 As String
        For Each strColumn1 In columnArray1
            If IsNumeric(strColumn1) = True Then
                WLayout.WriteString(StringDecoder.DecodeString("", 57544), StringDecoder.DecodeString("", 60074), StringDecoder.DecodeString("", 60849) & strColumn1 & StringDecoder.DecodeString("", 60849))
                Exit For
            End If
        Next

        Dim columnArray2() As String = _currentFilterTitle.Split(","c)
        Dim strColumn2 As String
        For Each strColumn2 In columnArray2
            If IsNumeric(strColumn2) = True Then
                WLayout.WriteString(StringDecoder.DecodeString("", 57544), StringDecoder.DecodeString("", 59790), StringDecoder.DecodeString("", 60849) & strColumn2 & StringDecoder.DecodeString("", 60849))
                Exit For
            End If
        Next

        WLayout = Nothing

    End Sub

End Class
