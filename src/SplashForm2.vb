' On load, closes the application when the data.dat path under the common application data folder
' does not exist as a directory, and otherwise stores the INI "networkdata" directory in
' AppSettings.Company if that directory exists.
Imports System.IO

Public Class SplashForm2
    Private Sub dashboard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not Directory.Exists(Convert.ToString(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)) & "\" & AppSettings.AppName & "\data.dat") Then
            MessageBox.Show("Missing folders" & Convert.ToString(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)) & "\" & AppSettings.AppName & "\data.dat", "Setup", MessageBoxButtons.OK)
            Me.Close()
            Application.Exit()
        End If
        Dim startDir As String = AppSettings.IniValue("dir", "networkdata")
        ' Len(startDir) > 1 rejects empty and one-character values, and because And does not
        ' short-circuit, Directory.Exists runs even when startDir is empty.
        If Directory.Exists(startDir) And Len(startDir) > 1 Then
            AppSettings.Company = startDir
        End If
    End Sub
End Class
