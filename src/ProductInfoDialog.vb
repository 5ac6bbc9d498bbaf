'****************************************************************
' ProductInfoDialog: the product information box that the licence
' window's details button opens (name, version, copyright).
'****************************************************************
Public Class ProductInfoDialog

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub ProductInfoDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = My.Application.Info.Title
        InfoLabel.Text = My.Application.Info.ProductName & vbCrLf & My.Application.Info.Version.ToString & vbCrLf & My.Application.Info.Copyright
    End Sub

End Class
