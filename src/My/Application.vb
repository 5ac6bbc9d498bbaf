Namespace My
    ' The program's start: the main window is MainForm (an MDI container).
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Global.Reporting.MainForm.AppContext = New Global.MainForm
            Me.MainForm = Global.Reporting.MainForm.AppContext
        End Sub
    End Class
End Namespace
