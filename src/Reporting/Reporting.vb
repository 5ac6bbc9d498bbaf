Namespace Reporting
    ' The names the code uses for the command line, the machine and the user.
    Friend Module ApplicationContext
        Public ReadOnly Property Arguments As My.MyApplication
            Get
                Return My.Application
            End Get
        End Property
        Public ReadOnly Property Host As Microsoft.VisualBasic.Devices.Computer
            Get
                Return My.Computer
            End Get
        End Property
        Public ReadOnly Property Product As Microsoft.VisualBasic.ApplicationServices.User
            Get
                Return My.User
            End Get
        End Property
    End Module
End Namespace

Namespace Reporting.MainForm
    ' The main window of the running program.
    Friend Module MainWindow
        Public AppContext As Global.MainForm
    End Module
End Namespace
