' Stand-in for the application framework the program is written on: its Windows Forms controls.
Imports System.Windows.Forms
Imports MicroFour.StrataFrame.Business

Namespace MicroFour.StrataFrame.UI.Windows.Forms

    ''' <summary>A form whose bound date pickers are enabled only while its primary business object adds or edits.</summary>
    Public Class StandardForm
        Inherits Form
        Private WithEvents _PrimaryBusinessObject As BusinessLayer

        Public Property PrimaryBusinessObject As BusinessLayer
            Get
                Return _PrimaryBusinessObject
            End Get
            Set(ByVal value As BusinessLayer)
                _PrimaryBusinessObject = value
                ManageReadOnlyState()
            End Set
        End Property

        Private Sub ManageReadOnlyState() Handles _PrimaryBusinessObject.StateChanged
            For Each picker In Controls.OfType(Of DateTimePicker)()
                picker.Enabled = _PrimaryBusinessObject IsNot Nothing AndAlso _PrimaryBusinessObject.EditingState <> BusinessEditingState.Idle
            Next
        End Sub
    End Class

    ''' <summary>Moves through, edits, saves, undoes, adds and deletes the form's primary business object.</summary>
    Public Class MaintenanceFormToolStrip
        Inherits ToolStrip

        Public Property ParentContainer As ContainerControl
        Public Property UseAlternateThemeColors As Boolean

        Public Sub New()
            MyBase.New()
            AddButton("First", Sub(bo) bo.MoveFirst())
            AddButton("Previous", Sub(bo) bo.MovePrevious())
            AddButton("Next", Sub(bo) bo.MoveNext())
            AddButton("Last", Sub(bo) bo.MoveLast())
            AddButton("New", Sub(bo) bo.Add())
            AddButton("Edit", Sub(bo) bo.Edit())
            AddButton("Delete", Sub(bo) bo.DeleteCurrentRow())
            AddButton("Save", Sub(bo) bo.Save())
            AddButton("Undo", Sub(bo) bo.Undo())
        End Sub

        Private Sub AddButton(ByVal text As String, ByVal action As Action(Of BusinessLayer))
            Items.Add(text, Nothing, Sub() action(CType(ParentContainer, StandardForm).PrimaryBusinessObject))
        End Sub
    End Class

    ''' <summary>Shows the BindingField of the business object's current row; a date the user picks is written to it.</summary>
    Public Class DateTimePicker
        Inherits Global.System.Windows.Forms.DateTimePicker

        Private WithEvents _BusinessObject As BusinessLayer
        Private _Showing As Boolean

        Public Property BindingField As String
        Public Property BusinessObjectEvaluated As Boolean

        Public Property BusinessObject As BusinessLayer
            Get
                Return _BusinessObject
            End Get
            Set(ByVal value As BusinessLayer)
                _BusinessObject = value
                ShowValue()
            End Set
        End Property

        Private Sub ShowValue() Handles _BusinessObject.StateChanged
            If _BusinessObject Is Nothing OrElse _BusinessObject.CurrentRow Is Nothing Then Return
            _Showing = True
            Try
                Value = CDate(TypeDescriptor.GetProperties(_BusinessObject)(BindingField).GetValue(_BusinessObject))
            Finally
                _Showing = False
            End Try
        End Sub

        ''' <summary>Mono leaves the focus, and the keys, on a picker that is disabled; it takes none.</summary>
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If Enabled Then MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnValueChanged(ByVal eventargs As EventArgs)
            MyBase.OnValueChanged(eventargs)
            If Not _Showing AndAlso _BusinessObject IsNot Nothing AndAlso _BusinessObject.CurrentRow IsNot Nothing Then
                TypeDescriptor.GetProperties(_BusinessObject)(BindingField).SetValue(_BusinessObject, Value)
            End If
        End Sub
    End Class

    Public Class Label
        Inherits Global.System.Windows.Forms.Label

        Public Property ParentContainer As ContainerControl
        Public Property IgnoreManageReadOnlyState As Boolean
    End Class

End Namespace
