' Stand-in for the application framework the program is written on: its connection manager and
' data access. The program's SQL Server is not to be had here, so the data access hands on to
' SQLite through Mono.Data.Sqlite, with a connection string from the program's App.config.
Imports System.Configuration
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace MicroFour.StrataFrame.Data

    Public Enum DataSourceTypeOptions
        Undefined
    End Enum

    Public NotInheritable Class ConnectionManager
        Public Shared Property ApplicationKey As String
        Public Shared Property ApplicationDefaultTitle As String
        Public Shared Property ApplicationDefaultDescription As String

        ' Title of each required data source by its key, and the connection string it was given.
        Private Shared ReadOnly _RequiredItems As New Dictionary(Of String, String)
        Private Shared ReadOnly _Connections As New Dictionary(Of String, String)

        Public Shared Sub AddRequiredDataSourceItem(ByVal dataSourceKey As String, ByVal title As String, _
                ByVal type As DataSourceTypeOptions, ByVal database As String, ByVal description As String)
            _RequiredItems(dataSourceKey) = title
        End Sub

        ''' <summary>
        ''' Gives each required data source the connection string that the application's settings
        ''' hold under the application key followed by the data source key.
        ''' </summary>
        Public Shared Sub SetConnections()
            For Each item In _RequiredItems
                Dim setting = ConfigurationManager.ConnectionStrings(ApplicationKey & item.Key)
                If setting Is Nothing Then
                    Throw New ConfigurationErrorsException(String.Format( _
                        "{0}: the settings hold no connection string ""{0}{1}"" for the data source ""{2}"".", _
                        ApplicationKey, item.Key, item.Value))
                End If
                _Connections(item.Key) = setting.ConnectionString
            Next
        End Sub

        ''' <summary>
        ''' A command on an open connection to the data source; disposing the command closes it.
        ''' SQL Server's "Select Top n ..." is handed to SQLite as "Select ... LIMIT n".
        ''' </summary>
        Friend Shared Function CreateCommand(ByVal dataSourceKey As String, ByVal sql As String) As SqliteCommand
            Dim connection As New SqliteConnection(_Connections(dataSourceKey))
            connection.Open()
            Dim command = connection.CreateCommand()
            command.CommandText = Regex.Replace(sql, "^\s*select\s+top\s+(\d+)\s+(.*)$", "Select $2 LIMIT $1", _
                                                RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            AddHandler command.Disposed, Sub() connection.Dispose()
            Return command
        End Function
    End Class

End Namespace
