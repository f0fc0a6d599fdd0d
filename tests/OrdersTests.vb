''' <summary>
''' Tests OrdersBO on its own against the test database. FilledOrders reads the two stored orders
''' with the SQL Server form "Select Top 100", which the data access hands to SQLite rewritten as a
''' LIMIT. The tests check both the object's fields and what ReadBack finds in the table.
''' </summary>
Public Class OrdersTests

    Private Shared Function FilledOrders() As OrdersBO
        TestDatabase.Use()
        Dim orders As New OrdersBO()
        orders.FillDataTable("Select Top 100 * From Orders")
        Return orders
    End Function

    <Fact>
    Public Sub Fill_ShowsTheFirstOrder_WithItsNullReceivedDateAs1800_AndIsClean()
        Dim orders = FilledOrders()
        Assert.Equal(2, orders.Count)
        Assert.Equal(FirstCreated, orders.or_Created)
        Assert.Equal(#1/1/1800#, orders.ReceivedDate)
        Assert.False(orders.IsDirty)
    End Sub

    <Fact>
    Public Sub Moves_StayWithinTheOrders()
        Dim orders = FilledOrders()
        ' From the first row MovePrevious asks for index -1, which is clamped to 0; from the last,
        ' MoveNext asks for 2, which is clamped to 1.
        orders.MovePrevious()
        Assert.Equal(FirstCreated, orders.or_Created)
        orders.MoveLast()
        orders.MoveNext()
        Assert.Equal(SecondCreated, orders.or_Created)
        orders.MoveFirst()
        Assert.Equal(FirstCreated, orders.or_Created)
    End Sub

    <Fact>
    Public Sub Save_Stores1800AsNull_AndANewDate_ThenIsClean()
        Dim orders = FilledOrders()
        Dim dirtySeen As New List(Of Boolean)
        ' Records IsDirty at each IsDirtyChanged, to show that the event fires only when the value
        ' flips.
        AddHandler orders.IsDirtyChanged, Sub() dirtySeen.Add(orders.IsDirty)
        orders.or_Created = #6/30/2010#
        ' Moving away keeps the first row's change pending, so Save writes both rows.
        orders.MoveNext()
        orders.ReceivedDate = #1/1/1800#
        Assert.True(orders.Save())
        ' The first change flips to True and the second, already dirty, raises nothing. After both
        ' rows are saved and accepted, the state flips back to False.
        Assert.Equal({True, False}, dirtySeen)
        Assert.Equal(#6/30/2010#, CDate(ReadBack("SELECT or_Created FROM Orders WHERE or_ponumber = 'PO-1'")))
        Assert.Equal(DBNull.Value, ReadBack("SELECT ReceivedDate FROM Orders WHERE or_ponumber = 'PO-2'"))
    End Sub

    <Fact>
    Public Sub Save_WithABrokenRule_WritesNothing()
        TestDatabase.Use()
        Dim orders As New OrdersWithoutPONumbers()
        orders.FillDataTable("Select Top 100 * From Orders")
        orders.or_Created = #6/30/2010#
        Assert.False(orders.Save())
        ' Save returns before writing any row, so the change stays pending in the table.
        Assert.True(orders.IsDirty)
        Assert.Equal(FirstCreated, CDate(ReadBack("SELECT or_Created FROM Orders WHERE or_ponumber = 'PO-1'")))
    End Sub

    Private Class OrdersWithoutPONumbers
        Inherits OrdersBO
        Public Sub New()
            ' This rule breaks on every check, so Save refuses whichever row is current.
            AddHandler CheckRulesOnCurrentRow, Sub() AddBrokenRule(OrdersBOFieldNames.or_ponumber, "A PO number is not allowed.")
        End Sub
    End Class

    <Fact>
    Public Sub Undo_RestoresTheStoredValues()
        Dim orders = FilledOrders()
        orders.MoveNext()
        orders.ReceivedDate = #1/1/1800#
        ' RejectChanges restores the values read from the database.
        orders.Undo()
        Assert.Equal(SecondReceived, orders.ReceivedDate)
        Assert.False(orders.IsDirty)
    End Sub

    <Fact>
    Public Sub AddAndSave_InsertsAnOrder_WithTheKeyTheDatabaseGives()
        Dim orders = FilledOrders()
        Dim defaultsSet = False
        AddHandler orders.SetDefaultValues, Sub() defaultsSet = True
        orders.Add()
        Assert.True(defaultsSet)
        orders.or_ponumber = "PO-3"
        Assert.True(orders.Save())
        ' The key comes from last_insert_rowid after the insert, the next one after the two stored
        ' orders. SQLite gives it back as a Long, hence 3L.
        Assert.Equal(3, orders.or_pk)
        Assert.Equal(3L, ReadBack("SELECT or_pk FROM Orders WHERE or_ponumber = 'PO-3'"))
    End Sub

    <Fact>
    Public Sub DeleteCurrentRow_RemovesTheOrderFromTheDatabase()
        Dim orders = FilledOrders()
        ' The DELETE is written at once. Navigate keeps index 0, which now holds the former second
        ' order.
        orders.DeleteCurrentRow()
        Assert.Equal(1, orders.Count)
        Assert.Equal(SecondCreated, orders.or_Created)
        Assert.Equal(0L, ReadBack("SELECT COUNT(*) FROM Orders WHERE or_ponumber = 'PO-1'"))
    End Sub
End Class
