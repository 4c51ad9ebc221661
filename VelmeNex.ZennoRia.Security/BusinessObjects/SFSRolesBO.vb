' Maps a SQL Server table of security roles onto a business object backed by a data table. Each
' typed property reads or writes one column of the base class's current row. Shared lists, built
' once in the static constructor, describe those same nine columns to the base layer. All three
' constructors run InitializeComponent, then AddHandlers, then set the data source key, so the
' parent link to projects, the required role name and row-version concurrency are in place before
' any fill or save. The Fill methods load rows with parameterized SQL, and the rule-check handler
' blocks a save when the role name is already used in its project.
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Data
Imports Microsoft.Data.SqlClient
Imports System.ComponentModel

Namespace BusinessObjects

''' <summary>
''' Business object for the SFSRoles table.
''' </summary>
<Serializable()>
Public Class SFSRolesBO
	Inherits BusinessLayer

	''' <summary>
	''' Holds designer-added components; nothing in this class assigns it, so Dispose only releases
	''' it when something else has set it.
	''' </summary>
	Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' Components are released only on an explicit dispose with a container present; the base
		' class is disposed on every path, including finalization.
		If (disposing AndAlso components IsNot Nothing) Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()>
	Private Sub InitializeComponent()
		Dim BusinessParentRelationship1 As BusinessParentRelationship = New BusinessParentRelationship
		Dim RequiredField2 As RequiredField = New RequiredField
		' 
		'BusinessParentRelationship1
		' 
		BusinessParentRelationship1.ForeignKeyField = New String() {"rl_sproj_pk"}
		BusinessParentRelationship1.ParentBusinessObjectType = "VelmeNex.ZennoRia.Security.BusinessObjects.SFSProjectsBO"
		BusinessParentRelationship1.ParentPrimaryKeyField = New String() {"sproj_pk"}
		Me.ParentRelationship = BusinessParentRelationship1
		' 
		'RequiredField2
		' 
		RequiredField2.FieldName = "rl_Role"
		RequiredField2.FieldType = System.Data.SqlDbType.Text
		Me.RequiredFields.AddRange(New RequiredField() {RequiredField2})
		Me.RowVersionOrTimestampColumn = "rl_version"
		Me.UpdateConcurrencyType = ConcurrencyTypeOptions.OptimisticRowVersion
	End Sub

#Region " ENUMERATIONS "

	''' <summary>
	''' The Field Enumerations for this Business Object. 
	''' </summary>
	Public Enum SFSRolesBOFieldNames
		''' <summary>
		''' Values follow declaration order, rl_pk = 0 through rl_CreatedAt = 8, which matches the
		''' column indexes built in CreateTableSchema and the order of AllFieldNames and
		''' _AllFieldsList.
		''' </summary>
		rl_pk
		rl_sproj_pk
		rl_Role
		rl_Description
		rl_Version
		rl_AlwaysAuditApp
		rl_AlwaysAuditData
		rl_CreatedBy
		rl_CreatedAt
		''' <summary>
		''' CUSTOM_FIELD (value 9) has no column: it appears in _FieldEnums but not in the schema,
		''' the descriptors or the field lists, and FieldDescriptor throws if asked for it.
		''' </summary>
		CUSTOM_FIELD
	End Enum

#End Region 'ENUMERATIONS 

#Region "FIELD PROPERTIES"

#Region "IBusinessParentRelationship"

	''' <summary>
	''' Gets or sets the defined parent relationship for this business object 
	''' </summary>
	<System.ComponentModel.Browsable(False)>
	<DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public Overrides Property ParentRelationship() As IBusinessParentRelationship
		Get
			' Passes straight through to the base; overriding lets the Browsable and
			' DesignerSerializationVisibility attributes keep the relationship out of the property
			' grid and out of designer-generated code.
			Return MyBase.ParentRelationship
		End Get
		Set(ByVal Value As IBusinessParentRelationship)
			MyBase.ParentRelationship = Value
		End Set
	End Property

#End Region 'IBusinessParentRelationship

#Region "RequiredFields"

	''' <summary>
	''' Gets or sets the list of fields required for the operation to succeed 
	''' </summary>
	<System.ComponentModel.Browsable(False)>
	<DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public Overrides Property RequiredFields() As RequiredFieldsCollection
		Get
			' Pure pass-through to the base collection, overridden only so the attributes above
			' hide it from the designer.
			Return MyBase.RequiredFields
		End Get
		Set(ByVal Value As RequiredFieldsCollection)
			MyBase.RequiredFields = Value
		End Set
	End Property

#End Region   'RequiredFields

#End Region   'FIELD PROPERTIES

#Region "HELPER METHODS"

	''' <summary>
	''' Creates the columns of the table schema for this business object.
	''' </summary>
	Protected Overrides Function CreateTableSchema() As DataColumn()
		' columns(8) sets an upper bound of 8, so the array holds nine columns at indexes 0 to 8,
		' one per enum value from rl_pk to rl_CreatedAt.
		Dim columns(8) As DataColumn
		columns(0) = New DataColumn("rl_pk", System.Type.GetType("System.Int32"))
		columns(1) = New DataColumn("rl_sproj_pk", System.Type.GetType("System.Int32"))
		columns(2) = New DataColumn("rl_Role", System.Type.GetType("System.String"))
		columns(3) = New DataColumn("rl_Description", System.Type.GetType("System.String"))
		columns(4) = New DataColumn("rl_Version", System.Type.GetType("System.Int32"))
		columns(5) = New DataColumn("rl_AlwaysAuditApp", System.Type.GetType("System.Boolean"))
		columns(6) = New DataColumn("rl_AlwaysAuditData", System.Type.GetType("System.Boolean"))
		columns(7) = New DataColumn("rl_CreatedBy", System.Type.GetType("System.Int32"))
		columns(8) = New DataColumn("rl_CreatedAt", System.Type.GetType("System.DateTime"))
		Return columns
	End Function

#Region "AddBrokenRule"

	''' <summary>
	''' Adds a Broken Rule (If any rule is broken, save will not succeed.
	''' </summary>
	Protected Shadows Sub AddBrokenRule(ByVal Field As SFSRolesBOFieldNames, ByVal ErrorMessage As String)
		' Shadows hides the base overloads, so code in this class names fields with the typed
		' SFSRolesBOFieldNames enum or a column string; both forward unchanged to the base, which
		' records the rule.
		MyBase.AddBrokenRule(Field, ErrorMessage)
	End Sub

	''' <summary>
	''' Adds a Broken Rule (If any rule is broken, save will not succeed.
	''' </summary>
	Protected Shadows Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
		MyBase.AddBrokenRule(FieldName, ErrorMessage)
	End Sub

	''' <summary>
	''' Adds a Broken Rule (If any rule is broken, save will not succeed
	''' </summary>
	''' <remarks>Key is translated, FieldName is added to the begining of the error message</remarks>
	Protected Shadows Sub AddBrokenRuleByKey(ByVal Field As SFSRolesBOFieldNames, ByVal ErrorMessageKey As String)
		' The key form is what the duplicate-name check uses, with "SFST_DuplicateEntry" as the
		' key.
		MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
	End Sub

	''' <summary>
	''' Adds a Broken Rule
	''' (If any rule is broken, save will not succeed.
	''' </summary>
	''' <remarks>Key is translated, FieldName is added to the begining of the error message</remarks>
	Protected Shadows Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
		MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
	End Sub

#End Region   'AddBrokenRule

#End Region   'HELPER METHODS

#Region "BO SPECIFIC "

	''' <summary>
	''' Shadows replaces the base event so subscribers receive arguments typed to this object's
	''' field enum instead of the base args class.
	''' </summary>
	Public Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of SFSRolesBOFieldNames))

	''' <summary>
	''' The base calls this factory to build field-security arguments; wrapping them in the generic
	''' type lets the event above carry SFSRolesBOFieldNames.
	''' </summary>
	Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
		Return New CheckFieldSecurityEventArgs(Of SFSRolesBOFieldNames)(Field, CustomField, PermissionKey, Perm)
	End Function

	''' <summary>
	''' Raised from the base's field-security path; handlers can inspect or change the args before
	''' the base acts on them.
	''' </summary>
	Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
		RaiseEvent CheckFieldSecurity(Me, e)
	End Sub

#End Region 'BO SPECIFIC 

#Region " BO Design Info "

	''' <summary>
	''' These constants back Database, TableName and TableSchema; the SQL in this class reaches the
	''' table through the base's TableNameAndSchema.
	''' </summary>
	Private Const TABLE_NAME As String = "SFSRoles"
	Private Const TABLE_SCHEMA As String = "dbo"
	Private Const DATABASE_NAME As String = "ZennoRia"
	''' <summary>
	''' Single-column key; PrimaryKeyFields returns this shared array itself, so every instance sees
	''' the same array.
	''' </summary>
	Private Shared _PrimaryKeyFields() As String = {"rl_pk"}

	Protected Overrides ReadOnly Property AllFieldNames() As String
		Get
			' Bracketed column list in schema order, for the base to use wherever it needs every
			' column named.
			Return ("[rl_pk],[rl_sproj_pk],[rl_Role],[rl_Description],[rl_Version],[rl_AlwaysAuditApp],[rl_AlwaysAuditData],[rl_CreatedBy],[rl_CreatedAt]")
		End Get
	End Property

	Public Overrides ReadOnly Property Database() As String
		Get
			Return (DATABASE_NAME)
		End Get
	End Property

	Public Overrides ReadOnly Property PrimaryKeyFields() As String()
		Get
			Return _PrimaryKeyFields
		End Get
	End Property

	Public Overrides ReadOnly Property TableName() As String
		Get
			Return (TABLE_NAME)
		End Get
	End Property

	Public Overrides ReadOnly Property TableSchema() As String
		Get
			Return (TABLE_SCHEMA)
		End Get
	End Property

#End Region  'BO Design Info

#Region "Lists & Dictionaries"

	''' <summary>
	''' These dictionaries are shared by all instances, filled once in Shared Sub New and keyed by
	''' exact column name. A key that differs from the schema column name would fail lookups in the
	''' base layer.
	''' </summary>
	Private Shared _AllFieldsList As List(Of String)
	Private Shared _FieldDbTypes As Dictionary(Of String, DbType)
	Private Shared _FieldEnums As BusinessLayerFieldEnumDictionary
	Private Shared _FieldLengths As Dictionary(Of String, Integer)
	Private Shared _FieldNativeDbTypes As Dictionary(Of String, Integer)
	Private Shared _FieldPermissionKeys As Dictionary(Of String, String)

	''' <summary>
	''' One-shot flag shared by every instance; see AreCustomDescriptorsEvaluated.
	''' </summary>
	Private Shared _AreCustomDescriptorsEvaluated As Boolean = False
	Private Shared _PropertyDescriptors As PropertyDescriptorDictionary

	Public Overrides ReadOnly Property AllFieldsList() As List(Of String)
		Get
			Return _AllFieldsList
		End Get
	End Property

	Public Overrides ReadOnly Property FieldDbTypes() As Dictionary(Of String, DbType)
		Get
			Return _FieldDbTypes
		End Get
	End Property

	Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
		Get
			Return _FieldEnums
		End Get
	End Property

	Public Overrides ReadOnly Property FieldLengths() As Dictionary(Of String, Integer)
		Get
			Return _FieldLengths
		End Get
	End Property

	Public Overrides ReadOnly Property FieldNativeDbTypes() As Dictionary(Of String, Integer)
		Get
			Return _FieldNativeDbTypes
		End Get
	End Property

	Public Overrides ReadOnly Property FieldPermissionKeys() As Dictionary(Of String, String)
		Get
			Return _FieldPermissionKeys
		End Get
	End Property

	''' <summary>
	''' Runs once, before the type is first used, so every lookup table is ready before any
	''' instance's constructor reaches the base.
	''' </summary>
	Shared Sub New()
		_PropertyDescriptors = New PropertyDescriptorDictionary(14)
		' Each descriptor pairs an enum value with the CLR type of its property, and
		' FieldDescriptor uses that pair to dispatch reads and writes.
		_PropertyDescriptors.Add("rl_pk", New FieldDescriptor(SFSRolesBOFieldNames.rl_pk, GetType(Integer)))
		_PropertyDescriptors.Add("rl_sproj_pk", New FieldDescriptor(SFSRolesBOFieldNames.rl_sproj_pk, GetType(Integer)))
		_PropertyDescriptors.Add("rl_Role", New FieldDescriptor(SFSRolesBOFieldNames.rl_Role, GetType(String)))
		_PropertyDescriptors.Add("rl_Description", New FieldDescriptor(SFSRolesBOFieldNames.rl_Description, GetType(String)))
		_PropertyDescriptors.Add("rl_Version", New FieldDescriptor(SFSRolesBOFieldNames.rl_Version, GetType(Integer)))
		_PropertyDescriptors.Add("rl_AlwaysAuditApp", New FieldDescriptor(SFSRolesBOFieldNames.rl_AlwaysAuditApp, GetType(Boolean)))
		_PropertyDescriptors.Add("rl_AlwaysAuditData", New FieldDescriptor(SFSRolesBOFieldNames.rl_AlwaysAuditData, GetType(Boolean)))
		_PropertyDescriptors.Add("rl_CreatedBy", New FieldDescriptor(SFSRolesBOFieldNames.rl_CreatedBy, GetType(Integer)))
		_PropertyDescriptors.Add("rl_CreatedAt", New FieldDescriptor(SFSRolesBOFieldNames.rl_CreatedAt, GetType(Date)))
		' List order matches the schema and the enum, so position i names column i.
		_AllFieldsList = New List(Of String)(9)
		_AllFieldsList.Add("rl_pk")
		_AllFieldsList.Add("rl_sproj_pk")
		_AllFieldsList.Add("rl_Role")
		_AllFieldsList.Add("rl_Description")
		_AllFieldsList.Add("rl_Version")
		_AllFieldsList.Add("rl_AlwaysAuditApp")
		_AllFieldsList.Add("rl_AlwaysAuditData")
		_AllFieldsList.Add("rl_CreatedBy")
		_AllFieldsList.Add("rl_CreatedAt")
		_FieldDbTypes = New Dictionary(Of String, DbType)(9)
		_FieldDbTypes.Add("rl_pk", DbType.Int32)
		_FieldDbTypes.Add("rl_sproj_pk", DbType.Int32)
		_FieldDbTypes.Add("rl_Role", DbType.String)
		_FieldDbTypes.Add("rl_Description", DbType.String)
		_FieldDbTypes.Add("rl_Version", DbType.Int32)
		_FieldDbTypes.Add("rl_AlwaysAuditApp", DbType.Boolean)
		_FieldDbTypes.Add("rl_AlwaysAuditData", DbType.Boolean)
		_FieldDbTypes.Add("rl_CreatedBy", DbType.Int32)
		_FieldDbTypes.Add("rl_CreatedAt", DbType.DateTime)
		' Ten entries, one more than the columns, because CUSTOM_FIELD is included so a lookup by
		' that name resolves to its enum value.
		_FieldEnums = New BusinessLayerFieldEnumDictionary(10)
		_FieldEnums.Add("rl_pk", SFSRolesBOFieldNames.rl_pk)
		_FieldEnums.Add("rl_sproj_pk", SFSRolesBOFieldNames.rl_sproj_pk)
		_FieldEnums.Add("rl_Role", SFSRolesBOFieldNames.rl_Role)
		_FieldEnums.Add("rl_Description", SFSRolesBOFieldNames.rl_Description)
		_FieldEnums.Add("rl_Version", SFSRolesBOFieldNames.rl_Version)
		_FieldEnums.Add("rl_AlwaysAuditApp", SFSRolesBOFieldNames.rl_AlwaysAuditApp)
		_FieldEnums.Add("rl_AlwaysAuditData", SFSRolesBOFieldNames.rl_AlwaysAuditData)
		_FieldEnums.Add("rl_CreatedBy", SFSRolesBOFieldNames.rl_CreatedBy)
		_FieldEnums.Add("rl_CreatedAt", SFSRolesBOFieldNames.rl_CreatedAt)
		_FieldEnums.Add("CUSTOM_FIELD", SFSRolesBOFieldNames.CUSTOM_FIELD)
		' Per-column sizes for the base layer: 4 for the Int32 columns, 1 for the Booleans, 8 for
		' the DateTime, 255 for rl_Role and -1 for rl_Description.
		_FieldLengths = New Dictionary(Of String, Integer)(9)
		_FieldLengths.Add("rl_pk", 4)
		_FieldLengths.Add("rl_sproj_pk", 4)
		_FieldLengths.Add("rl_Role", 255)
		_FieldLengths.Add("rl_Description", -1)
		_FieldLengths.Add("rl_Version", 4)
		_FieldLengths.Add("rl_AlwaysAuditApp", 1)
		_FieldLengths.Add("rl_AlwaysAuditData", 1)
		_FieldLengths.Add("rl_CreatedBy", 4)
		_FieldLengths.Add("rl_CreatedAt", 8)
		' Native type codes are given per column, and columns of the same CLR type share a code: 8
		' for all Int32 columns, 12 for both strings, 2 for both Booleans.
		_FieldNativeDbTypes = New Dictionary(Of String, Integer)(9)
		_FieldNativeDbTypes.Add("rl_pk", 8)
		_FieldNativeDbTypes.Add("rl_sproj_pk", 8)
		_FieldNativeDbTypes.Add("rl_Role", 12)
		_FieldNativeDbTypes.Add("rl_Description", 12)
		_FieldNativeDbTypes.Add("rl_Version", 8)
		_FieldNativeDbTypes.Add("rl_AlwaysAuditApp", 2)
		_FieldNativeDbTypes.Add("rl_AlwaysAuditData", 2)
		_FieldNativeDbTypes.Add("rl_CreatedBy", 8)
		_FieldNativeDbTypes.Add("rl_CreatedAt", 4)
		' Created empty, so no field of this object maps to a permission key.
		_FieldPermissionKeys = New Dictionary(Of String, String)(9)
	End Sub

	Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
		Get
			' Returns the previous value and then sets it, so the first caller in the process gets
			' False and every later caller, on any instance, gets True.
			Dim evaluated As Boolean = _AreCustomDescriptorsEvaluated
			_AreCustomDescriptorsEvaluated = True
			Return evaluated
		End Get
	End Property

	Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
		Get
			Return _PropertyDescriptors
		End Get
	End Property

#Region "Custom PropertyDescriptor"

	''' <summary>
	''' Property descriptor for a single column, letting data binding read and write the typed
	''' properties without reflection by switching on the stored field enum.
	''' </summary>
	Private Class FieldDescriptor
		Inherits FieldPropertyDescriptor(Of SFSRolesBOFieldNames)
		Private Shared _ComponentType As Type = GetType(SFSRolesBO)

		Sub New(ByVal field As SFSRolesBOFieldNames, ByVal fieldType As Type)
			MyBase.New(field, fieldType)
		End Sub

		Public Overrides Function GetValue(ByVal component As Object) As Object
			' Casts the component to SFSRolesBO, so passing any other object type throws an
			' invalid cast before a value is read.
			Select Case MyBase.Field
				Case SFSRolesBOFieldNames.rl_pk
					Return CType(component, SFSRolesBO).rl_pk
				Case SFSRolesBOFieldNames.rl_sproj_pk
					Return CType(component, SFSRolesBO).rl_sproj_pk
				Case SFSRolesBOFieldNames.rl_Role
					Return CType(component, SFSRolesBO).rl_Role
				Case SFSRolesBOFieldNames.rl_Description
					Return CType(component, SFSRolesBO).rl_Description
				Case SFSRolesBOFieldNames.rl_Version
					Return CType(component, SFSRolesBO).rl_Version
				Case SFSRolesBOFieldNames.rl_AlwaysAuditApp
					Return CType(component, SFSRolesBO).rl_AlwaysAuditApp
				Case SFSRolesBOFieldNames.rl_AlwaysAuditData
					Return CType(component, SFSRolesBO).rl_AlwaysAuditData
				Case SFSRolesBOFieldNames.rl_CreatedBy
					Return CType(component, SFSRolesBO).rl_CreatedBy
				Case SFSRolesBOFieldNames.rl_CreatedAt
					Return CType(component, SFSRolesBO).rl_CreatedAt
				Case Else
					' Reached for CUSTOM_FIELD or any undefined enum value.
					Throw New BusinessLayerException("Field not supported.")
			End Select
		End Function

		Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
			Select Case MyBase.Field
				Case SFSRolesBOFieldNames.rl_pk
					' The incoming Object is converted to the property's type on assignment. For
					' example, a string "12" becomes 12 for rl_pk, while a value that cannot
					' convert throws.
					CType(component, SFSRolesBO).rl_pk = value
				Case SFSRolesBOFieldNames.rl_sproj_pk
					CType(component, SFSRolesBO).rl_sproj_pk = value
				Case SFSRolesBOFieldNames.rl_Role
					CType(component, SFSRolesBO).rl_Role = value
				Case SFSRolesBOFieldNames.rl_Description
					CType(component, SFSRolesBO).rl_Description = value
				Case SFSRolesBOFieldNames.rl_Version
					CType(component, SFSRolesBO).rl_Version = value
				Case SFSRolesBOFieldNames.rl_AlwaysAuditApp
					CType(component, SFSRolesBO).rl_AlwaysAuditApp = value
				Case SFSRolesBOFieldNames.rl_AlwaysAuditData
					CType(component, SFSRolesBO).rl_AlwaysAuditData = value
				Case SFSRolesBOFieldNames.rl_CreatedBy
					CType(component, SFSRolesBO).rl_CreatedBy = value
				Case SFSRolesBOFieldNames.rl_CreatedAt
					CType(component, SFSRolesBO).rl_CreatedAt = value
				Case Else
					Throw New BusinessLayerException("Field not supported.")
			End Select
		End Sub

		Public Overrides ReadOnly Property ComponentType() As System.Type
			Get
				' Shared across descriptors; it always reports SFSRolesBO as the owning type.
				Return _ComponentType
			End Get
		End Property
	End Class

#End Region   'Custom PropertyDescriptor

#End Region 'Lists & Dictionaries

#Region " Fields "

	''' <summary>
	''' Gets or Sets the Primary Key (Identity)
	''' </summary>
	<System.ComponentModel.Browsable(False)>
	<VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor()>
	<System.ComponentModel.Description("Primary Key")>
	<DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public Property rl_pk() As Int32
		Get
			' Each field property reads and writes its column on the base's CurrentRow by name,
			' converting the stored value to the property type, so the string must match the
			' schema column exactly.
			Return MyBase.CurrentRow("rl_pk")
		End Get
		Set(ByVal Value As Int32)
			MyBase.CurrentRow("rl_pk") = Value
		End Set
	End Property

	''' <summary>
	''' Gets or Sets the security project primary key
	''' </summary>
	<System.ComponentModel.Browsable(False)>
	<VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor()>
	<System.ComponentModel.Description("Security project primary key")>
	<DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public Property rl_sproj_pk() As Int32
		Get
			Return MyBase.CurrentRow("rl_sproj_pk")
		End Get
		Set(ByVal Value As Int32)
			MyBase.CurrentRow("rl_sproj_pk") = Value
		End Set
	End Property

	''' <summary>
	''' Gets or Sets the Security Role
	''' </summary>
	<System.ComponentModel.Browsable(False)>
	<VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor()>
	<System.ComponentModel.Description("Security Role")>
	<DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public Property rl_Role() As String
		Get
			Return MyBase.CurrentRow("rl_Role")
		End Get
		Set(ByVal Value As String)
			MyBase.CurrentRow("rl_Role") = Value
		End Set
	End Property

	''' <summary>
	''' Gets or Sets the Description of Security Role
	''' </summary>
	<System.ComponentModel.Browsable(False)>
	<VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor()>
	<System.ComponentModel.Description("Description of Security Role")>
	<DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public Property rl_Description() As String
		Get
			Return MyBase.CurrentRow("rl_Description")
		End Get
		Set(ByVal Value As String)
			MyBase.CurrentRow("rl_Description") = Value
		End Set
	End Property

	''' <summary>
	''' Gets or Sets the Row versioning (Concurrency)
	''' </summary>
	<System.ComponentModel.Browsable(False)>
	<VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor()>
	<System.ComponentModel.Description("Row versioning (Concurrency)")>
	<DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public Property rl_Version() As Int32
		Get
			Return MyBase.CurrentRow("rl_Version")
		End Get
		Set(ByVal Value As Int32)
			MyBase.CurrentRow("rl_Version") = Value
		End Set
	End Property

	''' <summary>
	''' Gets or Sets the Always audit application events
	''' </summary>
	<System.ComponentModel.Browsable(False)>
	<VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor()>
	<System.ComponentModel.Description("Always audit application events")>
	<DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public Property rl_AlwaysAuditApp() As Boolean
		Get
			Return MyBase.CurrentRow("rl_AlwaysAuditApp")
		End Get
		Set(ByVal Value As Boolean)
			MyBase.CurrentRow("rl_AlwaysAuditApp") = Value
		End Set
	End Property

	''' <summary>
	''' Gets or Sets the Always audit data events
	''' </summary>
	<System.ComponentModel.Browsable(False)>
	<VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor()>
	<System.ComponentModel.Description("Always audit data events")>
	<DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public Property rl_AlwaysAuditData() As Boolean
		Get
			Return MyBase.CurrentRow("rl_AlwaysAuditData")
		End Get
		Set(ByVal Value As Boolean)
			MyBase.CurrentRow("rl_AlwaysAuditData") = Value
		End Set
	End Property

	''' <summary>
	''' Gets or Sets the User Id creator
	''' </summary>
	<System.ComponentModel.Browsable(False)>
	<VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor()>
	<System.ComponentModel.Description("User Id creator")>
	<DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public Property rl_CreatedBy() As Int32
		Get
			Return MyBase.CurrentRow("rl_CreatedBy")
		End Get
		Set(ByVal Value As Int32)
			MyBase.CurrentRow("rl_CreatedBy") = Value
		End Set
	End Property

	''' <summary>
	''' Gets or Sets the TimeStamp
	''' </summary>
	<System.ComponentModel.Browsable(False)>
	<VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor()>
	<System.ComponentModel.Description("TimeStamp")>
	<DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public Property rl_CreatedAt() As Date
		Get
			Return MyBase.CurrentRow("rl_CreatedAt")
		End Get
		Set(ByVal Value As Date)
			MyBase.CurrentRow("rl_CreatedAt") = Value
		End Set
	End Property

	''' <summary>
	''' Lets the base map between column names and this class's enum when it handles enum-typed
	''' field arguments.
	''' </summary>
	Public Overrides Function GetFieldEnumType() As System.Type
		Return GetType(SFSRolesBOFieldNames)
	End Function

#End Region 'Fields

#Region "Required Constructors"

	''' <summary>
	''' Default constructor 
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()>
	Public Sub New()
		' InitializeComponent must run before AddHandlers so the parent relationship, required
		' fields and concurrency settings exist before any rule or default handler can fire. The
		' security data source key is assigned last.
		MyBase.New()
		Me.InitializeComponent()
		Me.AddHandlers()
		Me.DataSourceKey = SecurityBasics.SecurityDataSourceKey
	End Sub

	''' <summary>
	''' Constructor for use when used on a designer surface. 
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()>
	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		MyBase.New()
		' The component is registered with the designer's container before setup, so the container
		' owns its disposal.
		Container.Add(Me)
		Me.InitializeComponent()
		Me.AddHandlers()
		Me.DataSourceKey = SecurityBasics.SecurityDataSourceKey
	End Sub

	''' <summary>
	''' Constructor for use with ADO.NET serialization 
	''' </summary>
	Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		' After the base restores state from info, the same setup as the other constructors runs
		' again so handlers and settings are attached to the deserialized instance.
		MyBase.New(info, context)
		InitializeComponent()
		Me.AddHandlers()
		Me.DataSourceKey = SecurityBasics.SecurityDataSourceKey
	End Sub
#End Region 'Required Constructors

	Private Sub AddHandlers()
		' Validation and defaults come only from these two handlers; the base raises the events
		' during rule checking and new-row setup.
		AddHandler CheckRulesOnCurrentRow, New CheckRulesOnCurrentRowEventHandler(AddressOf RolesBO_CheckRulesOnCurrentRow)
		AddHandler SetDefaultValues, New SetDefaultValuesEventHandler(AddressOf RolesBO_SetDefaultValues)
	End Sub

#Region " Fill Methods "

	''' <summary>
	''' Loads roles, optionally limited to one project, ordered by role name.
	''' </summary>
	Public Sub FillAll(ByVal ProjectPK As Integer)
		Dim cmdFillAll As New SqlCommand
		cmdFillAll.CommandText = "SELECT * " & _
			"FROM " & MyBase.TableNameAndSchema
		' A ProjectPK of 0 or less skips the filter and loads roles from every project. FillAll(3)
		' gives "... WHERE rl_sproj_pk = @sproj_pk ORDER BY rl_role" with @sproj_pk = 3, while
		' FillAll(0) gives "... ORDER BY rl_role" alone.
		If ProjectPK > 0 Then
			cmdFillAll.CommandText &= " WHERE rl_sproj_pk = @sproj_pk"
			cmdFillAll.Parameters.Add("@sproj_pk", SqlDbType.Int)
			' Index 0 is @sproj_pk because it is the only parameter ever added to this command.
			cmdFillAll.Parameters(0).Value = ProjectPK
		End If
		' Appended after the optional WHERE so the clauses stay in valid SQL order in both cases.
		cmdFillAll.CommandText &= " ORDER BY rl_role"
		Me.FillDataTable(cmdFillAll)
	End Sub

	''' <summary>
	''' Loads only the roles linked to a user through the SFSUsersXRoles join table.
	''' </summary>
	Public Sub FillAllByUser(ByVal UserPk As Integer)
		Dim cmdFillAll As New SqlCommand
		' SELECT * over the join returns the link table's columns too, alongside the nine role
		' columns.
		cmdFillAll.CommandText = "SELECT * " & _
				"FROM " & MyBase.TableNameAndSchema & _
				" INNER JOIN SFSUsersXRoles ON rl_pk = ur_rl_pk" & _
				" WHERE (ur_us_pk = @us_pk)" & _
				" ORDER BY rl_role"
		cmdFillAll.Parameters.Add("@us_pk", SqlDbType.Int)
		cmdFillAll.Parameters("@us_pk").Value = UserPk
		Me.FillDataTable(cmdFillAll)
	End Sub

	''' <summary>
	''' Loads, for one permission, each role that grants it with its link row, action, blocked
	''' message and restriction name.
	''' </summary>
	Public Sub FillByPermission(ByVal PermissionPK As Integer)
		Dim cmdFillAll As New SqlCommand
		' Only rl_Role comes from this table, so rows filled here do not carry rl_pk or the other
		' role columns. The LEFT JOIN keeps links that have no restriction, with rs_Name null for
		' them.
		cmdFillAll.CommandText = "SELECT rl_Role, rp_pk, rp_pm_pk, rp_Action, pm_BlockedMsgOrKey, rs_Name " & _
				"FROM " & MyBase.TableNameAndSchema & _
				" INNER JOIN SFSRolesXPermissions ON rl_pk = rp_rl_pk" & _
				" INNER JOIN SFSPermissions ON rp_pm_pk = pm_pk" & _
				" LEFT JOIN SFSRestrictions ON rp_Restriction = rs_pk" & _
				" WHERE pm_pk = @pm_pk" & _
				" ORDER BY rl_Role"

		cmdFillAll.Parameters.Add("@pm_pk", SqlDbType.Int)
		cmdFillAll.Parameters(0).Value = PermissionPK
		Me.FillDataTable(cmdFillAll)
	End Sub

#End Region 'Fill Methods

#Region " Validation Rules "

	' Check if a role name already exists in the current project.
	Private Function RoleNameDuplicatesExists(ByVal tcRoleName As String, ByVal ProjectPK As Integer) As Boolean
		' Stays -1 when no row is loaded, so the rl_pk != @tnPK filter excludes nothing.
		Dim tnPK As Integer = -1
		Dim cmdQuery As New SqlCommand()

		If Me.Count > 0 Then
			' Uses the current row's key so a role being edited is not counted as its own
			' duplicate.
			tnPK = Me.rl_pk
		End If

		' Counts other rows with the same name. For example, editing pk 7 named "Admin" counts
		' rows where rl_pk is not 7 and rl_role is "Admin".
		cmdQuery.CommandText = "SELECT COUNT(*) FROM " & TableNameAndSchema & " WHERE rl_pk != @tnPK and rl_role = @tcRole"
		cmdQuery.Parameters.Add("@tnPK", SqlDbType.Int)
		cmdQuery.Parameters.Add("@tcRole", SqlDbType.VarChar)
		cmdQuery.Parameters("@tnPK").Value = tnPK
		cmdQuery.Parameters("@tcRole").Value = tcRoleName

		' A ProjectPK of 0 or less makes the check span every project; otherwise names only need
		' to be unique within the given project.
		If ProjectPK > 0 Then
			cmdQuery.CommandText &= " AND rl_sproj_pk = @sproj_pk"
			cmdQuery.Parameters.Add("@sproj_pk", SqlDbType.Int)
			cmdQuery.Parameters("@sproj_pk").Value = ProjectPK
		End If

		' COUNT(*) returns one scalar, and any value above zero means the name is taken.
		Return CInt(Me.ExecuteScalar(cmdQuery)) > 0

	End Function

	Private Sub RolesBO_CheckRulesOnCurrentRow(ByVal e As CheckRulesEventArgs)
		' Passes the current row's name and project, so uniqueness is checked per project; a hit
		' records a broken rule, which stops the save.
		If RoleNameDuplicatesExists(rl_Role, rl_sproj_pk) Then
			Me.AddBrokenRuleByKey(SFSRolesBOFieldNames.rl_Role, "SFST_DuplicateEntry")
		End If

	End Sub

	Private Sub RolesBO_SetDefaultValues()
		' Stamps new rows with the local clock of the machine running this code, not the database
		' server's time.
		Me.rl_CreatedAt = DateTime.Now
	End Sub

#End Region 'Validation Rules

End Class

End Namespace
