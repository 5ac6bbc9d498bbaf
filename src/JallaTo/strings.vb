Namespace JallaTo

    '******************************************
    '** Shared texts of the dialogs: unknown
    '** texts stay empty unless a job needs a
    '** working value (a format, a font name)
    '******************************************
    Friend NotInheritable Class strings

        Friend Shared ReadOnly Property mvar_476() As String
            Get
                Return ""
            End Get
        End Property

        Friend Shared ReadOnly Property mvar_493() As String
            Get
                Return ""
            End Get
        End Property

        Friend Shared ReadOnly Property mvar_506() As String
            Get
                Return ""
            End Get
        End Property

        Friend Shared ReadOnly Property mvar_548() As String
            Get
                Return ""
            End Get
        End Property

        Friend Shared ReadOnly Property mvar_564() As String
            Get
                Return ""
            End Get
        End Property

        Friend Shared ReadOnly Property mvar_566() As String
            Get
                Return ""
            End Get
        End Property

        Friend Shared ReadOnly Property mvar_575() As String
            Get
                Return ""
            End Get
        End Property

        Friend Shared ReadOnly Property mvar_588() As String
            Get
                Return "Microsoft Sans Serif"
            End Get
        End Property

        Friend Shared ReadOnly Property mvar_598() As String
            Get
                Return ""
            End Get
        End Property

        Friend Shared ReadOnly Property mvar_611() As String
            Get
                Return ""
            End Get
        End Property

        Friend Shared ReadOnly Property mvar_617() As String
            Get
                Return "HH:mm"
            End Get
        End Property

        Friend Shared ReadOnly Property mvar_693() As String
            Get
                Return ""
            End Get
        End Property

        Friend Shared ReadOnly Property mvar_775() As String
            Get
                Return ""
            End Get
        End Property

        Friend Shared ReadOnly Property mvar_820() As String
            Get
                Return ""
            End Get
        End Property

        Friend Shared ReadOnly Property mvar_851() As String
            Get
                Return ""
            End Get
        End Property

        Friend Shared ReadOnly Property mvar_862() As String
            Get
                Return ""
            End Get
        End Property

        Friend Shared ReadOnly Property mvar_869() As String
            Get
                Return ""
            End Get
        End Property

        Friend Shared ReadOnly Property mvar_872() As String
            Get
                Return ""
            End Get
        End Property

        Friend Shared ReadOnly Property mvar_885() As String
            Get
                Return ""
            End Get
        End Property

        Friend Shared ReadOnly Property mvar_886() As String
            Get
                Return ""
            End Get
        End Property

        Friend Shared ReadOnly Property mvar_913() As String
            Get
                Return ""
            End Get
        End Property

    End Class

End Namespace
