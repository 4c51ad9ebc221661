Imports System.ComponentModel
Imports Microsoft.Data.SqlClient
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Namespace BusinessObjects
Partial Class SFSUsersBO
	Inherits VelmeNex.ZennoRia.Business.BusinessLayer

	'Required by the Component Designer
	Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If components IsNot Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'NOTE: The following procedure is required by the Component Designer
	'It can be modified using the Component Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Sub InitializeComponent()
		Dim Requiredfield1 As New VelmeNex.ZennoRia.Business.RequiredField
		Dim Requiredfield2 As New VelmeNex.ZennoRia.Business.RequiredField
		Dim Requiredfield3 As New VelmeNex.ZennoRia.Business.RequiredField
		Requiredfield1.FieldName = "us_Username"
		Requiredfield1.FieldType = System.Data.SqlDbType.Text
		Requiredfield2.FieldName = "us_FirstName"
		Requiredfield2.FieldType = System.Data.SqlDbType.Text
		Requiredfield3.FieldName = "us_LastName"
		Requiredfield3.FieldType = System.Data.SqlDbType.Text
		Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {Requiredfield1, Requiredfield2, Requiredfield3})
		Me.RowVersionOrTimestampColumn = "us_Version"
		Me.UpdateConcurrencyType = ZennoRia.Data.ConcurrencyTypeOptions.Versioning
	End Sub

#Region "Properties"
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Overrides Property RequiredFields() As VelmeNex.ZennoRia.Business.RequiredFieldsCollection
		Get
			Return MyBase.RequiredFields
		End Get
		Set(ByVal value As VelmeNex.ZennoRia.Business.RequiredFieldsCollection)
			MyBase.RequiredFields = value
		End Set
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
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
			Return "[us_pk],[us_sproj_pk],[us_Username],[us_Data],[us_FirstName],[us_MiddleName],[us_LastName],[us_DisplayName],[us_Version],[us_CreatedBy],[us_CreatedAt]"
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

	Public Enum SFSUsersBOFieldNames
		us_pk
		us_sproj_pk
		us_Username
		us_Data
		us_FirstName
		us_MiddleName
		us_LastName
		us_DisplayName
		us_Version
		us_CreatedBy
		us_CreatedAt
		CUSTOM_FIELD
	End Enum

	Public Overrides ReadOnly Property TableName() As String
		Get
			Return "SFSUsers"
		End Get
	End Property

	Public Overrides ReadOnly Property TableSchema() As String
		Get
			Return "dbo"
		End Get
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Primary Key")> _
	Public Property us_pk() As Integer
		Get
			Return CType(CurrentRow.Item("us_pk"), Integer)
		End Get
		Set(ByVal Value As Integer)
			CurrentRow.Item("us_pk") = Value
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Foreign key to security project")> _
	Public Property us_sproj_pk() As Integer
		Get
			Return CType(CurrentRow.Item("us_sproj_pk"), Integer)
		End Get
		Set(ByVal Value As Integer)
			CurrentRow.Item("us_sproj_pk") = Value
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("User Identification for logon")> _
	Public Property us_Username() As String
		Get
			Return CType(CurrentRow.Item("us_Username"), String)
		End Get
		Set(ByVal Value As String)
			If Not us_Username.Equals(Value) Then
				CurrentRow.Item("us_Username") = Value
				_Data.UserName = Value
			End If
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Data containing user password, etc.")> _
	Public Property us_Data() As String
		Get
			Return CType(CurrentRow.Item("us_Data"), String)
		End Get
		Set(ByVal Value As String)
			CurrentRow.Item("us_Data") = Value
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("First Name")> _
	Public Property us_FirstName() As String
		Get
			Return CType(CurrentRow.Item("us_FirstName"), String)
		End Get
		Set(ByVal Value As String)
			CurrentRow.Item("us_FirstName") = Value
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Middle Name")> _
	Public Property us_MiddleName() As String
		Get
			Return CType(CurrentRow.Item("us_MiddleName"), String)
		End Get
		Set(ByVal Value As String)
			CurrentRow.Item("us_MiddleName") = Value
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Last Name")> _
	Public Property us_LastName() As String
		Get
			Return CType(CurrentRow.Item("us_LastName"), String)
		End Get
		Set(ByVal Value As String)
			CurrentRow.Item("us_LastName") = Value
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("The display name of the user")> _
	Public Property us_DisplayName() As String
		Get
			Dim displayName As String = CType(CurrentRow.Item("us_DisplayName"), String)
			If String.IsNullOrEmpty(displayName) Then
				displayName = us_FullName
			End If
			Return displayName
		End Get
		Set(ByVal Value As String)
			CurrentRow.Item("us_DisplayName") = Value
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Concurrency Versioning")> _
	Public Property us_Version() As Integer
		Get
			Return CType(CurrentRow.Item("us_Version"), Integer)
		End Get
		Set(ByVal Value As Integer)
			CurrentRow.Item("us_Version") = Value
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("User Id that created record")> _
	Public Property us_CreatedBy() As Integer
		Get
			Return CType(CurrentRow.Item("us_CreatedBy"), Integer)
		End Get
		Set(ByVal Value As Integer)
			CurrentRow.Item("us_CreatedBy") = Value
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Time Stamp")> _
	Public Property us_CreatedAt() As DateTime
		Get
			Return CType(CurrentRow.Item("us_CreatedAt"), DateTime)
		End Get
		Set(ByVal Value As DateTime)
			CurrentRow.Item("us_CreatedAt") = Value
		End Set
	End Property

#End Region

#Region "Methods & FDs"
	Public Overrides Function GetFieldEnumType() As Type
		Return GetType(SFSUsersBOFieldNames)
	End Function

	Protected Overrides Function CreateTableSchema() As DataColumn()
		Dim Columns(10) As DataColumn

		Columns(0) = New DataColumn("us_pk", GetType(Integer))
		Columns(1) = New DataColumn("us_sproj_pk", GetType(Integer))
		Columns(2) = New DataColumn("us_Username", GetType(String))
		Columns(3) = New DataColumn("us_Data", GetType(String))
		Columns(4) = New DataColumn("us_FirstName", GetType(String))
		Columns(5) = New DataColumn("us_MiddleName", GetType(String))
		Columns(6) = New DataColumn("us_LastName", GetType(String))
		Columns(7) = New DataColumn("us_DisplayName", GetType(String))
		Columns(8) = New DataColumn("us_Version", GetType(Integer))
		Columns(9) = New DataColumn("us_CreatedBy", GetType(Integer))
		Columns(10) = New DataColumn("us_CreatedAt", GetType(DateTime))

		Return Columns
	End Function

	Protected Overloads Sub AddBrokenRule(ByVal Field As SFSUsersBOFieldNames, ByVal ErrorMessage As String)
		MyBase.AddBrokenRule(Field, ErrorMessage)
	End Sub
	Protected Overloads Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
		MyBase.AddBrokenRule(FieldName, ErrorMessage)
	End Sub

	Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As SFSUsersBOFieldNames, ByVal ErrorMessageKey As String)
		MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
	End Sub
	Protected Overloads Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
		MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
	End Sub

	Public Overrides ReadOnly Property AllFieldsList() As System.Collections.Generic.List(Of String)
		Get
			Return _AllFieldsList
		End Get
	End Property

	Public Overrides ReadOnly Property FieldDbTypes() As System.Collections.Generic.Dictionary(Of String, DbType)
		Get
			Return _FieldDbTypes
		End Get
	End Property

	Public Overrides ReadOnly Property FieldEnums() As VelmeNex.ZennoRia.Business.BusinessLayerFieldEnumDictionary
		Get
			Return _FieldEnums
		End Get
	End Property

	Public Overrides ReadOnly Property FieldLengths() As System.Collections.Generic.Dictionary(Of String, System.Int32)
		Get
			Return _FieldLengths
		End Get
	End Property

	Public Overrides ReadOnly Property FieldNativeDbTypes() As System.Collections.Generic.Dictionary(Of String, System.Int32)
		Get
			Return _FieldNativeDbTypes
		End Get
	End Property

	Public Overrides ReadOnly Property FieldPermissionKeys() As System.Collections.Generic.Dictionary(Of String, System.String)
		Get
			Return _FieldPermissionKeys
		End Get
	End Property

	Public Shadows Event CheckFieldSecurity(ByVal sender As Object, _
																 ByVal e As ZennoRia.Business.CheckFieldSecurityEventArgs(Of SFSUsersBOFieldNames))
	Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
		Return New CheckFieldSecurityEventArgs(Of SFSUsersBOFieldNames)(Field, CustomField, PermissionKey, Perm)
	End Function
	Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
		RaiseEvent CheckFieldSecurity(Me, CType(e, CheckFieldSecurityEventArgs(Of SFSUsersBOFieldNames)))
	End Sub

#End Region

#Region "For Serializatoin"
	Protected Overrides Function GetCustomBindablePropertyDescriptors() As VelmeNex.ZennoRia.Business.FieldPropertyDescriptor()
		Return New ZennoRia.Business.FieldPropertyDescriptor() {New VelmeNex.ZennoRia.Business.ReflectionPropertyDescriptor("us_IsAdministrator", GetType(SFSUsersBO)), _
			New VelmeNex.ZennoRia.Business.ReflectionPropertyDescriptor("us_IsInactive", GetType(SFSUsersBO)), _
			New VelmeNex.ZennoRia.Business.ReflectionPropertyDescriptor("us_PasswordNeverExpires", GetType(SFSUsersBO)), _
			New VelmeNex.ZennoRia.Business.ReflectionPropertyDescriptor("us_UserMustChangePwNextLogin", GetType(SFSUsersBO)), _
			New VelmeNex.ZennoRia.Business.ReflectionPropertyDescriptor("us_PasswordPlainText", GetType(SFSUsersBO)), _
			New VelmeNex.ZennoRia.Business.ReflectionPropertyDescriptor("us_IsDeactivationTimeSet", GetType(SFSUsersBO)), _
			New VelmeNex.ZennoRia.Business.ReflectionPropertyDescriptor("us_DeactivationTime", GetType(SFSUsersBO)), _
			New VelmeNex.ZennoRia.Business.ReflectionPropertyDescriptor("us_IsSessionTimeoutSet", GetType(SFSUsersBO)), _
			New VelmeNex.ZennoRia.Business.ReflectionPropertyDescriptor("us_SessionTimeoutInterval", GetType(SFSUsersBO)), _
			New VelmeNex.ZennoRia.Business.ReflectionPropertyDescriptor("us_PasswordHistory", GetType(SFSUsersBO)), _
			New VelmeNex.ZennoRia.Business.ReflectionPropertyDescriptor("us_FullName", GetType(SFSUsersBO)), _
			New VelmeNex.ZennoRia.Business.ReflectionPropertyDescriptor("us_Username", GetType(SFSUsersBO)), _
			New VelmeNex.ZennoRia.Business.ReflectionPropertyDescriptor("us_UseWindowsAuth", GetType(SFSUsersBO)), _
			New VelmeNex.ZennoRia.Business.ReflectionPropertyDescriptor("us_UserCannotChangePassword", GetType(SFSUsersBO)), _
			New VelmeNex.ZennoRia.Business.ReflectionPropertyDescriptor("us_AlwaysAuditApp", GetType(SFSUsersBO)), _
			New VelmeNex.ZennoRia.Business.ReflectionPropertyDescriptor("us_AlwaysAuditData", GetType(SFSUsersBO)), _
			New VelmeNex.ZennoRia.Business.ReflectionPropertyDescriptor("us_ConfirmPassword", GetType(SFSUsersBO))}
	End Function
#End Region

#Region "Field Definitions"
	Private Shared _PrimaryKeyFields() As String = New String() {"us_pk"}

	Private Class FieldDescriptor
		Inherits VelmeNex.ZennoRia.Business.FieldPropertyDescriptor(Of SFSUsersBOFieldNames)

		Private Shared _ComponentType As Type = GetType(SFSUsersBO)

		Public Sub New(ByVal [field] As SFSUsersBOFieldNames, _
			ByVal fieldType As Type)
			MyBase.New([field], fieldType)
		End Sub

		Public Overrides Function GetValue(ByVal component As Object) As Object
			Select Case Field
				Case SFSUsersBOFieldNames.us_pk : Return (CType(component, SFSUsersBO)).us_pk
				Case SFSUsersBOFieldNames.us_sproj_pk : Return (CType(component, SFSUsersBO)).us_sproj_pk
				Case SFSUsersBOFieldNames.us_Data : Return (CType(component, SFSUsersBO)).us_Data
				Case SFSUsersBOFieldNames.us_FirstName : Return (CType(component, SFSUsersBO)).us_FirstName
				Case SFSUsersBOFieldNames.us_MiddleName : Return (CType(component, SFSUsersBO)).us_MiddleName
				Case SFSUsersBOFieldNames.us_LastName : Return (CType(component, SFSUsersBO)).us_LastName
				Case SFSUsersBOFieldNames.us_DisplayName : Return (CType(component, SFSUsersBO)).us_DisplayName
				Case SFSUsersBOFieldNames.us_Version : Return (CType(component, SFSUsersBO)).us_Version
				Case SFSUsersBOFieldNames.us_CreatedBy : Return (CType(component, SFSUsersBO)).us_CreatedBy
				Case SFSUsersBOFieldNames.us_CreatedAt : Return (CType(component, SFSUsersBO)).us_CreatedAt
				Case Else : Throw New VelmeNex.ZennoRia.Business.BusinessLayerException("Field not supported.")
			End Select
		End Function

		Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
			Select Case Field
				Case SFSUsersBOFieldNames.us_pk : CType(component, SFSUsersBO).us_pk = CType(value, Integer)
				Case SFSUsersBOFieldNames.us_sproj_pk : CType(component, SFSUsersBO).us_sproj_pk = CType(value, Integer)
				Case SFSUsersBOFieldNames.us_Data : CType(component, SFSUsersBO).us_Data = CType(value, String)
				Case SFSUsersBOFieldNames.us_FirstName : CType(component, SFSUsersBO).us_FirstName = CType(value, String)
				Case SFSUsersBOFieldNames.us_MiddleName : CType(component, SFSUsersBO).us_MiddleName = CType(value, String)
				Case SFSUsersBOFieldNames.us_LastName : CType(component, SFSUsersBO).us_LastName = CType(value, String)
				Case SFSUsersBOFieldNames.us_DisplayName : CType(component, SFSUsersBO).us_DisplayName = CType(value, String)
				Case SFSUsersBOFieldNames.us_Version : CType(component, SFSUsersBO).us_Version = CType(value, Integer)
				Case SFSUsersBOFieldNames.us_CreatedBy : CType(component, SFSUsersBO).us_CreatedBy = CType(value, Integer)
				Case SFSUsersBOFieldNames.us_CreatedAt : CType(component, SFSUsersBO).us_CreatedAt = CType(value, DateTime)
				Case Else : Throw New VelmeNex.ZennoRia.Business.BusinessLayerException("Field not supported.")
			End Select
		End Sub

		Public Overrides ReadOnly Property ComponentType() As System.Type
			Get
				Return _ComponentType
			End Get
		End Property
	End Class

	Private Shared _AllFieldsList As New List(Of String)(11)
	Private Shared _FieldDbTypes As New Dictionary(Of String, System.Data.DbType)(11)
	Private Shared _FieldEnums As New VelmeNex.ZennoRia.Business.BusinessLayerFieldEnumDictionary(12)
	Private Shared _FieldLengths As New Dictionary(Of String, System.Int32)(11)
	Private Shared _FieldNativeDbTypes As New Dictionary(Of String, System.Int32)(11)
	Private Shared _FieldPermissionKeys As New Dictionary(Of String, System.String)(11)
	Shared Sub New()
		_PropertyDescriptors.Add("us_pk", CType(New FieldDescriptor(SFSUsersBOFieldNames.us_pk, GetType(Integer)), VelmeNex.ZennoRia.Business.FieldPropertyDescriptor))
		_PropertyDescriptors.Add("us_sproj_pk", CType(New FieldDescriptor(SFSUsersBOFieldNames.us_sproj_pk, GetType(Integer)), VelmeNex.ZennoRia.Business.FieldPropertyDescriptor))
		_PropertyDescriptors.Add("us_Data", CType(New FieldDescriptor(SFSUsersBOFieldNames.us_Data, GetType(String)), VelmeNex.ZennoRia.Business.FieldPropertyDescriptor))
		_PropertyDescriptors.Add("us_FirstName", CType(New FieldDescriptor(SFSUsersBOFieldNames.us_FirstName, GetType(String)), VelmeNex.ZennoRia.Business.FieldPropertyDescriptor))
		_PropertyDescriptors.Add("us_MiddleName", CType(New FieldDescriptor(SFSUsersBOFieldNames.us_MiddleName, GetType(String)), VelmeNex.ZennoRia.Business.FieldPropertyDescriptor))
		_PropertyDescriptors.Add("us_LastName", CType(New FieldDescriptor(SFSUsersBOFieldNames.us_LastName, GetType(String)), VelmeNex.ZennoRia.Business.FieldPropertyDescriptor))
		_PropertyDescriptors.Add("us_DisplayName", CType(New FieldDescriptor(SFSUsersBOFieldNames.us_DisplayName, GetType(String)), VelmeNex.ZennoRia.Business.FieldPropertyDescriptor))
		_PropertyDescriptors.Add("us_Version", CType(New FieldDescriptor(SFSUsersBOFieldNames.us_Version, GetType(Integer)), VelmeNex.ZennoRia.Business.FieldPropertyDescriptor))
		_PropertyDescriptors.Add("us_CreatedBy", CType(New FieldDescriptor(SFSUsersBOFieldNames.us_CreatedBy, GetType(Integer)), VelmeNex.ZennoRia.Business.FieldPropertyDescriptor))
		_PropertyDescriptors.Add("us_CreatedAt", CType(New FieldDescriptor(SFSUsersBOFieldNames.us_CreatedAt, GetType(DateTime)), VelmeNex.ZennoRia.Business.FieldPropertyDescriptor))

		_AllFieldsList.Add("us_pk")
		_AllFieldsList.Add("us_sproj_pk")
		_AllFieldsList.Add("us_Username")
		_AllFieldsList.Add("us_Data")
		_AllFieldsList.Add("us_FirstName")
		_AllFieldsList.Add("us_MiddleName")
		_AllFieldsList.Add("us_LastName")
		_AllFieldsList.Add("us_DisplayName")
		_AllFieldsList.Add("us_Version")
		_AllFieldsList.Add("us_CreatedBy")
		_AllFieldsList.Add("us_CreatedAt")

		_FieldDbTypes.Add("us_pk", DbType.Int32)
		_FieldDbTypes.Add("us_sproj_pk", DbType.Int32)
		_FieldDbTypes.Add("us_Username", DbType.String)
		_FieldDbTypes.Add("us_Data", DbType.String)
		_FieldDbTypes.Add("us_FirstName", DbType.String)
		_FieldDbTypes.Add("us_MiddleName", DbType.String)
		_FieldDbTypes.Add("us_LastName", DbType.String)
		_FieldDbTypes.Add("us_DisplayName", DbType.String)
		_FieldDbTypes.Add("us_Version", DbType.Int32)
		_FieldDbTypes.Add("us_CreatedBy", DbType.Int32)
		_FieldDbTypes.Add("us_CreatedAt", DbType.DateTime)

		_FieldEnums.Add("us_pk", SFSUsersBOFieldNames.us_pk)
		_FieldEnums.Add("us_sproj_pk", SFSUsersBOFieldNames.us_sproj_pk)
		_FieldEnums.Add("us_Username", SFSUsersBOFieldNames.us_Username)
		_FieldEnums.Add("us_Data", SFSUsersBOFieldNames.us_Data)
		_FieldEnums.Add("us_FirstName", SFSUsersBOFieldNames.us_FirstName)
		_FieldEnums.Add("us_MiddleName", SFSUsersBOFieldNames.us_MiddleName)
		_FieldEnums.Add("us_LastName", SFSUsersBOFieldNames.us_LastName)
		_FieldEnums.Add("us_DisplayName", SFSUsersBOFieldNames.us_DisplayName)
		_FieldEnums.Add("us_Version", SFSUsersBOFieldNames.us_Version)
		_FieldEnums.Add("us_CreatedBy", SFSUsersBOFieldNames.us_CreatedBy)
		_FieldEnums.Add("us_CreatedAt", SFSUsersBOFieldNames.us_CreatedAt)
		_FieldEnums.Add("CUSTOM_FIELD", SFSUsersBOFieldNames.CUSTOM_FIELD)

		_FieldLengths.Add("us_pk", 4)
		_FieldLengths.Add("us_sproj_pk", 4)
		_FieldLengths.Add("us_Username", 25)
		_FieldLengths.Add("us_Data", -1)
		_FieldLengths.Add("us_FirstName", 50)
		_FieldLengths.Add("us_MiddleName", 50)
		_FieldLengths.Add("us_LastName", 50)
		_FieldLengths.Add("us_DisplayName", 100)
		_FieldLengths.Add("us_Version", 4)
		_FieldLengths.Add("us_CreatedBy", 4)
		_FieldLengths.Add("us_CreatedAt", 8)

		_FieldNativeDbTypes.Add("us_pk", SqlDbType.Int)
		_FieldNativeDbTypes.Add("us_sproj_pk", SqlDbType.Int)
		_FieldNativeDbTypes.Add("us_Username", SqlDbType.NVarChar)
		_FieldNativeDbTypes.Add("us_Data", SqlDbType.NVarChar)
		_FieldNativeDbTypes.Add("us_FirstName", SqlDbType.NVarChar)
		_FieldNativeDbTypes.Add("us_MiddleName", SqlDbType.NVarChar)
		_FieldNativeDbTypes.Add("us_LastName", SqlDbType.NVarChar)
		_FieldNativeDbTypes.Add("us_DisplayName", SqlDbType.NVarChar)
		_FieldNativeDbTypes.Add("us_Version", SqlDbType.Int)
		_FieldNativeDbTypes.Add("us_CreatedBy", SqlDbType.Int)
		_FieldNativeDbTypes.Add("us_CreatedAt", SqlDbType.DateTime)
	End Sub
	Private Shared _AreCustomDescriptorsEvaluated As Boolean = False
	Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
		Get
			If _AreCustomDescriptorsEvaluated Then
				Return True
			Else
				_AreCustomDescriptorsEvaluated = True
				Return False
			End If
		End Get
	End Property
	Private Shared _PropertyDescriptors As New VelmeNex.ZennoRia.Business.PropertyDescriptorDictionary(16)
	Protected Overrides ReadOnly Property PropertyDescriptors() As VelmeNex.ZennoRia.Business.PropertyDescriptorDictionary
		Get
			Return _PropertyDescriptors
		End Get
	End Property
#End Region

End Class
End Namespace
