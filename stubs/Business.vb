' Stand-in for the application framework the program is written on: its business object base
' class. A business object holds the rows of its table, one of them current, reads them with the
' given SQL and writes its changes back with parameterised INSERT, UPDATE and DELETE.
Imports System.Runtime.Serialization
Imports System.Windows.Forms
Imports MicroFour.StrataFrame.Data
Imports MicroFour.StrataFrame.Security

Namespace MicroFour.StrataFrame.Business

    Public Enum BusinessEditingState
        Idle
        Editing
        Adding
    End Enum

    Public MustInherit Class BusinessLayer
        Inherits Component
        Implements ICustomTypeDescriptor

        Private WithEvents _Table As DataTable
        Private _Index As Integer
        Private _IsDirty As Boolean
        Private ReadOnly _BrokenRules As New List(Of String)
        Private _ParentContainer As ContainerControl

        Public Event ParentFormLoading()
        Public Event IsDirtyChanged As EventHandler
        Public Event CheckRulesOnCurrentRow(ByVal e As CheckRulesEventArgs)
        Public Event SetDefaultValues()
        ''' <summary>Raised when the current row, the values read from the database or the editing state change.</summary>
        Public Event StateChanged As EventHandler

        Public Sub New()
            _Table = NewTable()
        End Sub

        ''' <summary>
        ''' In this stub the serialized state in info is ignored and the object starts with an empty
        ''' table; a deserialization constructor of a serializable framework class restores the
        ''' object's data from info.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            Me.New()
        End Sub

        ''' <summary>
        ''' In this stub RequiredFields is only stored, and Save never checks it; the framework's
        ''' Save also adds a broken rule for each required field left empty.
        ''' </summary>
        Public Overridable Property RequiredFields As RequiredFieldsCollection
        Public Overridable Property ParentRelationship As IBusinessParentRelationship
        Public Property SynchronizingObject As ISynchronizeInvoke
        Public ReadOnly Property EditingState As BusinessEditingState

        ''' <summary>The container of the business object; a form raises ParentFormLoading when it loads.</summary>
        Public Property ParentContainer As ContainerControl
            Get
                Return _ParentContainer
            End Get
            Set(ByVal value As ContainerControl)
                _ParentContainer = value
                Dim form = TryCast(value, Form)
                If form IsNot Nothing Then AddHandler form.Load, Sub() RaiseEvent ParentFormLoading()
            End Set
        End Property

        Protected MustOverride ReadOnly Property AllFieldNames As String
        Public MustOverride ReadOnly Property Database As String
        Public MustOverride ReadOnly Property PrimaryKeyFields As String()
        Public MustOverride ReadOnly Property TableName As String
        Public MustOverride ReadOnly Property TableSchema As String
        Public MustOverride ReadOnly Property AllFieldsList As List(Of String)
        Public MustOverride ReadOnly Property FieldDbTypes As Dictionary(Of String, DbType)
        Public MustOverride ReadOnly Property FieldEnums As BusinessLayerFieldEnumDictionary
        Public MustOverride ReadOnly Property FieldLengths As Dictionary(Of String, Integer)
        Public MustOverride ReadOnly Property FieldNativeDbTypes As Dictionary(Of String, Integer)
        Public MustOverride ReadOnly Property FieldPermissionKeys As Dictionary(Of String, String)
        Protected MustOverride ReadOnly Property AreCustomDescriptorsEvaluated As Boolean
        Protected MustOverride ReadOnly Property PropertyDescriptors As PropertyDescriptorDictionary
        Protected MustOverride Function CreateTableSchema() As DataColumn()
        Public MustOverride Function GetFieldEnumType() As Type
        Protected MustOverride Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
        Protected MustOverride Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)

        ''' <summary>The current row; Nothing when there are no rows.</summary>
        Public ReadOnly Property CurrentRow As DataRow
            Get
                Return If(_Index < Count, _Table.Rows(_Index), Nothing)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _Table.Rows.Count
            End Get
        End Property

        ''' <summary>True while the rows hold changes not yet saved.</summary>
        Public ReadOnly Property IsDirty As Boolean
            Get
                Return _Table.Rows.Cast(Of DataRow)().Any(Function(row) row.RowState <> DataRowState.Unchanged)
            End Get
        End Property

        ''' <summary>Replaces the rows with those the SQL selects; the first becomes current.</summary>
        Public Sub FillDataTable(ByVal sql As String)
            Dim table = NewTable()
            Using command = ConnectionManager.CreateCommand("", sql)
                table.Load(command.ExecuteReader())
            End Using
            _Table = table
            _EditingState = BusinessEditingState.Idle
            Navigate(0)
        End Sub

        Public Sub MoveFirst()
            Navigate(0)
        End Sub

        Public Sub MovePrevious()
            Navigate(_Index - 1)
        End Sub

        Public Sub MoveNext()
            Navigate(_Index + 1)
        End Sub

        Public Sub MoveLast()
            Navigate(Count - 1)
        End Sub

        ''' <summary>Adds a row that every field's getter can read and makes it current.</summary>
        Public Sub Add()
            Dim row = _Table.NewRow()
            For Each column As DataColumn In _Table.Columns
                If column.DataType Is GetType(Date) Then
                    row(column) = Date.Today
                ElseIf column.DataType Is GetType(String) Then
                    row(column) = ""
                Else
                    row(column) = Convert.ChangeType(0, column.DataType)
                End If
            Next
            _Table.Rows.Add(row)
            _EditingState = BusinessEditingState.Adding
            RaiseEvent SetDefaultValues()
            Navigate(Count - 1)
        End Sub

        Public Sub Edit()
            _EditingState = BusinessEditingState.Editing
            Navigate(_Index)
        End Sub

        ''' <summary>
        ''' Checks the rules on the current row and, when none is broken, writes every added,
        ''' changed and deleted row to the database. Returns whether it saved.
        ''' </summary>
        Public Function Save() As Boolean
            _BrokenRules.Clear()
            If CurrentRow IsNot Nothing Then RaiseEvent CheckRulesOnCurrentRow(New CheckRulesEventArgs())
            If _BrokenRules.Count > 0 Then Return False
            For Each row In _Table.Rows.Cast(Of DataRow)().Where(Function(r) r.RowState <> DataRowState.Unchanged).ToList()
                SaveRow(row)
            Next
            _EditingState = BusinessEditingState.Idle
            Navigate(_Index)
            Return True
        End Function

        ''' <summary>Throws away the changes not yet saved.</summary>
        Public Sub Undo()
            _Table.RejectChanges()
            _EditingState = BusinessEditingState.Idle
            Navigate(_Index)
        End Sub

        ''' <summary>Deletes the current row, from the database too.</summary>
        Public Sub DeleteCurrentRow()
            Dim row = CurrentRow
            If row Is Nothing Then Return
            row.Delete()
            ' A row that was only added is gone at once; one that was saved is deleted in the database.
            If row.RowState = DataRowState.Deleted Then SaveRow(row)
            Navigate(_Index)
        End Sub

        Protected Sub AddBrokenRule(ByVal Field As [Enum], ByVal ErrorMessage As String)
            AddBrokenRule(Field.ToString(), ErrorMessage)
        End Sub

        Protected Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
            _BrokenRules.Add(FieldName & ": " & ErrorMessage)
        End Sub

        ''' <summary>
        ''' In this stub the key itself is stored as the broken rule's message; the framework's
        ''' ByKey methods look up the localized message under that key.
        ''' </summary>
        Protected Sub AddBrokenRuleByKey(ByVal Field As [Enum], ByVal ErrorMessageKey As String)
            AddBrokenRule(Field.ToString(), ErrorMessageKey)
        End Sub

        Protected Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
            AddBrokenRule(FieldName, ErrorMessageKey)
        End Sub

        Private Function NewTable() As DataTable
            Dim table As New DataTable(TableName)
            table.Columns.AddRange(CreateTableSchema())
            Return table
        End Function

        ''' <summary>Makes the row at index, kept within the rows, current and raises StateChanged.</summary>
        Private Sub Navigate(ByVal index As Integer)
            _Index = Math.Max(0, Math.Min(index, Count - 1))
            CheckDirty()
            RaiseEvent StateChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub CheckDirty() Handles _Table.RowChanged
            If IsDirty <> _IsDirty Then
                _IsDirty = Not _IsDirty
                RaiseEvent IsDirtyChanged(Me, EventArgs.Empty)
            End If
        End Sub

        ''' <summary>Writes one added, changed or deleted row; an added row gets the key the database assigned.</summary>
        Private Sub SaveRow(ByVal row As DataRow)
            Dim keys = PrimaryKeyFields
            Dim fields = AllFieldsList.Where(Function(field) Not keys.Contains(field))
            Dim where = String.Join(" AND ", keys.Select(Function(key) String.Format("[{0}] = @{0}", key)))
            Dim sql As String
            Select Case row.RowState
                Case DataRowState.Added
                    sql = String.Format("INSERT INTO [{0}] ({1}) VALUES ({2}); SELECT last_insert_rowid()", TableName, _
                                        String.Join(", ", fields.Select(Function(field) "[" & field & "]")), _
                                        String.Join(", ", fields.Select(Function(field) "@" & field)))
                Case DataRowState.Modified
                    sql = String.Format("UPDATE [{0}] SET {1} WHERE {2}", TableName, _
                                        String.Join(", ", fields.Select(Function(field) String.Format("[{0}] = @{0}", field))), where)
                Case Else
                    sql = String.Format("DELETE FROM [{0}] WHERE {1}", TableName, where)
            End Select
            Dim version = If(row.RowState = DataRowState.Deleted, DataRowVersion.Original, DataRowVersion.Current)
            Using command = ConnectionManager.CreateCommand("", sql)
                For Each field In AllFieldsList
                    Dim parameter = command.CreateParameter()
                    parameter.ParameterName = "@" & field
                    parameter.DbType = FieldDbTypes(field)
                    parameter.Value = row(field, version)
                    command.Parameters.Add(parameter)
                Next
                Dim key = command.ExecuteScalar()
                If row.RowState = DataRowState.Added Then row(keys(0)) = key
            End Using
            row.AcceptChanges()
        End Sub

#Region "ICustomTypeDescriptor: data binding sees the fields through PropertyDescriptors"
        Private Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            Return New PropertyDescriptorCollection(PropertyDescriptors.Values.ToArray())
        End Function

        Private Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            Return GetProperties()
        End Function

        Private Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
            Return Me
        End Function

        Private Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
            Return TypeDescriptor.GetAttributes(Me, True)
        End Function

        Private Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
            Return TypeDescriptor.GetClassName(Me, True)
        End Function

        Private Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
            Return TypeDescriptor.GetComponentName(Me, True)
        End Function

        Private Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
            Return TypeDescriptor.GetConverter(Me, True)
        End Function

        Private Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
            Return TypeDescriptor.GetDefaultEvent(Me, True)
        End Function

        Private Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
            Return Nothing
        End Function

        Private Function GetEditor(ByVal editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
            Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
        End Function

        Private Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return TypeDescriptor.GetEvents(Me, True)
        End Function

        Private Function GetEvents(ByVal attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return TypeDescriptor.GetEvents(Me, attributes, True)
        End Function
#End Region
    End Class

    ''' <summary>A field of a business object, read and written through the object's typed property.</summary>
    Public MustInherit Class FieldPropertyDescriptor
        Inherits PropertyDescriptor

        Protected Sub New(ByVal name As String)
            MyBase.New(name, Nothing)
        End Sub

        Public Overrides ReadOnly Property IsReadOnly As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
            Return False
        End Function

        Public Overrides Sub ResetValue(ByVal component As Object)
        End Sub

        Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
            Return False
        End Function
    End Class

    Public Class PropertyDescriptorDictionary
        Inherits Dictionary(Of String, PropertyDescriptor)
        Public Sub New(ByVal capacity As Integer)
            MyBase.New(capacity)
        End Sub
    End Class

    Public Class BusinessLayerFieldEnumDictionary
        Inherits Dictionary(Of String, [Enum])
        Public Sub New(ByVal capacity As Integer)
            MyBase.New(capacity)
        End Sub
    End Class

    Public MustInherit Class CheckFieldSecurityEventArgsBase
        Inherits EventArgs
    End Class

    Public Class CheckFieldSecurityEventArgs(Of T As Structure)
        Inherits CheckFieldSecurityEventArgsBase
        Public Sub New(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo)
        End Sub
    End Class

    Public Class CheckRulesEventArgs
        Inherits EventArgs
    End Class

    Public Class RequiredFieldsCollection
    End Class

    Public Interface IBusinessParentRelationship
    End Interface

    <AttributeUsage(AttributeTargets.Property)> _
    Public Class BusinessFieldDisplayInEditorAttribute
        Inherits Attribute
    End Class

End Namespace
