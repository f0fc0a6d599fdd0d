' Starts a StrataFrame Windows Forms application by attaching handlers to the framework's startup
' events and then handing control to RunApplication, which raises those events. SetDataSources
' registers the one required database connection, InitApplication queues MainForm and sets message
' localization, and ShowGateway stops the gateway from reappearing after the main form closes. The
' login and unhandled-exception handlers are left empty. All subscriptions come before
' RunApplication so that they are in place when the framework raises the events.
Imports MicroFour.StrataFrame.Application
Imports MicroFour.StrataFrame.Messaging
Imports MicroFour.StrataFrame.Data
Imports MicroFour.StrataFrame.UI

Public NotInheritable Class AppMain

    <STAThread()> _
    Public Shared Sub Main()

        ' Visual styles must be enabled before any form is created, or the controls render with
        ' the classic look.
        System.Windows.Forms.Application.EnableVisualStyles()

        'Application Delegate Subscriptions
        AddHandler StrataFrameApplication.ShowGateway, AddressOf ShowGateway
        AddHandler StrataFrameApplication.InitializingApplication, AddressOf InitApplication
        AddHandler StrataFrameApplication.SetDataSources, AddressOf SetDataSources
        AddHandler StrataFrameApplication.UnhandledExceptionFound, AddressOf UnhandledExceptionFound
        AddHandler StrataFrameApplication.ShowLoginAndInitializeForm, AddressOf ShowLoginAndInitMainForm

        StrataFrameApplication.RunApplication()

        End

    End Sub

    Private Shared Sub SetDataSources()
        ConnectionManager.ApplicationKey = "DateTimePickerNullIssue"
        ConnectionManager.ApplicationDefaultTitle = "DateTimePickerNullIssue Connection"
        ConnectionManager.ApplicationDefaultDescription = "This application connection is used by DateTimePickerNullIssue"

        ConnectionManager.AddRequiredDataSourceItem("", "SQL Connection", _
                   DataSourceTypeOptions.Undefined, "MyDatabase", _
                   "This connection is used by WindowsApplication1.")

        ' SetConnections runs last so that it sees the required data source item registered just
        ' above.
        ConnectionManager.SetConnections()
    End Sub

    Private Shared Sub ShowGateway(ByVal e As ShowGatewayEventArgs)
        e.ShowGatewayAfterMainFormClose = False
    End Sub
    Private Shared Sub ShowLoginAndInitMainForm(ByVal e As ShowLoginAndInitFormEventArgs)
        'Do Nothing
    End Sub
    Private Shared Sub InitApplication(ByVal e As InitializingApplicationEventArgs)
        e.Forms.Add(GetType(MainForm))
        Localization.MessageKeyType = Messaging.MessageKeyDataType.SystemMessageKey
        ' The locale is looked up with the same key assigned to ConnectionManager.ApplicationKey.
        Localization.MessageLocaleID = Localization.GetActiveLanguage("DateTimePickerNullIssue")
    End Sub
    Private Shared Sub UnhandledExceptionFound(ByVal e As UnhandledExceptionFoundEventArgs)
        'Do Nothing
    End Sub
End Class
