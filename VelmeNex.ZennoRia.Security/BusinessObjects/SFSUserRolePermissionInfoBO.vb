' Defines a data-bound business object over a dbo.SFSUserRolePermissionInfo source in the ZennoRia
' database, with one row per combination of user, role and permission, plus optional rule columns
' (ri_*). Thirteen columns are described in parallel places: the bracketed field list,
' CreateTableSchema, the typed properties, the field enum, the FieldDescriptor switch and the
' shared dictionaries filled by the shared constructor. All of these must stay in the same order
' and use the same names. Every constructor attaches the two row event handlers and then sets
' DataSourceKey to the security data source. FillByUser is the only custom loader.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Data.Common
Imports Microsoft.Data.SqlClient
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Business.Common
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Namespace BusinessObjects

	''' <summary>
	''' Marked serializable so instances can be rebuilt through the protected SerializationInfo
	''' constructor, which repeats the handler wiring and data-source setup.
	''' </summary>
	<Serializable()> _
	Public Class SFSUserRolePermissionInfoBO
		Inherits BusinessLayer

#Region " Component Designer Support "

		''' <summary>
		''' Designer container. It is disposed only when Dispose runs with disposing True.
		''' </summary>
		Private components As System.ComponentModel.IContainer

		''' <summary>
		''' Releases the designer container first and then lets the base class release its own
		''' resources. Managed components are touched only on an explicit dispose, not during
		''' finalization.
		''' </summary>
		<System.Diagnostics.DebuggerNonUserCode()> _
		Protected Overrides Sub Dispose(ByVal disposing As Boolean)
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
			MyBase.Dispose(disposing)
		End Sub


		<System.Diagnostics.DebuggerNonUserCode()> _
		Private Sub InitializeComponent()
		End Sub


		''' <summary>
		''' Hidden from the property grid and from designer serialization so the designer does not
		''' persist the base required-fields collection for this type. The value itself passes
		''' straight through to the base class.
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


		''' <summary>
		''' Same pass-through pattern as RequiredFields: kept out of designer code generation while
		''' still reading and writing the base value.
		''' </summary>
		<Browsable(False)> _
		<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Public Overrides Property ParentRelationship() As IBusinessParentRelationship
			Get
				Return MyBase.ParentRelationship
			End Get
			Set(ByVal value As IBusinessParentRelationship)
				MyBase.ParentRelationship = value
			End Set
		End Property


#End Region

#Region " Table, Database, and Schema Names "

		''' <summary>
		''' Bracketed, comma-separated column list in the same order as CreateTableSchema and the
		''' field enum (us_pk = 0 … ri_Workstation = 12). Adding a column means updating all three
		''' together.
		''' </summary>
		Protected Overrides ReadOnly Property AllFieldNames() As String
			Get
				Return "[us_pk],[rl_pk],[rl_Role],[pm_pk],[pm_Key],[rp_Action],[pm_BlockedMsgOrKey],[pm_BlockedAction],[ri_Action],[ri_DaysOfWeek],[ri_StartTime],[ri_EndTime],[ri_Workstation]"
			End Get
		End Property


		Public Overrides ReadOnly Property Database() As String
			Get
				Return "ZennoRia"
			End Get
		End Property


		Public Overrides ReadOnly Property TableName() As String
			Get
				Return "SFSUserRolePermissionInfo"
			End Get
		End Property


		Public Overrides ReadOnly Property TableSchema() As String
			Get
				Return "dbo"
			End Get
		End Property


#End Region

#Region " Table Schema Creation "

		''' <summary>
		''' Builds the in-memory column set. Index n of the array holds the column whose enum value
		''' is n, and the .NET types match FieldDbTypes (Integer to Int32, String to String).
		''' </summary>
		Protected Overrides Function CreateTableSchema() As DataColumn()

			' VB array bounds are inclusive, so Cols(12) allocates 13 slots, indices 0 through 12,
			' one per field.
			Dim Cols(12) As DataColumn
			Cols(0) = New DataColumn("us_pk", GetType(Integer))
			Cols(1) = New DataColumn("rl_pk", GetType(Integer))
			Cols(2) = New DataColumn("rl_Role", GetType(String))
			Cols(3) = New DataColumn("pm_pk", GetType(Integer))
			Cols(4) = New DataColumn("pm_Key", GetType(String))
			Cols(5) = New DataColumn("rp_Action", GetType(Integer))
			Cols(6) = New DataColumn("pm_BlockedMsgOrKey", GetType(String))
			Cols(7) = New DataColumn("pm_BlockedAction", GetType(Integer))
			Cols(8) = New DataColumn("ri_Action", GetType(Integer))
			Cols(9) = New DataColumn("ri_DaysOfWeek", GetType(Integer))
			Cols(10) = New DataColumn("ri_StartTime", GetType(Integer))
			Cols(11) = New DataColumn("ri_EndTime", GetType(Integer))
			Cols(12) = New DataColumn("ri_Workstation", GetType(String))
			Return Cols
		End Function


#End Region

#Region " Rules Checking Helper Methods "

		''' <summary>
		''' Typed overload: the enum value identifies the field, which lets callers avoid misspelled
		''' field names when recording a validation failure.
		''' </summary>
		Protected Sub AddBrokenRule(ByVal Field As SFSUserRolePermissionInfoBOFieldNames, ByVal ErrorMessage As String)
			MyBase.AddBrokenRule(Field, ErrorMessage)
		End Sub


		''' <summary>
		''' String overload for names outside the enum, such as custom fields. It forwards unchanged
		''' to the base class.
		''' </summary>
		Protected Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
			MyBase.AddBrokenRule(FieldName, ErrorMessage)
		End Sub


		''' <summary>
		''' Records a broken rule by message key rather than by literal text. Key resolution happens
		''' in the base class.
		''' </summary>
		Protected Sub AddBrokenRuleByKey(ByVal Field As SFSUserRolePermissionInfoBOFieldNames, ByVal ErrorMessageKey As String)
			MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
		End Sub


		Protected Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
			MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
		End Sub


#End Region

#Region " Base Overrides "

		''' <summary>
		''' Empty array: no primary key fields are declared for this object. It is shared by all
		''' instances because the array is Shared.
		''' </summary>
		Private Shared _PrimaryKeyFields() As String = {}
		Public Overrides ReadOnly Property PrimaryKeyFields() As String()
			Get
				Return _PrimaryKeyFields
			End Get
		End Property


		''' <summary>
		''' Shared list of the 13 field names, filled once by the shared constructor in column
		''' order.
		''' </summary>
		Private Shared _AllFieldsList As List(Of String)
		Public Overrides ReadOnly Property AllFieldsList() As System.Collections.Generic.List(Of String)
			Get
				Return _AllFieldsList
			End Get
		End Property


		''' <summary>
		''' Maps each field name to its System.Data.DbType. Integer columns, including the
		''' enum-typed ones, are Int32; text columns are String.
		''' </summary>
		Private Shared _FieldDbTypes As Generic.Dictionary(Of String, System.Data.DbType)
		Public Overrides ReadOnly Property FieldDbTypes() As System.Collections.Generic.Dictionary(Of String, System.Data.DbType)
			Get
				Return _FieldDbTypes
			End Get
		End Property


		''' <summary>
		''' Maps field names to enum values, including the extra CUSTOM_FIELD entry, which has no
		''' backing column.
		''' </summary>
		Private Shared _FieldEnums As BusinessLayerFieldEnumDictionary
		Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
			Get
				Return _FieldEnums
			End Get
		End Property


		''' <summary>
		''' Per-field length table. String fields carry a limit (rl_Role 255, pm_Key 50,
		''' pm_BlockedMsgOrKey 1000, ri_Workstation 255); numeric fields store 0.
		''' </summary>
		Private Shared _FieldLengths As Generic.Dictionary(Of String, Integer)
		Public Overrides ReadOnly Property FieldLengths() As System.Collections.Generic.Dictionary(Of String, Integer)
			Get
				Return _FieldLengths
			End Get
		End Property


		''' <summary>
		''' Per-field provider codes. All Int32 fields share one code and all String fields share
		''' another, so this table must stay consistent with FieldDbTypes.
		''' </summary>
		Private Shared _FieldNativeDbTypes As Generic.Dictionary(Of String, Integer)
		Public Overrides ReadOnly Property FieldNativeDbTypes() As System.Collections.Generic.Dictionary(Of String, Integer)
			Get
				Return _FieldNativeDbTypes
			End Get
		End Property


		''' <summary>
		''' Created empty by the shared constructor: no field in this object is mapped to a
		''' permission key.
		''' </summary>
		Private Shared _FieldPermissionKeys As Generic.Dictionary(Of String, String)
		Public Overrides ReadOnly Property FieldPermissionKeys() As System.Collections.Generic.Dictionary(Of String, String)
			Get
				Return _FieldPermissionKeys
			End Get
		End Property


#End Region

#Region " Properties "

		''' <summary>
		''' Each property reads and writes the current row by column name. Every getter except
		''' ri_Action converts the stored Object directly, so it expects a non-null value; a DBNull
		''' in those columns makes CInt, CStr or CType throw.
		''' </summary>
		<Browsable(False)> _
		<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		<BusinessFieldDisplayInEditorAttribute()> _
		<Description("us_pk")> _
		Public Property us_pk() As Integer
			Get
				Return CInt(CurrentRow("us_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("us_pk") = Value
			End Set
		End Property


		<Browsable(False)> _
		<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		<BusinessFieldDisplayInEditorAttribute()> _
		<Description("rl_pk")> _
		Public Property rl_pk() As Integer
			Get
				Return CInt(CurrentRow("rl_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("rl_pk") = Value
			End Set
		End Property


		<Browsable(False)> _
		<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		<BusinessFieldDisplayInEditorAttribute()> _
		<Description("rl_Role")> _
		Public Property rl_Role() As String
			Get
				Return CStr(CurrentRow("rl_Role"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("rl_Role") = Value
			End Set
		End Property


		<Browsable(False)> _
		<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		<BusinessFieldDisplayInEditorAttribute()> _
		<Description("pm_pk")> _
		Public Property pm_pk() As Integer
			Get
				Return CInt(CurrentRow("pm_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("pm_pk") = Value
			End Set
		End Property


		<Browsable(False)> _
		<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		<BusinessFieldDisplayInEditorAttribute()> _
		<Description("pm_Key")> _
		Public Property pm_Key() As String
			Get
				Return CStr(CurrentRow("pm_Key"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("pm_Key") = Value
			End Set
		End Property


		''' <summary>
		''' Stored as an Int32 column and exposed as PermissionAction. The setter boxes the enum and
		''' the getter converts the boxed value back to the enum.
		''' </summary>
		<Browsable(False)> _
		<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		<BusinessFieldDisplayInEditorAttribute()> _
		<Description("rp_Action")> _
		Public Property rp_Action() As PermissionAction
			Get
				Return CType(CurrentRow("rp_Action"), PermissionAction)
			End Get
			Set(ByVal Value As PermissionAction)
				CurrentRow("rp_Action") = Value
			End Set
		End Property


		<Browsable(False)> _
		<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		<BusinessFieldDisplayInEditorAttribute()> _
		<Description("pm_BlockedMsgOrKey")> _
		Public Property pm_BlockedMsgOrKey() As String
			Get
				Return CStr(CurrentRow("pm_BlockedMsgOrKey"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("pm_BlockedMsgOrKey") = Value
			End Set
		End Property


		''' <summary>
		''' Same Int32-to-enum pattern as rp_Action, but using DeniedActions.
		''' </summary>
		<Browsable(False)> _
		<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		<BusinessFieldDisplayInEditorAttribute()> _
		<Description("pm_BlockedAction")> _
		Public Property pm_BlockedAction() As DeniedActions
			Get
				Return CType(CurrentRow("pm_BlockedAction"), DeniedActions)
			End Get
			Set(ByVal Value As DeniedActions)
				CurrentRow("pm_BlockedAction") = Value
			End Set
		End Property


		''' <summary>
		''' The only nullable field. An empty rule column is represented as Nothing in code and as
		''' DBNull in the row.
		''' </summary>
		<Browsable(False)> _
		<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		<BusinessFieldDisplayInEditorAttribute()> _
		<Description("ri_Action")> _
		Public Property ri_Action() As PermissionAction?
			Get
				' The row returns DBNull.Value, not Nothing, for an empty column, so the getter
				' checks for DBNull before converting to avoid a cast failure.
				Dim V As Object = CurrentRow("ri_Action")
				If V Is DBNull.Value Then
					Return Nothing
				Else
					Return CType(V, PermissionAction)
				End If
			End Get
			Set(ByVal Value As PermissionAction?)
				' Round trip: setting Nothing writes DBNull.Value, and reading it back returns
				' Nothing. Setting a value writes the enum, which the getter converts back to the
				' same PermissionAction.
				If Value.HasValue Then
					CurrentRow("ri_Action") = Value.Value
				Else
					CurrentRow("ri_Action") = DBNull.Value
				End If
			End Set
		End Property


		<Browsable(False)> _
		<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		<BusinessFieldDisplayInEditorAttribute()> _
		<Description("ri_DaysOfWeek")> _
		Public Property ri_DaysOfWeek() As DaysOfWeek
			Get
				Return CType(CurrentRow("ri_DaysOfWeek"), DaysOfWeek)
			End Get
			Set(ByVal Value As DaysOfWeek)
				CurrentRow("ri_DaysOfWeek") = Value
			End Set
		End Property


		<Browsable(False)> _
		<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		<BusinessFieldDisplayInEditorAttribute()> _
		<Description("ri_StartTime")> _
		Public Property ri_StartTime() As Integer
			Get
				Return CInt(CurrentRow("ri_StartTime"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("ri_StartTime") = Value
			End Set
		End Property


		<Browsable(False)> _
		<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		<BusinessFieldDisplayInEditorAttribute()> _
		<Description("ri_EndTime")> _
		Public Property ri_EndTime() As Integer
			Get
				Return CInt(CurrentRow("ri_EndTime"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("ri_EndTime") = Value
			End Set
		End Property


		<Browsable(False)> _
		<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		<BusinessFieldDisplayInEditorAttribute()> _
		<Description("ri_Workstation")> _
		Public Property ri_Workstation() As String
			Get
				Return CStr(CurrentRow("ri_Workstation"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("ri_Workstation") = Value
			End Set
		End Property


		''' <summary>
		''' Tells the base class which enum type identifies fields, so it can interpret FieldEnums
		''' and the typed AddBrokenRule overloads.
		''' </summary>
		Public Overrides Function GetFieldEnumType() As System.Type
			Return GetType(SFSUserRolePermissionInfoBOFieldNames)
		End Function


		''' <summary>
		''' Produces the generic event-args type that OnCheckFieldSecurity later casts back to. The
		''' two methods must agree on this exact type.
		''' </summary>
		Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
			Return New CheckFieldSecurityEventArgs(Of SFSUserRolePermissionInfoBOFieldNames)(Field, CustomField, PermissionKey, Perm)
		End Function


		''' <summary>
		''' Raised for each field security check with field-typed args, so handlers can switch on
		''' the enum instead of on strings.
		''' </summary>
		Public Event CheckFieldSecurity As CheckFieldSecurityEventHandler


		''' <summary>
		''' The DirectCast succeeds only because CreateNewFieldSecurityEventArgs builds
		''' CheckFieldSecurityEventArgs of this enum. Any other args type reaching here throws
		''' InvalidCastException.
		''' </summary>
		Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
			RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of SFSUserRolePermissionInfoBOFieldNames)))
		End Sub


#End Region

#Region " Type Descriptor Implementation "

		''' <summary>
		''' Property descriptor for data binding and type description. Each instance is bound to one
		''' enum field and dispatches get and set to the matching typed property, so binding goes
		''' through the same conversion rules as code does.
		''' </summary>
		Private Class FieldDescriptor
			Inherits FieldPropertyDescriptor(Of SFSUserRolePermissionInfoBOFieldNames)

			''' <summary>
			''' Shared by all descriptors. ComponentType reports this business object type for every
			''' field.
			''' </summary>
			Private Shared _ComponentType As System.Type = GetType(SFSUserRolePermissionInfoBO)

			Public Sub New(ByVal field As SFSUserRolePermissionInfoBOFieldNames, ByVal fieldType As System.Type)
				MyBase.new(field, fieldType)
			End Sub

			''' <summary>
			''' Casts the component to this object and reads the property chosen by Field. For
			''' example, a descriptor built for ri_EndTime returns the ri_EndTime property as a
			''' boxed Integer.
			''' </summary>
			Public Overrides Function GetValue(ByVal component As Object) As Object
				Select Case Field
					Case SFSUserRolePermissionInfoBOFieldNames.us_pk
						Return CType(component, SFSUserRolePermissionInfoBO).us_pk
					Case SFSUserRolePermissionInfoBOFieldNames.rl_pk
						Return CType(component, SFSUserRolePermissionInfoBO).rl_pk
					Case SFSUserRolePermissionInfoBOFieldNames.rl_Role
						Return CType(component, SFSUserRolePermissionInfoBO).rl_Role
					Case SFSUserRolePermissionInfoBOFieldNames.pm_pk
						Return CType(component, SFSUserRolePermissionInfoBO).pm_pk
					Case SFSUserRolePermissionInfoBOFieldNames.pm_Key
						Return CType(component, SFSUserRolePermissionInfoBO).pm_Key
					Case SFSUserRolePermissionInfoBOFieldNames.rp_Action
						Return CType(component, SFSUserRolePermissionInfoBO).rp_Action
					Case SFSUserRolePermissionInfoBOFieldNames.pm_BlockedMsgOrKey
						Return CType(component, SFSUserRolePermissionInfoBO).pm_BlockedMsgOrKey
					Case SFSUserRolePermissionInfoBOFieldNames.pm_BlockedAction
						Return CType(component, SFSUserRolePermissionInfoBO).pm_BlockedAction
					Case SFSUserRolePermissionInfoBOFieldNames.ri_Action
						Return CType(component, SFSUserRolePermissionInfoBO).ri_Action
					Case SFSUserRolePermissionInfoBOFieldNames.ri_DaysOfWeek
						Return CType(component, SFSUserRolePermissionInfoBO).ri_DaysOfWeek
					Case SFSUserRolePermissionInfoBOFieldNames.ri_StartTime
						Return CType(component, SFSUserRolePermissionInfoBO).ri_StartTime
					Case SFSUserRolePermissionInfoBOFieldNames.ri_EndTime
						Return CType(component, SFSUserRolePermissionInfoBO).ri_EndTime
					Case SFSUserRolePermissionInfoBOFieldNames.ri_Workstation
						Return CType(component, SFSUserRolePermissionInfoBO).ri_Workstation
					' Reached for CUSTOM_FIELD or any enum value without a column, since no
					' descriptor can read those.
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Function

			''' <summary>
			''' Converts the incoming Object to each property's type before assigning it. For
			''' example, a boxed 900 for ri_StartTime passes through CInt and is stored as 900.
			''' </summary>
			Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
				Select Case Field
					Case SFSUserRolePermissionInfoBOFieldNames.us_pk
						CType(component, SFSUserRolePermissionInfoBO).us_pk = CInt(value)
					Case SFSUserRolePermissionInfoBOFieldNames.rl_pk
						CType(component, SFSUserRolePermissionInfoBO).rl_pk = CInt(value)
					Case SFSUserRolePermissionInfoBOFieldNames.rl_Role
						CType(component, SFSUserRolePermissionInfoBO).rl_Role = CStr(value)
					Case SFSUserRolePermissionInfoBOFieldNames.pm_pk
						CType(component, SFSUserRolePermissionInfoBO).pm_pk = CInt(value)
					Case SFSUserRolePermissionInfoBOFieldNames.pm_Key
						CType(component, SFSUserRolePermissionInfoBO).pm_Key = CStr(value)
					Case SFSUserRolePermissionInfoBOFieldNames.rp_Action
						CType(component, SFSUserRolePermissionInfoBO).rp_Action = CType(value, PermissionAction)
					Case SFSUserRolePermissionInfoBOFieldNames.pm_BlockedMsgOrKey
						CType(component, SFSUserRolePermissionInfoBO).pm_BlockedMsgOrKey = CStr(value)
					Case SFSUserRolePermissionInfoBOFieldNames.pm_BlockedAction
						CType(component, SFSUserRolePermissionInfoBO).pm_BlockedAction = CType(value, DeniedActions)
					Case SFSUserRolePermissionInfoBOFieldNames.ri_Action
						' DirectCast to the nullable type turns Nothing into an empty
						' PermissionAction?, which the property setter then stores as DBNull.
						CType(component, SFSUserRolePermissionInfoBO).ri_Action = DirectCast(value, PermissionAction?)
					Case SFSUserRolePermissionInfoBOFieldNames.ri_DaysOfWeek
						CType(component, SFSUserRolePermissionInfoBO).ri_DaysOfWeek = CType(value, DaysOfWeek)
					Case SFSUserRolePermissionInfoBOFieldNames.ri_StartTime
						CType(component, SFSUserRolePermissionInfoBO).ri_StartTime = CInt(value)
					Case SFSUserRolePermissionInfoBOFieldNames.ri_EndTime
						CType(component, SFSUserRolePermissionInfoBO).ri_EndTime = CInt(value)
					Case SFSUserRolePermissionInfoBOFieldNames.ri_Workstation
						CType(component, SFSUserRolePermissionInfoBO).ri_Workstation = CStr(value)
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Sub

			''' <summary>
			''' Returned to the type-descriptor machinery as the owner type of this property.
			''' </summary>
			Public Overrides ReadOnly Property ComponentType() As System.Type
				Get
					Return _ComponentType
				End Get
			End Property
		End Class

		''' <summary>
		''' Shared one-shot flag. The first read returns False and every later read, from any
		''' instance, returns True.
		''' </summary>
		Private Shared _AreCustomDescriptorsEvaluated As Boolean = False
		Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
			Get
				' The old value is captured before the flag is set, so only the very first caller
				' sees False.
				Dim Tmp As Boolean = _AreCustomDescriptorsEvaluated
				_AreCustomDescriptorsEvaluated = True
				Return Tmp
			End Get
		End Property


		''' <summary>
		''' Shared descriptor table keyed by field name, filled once in the shared constructor and
		''' returned to the base class for all instances.
		''' </summary>
		Private Shared _PropertyDescriptors As New PropertyDescriptorDictionary(18)
		Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
			Get
				Return _PropertyDescriptors
			End Get
		End Property


		''' <summary>
		''' Runs once per type before first use and fills every shared lookup table used by all
		''' instances. Each table must list exactly the column names used in CreateTableSchema, and
		''' a repeated name would make Add throw during type initialization.
		''' </summary>
		Shared Sub New()
			'create the BO property descriptors
			_PropertyDescriptors.Add("us_pk", New SFSUserRolePermissionInfoBO.FieldDescriptor(SFSUserRolePermissionInfoBOFieldNames.us_pk, GetType(Integer)))
			_PropertyDescriptors.Add("rl_pk", New SFSUserRolePermissionInfoBO.FieldDescriptor(SFSUserRolePermissionInfoBOFieldNames.rl_pk, GetType(Integer)))
			_PropertyDescriptors.Add("rl_Role", New SFSUserRolePermissionInfoBO.FieldDescriptor(SFSUserRolePermissionInfoBOFieldNames.rl_Role, GetType(String)))
			_PropertyDescriptors.Add("pm_pk", New SFSUserRolePermissionInfoBO.FieldDescriptor(SFSUserRolePermissionInfoBOFieldNames.pm_pk, GetType(Integer)))
			_PropertyDescriptors.Add("pm_Key", New SFSUserRolePermissionInfoBO.FieldDescriptor(SFSUserRolePermissionInfoBOFieldNames.pm_Key, GetType(String)))
			_PropertyDescriptors.Add("rp_Action", New SFSUserRolePermissionInfoBO.FieldDescriptor(SFSUserRolePermissionInfoBOFieldNames.rp_Action, GetType(PermissionAction)))
			_PropertyDescriptors.Add("pm_BlockedMsgOrKey", New SFSUserRolePermissionInfoBO.FieldDescriptor(SFSUserRolePermissionInfoBOFieldNames.pm_BlockedMsgOrKey, GetType(String)))
			_PropertyDescriptors.Add("pm_BlockedAction", New SFSUserRolePermissionInfoBO.FieldDescriptor(SFSUserRolePermissionInfoBOFieldNames.pm_BlockedAction, GetType(DeniedActions)))
			_PropertyDescriptors.Add("ri_Action", New SFSUserRolePermissionInfoBO.FieldDescriptor(SFSUserRolePermissionInfoBOFieldNames.ri_Action, GetType(PermissionAction)))
			_PropertyDescriptors.Add("ri_DaysOfWeek", New SFSUserRolePermissionInfoBO.FieldDescriptor(SFSUserRolePermissionInfoBOFieldNames.ri_DaysOfWeek, GetType(DaysOfWeek)))
			_PropertyDescriptors.Add("ri_StartTime", New SFSUserRolePermissionInfoBO.FieldDescriptor(SFSUserRolePermissionInfoBOFieldNames.ri_StartTime, GetType(Integer)))
			_PropertyDescriptors.Add("ri_EndTime", New SFSUserRolePermissionInfoBO.FieldDescriptor(SFSUserRolePermissionInfoBOFieldNames.ri_EndTime, GetType(Integer)))
			_PropertyDescriptors.Add("ri_Workstation", New SFSUserRolePermissionInfoBO.FieldDescriptor(SFSUserRolePermissionInfoBOFieldNames.ri_Workstation, GetType(String)))

			'populate Field All Fields List
			_AllFieldsList = New System.Collections.Generic.List(Of String)(13)
			' Insertion order here defines AllFieldsList order, which matches the column order in
			' AllFieldNames.
			_AllFieldsList.Add("us_pk")
			_AllFieldsList.Add("rl_pk")
			_AllFieldsList.Add("rl_Role")
			_AllFieldsList.Add("pm_pk")
			_AllFieldsList.Add("pm_Key")
			_AllFieldsList.Add("rp_Action")
			_AllFieldsList.Add("pm_BlockedMsgOrKey")
			_AllFieldsList.Add("pm_BlockedAction")
			_AllFieldsList.Add("ri_Action")
			_AllFieldsList.Add("ri_DaysOfWeek")
			_AllFieldsList.Add("ri_StartTime")
			_AllFieldsList.Add("ri_EndTime")
			_AllFieldsList.Add("ri_Workstation")


			'populate the DbTypes collection
			_FieldDbTypes = New Generic.Dictionary(Of String, System.Data.DbType)(13)
			' Enum-typed fields (rp_Action, pm_BlockedAction, ri_Action, ri_DaysOfWeek) are
			' registered as Int32, because the underlying columns store integers.
			_FieldDbTypes.Add("us_pk", System.Data.DbType.Int32)
			_FieldDbTypes.Add("rl_pk", System.Data.DbType.Int32)
			_FieldDbTypes.Add("rl_Role", System.Data.DbType.String)
			_FieldDbTypes.Add("pm_pk", System.Data.DbType.Int32)
			_FieldDbTypes.Add("pm_Key", System.Data.DbType.String)
			_FieldDbTypes.Add("rp_Action", System.Data.DbType.Int32)
			_FieldDbTypes.Add("pm_BlockedMsgOrKey", System.Data.DbType.String)
			_FieldDbTypes.Add("pm_BlockedAction", System.Data.DbType.Int32)
			_FieldDbTypes.Add("ri_Action", System.Data.DbType.Int32)
			_FieldDbTypes.Add("ri_DaysOfWeek", System.Data.DbType.Int32)
			_FieldDbTypes.Add("ri_StartTime", System.Data.DbType.Int32)
			_FieldDbTypes.Add("ri_EndTime", System.Data.DbType.Int32)
			_FieldDbTypes.Add("ri_Workstation", System.Data.DbType.String)


			'populate Field Enums
			_FieldEnums = New BusinessLayerFieldEnumDictionary(14)
			' One entry per column plus CUSTOM_FIELD, which is why this dictionary is created with
			' capacity 14 rather than 13.
			_FieldEnums.Add("us_pk", SFSUserRolePermissionInfoBOFieldNames.us_pk)
			_FieldEnums.Add("rl_pk", SFSUserRolePermissionInfoBOFieldNames.rl_pk)
			_FieldEnums.Add("rl_Role", SFSUserRolePermissionInfoBOFieldNames.rl_Role)
			_FieldEnums.Add("pm_pk", SFSUserRolePermissionInfoBOFieldNames.pm_pk)
			_FieldEnums.Add("pm_Key", SFSUserRolePermissionInfoBOFieldNames.pm_Key)
			_FieldEnums.Add("rp_Action", SFSUserRolePermissionInfoBOFieldNames.rp_Action)
			_FieldEnums.Add("pm_BlockedMsgOrKey", SFSUserRolePermissionInfoBOFieldNames.pm_BlockedMsgOrKey)
			_FieldEnums.Add("pm_BlockedAction", SFSUserRolePermissionInfoBOFieldNames.pm_BlockedAction)
			_FieldEnums.Add("ri_Action", SFSUserRolePermissionInfoBOFieldNames.ri_Action)
			_FieldEnums.Add("ri_DaysOfWeek", SFSUserRolePermissionInfoBOFieldNames.ri_DaysOfWeek)
			_FieldEnums.Add("ri_StartTime", SFSUserRolePermissionInfoBOFieldNames.ri_StartTime)
			_FieldEnums.Add("ri_EndTime", SFSUserRolePermissionInfoBOFieldNames.ri_EndTime)
			_FieldEnums.Add("ri_Workstation", SFSUserRolePermissionInfoBOFieldNames.ri_Workstation)
			' Registers the CUSTOM_FIELD name so lookups by that name resolve, even though no
			' column or descriptor exists for it.
			_FieldEnums.Add("CUSTOM_FIELD", SFSUserRolePermissionInfoBOFieldNames.CUSTOM_FIELD)

			'Populate the CharMaxLengths collection 
			_FieldLengths = New Generic.Dictionary(Of String, Integer)(13)
			' Numeric fields store 0 here, and only the four string fields store a non-zero
			' length.
			_FieldLengths.Add("us_pk", 0)
			_FieldLengths.Add("rl_pk", 0)
			_FieldLengths.Add("rl_Role", 255)
			_FieldLengths.Add("pm_pk", 0)
			_FieldLengths.Add("pm_Key", 50)
			_FieldLengths.Add("rp_Action", 0)
			_FieldLengths.Add("pm_BlockedMsgOrKey", 1000)
			_FieldLengths.Add("pm_BlockedAction", 0)
			_FieldLengths.Add("ri_Action", 0)
			_FieldLengths.Add("ri_DaysOfWeek", 0)
			_FieldLengths.Add("ri_StartTime", 0)
			_FieldLengths.Add("ri_EndTime", 0)
			_FieldLengths.Add("ri_Workstation", 255)


			'populate Field Native Db Types collection 
			_FieldNativeDbTypes = New Generic.Dictionary(Of String, Integer)(13)
			' Codes follow the DbType grouping above: every Int32 field gets the same integer and
			' every String field gets the other.
			_FieldNativeDbTypes.Add("us_pk", 8)
			_FieldNativeDbTypes.Add("rl_pk", 8)
			_FieldNativeDbTypes.Add("rl_Role", 12)
			_FieldNativeDbTypes.Add("pm_pk", 8)
			_FieldNativeDbTypes.Add("pm_Key", 12)
			_FieldNativeDbTypes.Add("rp_Action", 8)
			_FieldNativeDbTypes.Add("pm_BlockedMsgOrKey", 12)
			_FieldNativeDbTypes.Add("pm_BlockedAction", 8)
			_FieldNativeDbTypes.Add("ri_Action", 8)
			_FieldNativeDbTypes.Add("ri_DaysOfWeek", 8)
			_FieldNativeDbTypes.Add("ri_StartTime", 8)
			_FieldNativeDbTypes.Add("ri_EndTime", 8)
			_FieldNativeDbTypes.Add("ri_Workstation", 12)


			'populate Field Permission Keys collection 
			_FieldPermissionKeys = New Generic.Dictionary(Of String, String)(13)
		End Sub


#End Region

#Region " BO Constructors "

		''' <summary>
		''' Parameterless constructor used by code and the designer. The order is base setup,
		''' designer init, handler wiring, and finally the data-source override.
		''' </summary>
		<System.Diagnostics.DebuggerNonUserCode()> _
		Public Sub New()
			' The base constructor runs first, so the DataSourceKey assignment below replaces
			' whatever default it set.
			MyBase.New()

			'This call is required by the BO Designer.
			InitializeComponent()

			'NOTE: Add custom constructor logic after the InitializeComponent() call.
			AddHandlers()

			'fix the datasource back to the security data source
			DataSourceKey = SecurityBasics.SecurityDataSourceKey
		End Sub


		''' <summary>
		''' Designer constructor. It registers the object in the supplied container so that
		''' disposing the container also disposes this object. A Nothing container throws when Add
		''' is called.
		''' </summary>
		<System.Diagnostics.DebuggerNonUserCode()> _
		Public Sub New(ByVal Container As System.ComponentModel.IContainer)
			MyBase.New()

			'Required for Windows.Forms Class Composition Designer support
			Container.Add(Me)

			'This call is required by the BO Designer.
			InitializeComponent()

			'NOTE: Add custom constructor logic after the InitializeComponent() call.
			AddHandlers()

			'fix the datasource back to the security data source
			DataSourceKey = SecurityBasics.SecurityDataSourceKey
		End Sub

		''' <summary>
		''' Deserialization constructor. The base class restores state from info; handlers and the
		''' security data-source key are then reapplied, because this path does not run the other
		''' constructors.
		''' </summary>
		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
			ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)

			'This call is required by the BO Designer.
			InitializeComponent()

			'NOTE: Add custom constructor logic after the InitializeComponent() call.
			AddHandlers()

			'fix the datasource back to the security data source
			DataSourceKey = SecurityBasics.SecurityDataSourceKey
		End Sub


		''' <summary>
		''' Called once from each constructor. Calling it again would attach the handlers a second
		''' time, so each would run twice per event.
		''' </summary>
		Private Sub AddHandlers()
			AddHandler CheckRulesOnCurrentRow, AddressOf UserRolePermissionInfo_CheckRulesOnCurrentRow
			AddHandler SetDefaultValues, AddressOf UserRolePermissionInfo_SetDefaultValues
		End Sub


#End Region

#Region " Custom FillBy Methods "

		''' <summary>
		''' Loads every row for one user into the object's data table, replacing or adding rows
		''' according to the base class's FillDataTable behavior.
		''' </summary>
		Public Sub FillByUser(ByVal UserPK As Integer)
			Dim Cmd As New SqlCommand
			' Sorting by pm_pk keeps all rows for one permission adjacent. For example,
			' FillByUser(42) returns user 42's rows with the lowest pm_pk first.
			Cmd.CommandText = "SELECT * FROM " & TableNameAndSchema & " WHERE us_pk = @us_pk ORDER BY pm_pk"
			' The user key is sent as an Int parameter rather than concatenated into the SQL text,
			' so the value cannot change the statement. Parameters(0) below refers to this
			' parameter.
			Cmd.Parameters.Add("@us_pk", SqlDbType.Int)
			Cmd.Parameters(0).Value = UserPK
			' The table name comes from TableNameAndSchema, built from the TableSchema and
			' TableName overrides, while the filter value travels separately as @us_pk.
			FillDataTable(Cmd)
		End Sub


#End Region

#Region " BO Event Handlers "

		''' <summary>
		''' Attached to CheckRulesOnCurrentRow. It calls no AddBrokenRule overload, so this object
		''' adds no row rules of its own.
		''' </summary>
		Private Sub UserRolePermissionInfo_CheckRulesOnCurrentRow(ByVal e As CheckRulesEventArgs)

		End Sub


		''' <summary>
		''' Attached to SetDefaultValues. It assigns nothing, so new rows keep whatever defaults the
		''' base class and table schema provide.
		''' </summary>
		Private Sub UserRolePermissionInfo_SetDefaultValues()

		End Sub


#End Region

#Region " Field Names and Delegates "

		''' <summary>
		''' Typed handler signature for CheckFieldSecurity. The event args carry this object's field
		''' enum.
		''' </summary>
		Public Delegate Sub CheckFieldSecurityEventHandler(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of SFSUserRolePermissionInfoBOFieldNames))


		''' <summary>
		''' Values 0–12 equal the column indices in CreateTableSchema and the order of
		''' AllFieldsList; the descriptor switches and dictionaries rely on this one-to-one match.
		''' </summary>
		Public Enum SFSUserRolePermissionInfoBOFieldNames As Integer
			us_pk = 0
			rl_pk = 1
			rl_Role = 2
			pm_pk = 3
			pm_Key = 4
			rp_Action = 5
			pm_BlockedMsgOrKey = 6
			pm_BlockedAction = 7
			ri_Action = 8
			ri_DaysOfWeek = 9
			ri_StartTime = 10
			ri_EndTime = 11
			ri_Workstation = 12
			''' <summary>
			''' Sits one past the last real column. It appears only in FieldEnums and has no column,
			''' property or descriptor case.
			''' </summary>
			CUSTOM_FIELD = 13
		End Enum


#End Region

	End Class

End Namespace
