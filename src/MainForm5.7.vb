' Click handlers for the level menu items, each of which stores a fixed number in the form's
' CurrentLevel property.
Partial Public Class MainForm5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Handles clause runs this on every Level11MenuItem click; it ignores sender and e and
    ''' sets CurrentLevel to 11 whatever it was before.
    ''' </summary>
    Private Sub SetLevel11(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Level11MenuItem.Click
        Me.CurrentLevel = 11
    End Sub

    Private Sub SetLevel13(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Level13MenuItem.Click
        Me.CurrentLevel = 13
    End Sub

    Private Sub SetLevel14(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Level14MenuItem.Click
        Me.CurrentLevel = 14
    End Sub

    ''' <summary>
    ''' Each handler works on its own, so their order in the file does not matter and the 18 handler
    ''' can come before the 17 one.
    ''' </summary>
    Private Sub SetLevel18(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Level18MenuItem.Click
        Me.CurrentLevel = 18
    End Sub

    Private Sub SetLevel17(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Level17MenuItem.Click
        Me.CurrentLevel = 17
    End Sub

    Private Sub SetLevel19(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Level19MenuItem.Click
        Me.CurrentLevel = 19
    End Sub

    Private Sub SetLevel20(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Level20MenuItem.Click
        Me.CurrentLevel = 20
    End Sub

End Class
