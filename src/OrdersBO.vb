' Maps the dbo.Orders table of the StrataFrameSample database onto a StrataFrame business object,
' exposing each of its six columns as a typed property that reads and writes the current data row.
' Per-type metadata lives in shared fields that the shared constructor fills once and that
' instance overrides hand out, so all instances see the same collections: field names, DbTypes,
' lengths, native type codes, the name-to-enum map and property descriptors. Nested descriptor
' classes let data binding get and set each field by name through the typed properties. Every
' constructor calls InitializeComponent and then AddHandlers, which wires the rule-check and
' default-value events to handlers in this class.
Option Strict On
Imports System.ComponentModel
Imports MicroFour.StrataFrame.Business
Imports MicroFour.StrataFrame.UI.Windows.Forms

''' <summary>
''' Paired with the protected constructor taking SerializationInfo, which hands deserialization to
''' the base class before wiring handlers.
''' </summary>
<Serializable()> _
Public Class OrdersBO
    Inherits BusinessLayer

    ''' <summary>
    ''' Designer component container; Dispose releases it only when it is non-null.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    <DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The owned container is disposed only when disposing is True; the base Dispose runs in
        ' every case afterwards so its resources are released too.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub InitializeComponent()
    End Sub

#Region "Business Property overrides, MUST BE TYPE-SPECIFIC"
    ''' <summary>
    ''' Pass-through override whose attributes hide the property from the property grid and from
    ''' designer code serialization; storage stays in the base class.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property RequiredFields() As RequiredFieldsCollection
        Get
            Return MyBase.RequiredFields
        End Get
        Set(ByVal Value As RequiredFieldsCollection)
            MyBase.RequiredFields = Value
        End Set
    End Property

    ''' <summary>
    ''' Same pass-through as RequiredFields, hidden from the designer; get and set go straight to
    ''' the base.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property ParentRelationship() As IBusinessParentRelationship
        Get
            Return MyBase.ParentRelationship
        End Get
        Set(ByVal Value As IBusinessParentRelationship)
            MyBase.ParentRelationship = Value
        End Set
    End Property

#End Region

#Region "Type-specific overrides, MUST BE TYPE SPECIFIC"

    ''' <summary>
    ''' The six bracketed names match CreateTableSchema and AllFieldsList one for one and in the
    ''' same order.
    ''' </summary>
    Protected Overrides ReadOnly Property AllFieldNames() As String
        Get
            Return "[or_pk],[or_cust_pk],[or_ponumber],[or_Created],[or_Version],[ReceivedDate]"
        End Get
    End Property


    ''' <summary>
    ''' Together with TableSchema and TableName this points the object at dbo.Orders in this
    ''' database.
    ''' </summary>
    Public Overrides ReadOnly Property Database() As String
        Get
            Return "StrataFrameSample"
        End Get
    End Property


    ''' <summary>
    ''' Single-element key array; the property returns this same shared instance to every caller.
    ''' </summary>
    Private Shared _PrimaryKeyFields() As String = {"or_pk"}
    Public Overrides ReadOnly Property PrimaryKeyFields() As String()
        Get
            Return _PrimaryKeyFields
        End Get
    End Property


    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "Orders"
        End Get
    End Property


    Public Overrides ReadOnly Property TableSchema() As String
        Get
            Return "dbo"
        End Get
    End Property


    ''' <summary>
    ''' Declaring the array with upper bound 5 gives six slots, indexes 0 through 5, one per column;
    ''' Date and DateTime are the same .NET type, so or_Created and ReceivedDate are typed alike.
    ''' </summary>
    Protected Overrides Function CreateTableSchema() As DataColumn()
        Dim l_Columns(5) As DataColumn
        l_Columns(0) = New DataColumn("or_pk", GetType(Integer))
        l_Columns(1) = New DataColumn("or_cust_pk", GetType(Integer))
        l_Columns(2) = New DataColumn("or_ponumber", GetType(String))
        l_Columns(3) = New DataColumn("or_Created", GetType(Date))
        l_Columns(4) = New DataColumn("or_Version", GetType(Integer))
        l_Columns(5) = New DataColumn("ReceivedDate", GetType(DateTime))
        Return l_Columns
    End Function


    ''' <summary>
    ''' Typed overload so rules can name a field with an OrdersBOFieldNames value instead of a
    ''' string; it forwards straight to the base.
    ''' </summary>
    Protected Overloads Sub AddBrokenRule(ByVal Field As OrdersBOFieldNames, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(Field, ErrorMessage)
    End Sub


    Protected Overloads Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(FieldName, ErrorMessage)
    End Sub
    ''' <summary>
    ''' Takes a message key rather than message text, in enum and string forms, both forwarded to
    ''' the base.
    ''' </summary>
    Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As OrdersBOFieldNames, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
    End Sub


    Protected Overloads Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
    End Sub

#Region "Shared Fields and related property overrides"
    ''' <summary>
    ''' Each shared field below is built once in the shared constructor and returned by reference
    ''' from the instance override, so a change made through one instance's collection is seen by
    ''' all instances.
    ''' </summary>
    Private Shared _AllFieldsList As List(Of String)
    Public Overrides ReadOnly Property AllFieldsList() As List(Of String)
        Get
            Return _AllFieldsList
        End Get
    End Property


    Private Shared _FieldDbTypes As Dictionary(Of String, DbType)
    Public Overrides ReadOnly Property FieldDbTypes() As System.Collections.Generic.Dictionary(Of String, DbType)
        Get
            Return _FieldDbTypes
        End Get
    End Property


    ''' <summary>
    ''' Maps column names to enum values; unlike the other maps it also holds CUSTOM_FIELD.
    ''' </summary>
    Private Shared _FieldEnums As BusinessLayerFieldEnumDictionary
    Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
        Get
            Return _FieldEnums
        End Get
    End Property


    Private Shared _FieldLengths As Dictionary(Of String, Integer)
    Public Overrides ReadOnly Property FieldLengths() As Dictionary(Of String, Integer)
        Get
            Return _FieldLengths
        End Get
    End Property


    Private Shared _FieldNativeDbTypes As Dictionary(Of String, Integer)
    Public Overrides ReadOnly Property FieldNativeDbTypes() As Dictionary(Of String, Integer)
        Get
            Return _FieldNativeDbTypes
        End Get
    End Property


    ''' <summary>
    ''' The shared constructor creates this dictionary but adds nothing, so no field has a
    ''' permission key entry.
    ''' </summary>
    Private Shared _FieldPermissionKeys As Dictionary(Of String, String)
    Public Overrides ReadOnly Property FieldPermissionKeys() As Dictionary(Of String, String)
        Get
            Return _FieldPermissionKeys
        End Get
    End Property


#End Region

#Region "Database Field Properties, All instances"
    ''' <summary>
    ''' or_pk
    ''' </summary>
    <BusinessFieldDisplayInEditorAttribute()> _
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Description("or_pk")> _
 Public Property or_pk() As Integer
        Get
            ' CInt of DBNull throws InvalidCastException, so this getter fails when the column
            ' holds DBNull; only ReceivedDate maps DBNull to a value.
            Return CInt(CurrentRow("or_pk"))
        End Get
        Set(ByVal Value As Integer)
            CurrentRow("or_pk") = Value
        End Set
    End Property

    ''' <summary>
    ''' or_cust_pk
    ''' </summary>
    <BusinessFieldDisplayInEditorAttribute()> _
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Description("or_cust_pk")> _
 Public Property or_cust_pk() As Integer
        Get
            Return CInt(CurrentRow("or_cust_pk"))
        End Get
        Set(ByVal Value As Integer)
            CurrentRow("or_cust_pk") = Value
        End Set
    End Property

    ''' <summary>
    ''' or_ponumber
    ''' </summary>
    <BusinessFieldDisplayInEditorAttribute()> _
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Description("or_ponumber")> _
 Public Property or_ponumber() As String
        Get
            Return CStr(CurrentRow("or_ponumber"))
        End Get
        Set(ByVal Value As String)
            CurrentRow("or_ponumber") = Value
        End Set
    End Property

    ''' <summary>
    ''' or_Created
    ''' </summary>
    <BusinessFieldDisplayInEditorAttribute()> _
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Description("or_Created")> _
 Public Property or_Created() As Date
        Get
            Return CDate(CurrentRow("or_Created"))
        End Get
        Set(ByVal Value As Date)
            CurrentRow("or_Created") = Value
        End Set
    End Property

    ''' <summary>
    ''' or_Version
    ''' </summary>
    <BusinessFieldDisplayInEditorAttribute()> _
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Description("or_Version")> _
 Public Property or_Version() As Integer
        Get
            Return CInt(CurrentRow("or_Version"))
        End Get
        Set(ByVal Value As Integer)
            CurrentRow("or_Version") = Value
        End Set
    End Property

    ''' <summary>
    ''' ReceivedDate
    ''' </summary>
    <BusinessFieldDisplayInEditorAttribute()> _
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Description("ReceivedDate")> _
Public Property ReceivedDate() As Date
        Get
            ' Read as Object first so DBNull can be tested before any conversion.
            Dim ReceivedDateValue As Object = CurrentRow("ReceivedDate")
            If ReceivedDateValue Is DBNull.Value Then
                ' DBNull is reported as the sentinel 1/1/1800, so a row with no received date
                ' reads back as that date instead of throwing.
                Return #1/1/1800#
            End If
            Return CType(ReceivedDateValue, DateTime)
        End Get
        Set(ByVal Value As Date)
            ' Reverse of the getter: assigning the sentinel stores DBNull. Setting 1/1/1800 writes
            ' DBNull and a later read returns 1/1/1800 again; any other date is stored as given.
            If Value = #1/1/1800# Then
                CurrentRow("ReceivedDate") = System.DBNull.Value
            Else
                CurrentRow("ReceivedDate") = Value
            End If
        End Set
    End Property
#End Region

#End Region

#Region "Type-specific code added by implementer, including Field*_Descriptor classes that have this TYPE hard-coded and can't be used by other types."

    ''' <summary>
    ''' Tells the base which enum names this type's fields.
    ''' </summary>
    Public Overrides Function GetFieldEnumType() As System.Type
        Return GetType(OrdersBOFieldNames)
    End Function

    ''' <summary>
    ''' Builds args typed with OrdersBOFieldNames so OnCheckFieldSecurity can cast them back to that
    ''' type.
    ''' </summary>
    Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As MicroFour.StrataFrame.Security.PermissionInfo) As MicroFour.StrataFrame.Business.CheckFieldSecurityEventArgsBase
        Return New CheckFieldSecurityEventArgs(Of OrdersBOFieldNames)(Field, CustomField, PermissionKey, Perm)
    End Function

    Public Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of OrdersBOFieldNames))

    Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
        ' The CType succeeds for args made by CreateNewFieldSecurityEventArgs; any other
        ' CheckFieldSecurityEventArgsBase subtype throws InvalidCastException. Handlers receive
        ' the typed args.
        RaiseEvent CheckFieldSecurity(Me, CType(e, CheckFieldSecurityEventArgs(Of OrdersBOFieldNames)))
    End Sub

    ''' <summary>
    ''' Runs once per type before first use and fills every shared metadata collection, each keyed
    ''' by the same six column names.
    ''' </summary>
    Shared Sub New()
        _AllFieldsList = New List(Of String)(6)
        _AllFieldsList.Add("or_pk")
        _AllFieldsList.Add("or_cust_pk")
        _AllFieldsList.Add("or_ponumber")
        _AllFieldsList.Add("or_Created")
        _AllFieldsList.Add("or_Version")
        _AllFieldsList.Add("ReceivedDate")
        _FieldDbTypes = New Dictionary(Of String, DbType)(6)
        _FieldDbTypes.Add("or_pk", DbType.Int32)
        _FieldDbTypes.Add("or_cust_pk", DbType.Int32)
        _FieldDbTypes.Add("or_ponumber", DbType.String)
        _FieldDbTypes.Add("or_Created", DbType.DateTime)
        _FieldDbTypes.Add("or_Version", DbType.Int32)
        _FieldDbTypes.Add("ReceivedDate", DbType.DateTime)
        ' Capacity 7, one more than the other collections, for the CUSTOM_FIELD entry.
        _FieldEnums = New BusinessLayerFieldEnumDictionary(7)
        _FieldEnums.Add("or_pk", OrdersBOFieldNames.or_pk)
        _FieldEnums.Add("or_cust_pk", OrdersBOFieldNames.or_cust_pk)
        _FieldEnums.Add("or_ponumber", OrdersBOFieldNames.or_ponumber)
        _FieldEnums.Add("or_Created", OrdersBOFieldNames.or_Created)
        _FieldEnums.Add("or_Version", OrdersBOFieldNames.or_Version)
        _FieldEnums.Add("ReceivedDate", OrdersBOFieldNames.ReceivedDate)
        _FieldEnums.Add("CUSTOM_FIELD", OrdersBOFieldNames.CUSTOM_FIELD)
        _FieldLengths = New Dictionary(Of String, Integer)(6)
        _FieldLengths.Add("or_pk", 0)
        _FieldLengths.Add("or_cust_pk", 0)
        ' Only or_ponumber gets a nonzero length, 25; every other field is stored with 0.
        _FieldLengths.Add("or_ponumber", 25)
        _FieldLengths.Add("or_Created", 0)
        _FieldLengths.Add("or_Version", 0)
        _FieldLengths.Add("ReceivedDate", 0)
        _FieldNativeDbTypes = New Dictionary(Of String, Integer)(6)
        ' Codes are stored per column as given; columns sharing a .NET type share a code, such as
        ' the three Integer fields.
        _FieldNativeDbTypes.Add("or_pk", 8)
        _FieldNativeDbTypes.Add("or_cust_pk", 8)
        _FieldNativeDbTypes.Add("or_ponumber", 12)
        _FieldNativeDbTypes.Add("or_Created", 4)
        _FieldNativeDbTypes.Add("or_Version", 8)
        _FieldNativeDbTypes.Add("ReceivedDate", 4)
        _FieldPermissionKeys = New Dictionary(Of String, String)(6)
    End Sub

#Region "PropertyDescriptors and related overrides"
    ' These can't be generic due to underlying typing requirements of GetValue/SetValue methods.

    Private Class Field_or_pk_Descriptor
        Inherits FieldPropertyDescriptor

        ''' <summary>
        ''' Reported through PropertyType so binders know the value is an Integer.
        ''' </summary>
        Dim _PropertyType As Type = GetType(Integer)
        Public Sub New()
            ' The enum member's ToString yields "or_pk", so the descriptor name equals the key it
            ' is stored under in _PropertyDescriptors.
            MyBase.New(OrdersBOFieldNames.or_pk.ToString)
        End Sub


        Public Overrides Function GetValue(ByVal component As Object) As Object
            ' Reads through the typed property, and so through CurrentRow, returning the value
            ' boxed.
            Return CType(component, OrdersBO).or_pk
        End Function


        Public Overrides Sub SetValue(ByVal component As Object, ByVal Value As Object)
            ' CInt converts a boxed number or a numeric string such as "42"; an unconvertible
            ' value throws before the row is touched.
            CType(component, OrdersBO).or_pk = CInt(Value)
        End Sub


        Public Overrides ReadOnly Property PropertyType() As System.Type
            Get
                Return _PropertyType
            End Get
        End Property


        Public Overrides ReadOnly Property ComponentType() As System.Type
            Get
                ' Returns the outer class's shared _ComponentType, GetType(OrdersBO), so every
                ' descriptor reports the same component type.
                Return _ComponentType
            End Get
        End Property

    End Class


    ''' <summary>
    ''' Same pattern as Field_or_pk_Descriptor, applied to or_cust_pk.
    ''' </summary>
    Private Class Field_or_cust_pk_Descriptor
        Inherits FieldPropertyDescriptor

        Dim _PropertyType As Type = GetType(Integer)
        Public Sub New()
            MyBase.New(OrdersBOFieldNames.or_cust_pk.ToString)
        End Sub


        Public Overrides Function GetValue(ByVal component As Object) As Object
            Return CType(component, OrdersBO).or_cust_pk
        End Function


        Public Overrides Sub SetValue(ByVal component As Object, ByVal Value As Object)
            CType(component, OrdersBO).or_cust_pk = CInt(Value)
        End Sub


        Public Overrides ReadOnly Property PropertyType() As System.Type
            Get
                Return _PropertyType
            End Get
        End Property


        Public Overrides ReadOnly Property ComponentType() As System.Type
            Get
                Return _ComponentType
            End Get
        End Property

    End Class


    ''' <summary>
    ''' String column; SetValue uses CStr, which turns a Nothing value into Nothing before it
    ''' reaches or_ponumber.
    ''' </summary>
    Private Class Field_or_ponumber_Descriptor
        Inherits FieldPropertyDescriptor

        Dim _PropertyType As Type = GetType(String)
        Public Sub New()
            MyBase.New(OrdersBOFieldNames.or_ponumber.ToString)
        End Sub


        Public Overrides Function GetValue(ByVal component As Object) As Object
            Return CType(component, OrdersBO).or_ponumber
        End Function


        Public Overrides Sub SetValue(ByVal component As Object, ByVal Value As Object)
            CType(component, OrdersBO).or_ponumber = CStr(Value)
        End Sub


        Public Overrides ReadOnly Property PropertyType() As System.Type
            Get
                Return _PropertyType
            End Get
        End Property


        Public Overrides ReadOnly Property ComponentType() As System.Type
            Get
                Return _ComponentType
            End Get
        End Property

    End Class


    ''' <summary>
    ''' Date column; SetValue converts with CDate, which accepts a Date or a date string.
    ''' </summary>
    Private Class Field_or_Created_Descriptor
        Inherits FieldPropertyDescriptor

        Dim _PropertyType As Type = GetType(Date)
        Public Sub New()
            MyBase.New(OrdersBOFieldNames.or_Created.ToString)
        End Sub


        Public Overrides Function GetValue(ByVal component As Object) As Object
            Return CType(component, OrdersBO).or_Created
        End Function


        Public Overrides Sub SetValue(ByVal component As Object, ByVal Value As Object)
            CType(component, OrdersBO).or_Created = CDate(Value)
        End Sub


        Public Overrides ReadOnly Property PropertyType() As System.Type
            Get
                Return _PropertyType
            End Get
        End Property


        Public Overrides ReadOnly Property ComponentType() As System.Type
            Get
                Return _ComponentType
            End Get
        End Property

    End Class


    ''' <summary>
    ''' Integer version column, same shape as Field_or_pk_Descriptor.
    ''' </summary>
    Private Class Field_or_Version_Descriptor
        Inherits FieldPropertyDescriptor

        Dim _PropertyType As Type = GetType(Integer)
        Public Sub New()
            MyBase.New(OrdersBOFieldNames.or_Version.ToString)
        End Sub


        Public Overrides Function GetValue(ByVal component As Object) As Object
            Return CType(component, OrdersBO).or_Version
        End Function


        Public Overrides Sub SetValue(ByVal component As Object, ByVal Value As Object)
            CType(component, OrdersBO).or_Version = CInt(Value)
        End Sub


        Public Overrides ReadOnly Property PropertyType() As System.Type
            Get
                Return _PropertyType
            End Get
        End Property


        Public Overrides ReadOnly Property ComponentType() As System.Type
            Get
                Return _ComponentType
            End Get
        End Property

    End Class


    ''' <summary>
    ''' SetValue goes through the ReceivedDate setter, so writing the 1/1/1800 sentinel through
    ''' binding clears the column to DBNull.
    ''' </summary>
    Private Class Field_ReceivedDate_Descriptor
        Inherits FieldPropertyDescriptor

        Dim _PropertyType As Type = GetType(Date)
        Public Sub New()
            MyBase.New(OrdersBOFieldNames.ReceivedDate.ToString)
        End Sub


        Public Overrides Function GetValue(ByVal component As Object) As Object
            Return CType(component, OrdersBO).ReceivedDate
        End Function


        Public Overrides Sub SetValue(ByVal component As Object, ByVal Value As Object)
            CType(component, OrdersBO).ReceivedDate = CDate(Value)
        End Sub


        Public Overrides ReadOnly Property PropertyType() As System.Type
            Get
                Return _PropertyType
            End Get
        End Property


        Public Overrides ReadOnly Property ComponentType() As System.Type
            Get
                Return _ComponentType
            End Get
        End Property

    End Class


    ''' <summary>
    ''' Shared flag behind AreCustomDescriptorsEvaluated; it starts False and is flipped by the
    ''' first read of that property.
    ''' </summary>
    Private Shared _AreCustomDescriptorsEvaluated As Boolean = False
    Private Shared _ComponentType As Type = GetType(OrdersBO)
    ''' <summary>
    ''' Capacity 11 but six entries, one per column, keyed by the same names as AllFieldsList;
    ''' CUSTOM_FIELD has no descriptor.
    ''' </summary>
    Private Shared _PropertyDescriptors As New PropertyDescriptorDictionary(11) From _
 { _
  {"or_pk", New Field_or_pk_Descriptor},  _
  {"or_cust_pk", New Field_or_cust_pk_Descriptor},  _
  {"or_ponumber", New Field_or_ponumber_Descriptor},  _
  {"or_Created", New Field_or_Created_Descriptor},  _
  {"or_Version", New Field_or_Version_Descriptor},  _
  {"ReceivedDate", New Field_ReceivedDate_Descriptor} _
 }
    Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated As Boolean
        Get
            ' Returns the value held before flipping it: the first read across all instances gets
            ' False and every later read gets True, since the flag is shared.
            AreCustomDescriptorsEvaluated = _AreCustomDescriptorsEvaluated
            _AreCustomDescriptorsEvaluated = True
        End Get
    End Property

    Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
        Get
            Return _PropertyDescriptors
        End Get
    End Property


#End Region

#End Region

    ''' <summary>
    ''' Each constructor runs InitializeComponent and then AddHandlers, so the event wiring happens
    ''' once per instance.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        AddHandlers()
    End Sub
    <DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' The parameterless base constructor runs implicitly first; a Nothing container then
        ' throws NullReferenceException here.
        Container.Add(Me)
        InitializeComponent()
        AddHandlers()
    End Sub
    ''' <summary>
    ''' Deserialization path: the base restores state from info, then handlers are wired as in the
    ''' other constructors.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
        InitializeComponent()
        AddHandlers()
    End Sub

    Private Sub AddHandlers()
        ' Both handlers have empty bodies, so this class checks no rule and sets no default value.
        AddHandler CheckRulesOnCurrentRow, AddressOf OrdersBO_CheckRulesOnCurrentRow
        AddHandler SetDefaultValues, AddressOf OrdersBO_SetDefaultValues
    End Sub

    ''' <summary>
    ''' With an empty body the current row passes this class's checks without adding a broken rule.
    ''' </summary>
    Private Sub OrdersBO_CheckRulesOnCurrentRow(ByVal e As MicroFour.StrataFrame.Business.CheckRulesEventArgs)
    End Sub

    Private Sub OrdersBO_SetDefaultValues()
    End Sub

#Region "Enum declarations"


    ''' <summary>
    ''' The six column members line up in order with AllFieldsList; CUSTOM_FIELD appears only in
    ''' _FieldEnums.
    ''' </summary>
    Public Enum OrdersBOFieldNames
        or_pk '0
        or_cust_pk '1
        or_ponumber '2
        or_Created '3
        or_Version '4
        ReceivedDate '5
        [CUSTOM_FIELD] '6
    End Enum


#End Region

End Class
