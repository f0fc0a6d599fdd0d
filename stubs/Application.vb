' Stand-in for the application framework the program is written on: its start-up part.
' There is no login form and no gateway window here; the events are raised for the program's
' handlers, and the program ends when its main form closes.
Imports System.Windows.Forms

Namespace MicroFour.StrataFrame.Application

    Public NotInheritable Class StrataFrameApplication
        Public Shared Event SetDataSources()
        Public Shared Event InitializingApplication(ByVal e As InitializingApplicationEventArgs)
        Public Shared Event ShowLoginAndInitializeForm(ByVal e As ShowLoginAndInitFormEventArgs)
        Public Shared Event ShowGateway(ByVal e As ShowGatewayEventArgs)
        Public Shared Event UnhandledExceptionFound(ByVal e As UnhandledExceptionFoundEventArgs)

        Public Shared Sub RunApplication()
            RaiseEvent SetDataSources()
            Dim init As New InitializingApplicationEventArgs()
            RaiseEvent InitializingApplication(init)
            RaiseEvent ShowLoginAndInitializeForm(New ShowLoginAndInitFormEventArgs())
            RaiseEvent ShowGateway(New ShowGatewayEventArgs())
            AddHandler Global.System.Windows.Forms.Application.ThreadException, _
                Sub(sender, e) RaiseEvent UnhandledExceptionFound(New UnhandledExceptionFoundEventArgs(e.Exception))
            Global.System.Windows.Forms.Application.Run(CType(Activator.CreateInstance(init.Forms(0)), Form))
        End Sub
    End Class

    Public Class InitializingApplicationEventArgs
        Inherits EventArgs
        ''' <summary>The form types of the application; the first is the main form.</summary>
        Public ReadOnly Property Forms As New List(Of Type)
    End Class

    Public Class ShowLoginAndInitFormEventArgs
        Inherits EventArgs
    End Class

    Public Class ShowGatewayEventArgs
        Inherits EventArgs
        Public Property ShowGatewayAfterMainFormClose As Boolean = True
    End Class

    Public Class UnhandledExceptionFoundEventArgs
        Inherits EventArgs
        Public Sub New(ByVal exception As Exception)
            Me.Exception = exception
        End Sub
        Public ReadOnly Property Exception As Exception
    End Class

End Namespace
