''' <summary>
''' Drives a shown MainForm the way a user would. ShownMainForm gives a new form over the test
''' database, and Click presses a toolstrip button found by its text. Each test then checks the two
''' date pickers, the dirty label, the object's row count or what reached the Orders table.
''' </summary>
Public Class MainFormTests

    Private Shared Function ShownMainForm() As MainForm
        TestDatabase.Use()
        Dim form As New MainForm()
        form.Show()
        ' Lets the messages queued by showing the form be handled before any check reads the
        ' controls.
        Application.DoEvents()
        Return form
    End Function

    Private Shared Sub Click(ByVal form As MainForm, ByVal button As String)
        ' Single throws unless exactly one item carries that text, so a renamed or doubled button
        ' fails the test here rather than clicking the wrong one.
        form.MaintenanceFormToolStrip1.Items.Cast(Of ToolStripItem)().Single(Function(item) item.Text = button).PerformClick()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub Showing_PutsTheFirstOrderInThePickers_ReadOnly_AndNotDirty()
        Using form = ShownMainForm()
            Assert.Equal(FirstCreated, form.DateTimePicker1.Value)
            Assert.Equal(#1/1/1800#, form.DateTimePicker2.Value)
            ' The object is Idle after its fill, and the form enables its pickers only while it
            ' adds or edits.
            Assert.False(form.DateTimePicker2.Enabled)
            Assert.Equal("False", form.lblIsDirty.Text)
            Click(form, "Next")
            Assert.Equal(SecondCreated, form.DateTimePicker1.Value)
            Assert.Equal(SecondReceived, form.DateTimePicker2.Value)
            Assert.Equal("False", form.lblIsDirty.Text)
        End Using
    End Sub

    <Fact>
    Public Sub EditAndSave_StoreThePickedDate_AndDirtyGoesBackToFalse()
        Using form = ShownMainForm()
            Click(form, "Edit")
            Assert.True(form.DateTimePicker2.Enabled)
            form.DateTimePicker2.Value = #5/4/2009#
            Assert.Equal("True", form.lblIsDirty.Text)
            Click(form, "Save")
            Assert.Equal("False", form.lblIsDirty.Text)
            Assert.Equal(#5/4/2009#, CDate(ReadBack("SELECT ReceivedDate FROM Orders WHERE or_ponumber = 'PO-1'")))
        End Using
    End Sub

    <Fact>
    Public Sub Undo_PutsTheStoredDateBack()
        Using form = ShownMainForm()
            Click(form, "Next")
            Click(form, "Edit")
            form.DateTimePicker1.Value = #5/4/2009#
            Click(form, "Undo")
            Assert.Equal(SecondCreated, form.DateTimePicker1.Value)
            Assert.Equal("False", form.lblIsDirty.Text)
        End Using
    End Sub

    <Fact>
    Public Sub New_ShowsTheNewOrder_AndDeletingEveryOrderLeavesNothingToShow()
        Using form = ShownMainForm()
            Click(form, "New")
            ' Add fills every date column of the new row with today, so the new order's created
            ' date shows as today.
            Assert.Equal(Date.Today, form.DateTimePicker1.Value)
            Click(form, "Undo")
            ' Undo drops the added row and leaves the two stored orders; each Delete removes the
            ' current one, which ends with a count of 0.
            Click(form, "Delete")
            Click(form, "Delete")
            Assert.Equal(0, form.OrdersBO1.Count)
            ' With no rows, Navigate clamps the index to Max(0, Min(1, -1)) = 0 and CurrentRow is
            ' Nothing, so the pickers skip showing and Next must not throw.
            Click(form, "Next")
        End Using
    End Sub
End Class
