Option Explicit On

Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Data
Imports System.Data.Common
Imports Microsoft.Data.SqlClient

Namespace BusinessObjects

<Serializable()> _
Public Class SFSPermissionsBO
    Inherits BusinessLayer

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Business Layer Component Designer
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub InitializeComponent()
        Dim BusinessParentRelationship1 As VelmeNex.ZennoRia.Business.BusinessParentRelationship = New VelmeNex.ZennoRia.Business.BusinessParentRelationship()
        Dim RequiredField1 As VelmeNex.ZennoRia.Business.RequiredField = New VelmeNex.ZennoRia.Business.RequiredField()
        Dim RequiredField2 As VelmeNex.ZennoRia.Business.RequiredField = New VelmeNex.ZennoRia.Business.RequiredField()
        ' 
        ' BusinessParentRelationship1
        ' 
        BusinessParentRelationship1.ForeignKeyField = New String() {"pm_sproj_pk"}
        BusinessParentRelationship1.ParentBusinessObjectType = "VelmeNex.ZennoRia.Security.BusinessObjects.SFSProjectsBO"
        BusinessParentRelationship1.ParentPrimaryKeyField = New String() {"sproj_pk"}
        Me.ParentRelationship = BusinessParentRelationship1
        ' 
        ' RequiredField1
        ' 
        RequiredField1.FieldName = "pm_Key"
        RequiredField1.FieldType = SqlDbType.Text
        ' 
        ' RequiredField2
        ' 
        RequiredField2.FieldName = "pm_Category"
        RequiredField2.FieldType = SqlDbType.Text
        Me.RequiredFields.AddRange( New VelmeNex.ZennoRia.Business.RequiredField() {RequiredField1, RequiredField2})
        Me.RowVersionOrTimestampColumn = "pm_version"
        Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.OptimisticRowVersion

    End Sub

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property RequiredFields() As RequiredFieldsCollection
        Get
            Return MyBase.RequiredFields
        End Get
        Set
            MyBase.RequiredFields = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property ParentRelationship() As IBusinessParentRelationship
        Get
            Return MyBase.ParentRelationship
        End Get
        Set
            MyBase.ParentRelationship = value
        End Set
    End Property

        ''' <summary>
        ''' Name corresponds with a table and column names in db
        ''' </summary>
        ''' <remarks>Splitting this string to create list of names instead of simply using table.* so order of columns can be obtained</remarks>
        Protected Overrides ReadOnly Property AllFieldNames() As String
            Get
                Return "[pm_pk],[pm_sproj_pk],[pm_Key],[pm_Description],[pm_Category],[pm_DontAllowReadOnly],[pm_BlockedAction],[pm_BlockedMsgOrKey],[pm_AlwaysAuditApp],[pm_AlwaysAuditData],[pm_Version],[pm_CreatedBy],[pm_CreatedAt]"
            End Get
        End Property

        ''' <summary>
        ''' Database containing SFSPermissions table.
        ''' </summary>
        Public Overrides ReadOnly Property Database() As String
            Get
                Return "ZennoRia"
            End Get
        End Property

        ''' <summary>
        ''' Fields comprising the primary key.
        ''' </summary>
        Private Shared _PrimaryKeyFields() As String = New String() {"pm_pk"}

        ''' <summary>
        ''' Fields comprising the primary key.
        ''' </summary>
        Public Overrides ReadOnly Property PrimaryKeyFields() As String()
            Get
                Return SFSPermissionsBO._PrimaryKeyFields
            End Get
        End Property

        ''' <summary>
        ''' Gets name of primary table, without schema.
        ''' </summary>
        Public Overrides ReadOnly Property TableName() As String
            Get
                Return "SFSPermissions"
            End Get
        End Property

        ''' <summary>
        ''' Gets database schema to which table belongs.
        ''' </summary>
        Public Overrides ReadOnly Property TableSchema() As String
            Get
                Return "dbo"
            End Get
        End Property

        ''' <summary>
        ''' Defines a table corresponding to the default and minimum database schema.
        ''' </summary>
        Protected Overrides Function CreateTableSchema() As DataColumn()
            Return New DataColumn() _
            { _
                New DataColumn("pm_pk", GetType(System.Int32)) _
                , New DataColumn("pm_sproj_pk", GetType(System.Int32)) _
                , New DataColumn("pm_Key", GetType(System.String)) _
                , New DataColumn("pm_Description", GetType(System.String)) _
                , New DataColumn("pm_Category", GetType(System.String)) _
                , New DataColumn("pm_DontAllowReadOnly", GetType(System.Boolean)) _
                , New DataColumn("pm_BlockedAction", GetType(System.Int32)) _
                , New DataColumn("pm_BlockedMsgOrKey", GetType(System.String)) _
                , New DataColumn("pm_AlwaysAuditApp", GetType(System.Boolean)) _
                , New DataColumn("pm_AlwaysAuditData", GetType(System.Boolean)) _
                , New DataColumn("pm_Version", GetType(System.Int32)) _
                , New DataColumn("pm_CreatedBy", GetType(System.Int32)) _
                , New DataColumn("pm_CreatedAt", GetType(System.DateTime)) _
            }
        End Function

        ''' <summary>
        ''' Adds a broken rule for a given field.
        ''' </summary>
        ''' <param name="Field">Field to which rule is related.</param>
        ''' <param name="ErrorMessage">Message indicating the rule that is broken.</param>
        Protected Overloads Sub AddBrokenRule(ByVal Field As SFSPermissionsBOFieldNames, ByVal ErrorMessage As String)
            MyBase.AddBrokenRule(Field, ErrorMessage)
        End Sub

        ''' <summary>
        ''' Adds a broken rule for a given field.
        ''' </summary>
        ''' <param name="FieldName">Field to which rule is related.</param>
        ''' <param name="ErrorMessage">Message indicating the rule that is broken.</param>
        Protected Overloads Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
            MyBase.AddBrokenRule(FieldName, ErrorMessage)
        End Sub

        ''' <summary>
        ''' Adds a broken rule for a given field.
        ''' </summary>
        ''' <param name="Field">Field to which rule is related.</param>
        ''' <param name="ErrorMessageKey">Localization Key corresponding to message that will be displayed when rule is broken.</param>
        Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As SFSPermissionsBOFieldNames, ByVal ErrorMessageKey As String)
            MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
        End Sub

        ''' <summary>
        ''' Adds a broken rule for a given field.
        ''' </summary>
        ''' <param name="FieldName">Field to which rule is related.</param>
        ''' <param name="ErrorMessageKey">Localization Key corresponding to message that will be displayed when rule is broken.</param>
        Protected Overloads Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
            MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
        End Sub

#Region "Base class overrides to return field information for all fields"

        ''' <summary>
        ''' Shared collection of all fields in the order they appear in the object's table columns. This includes all fields, i.e. key, RV column, created and changed info.
        ''' </summary>
        Private Shared _AllFieldsList As List(Of String)

        ''' <summary>
        ''' Shared collection of all fields in the order they appear in the object's table columns. Includes all fields, i.e. key, RV column, created and changed info.
        ''' </summary>
        Public Overrides ReadOnly Property AllFieldsList() As List(Of String)
            Get
                Return _AllFieldsList
            End Get
        End Property

        ''' <summary>
        ''' Shared dictionary of database type for each field name
        ''' </summary>
        Private Shared _FieldDbTypes As Dictionary(Of String, DbType)
        ''' <summary>
        ''' Shared dictionary of database type for each field name
        ''' </summary>
        Public Overrides ReadOnly Property FieldDbTypes() As Dictionary(Of String, DbType)
            Get
                Return _FieldDbTypes
            End Get
        End Property

        ''' <summary>
        ''' Shared dictionary of <seealso cref="BusinessLayerFieldEnumDictionary"/> containing each field name and the corresponding enum from the associated enumeration
        ''' </summary>
        Private Shared _FieldEnums As BusinessLayerFieldEnumDictionary
        ''' <summary>
        ''' Shared dictionary of <seealso cref="BusinessLayerFieldEnumDictionary"/> containing each field name and the corresponding enum from the associated enumeration
        ''' </summary>
        Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
            Get
                Return _FieldEnums
            End Get
        End Property

        ''' <summary>
        ''' Shared dictionary content lengths indexed by field name
        ''' </summary>
        Private Shared _FieldLengths As Dictionary(Of String, Int32)
        ''' <summary>
        ''' Shared dictionary content lengths indexed by field name
        ''' </summary>
        Public Overrides ReadOnly Property FieldLengths() As Dictionary(Of String, Int32)
            Get
                Return _FieldLengths
            End Get
        End Property

        ''' <summary>
        ''' Shared dictionary native database types indexed by field name.
        ''' </summary>
        Private Shared _FieldNativeDbTypes As Dictionary(Of String, Int32)
        ''' <summary>
        ''' Shared dictionary native database types indexed by field names
        ''' </summary>
        Public Overrides ReadOnly Property FieldNativeDbTypes() As Dictionary(Of String, Int32)
            Get
                Return _FieldNativeDbTypes
            End Get
        End Property

        ''' <summary>
        ''' Shared dictionary of permission keys indexed by field names
        ''' </summary>
        Private Shared _FieldPermissionKeys As Dictionary(Of String, String)
        ''' <summary>
        ''' Shared dictionary of permission keys indexed by field names
        ''' </summary>
        Public Overrides ReadOnly Property FieldPermissionKeys() As Dictionary(Of String, String)
            Get
                Return _FieldPermissionKeys
            End Get
        End Property

#End Region

    <VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("Primary Key")> _
    Public Property pm_pk() As Int32
        Get
                Return CurrentRow.Item("pm_pk")
        End Get
        Set(ByVal Value As Int32)
                CurrentRow.Item("pm_pk") = Value
        End Set
    End Property

    <VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("Security project primary key")> _
    Public Property pm_sproj_pk() As Int32
        Get
                Return CurrentRow.Item("pm_sproj_pk")
        End Get
        Set(ByVal Value As Int32)
                CurrentRow.Item("pm_sproj_pk") = Value
        End Set
    End Property

    <VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("Application Object Key")> _
    Public Property pm_Key() As String
        Get
                Return CurrentRow.Item("pm_Key")
        End Get
        Set(ByVal Value As String)
                CurrentRow.Item("pm_Key") = Value
        End Set
    End Property

    <VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("Permission Description")> _
    Public Property pm_Description() As String
        Get
                Return CurrentRow.Item("pm_Description")
        End Get
        Set(ByVal Value As String)
                CurrentRow.Item("pm_Description") = Value
        End Set
    End Property

    <VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("Permission category")> _
    Public Property pm_Category() As String
        Get
                Return CurrentRow.Item("pm_Category")
        End Get
        Set(ByVal Value As String)
                CurrentRow.Item("pm_Category") = Value
        End Set
    End Property

    <VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("Allow ReadOnly for this Permission")> _
    Public Property pm_DontAllowReadOnly() As Boolean
        Get
                Return CurrentRow.Item("pm_DontAllowReadOnly")
        End Get
        Set(ByVal Value As Boolean)
                CurrentRow.Item("pm_DontAllowReadOnly") = Value
        End Set
    End Property

    <VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("The action to take when this permission is denied")> _
    Public Property pm_BlockedAction() As DeniedActions

        Get
                Return CType(CurrentRow.Item("pm_BlockedAction"), DeniedActions)
        End Get
        Set(ByVal Value As DeniedActions)
            CurrentRow.Item("pm_BlockedAction") = Value
        End Set
    End Property

    <VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("The message or localization key for the blocked message")> _
    Public Property pm_BlockedMsgOrKey() As String
        Get
                Return CurrentRow.Item("pm_BlockedMsgOrKey")
        End Get
        Set(ByVal Value As String)
                CurrentRow.Item("pm_BlockedMsgOrKey") = Value
        End Set
    End Property

    <VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("Always audit application events")> _
    Public Property pm_AlwaysAuditApp() As Boolean
        Get
                Return CurrentRow.Item("pm_AlwaysAuditApp")
        End Get
        Set(ByVal Value As Boolean)
                CurrentRow.Item("pm_AlwaysAuditApp") = Value
        End Set
    End Property

    <VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("Always audit data events")> _
    Public Property pm_AlwaysAuditData() As Boolean
        Get
                Return CurrentRow.Item("pm_AlwaysAuditData")
        End Get
        Set(ByVal Value As Boolean)
                CurrentRow.Item("pm_AlwaysAuditData") = Value
        End Set
    End Property

    <VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("Row version")> _
    Public Property pm_Version() As Int32
        Get
                Return CurrentRow.Item("pm_Version")
        End Get
        Set(ByVal Value As Int32)
                CurrentRow.Item("pm_Version") = Value
        End Set
    End Property

    <VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("User")> _
    Public Property pm_CreatedBy() As Int32
        Get
                Return CurrentRow.Item("pm_CreatedBy")
        End Get
        Set(ByVal Value As Int32)
                CurrentRow.Item("pm_CreatedBy") = Value
        End Set
    End Property

    <VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("Created Timestamp")> _
    Public Property pm_CreatedAt() As DateTime
        Get
                Return CurrentRow.Item("pm_CreatedAt")
        End Get
        Set(ByVal Value As DateTime)
                CurrentRow.Item("pm_CreatedAt") = Value
        End Set
    End Property

#Region " SFS Permission Architecture "

    Public Enum SFSPermissionsBOFieldNames As Integer
        pm_pk
        pm_sproj_pk
        pm_Key
        pm_Description
        pm_Category
        pm_DontAllowReadOnly
        pm_BlockedAction
        pm_BlockedMsgOrKey
        pm_AlwaysAuditApp
        pm_AlwaysAuditData
        pm_Version
        pm_CreatedBy
        pm_CreatedAt
        [CUSTOM_FIELD]
    End Enum

    Public Overrides Function GetFieldEnumType() As System.Type
        Return GetType(SFSPermissionsBOFieldNames)
    End Function

    Protected Overloads Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
        Return New CheckFieldSecurityEventArgs(Of SFSPermissionsBOFieldNames)(Field, CustomField, PermissionKey, Perm)
    End Function

    Public Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of SFSPermissionsBOFieldNames))
    Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
        RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of SFSPermissionsBOFieldNames)))
    End Sub

#End Region

#Region " Property descriptors with Custom Descriptors / DataSourceKey support "

    Private Class FieldDescriptor
        Inherits FieldPropertyDescriptor(Of SFSPermissionsBOFieldNames)

        Private Shared _ComponentType As Type = GetType(SFSPermissionsBO)

        Public Sub New(ByVal [field] As SFSPermissionsBOFieldNames, ByVal fieldType As Type)
            MyBase.New([field], fieldType)
        End Sub

        Public Overloads Overrides Function GetValue(ByVal component As Object) As Object
            Dim Result As Object
            Select Case Me.Field
                Case SFSPermissionsBOFieldNames.pm_pk
                    Result = DirectCast(component, SFSPermissionsBO).pm_pk
                Case SFSPermissionsBOFieldNames.pm_sproj_pk
                    Result = DirectCast(component, SFSPermissionsBO).pm_sproj_pk
                Case SFSPermissionsBOFieldNames.pm_Key
                    Result = DirectCast(component, SFSPermissionsBO).pm_Key
                Case SFSPermissionsBOFieldNames.pm_Description
                    Result = DirectCast(component, SFSPermissionsBO).pm_Description
                Case SFSPermissionsBOFieldNames.pm_Category
                    Result = DirectCast(component, SFSPermissionsBO).pm_Category
                Case SFSPermissionsBOFieldNames.pm_DontAllowReadOnly
                    Result = DirectCast(component, SFSPermissionsBO).pm_DontAllowReadOnly
                Case SFSPermissionsBOFieldNames.pm_BlockedAction
                    Result = DirectCast(component, SFSPermissionsBO).pm_BlockedAction
                Case SFSPermissionsBOFieldNames.pm_BlockedMsgOrKey
                    Result = DirectCast(component, SFSPermissionsBO).pm_BlockedMsgOrKey
                Case SFSPermissionsBOFieldNames.pm_AlwaysAuditApp
                    Result = DirectCast(component, SFSPermissionsBO).pm_AlwaysAuditApp
                Case SFSPermissionsBOFieldNames.pm_AlwaysAuditData
                    Result = DirectCast(component, SFSPermissionsBO).pm_AlwaysAuditData
                Case SFSPermissionsBOFieldNames.pm_Version
                    Result = DirectCast(component, SFSPermissionsBO).pm_Version
                Case SFSPermissionsBOFieldNames.pm_CreatedBy
                    Result = DirectCast(component, SFSPermissionsBO).pm_CreatedBy
                Case SFSPermissionsBOFieldNames.pm_CreatedAt
                    Result = DirectCast(component, SFSPermissionsBO).pm_CreatedAt
                Case Else
                    Throw New BusinessLayerException("Field not supported.")
            End Select
            Return result
        End Function
        Public Overloads Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            Select Case Me.Field
                Case SFSPermissionsBOFieldNames.pm_pk
                    DirectCast(component, SFSPermissionsBO).pm_pk = CInt(value)
                Case SFSPermissionsBOFieldNames.pm_sproj_pk
                    DirectCast(component, SFSPermissionsBO).pm_sproj_pk = CInt(value)
                Case SFSPermissionsBOFieldNames.pm_Key
                    DirectCast(component, SFSPermissionsBO).pm_Key = CStr(value)
                Case SFSPermissionsBOFieldNames.pm_Description
                    DirectCast(component, SFSPermissionsBO).pm_Description = CStr(value)
                Case SFSPermissionsBOFieldNames.pm_Category
                    DirectCast(component, SFSPermissionsBO).pm_Category = CStr(value)
                Case SFSPermissionsBOFieldNames.pm_DontAllowReadOnly
                    DirectCast(component, SFSPermissionsBO).pm_DontAllowReadOnly = CBool(value)
                Case SFSPermissionsBOFieldNames.pm_BlockedAction
                    DirectCast(component, SFSPermissionsBO).pm_BlockedAction = CType(value, DeniedActions)
                Case SFSPermissionsBOFieldNames.pm_BlockedMsgOrKey
                    DirectCast(component, SFSPermissionsBO).pm_BlockedMsgOrKey = CStr(value)
                Case SFSPermissionsBOFieldNames.pm_AlwaysAuditApp
                    DirectCast(component, SFSPermissionsBO).pm_AlwaysAuditApp = CBool(value)
                Case SFSPermissionsBOFieldNames.pm_AlwaysAuditData
                    DirectCast(component, SFSPermissionsBO).pm_AlwaysAuditData = CBool(value)
                Case SFSPermissionsBOFieldNames.pm_Version
                    DirectCast(component, SFSPermissionsBO).pm_Version = CInt(value)
                Case SFSPermissionsBOFieldNames.pm_CreatedBy
                    DirectCast(component, SFSPermissionsBO).pm_CreatedBy = CInt(value)
                Case SFSPermissionsBOFieldNames.pm_CreatedAt
                    DirectCast(component, SFSPermissionsBO).pm_CreatedAt = CDate(value)
                Case Else
                    Throw New BusinessLayerException("Field not supported.")
            End Select
        End Sub
        Public Overrides ReadOnly Property ComponentType() As System.Type
            Get
                Return _ComponentType
            End Get
        End Property
    End Class


    ''' <summary>
    ''' Indicates if custom descriptors have been evaluated once for this class.
    ''' </summary>
    Private Shared _AreCustomDescriptorsEvaluated As Boolean = False
    ''' <summary>
    ''' Indicates if custom descriptors have been evaluated once for this class.
    ''' </summary>
    ''' <value>True if custom descriptors have been evaluated once.</value>
    Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
        Get
            Dim Result As Boolean = SFSPermissionsBO._AreCustomDescriptorsEvaluated
            SFSPermissionsBO._AreCustomDescriptorsEvaluated = True
            Return Result
        End Get
    End Property

    Private Shared _PropertyDescriptors As New PropertyDescriptorDictionary(18)
    Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
        Get
            Return SFSPermissionsBO._PropertyDescriptors
        End Get
    End Property

    Shared Sub New()
        _PropertyDescriptors.Add("pm_pk", New FieldDescriptor(SFSPermissionsBOFieldNames.pm_pk, GetType(System.Int32)))
        _PropertyDescriptors.Add("pm_sproj_pk", New FieldDescriptor(SFSPermissionsBOFieldNames.pm_sproj_pk, GetType(System.Int32)))
        _PropertyDescriptors.Add("pm_Key", New FieldDescriptor(SFSPermissionsBOFieldNames.pm_Key, GetType(System.String)))
        _PropertyDescriptors.Add("pm_Description", New FieldDescriptor(SFSPermissionsBOFieldNames.pm_Description, GetType(System.String)))
        _PropertyDescriptors.Add("pm_Category", New FieldDescriptor(SFSPermissionsBOFieldNames.pm_Category, GetType(System.String)))
        _PropertyDescriptors.Add("pm_DontAllowReadOnly", New FieldDescriptor(SFSPermissionsBOFieldNames.pm_DontAllowReadOnly, GetType(System.Boolean)))
        _PropertyDescriptors.Add("pm_BlockedAction", New FieldDescriptor(SFSPermissionsBOFieldNames.pm_BlockedAction, GetType(DeniedActions)))
        _PropertyDescriptors.Add("pm_BlockedMsgOrKey", New FieldDescriptor(SFSPermissionsBOFieldNames.pm_BlockedMsgOrKey, GetType(System.String)))
        _PropertyDescriptors.Add("pm_AlwaysAuditApp", New FieldDescriptor(SFSPermissionsBOFieldNames.pm_AlwaysAuditApp, GetType(System.Boolean)))
        _PropertyDescriptors.Add("pm_AlwaysAuditData", New FieldDescriptor(SFSPermissionsBOFieldNames.pm_AlwaysAuditData, GetType(System.Boolean)))
        _PropertyDescriptors.Add("pm_Version", New FieldDescriptor(SFSPermissionsBOFieldNames.pm_Version, GetType(System.Int32)))
        _PropertyDescriptors.Add("pm_CreatedBy", New FieldDescriptor(SFSPermissionsBOFieldNames.pm_CreatedBy, GetType(System.Int32)))
        _PropertyDescriptors.Add("pm_CreatedAt", New FieldDescriptor(SFSPermissionsBOFieldNames.pm_CreatedAt, GetType(System.DateTime)))

        _AllFieldsList = New List(Of String)(13)
        _AllFieldsList.Add("pm_pk")
        _AllFieldsList.Add("pm_sproj_pk")
        _AllFieldsList.Add("pm_Key")
        _AllFieldsList.Add("pm_Description")
        _AllFieldsList.Add("pm_Category")
        _AllFieldsList.Add("pm_DontAllowReadOnly")
        _AllFieldsList.Add("pm_BlockedAction")
        _AllFieldsList.Add("pm_BlockedMsgOrKey")
        _AllFieldsList.Add("pm_AlwaysAuditApp")
        _AllFieldsList.Add("pm_AlwaysAuditData")
        _AllFieldsList.Add("pm_Version")
        _AllFieldsList.Add("pm_CreatedBy")
        _AllFieldsList.Add("pm_CreatedAt")

        _FieldDbTypes = New Dictionary(Of String, DbType)(13)
        _FieldDbTypes.Add("pm_pk", DbType.Int32)
        _FieldDbTypes.Add("pm_sproj_pk", DbType.Int32)
        _FieldDbTypes.Add("pm_Key", DbType.String)
        _FieldDbTypes.Add("pm_Description", DbType.String)
        _FieldDbTypes.Add("pm_Category", DbType.String)
        _FieldDbTypes.Add("pm_DontAllowReadOnly", DbType.Boolean)
        _FieldDbTypes.Add("pm_BlockedAction", DbType.Int32)
        _FieldDbTypes.Add("pm_BlockedMsgOrKey", DbType.String)
        _FieldDbTypes.Add("pm_AlwaysAuditApp", DbType.Boolean)
        _FieldDbTypes.Add("pm_AlwaysAuditData", DbType.Boolean)
        _FieldDbTypes.Add("pm_Version", DbType.Int32)
        _FieldDbTypes.Add("pm_CreatedBy", DbType.Int32)
        _FieldDbTypes.Add("pm_CreatedAt", DbType.DateTime)

        _FieldEnums = New BusinessLayerFieldEnumDictionary(14)
        _FieldEnums.Add("pm_pk", SFSPermissionsBOFieldNames.pm_pk)
        _FieldEnums.Add("pm_sproj_pk", SFSPermissionsBOFieldNames.pm_sproj_pk)
        _FieldEnums.Add("pm_Key", SFSPermissionsBOFieldNames.pm_Key)
        _FieldEnums.Add("pm_Description", SFSPermissionsBOFieldNames.pm_Description)
        _FieldEnums.Add("pm_Category", SFSPermissionsBOFieldNames.pm_Category)
        _FieldEnums.Add("pm_DontAllowReadOnly", SFSPermissionsBOFieldNames.pm_DontAllowReadOnly)
        _FieldEnums.Add("pm_BlockedAction", SFSPermissionsBOFieldNames.pm_BlockedAction)
        _FieldEnums.Add("pm_BlockedMsgOrKey", SFSPermissionsBOFieldNames.pm_BlockedMsgOrKey)
        _FieldEnums.Add("pm_AlwaysAuditApp", SFSPermissionsBOFieldNames.pm_AlwaysAuditApp)
        _FieldEnums.Add("pm_AlwaysAuditData", SFSPermissionsBOFieldNames.pm_AlwaysAuditData)
        _FieldEnums.Add("pm_Version", SFSPermissionsBOFieldNames.pm_Version)
        _FieldEnums.Add("pm_CreatedBy", SFSPermissionsBOFieldNames.pm_CreatedBy)
        _FieldEnums.Add("pm_CreatedAt", SFSPermissionsBOFieldNames.pm_CreatedAt)
        _FieldEnums.Add("CUSTOM_FIELD", SFSPermissionsBOFieldNames.CUSTOM_FIELD)

        _FieldLengths = New Dictionary(Of String, Int32)(13)
        _FieldLengths.Add("pm_pk", 4)
        _FieldLengths.Add("pm_sproj_pk", 4)
        _FieldLengths.Add("pm_Key", 50)
        _FieldLengths.Add("pm_Description", -1)
        _FieldLengths.Add("pm_Category", 50)
        _FieldLengths.Add("pm_DontAllowReadOnly", 1)
        _FieldLengths.Add("pm_BlockedAction", 4)
        _FieldLengths.Add("pm_BlockedMsgOrKey", 1000)
        _FieldLengths.Add("pm_AlwaysAuditApp", 1)
        _FieldLengths.Add("pm_AlwaysAuditData", 1)
        _FieldLengths.Add("pm_Version", 4)
        _FieldLengths.Add("pm_CreatedBy", 4)
        _FieldLengths.Add("pm_CreatedAt", 8)

        _FieldNativeDbTypes = New Dictionary(Of String, Int32)(13)
        _FieldNativeDbTypes.Add("pm_pk", 8)
        _FieldNativeDbTypes.Add("pm_sproj_pk", 8)
        _FieldNativeDbTypes.Add("pm_Key", 12)
        _FieldNativeDbTypes.Add("pm_Description", 12)
        _FieldNativeDbTypes.Add("pm_Category", 12)
        _FieldNativeDbTypes.Add("pm_DontAllowReadOnly", 2)
        _FieldNativeDbTypes.Add("pm_BlockedAction", 8)
        _FieldNativeDbTypes.Add("pm_BlockedMsgOrKey", 12)
        _FieldNativeDbTypes.Add("pm_AlwaysAuditApp", 2)
        _FieldNativeDbTypes.Add("pm_AlwaysAuditData", 2)
        _FieldNativeDbTypes.Add("pm_Version", 8)
        _FieldNativeDbTypes.Add("pm_CreatedBy", 8)
        _FieldNativeDbTypes.Add("pm_CreatedAt", 4)

        _FieldPermissionKeys = New Dictionary(Of String, String)(13)
    End Sub
#End Region

#Region " Constructors "

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()

            'This call is required by the Business Layer Component Designer.
            InitializeComponent()
            AddHandlers()

            DataSourceKey = SecurityBasics.SecurityDataSourceKey 'Use Security Framework DB

        End Sub

        ''' <summary>
        ''' Constructor when a container is available.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
            MyBase.New()

            'Required for Windows.Forms Class Composition Designer support
            Container.Add(Me)

            'This call is required by the Business Layer Component Designer.
            InitializeComponent()
            AddHandlers()

            DataSourceKey = SecurityBasics.SecurityDataSourceKey 'Use Security Framework DB

        End Sub


        ''' <summary>
        ''' Constructor used during deserialization.
        ''' </summary>
        ''' <param name="info">A <see cref="System.Runtime.Serialization.SerializationInfo" /> 
        ''' containing serialized values required for deserialization.</param>
        ''' <param name="context">A <see cref="System.Runtime.Serialization.StreamingContext" /> 
        ''' containing the source and destination of this serialized instance.</param>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

            MyBase.New(info, context)

            'This call is required by the Business Layer Component Designer.
            InitializeComponent()
            AddHandlers()

            DataSourceKey = SecurityBasics.SecurityDataSourceKey   'Use Security Framework DB

        End Sub

        ''' <summary>
        ''' Adds event handlers used in normal processing.
        ''' </summary>
        Private Sub AddHandlers()
            AddHandler Me.CheckRulesOnCurrentRow, AddressOf PermissionsBO_CheckRulesOnCurrentRow
            AddHandler Me.SetDefaultValues, AddressOf PermissionsBO_SetDefaultValues
        End Sub

#End Region


#Region " Fill Methods "
        Public Sub FillAll(ByVal ProjectPK as integer)

            Dim cmd As New SqlCommand()
            cmd.CommandText = "SELECT * FROM " & Me.TableNameAndSchema

            if ProjectPK > 0 Then
                cmd.CommandText &= " WHERE pm_sproj_pk = @sproj_pk"
                cmd.Parameters.Add("@sproj_pk", SqlDbType.Int)
                cmd.Parameters(0).Value = ProjectPK
            End if 

            cmd.CommandText &= " ORDER BY pm_Category, pm_Key"

            FillDataTable(cmd)

        End Sub

        Public Sub FillByCategory(ByVal tcCategory As String, ByVal ProjectPK as integer)

            Dim cmd As New SqlCommand()
            cmd.CommandText = "SELECT * FROM " & Me.TableNameAndSchema & " WHERE pm_category = @pm_cat"
            cmd.Parameters.Add("@pm_cat", SqlDbType.NVarChar)
            cmd.Parameters("@pm_cat").Value = tcCategory

            if ProjectPK > 0 Then
                cmd.CommandText &= " AND pm_sproj_pk = @sproj_pk"
                cmd.Parameters.Add("@sproj_pk", SqlDbType.Int)
                cmd.Parameters("@sproj_pk").Value = ProjectPK
            End if

            cmd.CommandText &= " ORDER BY pm_category, pm_key"

            FillDataTable(cmd)


        End Sub

        public Sub FillDistinctCategories(ByVal ProjectPK as integer)

            Dim cmd As New SqlCommand()
            cmd.CommandText = "SELECT DISTINCT pm_category FROM " & Me.TableNameAndSchema
            if ProjectPK > 0 Then
                cmd.CommandText &= " WHERE pm_sproj_pk = @sproj_pk"
                cmd.Parameters.Add("@sproj_pk", SqlDbType.Int)
                cmd.Parameters(0).Value = ProjectPK
            End if
            cmd.CommandText &= " ORDER BY pm_category"

            FillDataTable( cmd )

        End Sub

        Public Sub FillDistinctCategoriesByRole(ByVal RolePk As Integer)

            'Get all categories any permission(s) with action(s) assigned to Role
            Dim cmd As New SqlCommand()
            cmd.CommandText = "SELECT DISTINCT pm_category FROM " & Me.TableNameAndSchema & " INNER JOIN SFSRolesXPermissions ON pm_pk = rp_pm_pk "
            cmd.CommandText &= "WHERE (rp_rl_pk = @rl_pk ) ORDER BY pm_category"

            cmd.Parameters.Add("@rl_pk", SqlDbType.Int)
            cmd.Parameters("@rl_pk").Value = RolePk

            FillDataTable(cmd)
        End Sub

        Public Sub FillAllByRestrictionForRole(ByVal RestrictionPK As Integer)

            'Report for given restriction

            Dim cmd As New SqlCommand()
            cmd.CommandText = "SELECT rl_Role, pm_Category, pm_Key, rp_Action " & _
                "FROM SFSRoles " & _
                "INNER JOIN SFSRolesXPermissions ON rl_pk = rp_rl_pk " & _
                "INNER JOIN SFSPermissions ON rp_pm_pk = pm_pk " & _
                "WHERE rp_Restriction = @rs_pk " & _
                "ORDER BY rl_Role, pm_Category, pm_Key"
            cmd.Parameters.Add("@rs_pk", SqlDbType.Int)
            cmd.Parameters(0).Value = RestrictionPK


            FillDataTable(cmd)
        End Sub

        Public Sub FillAllByRole(ByVal RolePk As Integer)

            Dim cmd As New SqlCommand()
            cmd.CommandText = "SELECT pm_Key, pm_pk, pm_Category, rp_pm_pk, rp_Action, pm_BlockedMsgOrKey, rs_Name FROM " & Me.TableNameAndSchema & _
                              " INNER JOIN SFSRolesXPermissions ON pm_pk = rp_pm_pk " & _
                              " LEFT JOIN SFSRestrictions ON rp_Restriction = rs_pk" & _
                              " WHERE rp_rl_pk = @rl_pk ORDER BY pm_Key"

            cmd.Parameters.Add("@rl_pk", SqlDbType.Int)
            cmd.Parameters("@rl_pk").Value = RolePk

            FillDataTable(cmd)
        End Sub

        Public Sub FillAllByUser(ByVal UserPk As Integer)

            Dim cmd As New SqlCommand()
            cmd.CommandText = "SELECT pm_Key, pm_pk, pm_Category, up_pm_pk, up_Action, pm_BlockedMsgOrKey, rs_Name FROM " & Me.TableNameAndSchema & _
                              " INNER JOIN SFSUsersXPermissions ON pm_pk = up_pm_pk " & _
                              " LEFT JOIN SFSRestrictions ON up_Restriction = rs_pk" & _
                              " WHERE up_us_pk = @us_pk ORDER BY pm_Key"

            cmd.Parameters.Add("@us_pk", SqlDbType.Int)
            cmd.Parameters(0).Value = UserPk

            FillDataTable(cmd)
        End Sub


        Public Sub FillAllByUserFromRoles(ByVal UserPK As Integer)

            Dim cmd As New SqlCommand()
            cmd.CommandText = "SELECT pm_Key, pm_pk, pm_Category, rp_Action, pm_BlockedMsgOrKey, rs_Name" & _
                " FROM SFSUsers" & _
                " INNER JOIN SFSUsersXRoles ON us_pk = ur_us_pk" & _
                " INNER JOIN SFSRolesXPermissions ON ur_rl_pk = rp_rl_pk" & _
                " INNER JOIN SFSPermissions ON rp_pm_pk = pm_pk" & _
                " LEFT JOIN SFSRestrictions ON rp_Restriction = rs_pk" & _
                " WHERE us_pk = @us_pk" & _
                " ORDER BY pm_Category, pm_Key"

            cmd.Parameters.Add("@us_pk", SqlDbType.Int)
            cmd.Parameters(0).Value = UserPK

            FillDataTable(cmd)

        End Sub

        Public Sub FillDistinctCategoriesByUser(ByVal UserPk As Integer)

            'all Categories for permissions directly assigned to User
            Dim cmd As New SqlCommand()
            cmd.CommandText = "SELECT DISTINCT pm_category FROM " & Me.TableNameAndSchema & " INNER JOIN SFSUsersXPermissions ON pm_pk = up_pm_pk "
            cmd.CommandText &= "WHERE (up_us_pk = @us_pk) ORDER BY pm_category"

            cmd.Parameters.Add("@us_pk", SqlDbType.Int)
            cmd.Parameters("@us_pk").Value = UserPK
            FillDataTable(cmd)
        End Sub

        '===================
        ' Duplicate checking
        '===================
        Private Function PermissionDuplicatesExists(ByVal tcPermissionKey As String, ByVal ProjectPK as Integer) As Boolean

            Dim lnPK As Integer = -1
            Dim cmd As New SqlCommand()

            If Me.Count > 0 Then
                lnPK = Me.pm_pk
            End If
        

            cmd.CommandText = "SELECT COUNT(*) FROM " & Me.TableNameAndSchema & " WHERE pm_pk != @tnPK and pm_key = @tcKey"
            cmd.Parameters.Add("@tnPK", SqlDbType.Int)
            cmd.Parameters.Add("@tcKey", SqlDbType.VarChar)
            cmd.Parameters.Item("@tnPK").Value = lnPK
            cmd.Parameters.Item("@tcKey").Value = tcPermissionKey

            if ProjectPK > 0 Then
                cmd.CommandText &= " AND pm_sproj_pk = @sproj_pk"
                cmd.Parameters.Add("@sproj_pk", SqlDbType.Int)
                cmd.Parameters("@sproj_pk").Value = ProjectPK
            End if


            If CInt(ExecuteScalar(cmd)) > 0 Then
                Return True
            Else
                Return False
            End If
        End Function


        Protected Overloads Overrides Sub OnBeforeDelete(ByVal e As BeforeDeleteEventArgs)
            MyBase.OnBeforeDelete(e)

            If Not e.Cancel Then
                Dim cmd As New SqlCommand("DELETE FROM SFSUsersXPermissions WHERE up_pm_pk = @pm_pk; " & _
                                              "DELETE FROM SFSRolesXPermissions WHERE rp_pm_pk = @pm_pk;")

                cmd.Parameters.Add("@pm_pk", SqlDbType.Int)
                cmd.Parameters(0).Value = Me.pm_pk
                ExecuteNonQuery(cmd)
            End If
        End Sub

        Private Sub PermissionsBO_CheckRulesOnCurrentRow(ByVal e As CheckRulesEventArgs)
            If PermissionDuplicatesExists(Me.pm_Key, Me.pm_sproj_pk) Then
                Me.AddBrokenRuleByKey(SFSPermissionsBO.SFSPermissionsBOFieldNames.pm_Key, "SFST_DuplicateEntry")
            End If
        End Sub

        Private Sub PermissionsBO_SetDefaultValues()
            Me.pm_CreatedAt = Date.Now
        End Sub
#End Region

End Class
End Namespace
