Imports System.ComponentModel
Imports VelmeNex.ZennoRia.Data
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Namespace BusinessObjects
<Serializable()> _
Partial Public Class SFSRolesXPermissionsBO
    Inherits BusinessLayer 

    Private components As System.ComponentModel.IContainer

#Region "Designer Support Code..."

    'NOTE: The following procedure is required for proper editing of the Business Object
    'It can be modified using the Designer.  Do not modify using the code editor. 
    <DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required for proper editing of the Business Object
    'It can be modified using the Designer.  Do not modify using the code editor. 
    <DebuggerNonUserCode()> _
    Private Sub InitializeComponent() 
        ParentRelationship = New BusinessParentRelationship() With {
            .ForeignKeyField = New String() {"rp_rl_pk"},
            .ParentBusinessObjectType = "VelmeNex.ZennoRia.Security.BusinessObjects.SFSRolesBO",
            .ParentPrimaryKeyField = New String() {"rl_pk"}
        }
        UpdateConcurrencyType = ConcurrencyTypeOptions.Overwrite  
    End Sub

#End Region

    <Browsable(False),DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden)> _
    Public Overrides  Property RequiredFields() As RequiredFieldsCollection 
        Get
            Return MyBase.RequiredFields
        End Get
        Set(ByVal value As RequiredFieldsCollection)
            MyBase.RequiredFields = value
        End Set
    End Property

    <Browsable(False),DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden)> _
    Public Overrides  Property ParentRelationship() As IBusinessParentRelationship
        Get
            Return MyBase.ParentRelationship
        End Get
        Set(ByVal value As IBusinessParentRelationship)
            MyBase.ParentRelationship = value
        End Set
    End Property

    Protected Overrides ReadOnly Property AllFieldNames() As String
        Get
            Return "[rp_pk],[rp_rl_pk],[rp_pm_pk],[rp_Action],[rp_Restriction],[rp_AlwaysAuditApp],[rp_AlwaysAuditData],[rp_CreatedAt],[rp_CreatedBy]"
        End Get
    End Property

    Public Overrides ReadOnly Property Database() As  String
        Get
            Return "ZennoRia"
        End Get
    End Property

	Private Shared _PrimaryKeyFields as String() = { _
		"rp_pk"
		}
    Public Overrides ReadOnly Property PrimaryKeyFields() As  String()
        Get
            Return _PrimaryKeyFields
        End Get
    End Property

    Public Overrides ReadOnly Property TableName() As  String
        Get
            Return "SFSRolesXPermissions"
        End Get
    End Property

    Public Overrides ReadOnly Property TableSchema() As  String
        Get
            Return "dbo"
        End Get
    End Property

    Protected Overrides Function CreateTableSchema() As DataColumn()
        Return New DataColumn() _
        {
            New DataColumn("rp_pk",GetType(System.Int32)),
            New DataColumn("rp_rl_pk",GetType(System.Int32)),
            New DataColumn("rp_pm_pk",GetType(System.Int32)),
            New DataColumn("rp_Action",GetType(System.Int32)),
            New DataColumn("rp_Restriction",GetType(System.Int32)),
            New DataColumn("rp_AlwaysAuditApp",GetType(System.Boolean)),
            New DataColumn("rp_AlwaysAuditData",GetType(System.Boolean)),
            New DataColumn("rp_CreatedAt",GetType(System.DateTime)),
            New DataColumn("rp_CreatedBy",GetType(System.Int32))
        }

    End Function

    Protected Sub AddBrokenRule(ByVal Field As SFSRolesXPermissionsBOFieldNames, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(Field, ErrorMessage)
    End Sub

    Protected Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(FieldName, ErrorMessage)
    End Sub

    'This version of AddBrokenRuleByKey adds the name of the Field to the dictionary of Fields with Broken Rules.
    Protected Sub AddBrokenRuleByKey(ByVal Field As SFSRolesXPermissionsBOFieldNames, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(Field,ErrorMessageKey)
    End Sub

    'This version of AddBrokenRuleByKey does NOT add the name of the Field to the dictionary of Fields with Broken Rules.
    Protected Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
    End Sub

    Private Shared _AllFieldsList As List (Of String)
    Public Overrides ReadOnly Property AllFieldsList() As List (Of String)
        Get
            Return _AllFieldsList
        End Get
    End Property

    Private Shared _FieldDbTypes As Dictionary (Of String,DbType)
    Public Overrides ReadOnly Property FieldDbTypes() As Dictionary (Of String,DbType)
        Get
            Return _FieldDbTypes
        End Get
    End Property

    Private Shared _FieldEnums As BusinessLayerFieldEnumDictionary
    Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
        Get
            Return _FieldEnums
        End Get
    End Property

    Private Shared _FieldLengths As Dictionary (Of String,Integer)
    Public Overrides ReadOnly Property FieldLengths() As Dictionary (Of String,Integer)
        Get
            Return _FieldLengths
        End Get
    End Property

    Private Shared _FieldNativeDbTypes As Dictionary (Of String,Integer)
    Public Overrides ReadOnly Property FieldNativeDbTypes() As Dictionary (Of String,Integer)
        Get
            Return _FieldNativeDbTypes
        End Get
    End Property

    Private Shared _FieldPermissionKeys As Dictionary (Of String,String)
    Public Overrides ReadOnly Property FieldPermissionKeys() As Dictionary (Of String,String)
        Get
            Return _FieldPermissionKeys
        End Get
    End Property

    <BusinessFieldDisplayInEditor(), Browsable(False), DesignerSerializationVisibilityAttribute( DesignerSerializationVisibility.Hidden), _
    Description("Primary key")> _
    Public Property rp_pk() As System.Int32
        Get
            Return CType(CurrentRow.Item("rp_pk"), System.Int32)
        End Get
        Set(ByVal Value As System.Int32)
            CurrentRow.Item("rp_pk") = Value
        End Set
    End Property

    <BusinessFieldDisplayInEditor(), Browsable(False), DesignerSerializationVisibilityAttribute( DesignerSerializationVisibility.Hidden), _
    Description("Primary Key Roles")> _
    Public Property rp_rl_pk() As System.Int32
        Get
            Return CType(CurrentRow.Item("rp_rl_pk"), System.Int32)
        End Get
        Set(ByVal Value As System.Int32)
            CurrentRow.Item("rp_rl_pk") = Value
        End Set
    End Property

    <BusinessFieldDisplayInEditor(), Browsable(False), DesignerSerializationVisibilityAttribute( DesignerSerializationVisibility.Hidden), _
    Description("Primary Key Permissions")> _
    Public Property rp_pm_pk() As System.Int32
        Get
            Return CType(CurrentRow.Item("rp_pm_pk"), System.Int32)
        End Get
        Set(ByVal Value As System.Int32)
            CurrentRow.Item("rp_pm_pk") = Value
        End Set
    End Property

    <BusinessFieldDisplayInEditor(), Browsable(False), DesignerSerializationVisibilityAttribute( DesignerSerializationVisibility.Hidden), _
    Description("Type of Context Action (Default)")> _
    Public Property rp_Action() As PermissionAction
        Get
            Return CType(CurrentRow.Item("rp_Action"), PermissionAction)
        End Get
        Set(ByVal Value As PermissionAction)
            CurrentRow.Item("rp_Action") = Value
        End Set
    End Property

    <BusinessFieldDisplayInEditor(), Browsable(False), DesignerSerializationVisibilityAttribute( DesignerSerializationVisibility.Hidden), _
    Description("Foreign key to Restriction")> _
    Public Property rp_Restriction() As System.Int32
        Get
            Return CType(CurrentRow.Item("rp_Restriction"), System.Int32)
        End Get
        Set(ByVal Value As System.Int32)
            CurrentRow.Item("rp_Restriction") = Value
        End Set
    End Property

    <BusinessFieldDisplayInEditor(), Browsable(False), DesignerSerializationVisibilityAttribute( DesignerSerializationVisibility.Hidden), _
    Description("Always audit application events")> _
    Public Property rp_AlwaysAuditApp() As System.Boolean
        Get
            Return CType(CurrentRow.Item("rp_AlwaysAuditApp"), System.Boolean)
        End Get
        Set(ByVal Value As System.Boolean)
            CurrentRow.Item("rp_AlwaysAuditApp") = Value
        End Set
    End Property

    <BusinessFieldDisplayInEditor(), Browsable(False), DesignerSerializationVisibilityAttribute( DesignerSerializationVisibility.Hidden), _
    Description("Always audit data events")> _
    Public Property rp_AlwaysAuditData() As System.Boolean
        Get
            Return CType(CurrentRow.Item("rp_AlwaysAuditData"), System.Boolean)
        End Get
        Set(ByVal Value As System.Boolean)
            CurrentRow.Item("rp_AlwaysAuditData") = Value
        End Set
    End Property

    <BusinessFieldDisplayInEditor(), Browsable(False), DesignerSerializationVisibilityAttribute( DesignerSerializationVisibility.Hidden), _
    Description("Created Timestamp")> _
    Public Property rp_CreatedAt() As System.DateTime
        Get
            Return CType(CurrentRow.Item("rp_CreatedAt"), System.DateTime)
        End Get
        Set(ByVal Value As System.DateTime)
            CurrentRow.Item("rp_CreatedAt") = Value
        End Set
    End Property

    <BusinessFieldDisplayInEditor(), Browsable(False), DesignerSerializationVisibilityAttribute( DesignerSerializationVisibility.Hidden), _
    Description("User Id of Creator")> _
    Public Property rp_CreatedBy() As System.Int32
        Get
            Return CType(CurrentRow.Item("rp_CreatedBy"), System.Int32)
        End Get
        Set(ByVal Value As System.Int32)
            CurrentRow.Item("rp_CreatedBy") = Value
        End Set
    End Property

    Public Overrides Function GetFieldEnumType() As Type
        Return GetType(SFSRolesXPermissionsBOFieldNames)
    End Function

    Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
        Return New CheckFieldSecurityEventArgs(Of SFSRolesXPermissionsBOFieldNames)(Field,CustomField,PermissionKey,Perm)
    End Function

    Public Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of SFSRolesXPermissionsBOFieldNames))

    Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
        RaiseEvent CheckFieldSecurity(Me, CType(e, CheckFieldSecurityEventArgs(Of SFSRolesXPermissionsBOFieldNames)))
    End Sub

    Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated As Boolean
        Get
            Dim PreviousCustomDescriptorsEvaluated As Boolean = _AreCustomDescriptorsEvaluated
            _AreCustomDescriptorsEvaluated = True
            Return PreviousCustomDescriptorsEvaluated
        End Get
    End Property

    Private Shared _AreCustomDescriptorsEvaluated As Boolean = False
    Private Shared _PropertyDescriptors As PropertyDescriptorDictionary
    Protected Overrides ReadOnly Property PropertyDescriptors As PropertyDescriptorDictionary
        Get
            Return _PropertyDescriptors
        End Get

    End Property

    'Set up the static constructor.
    Shared Sub New()
        _PropertyDescriptors = New PropertyDescriptorDictionary(14)
        _PropertyDescriptors.Add("rp_pk", New FieldDescriptor(SFSRolesXPermissionsBOFieldNames.rp_pk,GetType(System.Int32)))
        _PropertyDescriptors.Add("rp_rl_pk", New FieldDescriptor(SFSRolesXPermissionsBOFieldNames.rp_rl_pk,GetType(System.Int32)))
        _PropertyDescriptors.Add("rp_pm_pk", New FieldDescriptor(SFSRolesXPermissionsBOFieldNames.rp_pm_pk,GetType(System.Int32)))
        _PropertyDescriptors.Add("rp_Action", New FieldDescriptor(SFSRolesXPermissionsBOFieldNames.rp_Action,GetType(PermissionAction)))
        _PropertyDescriptors.Add("rp_Restriction", New FieldDescriptor(SFSRolesXPermissionsBOFieldNames.rp_Restriction,GetType(System.Int32)))
        _PropertyDescriptors.Add("rp_AlwaysAuditApp", New FieldDescriptor(SFSRolesXPermissionsBOFieldNames.rp_AlwaysAuditApp,GetType(System.Boolean)))
        _PropertyDescriptors.Add("rp_AlwaysAuditData", New FieldDescriptor(SFSRolesXPermissionsBOFieldNames.rp_AlwaysAuditData,GetType(System.Boolean)))
        _PropertyDescriptors.Add("rp_CreatedAt", New FieldDescriptor(SFSRolesXPermissionsBOFieldNames.rp_CreatedAt,GetType(System.DateTime)))
        _PropertyDescriptors.Add("rp_CreatedBy", New FieldDescriptor(SFSRolesXPermissionsBOFieldNames.rp_CreatedBy,GetType(System.Int32)))

        _AllFieldsList = New List(Of String)(9)
        _AllFieldsList.Add("rp_pk")
        _AllFieldsList.Add("rp_rl_pk")
        _AllFieldsList.Add("rp_pm_pk")
        _AllFieldsList.Add("rp_Action")
        _AllFieldsList.Add("rp_Restriction")
        _AllFieldsList.Add("rp_AlwaysAuditApp")
        _AllFieldsList.Add("rp_AlwaysAuditData")
        _AllFieldsList.Add("rp_CreatedAt")
        _AllFieldsList.Add("rp_CreatedBy")

        _FieldDbTypes = New Dictionary(Of String,DbType)(9)
        _FieldDbTypes.Add("rp_pk", DbType.Int32)
        _FieldDbTypes.Add("rp_rl_pk", DbType.Int32)
        _FieldDbTypes.Add("rp_pm_pk", DbType.Int32)
        _FieldDbTypes.Add("rp_Action", DbType.Int32)
        _FieldDbTypes.Add("rp_Restriction", DbType.Int32)
        _FieldDbTypes.Add("rp_AlwaysAuditApp", DbType.Boolean)
        _FieldDbTypes.Add("rp_AlwaysAuditData", DbType.Boolean)
        _FieldDbTypes.Add("rp_CreatedAt", DbType.DateTime)
        _FieldDbTypes.Add("rp_CreatedBy", DbType.Int32)

        _FieldEnums = New BusinessLayerFieldEnumDictionary(10)
        _FieldEnums.Add("rp_pk", SFSRolesXPermissionsBOFieldNames.rp_pk)
        _FieldEnums.Add("rp_rl_pk", SFSRolesXPermissionsBOFieldNames.rp_rl_pk)
        _FieldEnums.Add("rp_pm_pk", SFSRolesXPermissionsBOFieldNames.rp_pm_pk)
        _FieldEnums.Add("rp_Action", SFSRolesXPermissionsBOFieldNames.rp_Action)
        _FieldEnums.Add("rp_Restriction", SFSRolesXPermissionsBOFieldNames.rp_Restriction)
        _FieldEnums.Add("rp_AlwaysAuditApp", SFSRolesXPermissionsBOFieldNames.rp_AlwaysAuditApp)
        _FieldEnums.Add("rp_AlwaysAuditData", SFSRolesXPermissionsBOFieldNames.rp_AlwaysAuditData)
        _FieldEnums.Add("rp_CreatedAt", SFSRolesXPermissionsBOFieldNames.rp_CreatedAt)
        _FieldEnums.Add("rp_CreatedBy", SFSRolesXPermissionsBOFieldNames.rp_CreatedBy)
        _FieldEnums.Add("CUSTOM_FIELD", SFSRolesXPermissionsBOFieldNames.CUSTOM_FIELD)


        'Create the _FieldLengths Dictionary...
        _FieldLengths = New Dictionary(Of String, Integer)(9)
        _FieldLengths.Add("rp_pk", 4)
        _FieldLengths.Add("rp_rl_pk", 4)
        _FieldLengths.Add("rp_pm_pk", 4)
        _FieldLengths.Add("rp_Action", 4)
        _FieldLengths.Add("rp_Restriction", 4)
        _FieldLengths.Add("rp_AlwaysAuditApp", 1)
        _FieldLengths.Add("rp_AlwaysAuditData", 1)
        _FieldLengths.Add("rp_CreatedAt", 8)
        _FieldLengths.Add("rp_CreatedBy", 4)

        'Create the _FieldNativeDbTypes Dictionary...
        _FieldNativeDbTypes = New Dictionary(Of String, Integer)(9)
        _FieldNativeDbTypes.Add("rp_pk", 8)
        _FieldNativeDbTypes.Add("rp_rl_pk", 8)
        _FieldNativeDbTypes.Add("rp_pm_pk", 8)
        _FieldNativeDbTypes.Add("rp_Action", 8)
        _FieldNativeDbTypes.Add("rp_Restriction", 8)
        _FieldNativeDbTypes.Add("rp_AlwaysAuditApp", 2)
        _FieldNativeDbTypes.Add("rp_AlwaysAuditData", 2)
        _FieldNativeDbTypes.Add("rp_CreatedAt", 4)
        _FieldNativeDbTypes.Add("rp_CreatedBy", 8)

        'Create the _FieldPermissionKeys Dictionary that's used to evaluate CUD permissions...
        _FieldPermissionKeys = New Dictionary(Of String, String)(9)
    End Sub

<DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New() 
        'This call is required by the Business Object Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Call AddHandlers() 
        DataSourceKey = SecurityBasics.SecurityDataSourceKey
    End Sub

    <DebuggerNonUserCode()> _
        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyBase.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)

        'This call is required by the Business Object Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Call AddHandlers() 
        DataSourceKey = SecurityBasics.SecurityDataSourceKey
    End Sub

    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
        'This call is required by the Business Object Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Call AddHandlers() 
        DataSourceKey = SecurityBasics.SecurityDataSourceKey
    End Sub

    Private Sub AddHandlers()
        AddHandler Me.CheckRulesOnCurrentRow, AddressOf RolesXPermissions_CheckRulesOnCurrentRow
        AddHandler Me.SetDefaultValues, AddressOf RolesXPermissions_SetDefaultValues
    End Sub

    Private Class FieldDescriptor
        Inherits FieldPropertyDescriptor(Of SFSRolesXPermissionsBOFieldNames)
        Private Shared _ComponentType As Type = GetType(SFSRolesXPermissionsBO)
        Sub New(ByVal field As SFSRolesXPermissionsBOFieldNames, ByVal fieldType As Type)
            MyBase.New(field,fieldType)
        End Sub

        Public Overrides Function GetValue(ByVal component As Object) As Object
            Select Case Me.Field
                Case SFSRolesXPermissionsBOFieldNames.rp_pk
                     Return CType(component, SFSRolesXPermissionsBO).rp_pk
                Case SFSRolesXPermissionsBOFieldNames.rp_rl_pk
                     Return CType(component, SFSRolesXPermissionsBO).rp_rl_pk
                Case SFSRolesXPermissionsBOFieldNames.rp_pm_pk
                     Return CType(component, SFSRolesXPermissionsBO).rp_pm_pk
                Case SFSRolesXPermissionsBOFieldNames.rp_Action
                     Return CType(component, SFSRolesXPermissionsBO).rp_Action
                Case SFSRolesXPermissionsBOFieldNames.rp_Restriction
                     Return CType(component, SFSRolesXPermissionsBO).rp_Restriction
                Case SFSRolesXPermissionsBOFieldNames.rp_AlwaysAuditApp
                     Return CType(component, SFSRolesXPermissionsBO).rp_AlwaysAuditApp
                Case SFSRolesXPermissionsBOFieldNames.rp_AlwaysAuditData
                     Return CType(component, SFSRolesXPermissionsBO).rp_AlwaysAuditData
                Case SFSRolesXPermissionsBOFieldNames.rp_CreatedAt
                     Return CType(component, SFSRolesXPermissionsBO).rp_CreatedAt
                Case SFSRolesXPermissionsBOFieldNames.rp_CreatedBy
                     Return CType(component, SFSRolesXPermissionsBO).rp_CreatedBy
                Case Else
                    Throw New BusinessLayerException("Field not supported.")
            End Select
        End Function
    
        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            Select Case Me.Field
                Case SFSRolesXPermissionsBOFieldNames.rp_pk
                        CType(component, SFSRolesXPermissionsBO).rp_pk = CType(value, System.Int32)
                    Exit Sub
                Case SFSRolesXPermissionsBOFieldNames.rp_rl_pk
                        CType(component, SFSRolesXPermissionsBO).rp_rl_pk = CType(value, System.Int32)
                    Exit Sub
                Case SFSRolesXPermissionsBOFieldNames.rp_pm_pk
                        CType(component, SFSRolesXPermissionsBO).rp_pm_pk = CType(value, System.Int32)
                    Exit Sub
                Case SFSRolesXPermissionsBOFieldNames.rp_Action
                        CType(component, SFSRolesXPermissionsBO).rp_Action = CType(value, PermissionAction)
                    Exit Sub
                Case SFSRolesXPermissionsBOFieldNames.rp_Restriction
                        CType(component, SFSRolesXPermissionsBO).rp_Restriction = CType(value, System.Int32)
                    Exit Sub
                Case SFSRolesXPermissionsBOFieldNames.rp_AlwaysAuditApp
                        CType(component, SFSRolesXPermissionsBO).rp_AlwaysAuditApp = CType(value, System.Boolean)
                    Exit Sub
                Case SFSRolesXPermissionsBOFieldNames.rp_AlwaysAuditData
                        CType(component, SFSRolesXPermissionsBO).rp_AlwaysAuditData = CType(value, System.Boolean)
                    Exit Sub
                Case SFSRolesXPermissionsBOFieldNames.rp_CreatedAt
                        CType(component, SFSRolesXPermissionsBO).rp_CreatedAt = CType(value, System.DateTime)
                    Exit Sub
                Case SFSRolesXPermissionsBOFieldNames.rp_CreatedBy
                        CType(component, SFSRolesXPermissionsBO).rp_CreatedBy = CType(value, System.Int32)
                    Exit Sub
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

    Public Enum SFSRolesXPermissionsBOFieldNames
        rp_pk
        rp_rl_pk
        rp_pm_pk
        rp_Action
        rp_Restriction
        rp_AlwaysAuditApp
        rp_AlwaysAuditData
        rp_CreatedAt
        rp_CreatedBy
        CUSTOM_FIELD
    End Enum

End Class

End Namespace
