' Exposes three private fields as read-write properties, each getter and setter passing straight
' through to one backing field without checks.
Partial Public Class CoordinateEditorForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Reads and writes _currentLocText as given, Nothing included.
    ''' </summary>
    Public Property CurrentFilter() As String
        Get
            Return _currentLocText
        End Get
        Set(ByVal Value As String)
            _currentLocText = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores into _coordinateInput, replacing its previous value.
    ''' </summary>
    Public Property CurrentUser() As String
        Get
            Return _coordinateInput
        End Get
        Set(ByVal Value As String)
            _coordinateInput = Value
        End Set
    End Property

    ''' <summary>
    ''' Keeps the given DataRow reference in _currentRow.
    ''' </summary>
    Public Property SelectedRow() As DataRow
        Get
            Return _currentRow
        End Get
        Set(ByVal Value As DataRow)
            _currentRow = Value
        End Set
    End Property

End Class
