' Keeps a test from waiting for ever on a message box or a modal dialog: while a guarded block
' runs, any modal window that opens is answered "No" (the answer that stops the program's retry
' loops) and named, so the test can fail with what it showed instead of hanging.
Public NotInheritable Class ModalGuard
    Implements IDisposable

    Private ReadOnly _timer As New Timer With {.Interval = 200}
    Public ReadOnly Shown As New List(Of String)

    Public Sub New()
        AddHandler _timer.Tick, AddressOf Answer
        _timer.Start()
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If f.Modal Then
                Dim text As String = f.GetType().Name & ": " & f.Text
                Dim message = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                If message IsNot Nothing Then text &= " | " & CStr(message.GetValue(f))
                ' where the program opened it: its own frames of the waiting call stack
                For Each frame In New Diagnostics.StackTrace().GetFrames()
                    Dim m = frame.GetMethod()
                    If m IsNot Nothing AndAlso m.DeclaringType IsNot Nothing AndAlso m.DeclaringType.Assembly.GetName().Name = "App" Then text &= " < " & m.DeclaringType.Name & "." & m.Name
                Next
                Shown.Add(text)
                f.DialogResult = DialogResult.No
            End If
        Next
    End Sub

    ' The windows that were answered, one a line ("" when none opened).
    Public ReadOnly Property Report As String
        Get
            Return String.Join(vbLf, Shown)
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop()
        _timer.Dispose()
    End Sub
End Class
