''' <summary>
''' The coordinate dialog opened when the location editor setting is off (ScheduleForm2, MainForm):
''' the same form as CoordinateEditorForm, with the caller's names for the coordinates and the record.
''' </summary>
Public Class ItemViewDialog
    Inherits CoordinateEditorForm

    Public Property CodeText() As String
        Get
            Return CurrentUser
        End Get
        Set(ByVal Value As String)
            CurrentUser = Value
        End Set
    End Property

    Public Property SourceText() As String
        Get
            Return CurrentFilter
        End Get
        Set(ByVal Value As String)
            CurrentFilter = Value
        End Set
    End Property

End Class
