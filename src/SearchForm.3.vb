Partial Public Class SearchForm

    Inherits System.Windows.Forms.Form

End Class
