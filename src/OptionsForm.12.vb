' Backs up and refreshes the user's scheduler files from the shared application-data folder, and
' handles two smaller option controls. Each shared .sched file first has any same-named file in
' the user's Documents copy saved into a new minute-stamped subfolder, then the user is asked
' whether to overwrite that copy from the shared folder.
Imports System.Data.OleDb
Imports Microsoft.Win32

Partial Public Class OptionsForm
    Inherits System.Windows.Forms.Form

    Private Sub CopyProfileFiles(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SecondaryButton.Click
        Dim l_folder_name = System.Convert.ToString(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)) & "\" & AppSettings.AppName & ""
        Dim l_Userfolder_name = System.Convert.ToString(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments))
        ' The yyyyMMddHHmm stamp has minute precision, so two clicks within the same minute reuse
        ' one backup folder and overwrite its files.
        Dim l_User_Folder_name = Now.ToString("yyyyMMddHHmm")
        ' CreateDirectory also creates any missing parent folders.
        System.IO.Directory.CreateDirectory(l_Userfolder_name + "\" + AppSettings.AppName + "\Scheduler files\" + l_User_Folder_name + "\")
        Dim d As New IO.DirectoryInfo(l_folder_name + "\Scheduler files\")
        ' This sits outside the per-file Try, so a missing shared folder ends the handler before
        ' any prompt.
        Dim aryFI() As IO.FileInfo = d.GetFiles("*.sched")
        Dim fi As IO.FileInfo

        For Each fi In aryFI
            Try
                If IO.File.Exists(l_Userfolder_name + "\" + AppSettings.AppName + "\Scheduler files\" + IO.Path.GetFileName(fi.FullName)) Then
                    ' The backup runs before the prompt, so it is kept even when the user
                    ' declines.
                    IO.File.Copy(l_Userfolder_name + "\" + AppSettings.AppName + "\Scheduler files\" + IO.Path.GetFileName(fi.FullName), l_Userfolder_name + "\" + AppSettings.AppName + "\Scheduler files\" + l_User_Folder_name + "\" + IO.Path.GetFileName(fi.FullName), True)
                End If
                If MessageBox.Show("Do you want to copy file from Shared Folder to your Default location, location is " + IO.Path.GetFileName(fi.FullName) + "?", "BELDAVIK JallaTo", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Dim l_FileFullHereName = l_folder_name + "\Scheduler files\" + IO.Path.GetFileName(fi.FullName)
                    IO.File.Copy(l_FileFullHereName, l_Userfolder_name + "\" + AppSettings.AppName + "\Scheduler files\" + IO.Path.GetFileName(fi.FullName), True)
                End If
            Catch ex As Exception
                ' A failure on one file is reported and the loop moves on to the next file.
                MsgBox("Error in coping file " + fi.FullName + " Error desc is " + Err.Description)
            End Try
        Next
        MsgBox("File copied to BELDAVIK software user Scheduler files folder at: " + AppSettings.AppName + "\Scheduler files\" + l_User_Folder_name + "\", MsgBoxStyle.Information)
        ' Clearing the selection and then reselecting index 0 raises SelectedIndexChanged even
        ' when 0 was already selected.
        ThirdComboBox.SelectedIndex = -1
        ThirdComboBox.SelectedIndex = 0
    End Sub

    Private Sub UpdateSubOptionState(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManualSyncCheckBox.CheckedChanged
        ' The dependent checkbox can only be changed while manual sync is unchecked.
        FourteenthCheckBox.Enabled = Not ManualSyncCheckBox.Checked
    End Sub

    Private Sub ResetSavedFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustomizeButton.Click
        If IO.File.Exists(AppSettings.AppDataDirectory & "\collapseddirs.txt") Then
            ' The button is disabled before the delete, so the file is removed at most once while
            ' the form is open.
            If CustomizeButton.Enabled = True Then
                CustomizeButton.Enabled = False
                IO.File.Delete(AppSettings.AppDataDirectory & "\collapseddirs.txt")
            End If

        End If
    End Sub
End Class
