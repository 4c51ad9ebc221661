' Maps rows of the dbo.SFSUsersXRoles table, each linking a user key (ur_us_pk) to a role key
' (ur_rl_pk) with a creator id and timestamp, onto the BusinessLayer base class. The shared
' constructor builds the per-class field metadata and property descriptors once, and the
' overridden properties hand those shared objects to the base. Typed properties read and write the
' base's CurrentRow by column name, and the nested FieldDescriptor routes descriptor access
' through those properties by enum value. Each instance constructor runs InitializeComponent, then
' AddHandlers, then sets DataSourceKey. FillAll and FillAllByUser load rows through FillDataTable.
Imports System.ComponentModel
Imports System.Data
Imports System.Collections.Generic
Imports Microsoft.VisualBasic
Imports Microsoft.Data.SqlClient
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Data
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Namespace BusinessObjects
<Serializable()> _
Public Class SFSUsersXRolesBO
  Inherits VelmeNex.ZennoRia.Business.BusinessLayer

  'Required by the Component Designer
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' Primary Key fields
  ''' </summary>
  Private Shared ReadOnly _PrimaryKeyFields() As String = New String() {"ur_pk"}
  ''' <summary>
  ''' These shared metadata objects are filled once in the shared constructor and are returned to
  ''' every instance by the overrides below, so changing one changes it for the whole class.
  ''' </summary>
  Private Shared _AllFieldsList As System.Collections.Generic.List(Of System.String)
  Private Shared _FieldDbTypes As System.Collections.Generic.Dictionary(Of System.String, System.Data.DbType)
  Private Shared _FieldEnums As VelmeNex.ZennoRia.Business.BusinessLayerFieldEnumDictionary
  Private Shared _FieldLengths As System.Collections.Generic.Dictionary(Of System.String, System.Int32)
  Private Shared _FieldNativeDbTypes As System.Collections.Generic.Dictionary(Of System.String, System.Int32)
  Private Shared _FieldPermissionKeys As System.Collections.Generic.Dictionary(Of System.String, System.String)
  ''' <summary>
  ''' Flipped to True by the first read of AreCustomDescriptorsEvaluated.
  ''' </summary>
  Private Shared _AreCustomDescriptorsEvaluated As Boolean = False
  ''' <summary>
  ''' Capacity 10; the shared constructor adds five descriptors, one per column.
  ''' </summary>
  Private Shared ReadOnly _PropertyDescriptors As New PropertyDescriptorDictionary(10)

  'NOTE: The following procedure is required by the Component Designer
  'It can be modified using the Component Designer.  Do not modify it
  'using the code editor.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' Contained components are released only on an explicit Dispose, not from a finalizer call
    ' where disposing is False.
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    ' The base always gets its Dispose call, whether or not disposing is True.
    MyBase.Dispose(disposing)
  End Sub

  ' NOTE: The following procedure is required by the Component Designer
  ' It can be modified using the Component Designer.  Do not modify it
  ' using the code editor.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Private Sub InitializeComponent()
    Dim ParentRelationship1 As BusinessParentRelationship = New BusinessParentRelationship()
    ParentRelationship1.ForeignKeyField = New String() {"ur_us_pk"}
    ParentRelationship1.ParentBusinessObjectType = "VelmeNex.ZennoRia.Security.BusinessObjects.SFSUsersBO"
    ParentRelationship1.ParentPrimaryKeyField = New String() {"us_pk"}
    MyClass.ParentRelationship = ParentRelationship1
    MyBase.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
  End Sub

  ''' <summary>
  ''' The two overrides only pass through to the base; the attributes keep them out of the property
  ''' grid and out of designer-generated code, which is why ParentRelationship is set in
  ''' InitializeComponent instead.
  ''' </summary>
  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Overrides Property RequiredFields() As RequiredFieldsCollection
    Get
      Return MyBase.RequiredFields
    End Get
    Set(ByVal value As RequiredFieldsCollection)
      MyBase.RequiredFields = value
    End Set
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Overrides Property ParentRelationship() As VelmeNex.ZennoRia.Business.IBusinessParentRelationship
    Get
      Return MyBase.ParentRelationship
    End Get
    Set(ByVal value As VelmeNex.ZennoRia.Business.IBusinessParentRelationship)
      MyBase.ParentRelationship = value
    End Set
  End Property

  Protected Overrides ReadOnly Property AllFieldNames() As String
    Get
      ' Bracketed, comma-separated column list; it must name the same five columns as
      ' CreateTableSchema, AllFieldsList and the field enum.
      Return "[ur_pk]," & _
             "[ur_us_pk]," & _
             "[ur_rl_pk]," & _
             "[ur_CreatedBy]," & _
             "[ur_CreatedAt]"
    End Get
  End Property

  Public Overrides ReadOnly Property Database() As String
    Get
      Return "ZennoRia"
    End Get
  End Property

  Public Overrides ReadOnly Property PrimaryKeyFields() As String()
    Get
      Return _PrimaryKeyFields
    End Get
  End Property

  Public Overrides ReadOnly Property TableName() As String
    Get
      Return "SFSUsersXRoles"
    End Get
  End Property

  Public Overrides ReadOnly Property TableSchema() As String
    Get
      Return "dbo"
    End Get
  End Property

  ''' <summary>
  ''' Column types must match the CType conversions in the typed properties: Integer for the four
  ''' key and id columns, DateTime for ur_CreatedAt.
  ''' </summary>
  Protected Overrides Function CreateTableSchema() As DataColumn()
    Return New DataColumn() { _
      New DataColumn("ur_pk", GetType(Integer)), _
      New DataColumn("ur_us_pk", GetType(Integer)), _
      New DataColumn("ur_rl_pk", GetType(Integer)), _
      New DataColumn("ur_CreatedBy", GetType(Integer)), _
      New DataColumn("ur_CreatedAt", GetType(DateTime))}

  End Function


  ''' <summary>
  ''' These overloads accept either the field enum or a field name and forward to the base; Shadows
  ''' hides the base members of the same name from callers of this class.
  ''' </summary>
  Protected Shadows Sub AddBrokenRule(ByVal Field As SFSUsersXRolesBOFieldNames, ByVal ErrorMessage As String)
    MyBase.AddBrokenRule(Field, ErrorMessage)
  End Sub

  Protected Shadows Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
    MyBase.AddBrokenRule(FieldName, ErrorMessage)
  End Sub

  Protected Shadows Sub AddBrokenRuleByKey(ByVal Field As SFSUsersXRolesBOFieldNames, ByVal ErrorMessageKey As String)
    MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
  End Sub

  Protected Shadows Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
    MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
  End Sub

  Public Overrides ReadOnly Property AllFieldsList() As System.Collections.Generic.List(Of System.String)
    Get
      Return _AllFieldsList
    End Get
  End Property

  Public Overrides ReadOnly Property FieldDbTypes() As System.Collections.Generic.Dictionary(Of System.String, System.Data.DbType)
    Get
      Return _FieldDbTypes
    End Get
  End Property

  Public Overrides ReadOnly Property FieldEnums() As VelmeNex.ZennoRia.Business.BusinessLayerFieldEnumDictionary
    Get
      Return _FieldEnums
    End Get
  End Property

  Public Overrides ReadOnly Property FieldLengths() As System.Collections.Generic.Dictionary(Of System.String, System.Int32)
    Get
      Return _FieldLengths
    End Get
  End Property

  Public Overrides ReadOnly Property FieldNativeDbTypes() As System.Collections.Generic.Dictionary(Of System.String, System.Int32)
    Get
      Return _FieldNativeDbTypes
    End Get
  End Property

  Public Overrides ReadOnly Property FieldPermissionKeys() As System.Collections.Generic.Dictionary(Of System.String, System.String)
    Get
      Return _FieldPermissionKeys
    End Get
  End Property

  <Browsable(False)> _
  <BusinessFieldDisplayInEditor()> _
  <Description("Primary Key")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Property ur_pk() As Integer
    Get
      ' Needs a current row; CType of a DBNull column value throws InvalidCastException instead of
      ' returning 0.
      Return CType(CurrentRow("ur_pk"), Integer)
    End Get
    Set(ByVal value As Integer)
      CurrentRow("ur_pk") = value
    End Set
  End Property

  <Browsable(False)> _
  <BusinessFieldDisplayInEditor()> _
  <Description("Primary Key of Users")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Property ur_us_pk() As Integer
    Get
      Return CType(CurrentRow("ur_us_pk"), Integer)
    End Get
    Set(ByVal value As Integer)
      CurrentRow("ur_us_pk") = value
    End Set
  End Property

  <Browsable(False)> _
  <BusinessFieldDisplayInEditor()> _
  <Description("Primary Key of Roles")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Property ur_rl_pk() As Integer
    Get
      Return CType(CurrentRow("ur_rl_pk"), Integer)
    End Get
    Set(ByVal value As Integer)
      CurrentRow("ur_rl_pk") = value
    End Set
  End Property

  <Browsable(False)> _
  <BusinessFieldDisplayInEditor()> _
  <Description("User Id of Creator")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Property ur_CreatedBy() As Integer
    Get
      Return CType(CurrentRow("ur_CreatedBy"), Integer)
    End Get
    Set(ByVal value As Integer)
      CurrentRow("ur_CreatedBy") = value
    End Set
  End Property

  <Browsable(False)> _
  <BusinessFieldDisplayInEditor()> _
  <Description("Created Timestamp")> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Property ur_CreatedAt() As Date
    Get
      ' As with the integer fields, a DBNull ur_CreatedAt throws InvalidCastException on read.
      Return CType(CurrentRow("ur_CreatedAt"), Date)
    End Get
    Set(ByVal value As Date)
      CurrentRow("ur_CreatedAt") = value
    End Set
  End Property

  ''' <summary>
  ''' Tells the base which enum names this object's fields.
  ''' </summary>
  Public Overrides Function GetFieldEnumType() As System.Type
    Return GetType(SFSUsersXRolesBOFieldNames)
  End Function

  Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As VelmeNex.ZennoRia.Business.CheckFieldSecurityEventArgsBase
    ' The args are built with this class's enum so that the cast in OnCheckFieldSecurity succeeds.
    Return New CheckFieldSecurityEventArgs(Of SFSUsersXRolesBOFieldNames)(Field, CustomField, PermissionKey, Perm)
  End Function

  ''' <summary>
  ''' Shadows the base event so handlers receive args typed to SFSUsersXRolesBOFieldNames.
  ''' </summary>
  Public Shadows Event CheckFieldSecurity(sender As Object, e As CheckFieldSecurityEventArgs(Of SFSUsersXRolesBOFieldNames))

  Protected Overrides Sub OnCheckFieldSecurity(e As VelmeNex.ZennoRia.Business.CheckFieldSecurityEventArgsBase)
    ' The cast relies on e having come from CreateNewFieldSecurityEventArgs; args of any other
    ' type would throw InvalidCastException here.
    RaiseEvent CheckFieldSecurity(Me, CType(e, CheckFieldSecurityEventArgs(Of SFSUsersXRolesBOFieldNames)))
  End Sub

  ''' <summary>
  ''' Runs once, before the class is first used, so every shared collection is filled before any
  ''' instance reads it through the overrides.
  ''' </summary>
  Shared Sub New()
    _PropertyDescriptors.Add("ur_pk", New FieldDescriptor(SFSUsersXRolesBOFieldNames.ur_pk, GetType(Integer)))
    _PropertyDescriptors.Add("ur_us_pk", New FieldDescriptor(SFSUsersXRolesBOFieldNames.ur_us_pk, GetType(Integer)))
    _PropertyDescriptors.Add("ur_rl_pk", New FieldDescriptor(SFSUsersXRolesBOFieldNames.ur_rl_pk, GetType(Integer)))
    _PropertyDescriptors.Add("ur_CreatedBy", New FieldDescriptor(SFSUsersXRolesBOFieldNames.ur_CreatedBy, GetType(Integer)))
    _PropertyDescriptors.Add("ur_CreatedAt", New FieldDescriptor(SFSUsersXRolesBOFieldNames.ur_CreatedAt, GetType(Date)))

    _AllFieldsList = New System.Collections.Generic.List(Of System.String)(5)
    _AllFieldsList.Add("ur_pk")
    _AllFieldsList.Add("ur_us_pk")
    _AllFieldsList.Add("ur_rl_pk")
    _AllFieldsList.Add("ur_CreatedBy")
    _AllFieldsList.Add("ur_CreatedAt")

    _FieldDbTypes = New System.Collections.Generic.Dictionary(Of System.String, System.Data.DbType)(5)
    _FieldDbTypes.Add("ur_pk", System.Data.DbType.Int32)
    _FieldDbTypes.Add("ur_us_pk", System.Data.DbType.Int32)
    _FieldDbTypes.Add("ur_rl_pk", System.Data.DbType.Int32)
    _FieldDbTypes.Add("ur_CreatedBy", System.Data.DbType.Int32)
    _FieldDbTypes.Add("ur_CreatedAt", System.Data.DbType.DateTime)

    ' Capacity 6 because CUSTOM_FIELD is registered here as well; it has no entry in the column
    ' list, the type, length or native type maps, or the descriptors.
    _FieldEnums = New BusinessLayerFieldEnumDictionary(6)
    _FieldEnums.Add("ur_pk", SFSUsersXRolesBOFieldNames.ur_pk)
    _FieldEnums.Add("ur_us_pk", SFSUsersXRolesBOFieldNames.ur_us_pk)
    _FieldEnums.Add("ur_rl_pk", SFSUsersXRolesBOFieldNames.ur_rl_pk)
    _FieldEnums.Add("ur_CreatedBy", SFSUsersXRolesBOFieldNames.ur_CreatedBy)
    _FieldEnums.Add("ur_CreatedAt", SFSUsersXRolesBOFieldNames.ur_CreatedAt)
    _FieldEnums.Add("CUSTOM_FIELD", SFSUsersXRolesBOFieldNames.CUSTOM_FIELD)

    _FieldLengths = New System.Collections.Generic.Dictionary(Of System.String, System.Int32)(5)
    ' Byte sizes: 4 for each int column, 8 for the datetime column.
    _FieldLengths.Add("ur_pk", 4)
    _FieldLengths.Add("ur_us_pk", 4)
    _FieldLengths.Add("ur_rl_pk", 4)
    _FieldLengths.Add("ur_CreatedBy", 4)
    _FieldLengths.Add("ur_CreatedAt", 8)

    _FieldNativeDbTypes = New System.Collections.Generic.Dictionary(Of System.String, System.Int32)(5)
    ' One native type code for all four integer columns and another for ur_CreatedAt.
    _FieldNativeDbTypes.Add("ur_pk", 8)
    _FieldNativeDbTypes.Add("ur_us_pk", 8)
    _FieldNativeDbTypes.Add("ur_rl_pk", 8)
    _FieldNativeDbTypes.Add("ur_CreatedBy", 8)
    _FieldNativeDbTypes.Add("ur_CreatedAt", 4)

    ' Left empty, so no field has a permission key.
    _FieldPermissionKeys = New System.Collections.Generic.Dictionary(Of System.String, System.String)(5)

  End Sub

  Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated As Boolean
    Get
      ' Read-and-set: the first read in the process returns False and every later read returns
      ' True, for all instances, so the base sees "not yet evaluated" only once per class.
      Dim wasEvaluated As Boolean = _AreCustomDescriptorsEvaluated
      _AreCustomDescriptorsEvaluated = True
      Return wasEvaluated
    End Get
  End Property

  Protected Overrides ReadOnly Property PropertyDescriptors As PropertyDescriptorDictionary
    Get
      Return _PropertyDescriptors
    End Get
  End Property

  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    AddHandlers()
    ' The data source key is set last, after the parent relationship and handlers are in place.
    DataSourceKey = SecurityBasics.SecurityDataSourceKey
  End Sub

  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New(ByVal Container As System.ComponentModel.IContainer)

    ' Adding itself to the container means disposing the container also disposes this object.
    MyBase.New()

    'Required for Windows.Forms Class Composition Designer support
    Container.Add(Me)

    ' This call is required by the designer.
    Me.InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    AddHandlers()
    DataSourceKey = SecurityBasics.SecurityDataSourceKey

  End Sub

  Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

    ' Deserialization constructor; after the base restores its state it repeats the same setup as
    ' the other two constructors.
    MyBase.New(info, context)

    ' This call is required by the designer.
    Me.InitializeComponent()
    ' Add any initialization after the InitializeComponent() call.
    AddHandlers()
    DataSourceKey = SecurityBasics.SecurityDataSourceKey

  End Sub

  Private Sub AddHandlers()
    ' Called once from each constructor; a second call would attach each handler twice.
    AddHandler CheckRulesOnCurrentRow, AddressOf UsersXRolesBO_CheckRulesOnCurrentRow
    AddHandler SetDefaultValues, AddressOf UsersXRolesBO_SetDefaultValues
  End Sub

  Public Sub FillAll()
    ' Loads every row of the table, ordered by user key.
    FillDataTable("SELECT * FROM " & Me.TableNameAndSchema & " ORDER BY ur_us_pk")
  End Sub

  Public Sub FillAllByUser(ByVal UserPk As Integer)
    Dim cmd As New SqlCommand
    ' The inner join drops assignments whose ur_rl_pk has no matching rl_pk in dbo.SFSRoles; for
    ' example UserPk 7 returns only rows with ur_us_pk = 7 whose role still exists.
    cmd.CommandText = "SELECT UXR.* " & _
                        "FROM " & Me.TableNameAndSchema & "UXR " & _
                        "INNER JOIN dbo.SFSRoles R ON UXR.ur_rl_pk = R.rl_pk " & _
                       "WHERE ur_us_pk = @us_pk " & _
                      "ORDER BY ur_us_pk"
    ' The user key is passed as a typed Int parameter, not concatenated into the SQL text.
    cmd.Parameters.Add("@us_pk", SqlDbType.Int)
    cmd.Parameters("@us_pk").Value = UserPk
    FillDataTable(cmd)
  End Sub

  ''' <summary>
  ''' Attached in AddHandlers, this handler adds no broken rules, so rows of this object pass the
  ''' row check.
  ''' </summary>
  Private Sub UsersXRolesBO_CheckRulesOnCurrentRow(ByVal e As CheckRulesEventArgs)
  End Sub

  ''' <summary>
  ''' Attached in AddHandlers, this handler leaves new rows without default values.
  ''' </summary>
  Private Sub UsersXRolesBO_SetDefaultValues()
  End Sub

  ''' <summary>
  ''' Gives each column a property descriptor that reads and writes through the typed properties, so
  ''' descriptor-based access gets the same conversions and errors as direct property access.
  ''' </summary>
  Private Class FieldDescriptor
    Inherits FieldPropertyDescriptor(Of SFSUsersXRolesBOFieldNames)

    Private Shared ReadOnly _ComponentType As Type = GetType(SFSUsersXRolesBO)

    Public Sub New(ByVal [field] As SFSUsersXRolesBOFieldNames, ByVal fieldType As Type)
      MyBase.New([field], fieldType)
    End Sub

    Public Overrides Function GetValue(ByVal component As Object) As Object
      ' CUSTOM_FIELD and any other unlisted value fall to Case Else and throw.
      Select Case Field
        Case SFSUsersXRolesBOFieldNames.ur_pk
          Return CType(component, SFSUsersXRolesBO).ur_pk
        Case SFSUsersXRolesBOFieldNames.ur_us_pk
          Return CType(component, SFSUsersXRolesBO).ur_us_pk
        Case SFSUsersXRolesBOFieldNames.ur_rl_pk
          Return CType(component, SFSUsersXRolesBO).ur_rl_pk
        Case SFSUsersXRolesBOFieldNames.ur_CreatedBy
          Return CType(component, SFSUsersXRolesBO).ur_CreatedBy
        Case SFSUsersXRolesBOFieldNames.ur_CreatedAt
          Return CType(component, SFSUsersXRolesBO).ur_CreatedAt
        Case Else
          Throw New BusinessLayerException("Field not supported.")
      End Select
    End Function

    Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
      Select Case Field
        Case SFSUsersXRolesBOFieldNames.ur_pk
          ' A value that cannot convert to the property's type, such as DBNull, throws before
          ' anything is written to the row.
          CType(component, SFSUsersXRolesBO).ur_pk = CType(value, Integer)
        Case SFSUsersXRolesBOFieldNames.ur_us_pk
          CType(component, SFSUsersXRolesBO).ur_us_pk = CType(value, Integer)
        Case SFSUsersXRolesBOFieldNames.ur_rl_pk
          CType(component, SFSUsersXRolesBO).ur_rl_pk = CType(value, Integer)
        Case SFSUsersXRolesBOFieldNames.ur_CreatedBy
          CType(component, SFSUsersXRolesBO).ur_CreatedBy = CType(value, Integer)
        Case SFSUsersXRolesBOFieldNames.ur_CreatedAt
          CType(component, SFSUsersXRolesBO).ur_CreatedAt = CType(value, Date)
        Case Else
          Throw New BusinessLayerException("Field not supported.")
      End Select
    End Sub

    Public Overrides ReadOnly Property ComponentType As Type
      Get
        Return _ComponentType
      End Get
    End Property

  End Class

  ''' <summary>
  ''' Values 0 to 4 follow the column order in AllFieldNames and CreateTableSchema; CUSTOM_FIELD (5)
  ''' has no column and serves only as the enum and lookup entry for a custom field.
  ''' </summary>
  Public Enum SFSUsersXRolesBOFieldNames As Integer
    ur_pk = 0
    ur_us_pk = 1
    ur_rl_pk = 2
    ur_CreatedBy = 3
    ur_CreatedAt = 4
    CUSTOM_FIELD = 5
  End Enum

End Class
End Namespace
