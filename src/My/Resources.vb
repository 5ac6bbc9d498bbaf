Namespace My.Resources

    '******************************************
    '** The program's resources (no .resx here):
    '** texts stay empty unless a job needs a
    '** working value; images are blank placeholders
    '******************************************
    Friend Module Resources

        Friend ReadOnly Property CalSaturdayAbv() As String
            Get
                Return "Sat"
            End Get
        End Property

        Friend ReadOnly Property CalMondayAbv() As String
            Get
                Return "Mon"
            End Get
        End Property

        Friend ReadOnly Property CalSundayAbv() As String
            Get
                Return "Sun"
            End Get
        End Property

        Friend ReadOnly Property err() As String
            Get
                Return ""
            End Get
        End Property

        Friend ReadOnly Property ErrorLicense() As String
            Get
                Return ""
            End Get
        End Property

        Friend ReadOnly Property gku() As String
            Get
                Return ""
            End Get
        End Property

        Friend ReadOnly Property gmk() As String
            Get
                Return ""
            End Get
        End Property

        Friend ReadOnly Property gmo() As String
            Get
                Return ""
            End Get
        End Property

        Friend ReadOnly Property Gobacktosign() As String
            Get
                Return ""
            End Get
        End Property

        Friend ReadOnly Property gox() As String
            Get
                Return ""
            End Get
        End Property

        Friend ReadOnly Property grj() As String
            Get
                Return ""
            End Get
        End Property

        Friend ReadOnly Property gsi() As String
            Get
                Return ""
            End Get
        End Property

        Friend ReadOnly Property gvr() As String
            Get
                Return ""
            End Get
        End Property

        Friend ReadOnly Property gxm() As String
            Get
                Return ""
            End Get
        End Property

        Friend ReadOnly Property hai() As String
            Get
                Return ""
            End Get
        End Property

        Friend ReadOnly Property hbd() As String
            Get
                Return ""
            End Get
        End Property

        Friend ReadOnly Property lmo() As String
            Get
                Return "Microsoft Sans Serif"
            End Get
        End Property

        Friend ReadOnly Property local() As String
            Get
                Return ""
            End Get
        End Property

        Friend ReadOnly Property local3() As String
            Get
                Return ""
            End Get
        End Property

        Friend ReadOnly Property Monday() As String
            Get
                Return "Monday"
            End Get
        End Property

        Friend ReadOnly Property Online() As String
            Get
                Return ""
            End Get
        End Property

        Friend ReadOnly Property Saturday() As String
            Get
                Return "Saturday"
            End Get
        End Property

        Friend ReadOnly Property SessionError() As String
            Get
                Return ""
            End Get
        End Property

        Friend ReadOnly Property Starthtml() As String
            Get
                Return ""
            End Get
        End Property

        Friend ReadOnly Property Sunday() As String
            Get
                Return "Sunday"
            End Get
        End Property

        Friend ReadOnly Property BitmapFirst() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(1, 1)
            End Get
        End Property

        Friend ReadOnly Property BitmapSecond() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(1, 1)
            End Get
        End Property

    End Module

End Namespace
