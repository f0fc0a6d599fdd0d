Imports System.Reflection
Imports Mono.Data.Sqlite

' The tests share the working directory, where the program's connection string points.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A new SQLite database made from the program's Orders.sql, in a folder of its own, with two
''' orders: the first with a NULL ReceivedDate, the second with one.
''' </summary>
Friend Module TestDatabase
    Friend ReadOnly FirstCreated As Date = #1/15/2008#
    Friend ReadOnly SecondCreated As Date = #2/20/2008#
    Friend ReadOnly SecondReceived As Date = #3/1/2008#

    ''' <summary>Makes the database and returns its folder.</summary>
    Friend Function Create() As String
        Dim folder = NewFolder()
        Using connection As New SqliteConnection("Data Source=" & Path.Combine(folder, "orders.db"))
            connection.Open()
            Using command = connection.CreateCommand()
                command.CommandText = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Orders.sql")) & _
                    "INSERT INTO Orders (or_cust_pk, or_ponumber, or_Created, or_Version, ReceivedDate) VALUES (1, 'PO-1', @first, 1, NULL), (2, 'PO-2', @second, 1, @received);"
                command.Parameters.AddWithValue("@first", FirstCreated)
                command.Parameters.AddWithValue("@second", SecondCreated)
                command.Parameters.AddWithValue("@received", SecondReceived)
                command.ExecuteNonQuery()
            End Using
        End Using
        Return folder
    End Function

    ''' <summary>A new empty folder.</summary>
    Friend Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function

    ''' <summary>Makes the database, works in its folder and sets the connections up as the program's start does.</summary>
    Friend Sub Use()
        Environment.CurrentDirectory = Create()
        GetType(AppMain).GetMethod("SetDataSources", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
    End Sub

    ''' <summary>The first value that the SQL reads from the database in use.</summary>
    Friend Function ReadBack(ByVal sql As String) As Object
        Using connection As New SqliteConnection("Data Source=orders.db")
            connection.Open()
            Using command = connection.CreateCommand()
                command.CommandText = sql
                Return command.ExecuteScalar()
            End Using
        End Using
    End Function
End Module
