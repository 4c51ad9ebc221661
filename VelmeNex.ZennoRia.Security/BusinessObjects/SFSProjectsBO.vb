Option Explicit On
Option Infer Off
Option Strict On

Imports System.ComponentModel
Imports VelmeNex.ZennoRia
Imports VelmeNex.ZennoRia.Business

Namespace BusinessObjects

<Serializable()>
Partial Public Class SFSProjectsBO
	Inherits BusinessLayer

	''' <summary>
	''' Define fields with public names for visibility
	''' Be sure to mirror database exactly!
	''' </summary>
	Public Enum SFSProjectsBOFieldNames
		''' <summary>
		''' The implicit values 0 through 5 follow the column order used in AllFieldNames,
		''' CreateTableSchema and the shared constructor. A new column has to be added to every one
		''' of those lists and to both Select Case blocks in FieldDescriptor.
		''' </summary>
		sproj_pk
		sproj_Name
		sproj_Description
		sproj_SecurityKey
		sproj_CreatedAt
		sproj_Version
		''' <summary>
		''' CUSTOM_FIELD is not a table column. It appears only in FieldEnums, and GetValue and
		''' SetValue throw for it.
		''' </summary>
		CUSTOM_FIELD
	End Enum

	''' <summary>
	''' Indicate if we have evaluated the custom descriptors yet
	''' </summary>
	Private Shared _AreCustomDescriptorsEvaluated As Boolean = False

	''' <summary>
	''' Dictionary that contains field property descriptors
	''' </summary>
	Private Shared _PropertyDescriptors As PropertyDescriptorDictionary = New PropertyDescriptorDictionary(11)

	''' <summary>
	''' Enhances FieldPropertyDescriptor to provide proper field type and field enum type support
	''' </summary>
	Private Class FieldDescriptor
		Inherits Business.FieldPropertyDescriptor(Of SFSProjectsBOFieldNames)

		''' <summary>
		''' This is shared by every descriptor, so all of them report the same component type.
		''' </summary>
		Private Shared _ComponentType As Type = GetType(SFSProjectsBO)

		Public Sub New(ByVal [field] As SFSProjectsBOFieldNames, ByVal fieldType As Type)
			MyBase.New([field], fieldType)
		End Sub

		''' <summary>
		''' The component must be an SFSProjectsBO, or the CType fails with InvalidCastException. A
		''' field with no Case, such as CUSTOM_FIELD, throws BusinessLayerException.
		''' </summary>
		Public Overrides Function GetValue(ByVal component As Object) As Object
			Select Case [Field]
				Case SFSProjectsBOFieldNames.sproj_pk
					Return CType(component, SFSProjectsBO).sproj_pk
				Case SFSProjectsBOFieldNames.sproj_Name
					Return CType(component, SFSProjectsBO).sproj_Name
				Case SFSProjectsBOFieldNames.sproj_Description
					Return CType(component, SFSProjectsBO).sproj_Description
				Case SFSProjectsBOFieldNames.sproj_SecurityKey
					Return CType(component, SFSProjectsBO).sproj_SecurityKey
				Case SFSProjectsBOFieldNames.sproj_CreatedAt
					Return CType(component, SFSProjectsBO).sproj_CreatedAt
				Case SFSProjectsBOFieldNames.sproj_Version
					Return CType(component, SFSProjectsBO).sproj_Version

				Case Else
					Throw New BusinessLayerException("Field not supported.")
			End Select
		End Function

		''' <summary>
		''' In VB, CType of Nothing gives 0 for Int32 and Date.MinValue for Date, so a null value is
		''' stored as that default. A DBNull value throws InvalidCastException.
		''' </summary>
		Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
			Select Case [Field]
				Case SFSProjectsBOFieldNames.sproj_pk
					CType(component, SFSProjectsBO).sproj_pk = CType(value, Int32)

				Case SFSProjectsBOFieldNames.sproj_Name
					CType(component, SFSProjectsBO).sproj_Name = CType(value, String)

				Case SFSProjectsBOFieldNames.sproj_Description
					CType(component, SFSProjectsBO).sproj_Description = CType(value, String)

				Case SFSProjectsBOFieldNames.sproj_SecurityKey
					CType(component, SFSProjectsBO).sproj_SecurityKey = CType(value, String)

				Case SFSProjectsBOFieldNames.sproj_CreatedAt
					CType(component, SFSProjectsBO).sproj_CreatedAt = CType(value, Date)

				Case SFSProjectsBOFieldNames.sproj_Version
					CType(component, SFSProjectsBO).sproj_Version = CType(value, Int32)

				Case Else
					Throw New BusinessLayerException("Field not supported.")
			End Select
		End Sub

		Public Overrides ReadOnly Property ComponentType() As Type
			Get
				Return _ComponentType
			End Get
		End Property
	End Class

	''' <summary>
	''' Identifies the primary key fields
	''' Do not include CUSTOM_FIELD here
	''' </summary>
	Private Shared _PrimaryKeyFields() As String = {"sproj_pk"}

	''' <summary>
	''' Define the set of fields in this table
	''' </summary>
	Private Shared _AllFieldsList As List(Of String)

	''' <summary>
	''' Define the set of fields with their DbType
	''' </summary>
	Private Shared _FieldDbTypes As Dictionary(Of String, DbType)

	''' <summary>
	''' Define the set of fields with their enum
	''' </summary>
	Private Shared _FieldEnums As BusinessLayerFieldEnumDictionary

	''' <summary>
	''' Define the set of fields with their field lengths
	''' </summary>
	Private Shared _FieldLengths As Dictionary(Of String, Integer)

	''' <summary>
	''' Define the set of fields with their db types
	''' </summary>
	Private Shared _FieldNativeDbTypes As Dictionary(Of String, Integer)

	''' <summary>
	''' Define the set of fields with their permission key
	''' </summary>
	Private Shared _FieldPermissionKeys As Dictionary(Of String, String)

	''' <summary>
	''' Raised to check the security of a field
	''' </summary>
	Public Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of SFSProjectsBOFieldNames))

	''' <summary>
	''' Bracketed list of all fields in the table
	''' </summary>
	Protected Overrides ReadOnly Property AllFieldNames() As String
		Get
			' Keep this bracketed list in the same order and spelling as _AllFieldsList and
			' CreateTableSchema.
			Return "[sproj_pk],[sproj_Name],[sproj_Description],[sproj_SecurityKey],[sproj_CreatedAt],[sproj_Version]"
		End Get
	End Property

	''' <summary>
	''' Name of the database this BO references.
	''' </summary>
	Public Overrides ReadOnly Property Database() As String
		Get
			Return "ZennoRia"
		End Get
	End Property

	''' <summary>
	''' Primary key fields for this table.
	''' </summary>
	Public Overrides ReadOnly Property PrimaryKeyFields() As String()
		Get
			' This returns the shared array itself, so changing an element changes the primary key
			' for every instance.
			Return _PrimaryKeyFields
		End Get
	End Property

	''' <summary>
	''' Name of the table this BO references.
	''' </summary>
	Public Overrides ReadOnly Property TableName() As String
		Get
			' TableName and TableSchema together name the table that FillAll queries through
			' TableNameAndSchema.
			Return "SFSProjects"
		End Get
	End Property

	''' <summary>
	''' Schema owner of table this BO references. Defaults to dbo,
	''' but may be overridden as required.
	''' </summary>
	Public Overrides ReadOnly Property TableSchema() As String
		Get
			Return "dbo"
		End Get
	End Property


	''' <summary>
	''' Return the table schema
	''' </summary>
	Protected Overrides Function CreateTableSchema() As System.Data.DataColumn()
		Dim NC As DataColumn
		Dim Columns As DataColumn()

		' ReDim takes the upper bound, not the count, so 5 gives six slots (0 through 5), one per
		' column. Adding a column means raising this bound as well.
		ReDim Columns(5)

		NC = New DataColumn("sproj_pk", GetType(Int32))
		Columns(0) = NC

		NC = New DataColumn("sproj_Name", GetType(String))
		Columns(1) = NC

		NC = New DataColumn("sproj_Description", GetType(String))
		Columns(2) = NC

		NC = New DataColumn("sproj_SecurityKey", GetType(String))
		Columns(3) = NC

		NC = New DataColumn("sproj_CreatedAt", GetType(Date))
		Columns(4) = NC

		NC = New DataColumn("sproj_Version", GetType(Int32))
		Columns(5) = NC


		Return Columns

	End Function

	''' <summary>
	''' Add a broken rule for the selected field
	''' </summary>
	''' <param name="Field">Table field</param>
	''' <param name="ErrorMessage">Error message</param>
	Protected Sub AddBrokenRule(ByVal Field As SFSProjectsBOFieldNames, ByVal ErrorMessage As String)
		' This overload takes the field enum, so callers cannot misspell a field name. The String
		' overload below does no such check.
		MyBase.AddBrokenRule([Field], ErrorMessage)
	End Sub

	''' <summary>
	''' Add a broken rule for the selected field
	''' </summary>
	''' <param name="FieldName">Table field</param>
	''' <param name="ErrorMessage">Error message</param>
	Protected Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
		MyBase.AddBrokenRule(FieldName, ErrorMessage)
	End Sub

	''' <summary>
	''' Add a broken rule referencing a resource key for the selected field
	''' </summary>
	''' <param name="Field">Table field</param>
	''' <param name="ErrorMessageKey">Error message lookup key</param>
	Protected Sub AddBrokenRuleByKey(ByVal Field As SFSProjectsBOFieldNames, ByVal ErrorMessageKey As String)
		MyBase.AddBrokenRuleByKey([Field], ErrorMessageKey)
	End Sub

	''' <summary>
	''' Add a broken rule referencing a resource key for the selected field
	''' </summary>
	''' <param name="FieldName">Table field</param>
	''' <param name="ErrorMessageKey">Error message lookup key</param>
	Protected Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
		MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
	End Sub

	''' <summary>
	''' Set of database fields recognized within the table
	''' </summary>
	Public Overrides ReadOnly Property AllFieldsList() As List(Of System.String)
		Get
			' This list and the dictionaries returned below are Shared and built once in the
			' shared constructor. Changing one changes it for every instance.
			Return _AllFieldsList
		End Get
	End Property

	''' <summary>
	''' Field versus DbType information for table
	''' </summary>
	Public Overrides ReadOnly Property FieldDbTypes() As Dictionary(Of System.String, System.Data.DbType)
		Get
			Return _FieldDbTypes
		End Get
	End Property

	''' <summary>
	''' Field versus Enum information for table
	''' </summary>
	Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
		Get
			Return _FieldEnums
		End Get
	End Property

	''' <summary>
	''' Field Lengths
	''' </summary>
	Public Overrides ReadOnly Property FieldLengths() As Dictionary(Of System.String, System.Int32)
		Get
			Return _FieldLengths
		End Get
	End Property

	''' <summary>
	''' Field versus Native Db Type information for table
	''' </summary>
	Public Overrides ReadOnly Property FieldNativeDbTypes() As Dictionary(Of System.String, System.Int32)
		Get
			Return _FieldNativeDbTypes
		End Get
	End Property

	''' <summary>
	''' Permission keys for the fields of the table
	''' </summary>
	Public Overrides ReadOnly Property FieldPermissionKeys() As Dictionary(Of System.String, System.String)
		Get
			Return _FieldPermissionKeys
		End Get
	End Property

	''' <summary>
	''' Primary Key
	''' </summary>
	<System.ComponentModel.Description("Primary Key")>
	<UI.Windows.Forms.BusinessFieldDisplayInEditor()>
	<System.ComponentModel.Browsable(False)>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public Property sproj_pk() As Int32
		Get
			' If the row holds DBNull, this cast throws InvalidCastException, and the other field
			' getters behave the same way.
			Return CType(Me.CurrentRow.Item("sproj_pk"), Int32)
		End Get
		Set(ByVal value As Int32)
			Me.CurrentRow.Item("sproj_pk") = value
		End Set
	End Property

	''' <summary>
	''' Security project name
	''' </summary>
	<System.ComponentModel.Description("Security project name")>
	<UI.Windows.Forms.BusinessFieldDisplayInEditor()>
	<System.ComponentModel.Browsable(False)>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public Property sproj_Name() As String
		Get
			Return CType(Me.CurrentRow.Item("sproj_Name"), String)
		End Get
		Set(ByVal value As String)
			Me.CurrentRow.Item("sproj_Name") = value
		End Set
	End Property

	''' <summary>
	''' Security project description
	''' </summary>
	<System.ComponentModel.Description("Security project description")>
	<UI.Windows.Forms.BusinessFieldDisplayInEditor()>
	<System.ComponentModel.Browsable(False)>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public Property sproj_Description() As String
		Get
			Return CType(Me.CurrentRow.Item("sproj_Description"), String)
		End Get
		Set(ByVal value As String)
			Me.CurrentRow.Item("sproj_Description") = value
		End Set
	End Property

	''' <summary>
	''' Seed key used to create the security key and vector for encryption.
	''' </summary>
	<System.ComponentModel.Description("Seed key used to create the security key and vector for encryption.")>
	<UI.Windows.Forms.BusinessFieldDisplayInEditor()>
	<System.ComponentModel.Browsable(False)>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public Property sproj_SecurityKey() As String
		Get
			Return CType(Me.CurrentRow.Item("sproj_SecurityKey"), String)
		End Get
		Set(ByVal value As String)
			Me.CurrentRow.Item("sproj_SecurityKey") = value
		End Set
	End Property

	''' <summary>
	''' Created timestamp
	''' </summary>
	<System.ComponentModel.Description("Created timestamp")>
	<UI.Windows.Forms.BusinessFieldDisplayInEditor()>
	<System.ComponentModel.Browsable(False)>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public Property sproj_CreatedAt() As Date
		Get
			Return CType(Me.CurrentRow.Item("sproj_CreatedAt"), Date)
		End Get
		Set(ByVal value As Date)
			Me.CurrentRow.Item("sproj_CreatedAt") = value
		End Set
	End Property

	''' <summary>
	''' Concurrency version control
	''' </summary>
	<System.ComponentModel.Description("Concurrency version control")>
	<UI.Windows.Forms.BusinessFieldDisplayInEditor()>
	<System.ComponentModel.Browsable(False)>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public Property sproj_Version() As Int32
		Get
			Return CType(Me.CurrentRow.Item("sproj_Version"), Int32)
		End Get
		Set(ByVal value As Int32)
			' sproj_Version is the RowVersionOrTimestampColumn set in InitializeComponent.
			' Renaming the column means changing that setting too.
			Me.CurrentRow.Item("sproj_Version") = value
		End Set
	End Property

	''' <summary>
	''' Returns the Field Enumeration Type
	''' </summary>
	Public Overrides Function GetFieldEnumType() As System.Type
		Return GetType(SFSProjectsBOFieldNames)
	End Function

	''' <summary>
	''' Initialize CheckFieldSecurity EventArgs
	''' </summary>
	Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal [Field] As System.Enum, ByVal CustomField As System.String, ByVal PermissionKey As System.String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
		' OnCheckFieldSecurity casts back to this exact generic type, so the two methods must
		' create and expect the same type.
		Return New CheckFieldSecurityEventArgs(Of SFSProjectsBOFieldNames)([Field], CustomField, PermissionKey, Perm)
	End Function

	''' <summary>
	''' Raise CheckFieldSecurity event
	''' </summary>
	Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
		' The cast works only for arguments built by CreateNewFieldSecurityEventArgs. Any other
		' CheckFieldSecurityEventArgsBase throws InvalidCastException.
		RaiseEvent CheckFieldSecurity(Me, CType(e, CheckFieldSecurityEventArgs(Of SFSProjectsBOFieldNames)))
	End Sub

	''' <summary>
	''' Define the properties for each field
	''' </summary>
	Shared Sub New()
		'Configure field property descriptors

		'sproj_pk
		_PropertyDescriptors.Add("sproj_pk",
			New FieldDescriptor(SFSProjectsBOFieldNames.sproj_pk, GetType(Int32)))

		'sproj_Name
		_PropertyDescriptors.Add("sproj_Name",
			New FieldDescriptor(SFSProjectsBOFieldNames.sproj_Name, GetType(String)))

		'sproj_Description
		_PropertyDescriptors.Add("sproj_Description",
			New FieldDescriptor(SFSProjectsBOFieldNames.sproj_Description, GetType(String)))

		'sproj_SecurityKey
		_PropertyDescriptors.Add("sproj_SecurityKey",
			New FieldDescriptor(SFSProjectsBOFieldNames.sproj_SecurityKey, GetType(String)))

		'sproj_CreatedAt
		_PropertyDescriptors.Add("sproj_CreatedAt",
			New FieldDescriptor(SFSProjectsBOFieldNames.sproj_CreatedAt, GetType(Date)))

		'sproj_Version
		_PropertyDescriptors.Add("sproj_Version",
			New FieldDescriptor(SFSProjectsBOFieldNames.sproj_Version, GetType(Int32)))

		'AllFieldsList
		_AllFieldsList =
			New List(Of String)(6) From {"sproj_pk",
				"sproj_Name",
				"sproj_Description",
				"sproj_SecurityKey",
				"sproj_CreatedAt",
				"sproj_Version"}

		'FieldDbTypes
		_FieldDbTypes =
			New Dictionary(Of String, DbType)(6) From {
					{"sproj_pk", DbType.Int32},
					{"sproj_Name", DbType.[String]},
					{"sproj_Description", DbType.[String]},
					{"sproj_SecurityKey", DbType.[String]},
					{"sproj_CreatedAt", DbType.DateTime},
					{"sproj_Version", DbType.Int32}}

		'FieldEnums
		_FieldEnums =
			New BusinessLayerFieldEnumDictionary(7) From {
					{"sproj_pk", SFSProjectsBOFieldNames.sproj_pk},
					{"sproj_Name", SFSProjectsBOFieldNames.sproj_Name},
					{"sproj_Description", SFSProjectsBOFieldNames.sproj_Description},
					{"sproj_SecurityKey", SFSProjectsBOFieldNames.sproj_SecurityKey},
					{"sproj_CreatedAt", SFSProjectsBOFieldNames.sproj_CreatedAt},
					{"sproj_Version", SFSProjectsBOFieldNames.sproj_Version},
					{"CUSTOM_FIELD", SFSProjectsBOFieldNames.CUSTOM_FIELD}}

		'FieldLengths
		_FieldLengths =
			New Dictionary(Of String, Integer)(6) From {{"sproj_pk", 4},
					{"sproj_Name", 500},
					{"sproj_Description", -1},
					{"sproj_SecurityKey", 30},
					{"sproj_CreatedAt", 8},
					{"sproj_Version", 4}}

		'FieldNativeDbTypes
		_FieldNativeDbTypes =
			New Dictionary(Of String, Integer)(6) From {{"sproj_pk", 8},
					{"sproj_Name", 12},
					{"sproj_Description", 12},
					{"sproj_SecurityKey", 12},
					{"sproj_CreatedAt", 4},
					{"sproj_Version", 8}}

		'FieldPermissionKeys
		_FieldPermissionKeys =
			New Dictionary(Of String, String)(6)

	End Sub

	''' <summary>
	''' Indicate if just-in-time property descriptors have been created yet
	''' </summary>
	Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
		Get
			' Reading this property changes it. The first read returns False and every later read
			' returns True, and because the flag is Shared that holds across all instances. Any
			' extra read, even for diagnostics, uses up the one False answer.
			Dim OldVal As Boolean = _AreCustomDescriptorsEvaluated
			_AreCustomDescriptorsEvaluated = True
			Return OldVal
		End Get
	End Property

	''' <summary>
	''' Stores the custom field property descriptors
	''' </summary>
	Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
		Get
			Return _PropertyDescriptors
		End Get
	End Property

	''' <summary>
	''' Create new business layer
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()>
	Public Sub New()
		' The order of these calls matters. InitializeComponent sets the required fields and
		' concurrency settings before AddHandlers wires the default-value handler. All three
		' constructors must call AddHandlers exactly once, or handlers run twice or never.
		MyBase.New()

		'This call is required by the Component Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		AddHandlers()

		'Set up the data source
		DataSourceKey = Security.SecurityBasics.SecurityDataSourceKey

	End Sub

	''' <summary>
	''' New business layer
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()>
	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		MyBase.New()

		'Required for Windows.Forms Class Composition Designer support
		Container.Add(Me)

		'This call is required by the Component Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		AddHandlers()

		'Set up the data source
		DataSourceKey = Security.SecurityBasics.SecurityDataSourceKey

	End Sub

	''' <summary>
	''' Called during deserialization
	''' </summary>
	Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		' Deserialization goes through this constructor rather than the others, so the handlers
		' and data source key are set up again here.
		MyBase.New(info, context)

		'This call is required by the Component Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		AddHandlers()

		'Set up the data source
		DataSourceKey = Security.SecurityBasics.SecurityDataSourceKey

	End Sub

	''' <summary>
	''' Add event handlers
	''' </summary>
	Private Sub AddHandlers()
		' These are the only two handlers wired here. Checking rules does nothing until
		' SecurityProjectsBO_CheckRulesOnCurrentRow adds broken rules.
		AddHandler Me.CheckRulesOnCurrentRow, AddressOf SecurityProjectsBO_CheckRulesOnCurrentRow
		AddHandler Me.SetDefaultValues, AddressOf SecurityProjectsBO_SetDefaultValues
	End Sub


	''' <summary>
	''' Obtain all projects, ordered by name
	''' </summary>
	Public Sub FillAll()
		' Only sproj_Name sets the order, so projects with equal names come back in no defined
		' order.
		FillDataTable("SELECT * FROM " & Me.TableNameAndSchema & " ORDER BY sproj_Name")
	End Sub


	''' <summary>
	''' Check business rules for the current row
	''' </summary>
	''' <param name="e">Arguments</param>
	''' <remarks>
	''' Handle this event to check business rules against the current row
	''' </remarks>
	Private Sub SecurityProjectsBO_CheckRulesOnCurrentRow(ByVal e As CheckRulesEventArgs)
	End Sub

	''' <summary>
	''' Supply default values for a new row
	''' </summary>
	Private Sub SecurityProjectsBO_SetDefaultValues()
		' Date.Now is local machine time, not UTC. This value is set only when a new row gets its
		' defaults, so existing rows keep their stored time.
		sproj_CreatedAt = Date.Now
	End Sub

End Class

End Namespace
