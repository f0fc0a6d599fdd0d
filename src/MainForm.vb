' Fills OrdersBO1 with up to 100 Orders rows when its parent form loads, and shows the object's
' IsDirty state in lblIsDirty whenever it changes.
Imports MicroFour.StrataFrame.UI

Public Class MainForm

    Private Sub OrdersBO1_IsDirtyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrdersBO1.IsDirtyChanged
        lblIsDirty.Text = OrdersBO1.IsDirty.ToString
    End Sub

    Private Sub OrdersBO1_ParentFormLoading() Handles OrdersBO1.ParentFormLoading
        OrdersBO1.FillDataTable("Select Top 100 * From Orders")
    End Sub
End Class
