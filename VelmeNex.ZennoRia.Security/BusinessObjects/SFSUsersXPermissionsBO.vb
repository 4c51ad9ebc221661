' Maps rows of the dbo.SFSUsersXPermissions table, which link a user key to a permission key with
' an action, a restriction and two audit flags, onto typed properties over the base class's
' CurrentRow. The shared constructor builds per-type metadata once: descriptors, field list,
' DbTypes, enum lookups, lengths and native type codes, all keyed by column name. Every instance
' constructor then runs InitializeComponent, AddHandlers and sets DataSourceKey, in that order.
' FillAll and FillAllByUser load rows through the base FillDataTable. The nested FieldDescriptor
' routes descriptor reads and writes to the typed properties by field enum value.
Imports VelmeNex.ZennoRia.Business
Imports System.Runtime.Serialization
Imports Microsoft.Data.SqlClient
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports System.ComponentModel

Namespace BusinessObjects
''' <summary>
''' Each instance is a BusinessLayer over one table; the typed properties always read and write
''' whichever row the base class exposes as CurrentRow.
''' </summary>
<Serializable()> _
Public Class SFSUsersXPermissionsBO
    Inherits BusinessLayer

    ''' <summary>
    ''' Container disposed together with this object when Dispose runs with disposing set to True.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    <DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True on an explicit Dispose call; on a finalizer path only the base cleanup
        ' runs.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose is always called last, whether or not components was set.
        MyBase.Dispose(disposing)
    End Sub

    <DebuggerNonUserCodeAttribute()> _
    Private Sub InitializeComponent()
        Dim _up_us_pkParentRelationship As VelmeNex.ZennoRia.Business.BusinessParentRelationship = New VelmeNex.ZennoRia.Business.BusinessParentRelationship()
        _up_us_pkParentRelationship.ForeignKeyField = New String() {"up_us_pk"}
        _up_us_pkParentRelationship.ParentBusinessObjectType = "VelmeNex.ZennoRia.Security.BusinessObjects.SFSUsersBO"
        _up_us_pkParentRelationship.ParentPrimaryKeyField = New String() {"us_pk"}
        Me.ParentRelationship = _up_us_pkParentRelationship
        Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.Ignore
    End Sub

    ''' <summary>
    ''' Hidden from the property grid and not written by the designer; the value is held only by the
    ''' base class.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property RequiredFields() As VelmeNex.ZennoRia.Business.RequiredFieldsCollection
        Get
            Return MyBase.RequiredFields
        End Get
        Set(ByVal value As VelmeNex.ZennoRia.Business.RequiredFieldsCollection)
            MyBase.RequiredFields = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from designers so the relationship built in InitializeComponent is not serialized
    ''' into designer code.
    ''' </summary>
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

#Region "Business Layer Interface"
        ''' <summary>
        ''' Bracketed column list for SQL; it must keep the same nine names as CreateTableSchema,
        ''' the enum and the shared constructor, or loaded and saved columns drift apart.
        ''' </summary>
        Protected Overrides ReadOnly Property AllFieldNames As String
            Get
                Return "[up_pk],[up_us_pk],[up_pm_pk],[up_Action],[up_Restriction],[up_AlwaysAuditApp],[up_AlwaysAuditData],[up_CreatedBy],[up_CreatedAt]"
            End Get
        End Property
        Public Overrides ReadOnly Property Database As String
            Get
                ' Logical database name reported to the base class; the connection actually used
                ' comes from DataSourceKey set in the constructors.
                Return "ZennoRia"
            End Get
        End Property
        ''' <summary>
        ''' Shared across all instances; up_pk is the single key column.
        ''' </summary>
        Private Shared _PrimaryKeyFields As String() = { _
                             "up_pk"}
        Public Overrides ReadOnly Property PrimaryKeyFields() As String()
            Get
                Return _PrimaryKeyFields
            End Get
        End Property
        Public Overrides ReadOnly Property TableName As String
            Get
                Return "SFSUsersXPermissions"
            End Get
        End Property
        Public Overrides ReadOnly Property TableSchema As String
            Get
                Return "dbo"
            End Get
        End Property
        ''' <summary>
        ''' Builds the DataTable columns with CLR types; up_Action is stored as Int32 here even
        ''' though its property exposes PermissionAction.
        ''' </summary>
        Protected Overrides Function CreateTableSchema() As DataColumn()
            Return New DataColumn() { _
New DataColumn("up_pk", GetType(Int32)), _
New DataColumn("up_us_pk", GetType(Int32)), _
New DataColumn("up_pm_pk", GetType(Int32)), _
New DataColumn("up_Action", GetType(Int32)), _
New DataColumn("up_Restriction", GetType(Int32)), _
New DataColumn("up_AlwaysAuditApp", GetType(Boolean)), _
New DataColumn("up_AlwaysAuditData", GetType(Boolean)), _
New DataColumn("up_CreatedBy", GetType(Int32)), _
New DataColumn("up_CreatedAt", GetType(DateTime))}
        End Function
        ''' <summary>
        ''' Typed overload limited to this object's field enum, so callers cannot pass a field from
        ''' another business object; it forwards to the base.
        ''' </summary>
        Protected Overloads Sub AddBrokenRule(ByVal Field As SFSUsersXPermissionsBOFieldNames, ByVal ErrorMessage As String)
            MyBase.AddBrokenRule(Field, ErrorMessage)
        End Sub
        ''' <summary>
        ''' String overload for names outside the enum, such as custom fields; forwards unchanged.
        ''' </summary>
        Protected Overloads Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
            MyBase.AddBrokenRule(FieldName, ErrorMessage)
        End Sub
        ''' <summary>
        ''' Same as AddBrokenRule but passes a message key instead of message text.
        ''' </summary>
        Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As SFSUsersXPermissionsBOFieldNames, ByVal ErrorMessageKey As String)
            MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
        End Sub
        Protected Overloads Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
            MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
        End Sub
        ''' <summary>
        ''' The metadata fields below are Shared, filled once in Shared Sub New and returned by
        ''' reference from the instance properties.
        ''' </summary>
        Private Shared _AllFieldsList As List(Of String)
        Public Overrides ReadOnly Property AllFieldsList() As System.Collections.Generic.List(Of String)
            Get
                Return _AllFieldsList
            End Get
        End Property
        Private Shared _FieldDbTypes As Dictionary(Of String, DbType)
        Public Overrides ReadOnly Property FieldDbTypes() As System.Collections.Generic.Dictionary(Of String, System.Data.DbType)
            Get
                Return _FieldDbTypes
            End Get
        End Property
        ''' <summary>
        ''' Maps column names to enum values; unlike the other lookups it also holds CUSTOM_FIELD,
        ''' giving 10 entries against 9.
        ''' </summary>
        Private Shared _FieldEnums As BusinessLayerFieldEnumDictionary
        Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
            Get
                Return _FieldEnums
            End Get
        End Property
        Private Shared _FieldLengths As Dictionary(Of String, Int32)
        Public Overrides ReadOnly Property FieldLengths() As System.Collections.Generic.Dictionary(Of String, System.Int32)
            Get
                Return _FieldLengths
            End Get
        End Property
        Private Shared _FieldNativeDbTypes As Dictionary(Of String, Int32)
        Public Overrides ReadOnly Property FieldNativeDbTypes() As System.Collections.Generic.Dictionary(Of String, System.Int32)
            Get
                Return _FieldNativeDbTypes
            End Get
        End Property
        ''' <summary>
        ''' Created empty in the shared constructor, so no column here has a permission key.
        ''' </summary>
        Private Shared _FieldPermissionKeys As Dictionary(Of String, String)
        Public Overrides ReadOnly Property FieldPermissionKeys() As System.Collections.Generic.Dictionary(Of String, String)
            Get
                Return _FieldPermissionKeys
            End Get
        End Property
#End Region
#Region "Fields"
        <Browsable(False)> _
        <BusinessFieldDisplayInEditorAttribute()> _
        <Description("Primary Key")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property up_pk() As Int32
            Get
                ' CInt on a DBNull cell throws InvalidCastException, so a null up_pk in the row
                ' surfaces as an exception, not as 0; the same holds for every getter below.
                Return CInt(Me.CurrentRow.Item("up_pk"))
            End Get
            Set(ByVal value As Int32)
                ' Writes into the current DataRow only; nothing reaches the database until the
                ' base class saves.
                Me.CurrentRow.Item("up_pk") = value
            End Set
        End Property
        <Browsable(False)> _
        <BusinessFieldDisplayInEditorAttribute()> _
        <Description("Users Primary Key")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property up_us_pk() As Int32
            Get
                ' Foreign key matched against us_pk by the parent relationship set in
                ' InitializeComponent.
                Return CInt(Me.CurrentRow.Item("up_us_pk"))
            End Get
            Set(ByVal value As Int32)
                Me.CurrentRow.Item("up_us_pk") = value
            End Set
        End Property
        <Browsable(False)> _
        <BusinessFieldDisplayInEditorAttribute()> _
        <Description("Primary Key Permissions")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property up_pm_pk() As Int32
            Get
                ' Joined to dbo.SFSPermissions.pm_pk in FillAllByUser.
                Return CInt(Me.CurrentRow.Item("up_pm_pk"))
            End Get
            Set(ByVal value As Int32)
                Me.CurrentRow.Item("up_pm_pk") = value
            End Set
        End Property
        <Browsable(False)> _
        <BusinessFieldDisplayInEditorAttribute()> _
        <Description("Type of Context Action (Default)")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property up_Action() As PermissionAction
            Get
                ' The stored Int32 is cast to PermissionAction without range checking, so a number
                ' with no matching member still comes back as that enum value.
                Return CType(CInt(Me.CurrentRow.Item("up_Action")), PermissionAction)
            End Get
            Set(ByVal value As PermissionAction)
                ' The enum value is written into the Int32 column created in CreateTableSchema.
                Me.CurrentRow.Item("up_Action") = value
            End Set
        End Property
        <Browsable(False)> _
        <BusinessFieldDisplayInEditorAttribute()> _
        <Description("Foreign key to restrictions")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property up_Restriction() As Int32
            Get
                Return CInt(Me.CurrentRow.Item("up_Restriction"))
            End Get
            Set(ByVal value As Int32)
                Me.CurrentRow.Item("up_Restriction") = value
            End Set
        End Property
        <Browsable(False)> _
        <BusinessFieldDisplayInEditorAttribute()> _
        <Description("Always audit application events")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property up_AlwaysAuditApp() As Boolean
            Get
                ' CBool turns the stored Boolean cell into the property value; a DBNull cell
                ' throws.
                Return CBool(Me.CurrentRow.Item("up_AlwaysAuditApp"))
            End Get
            Set(ByVal value As Boolean)
                Me.CurrentRow.Item("up_AlwaysAuditApp") = value
            End Set
        End Property
        <Browsable(False)> _
        <BusinessFieldDisplayInEditorAttribute()> _
        <Description("Always audit data events")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property up_AlwaysAuditData() As Boolean
            Get
                Return CBool(Me.CurrentRow.Item("up_AlwaysAuditData"))
            End Get
            Set(ByVal value As Boolean)
                Me.CurrentRow.Item("up_AlwaysAuditData") = value
            End Set
        End Property
        <Browsable(False)> _
        <BusinessFieldDisplayInEditorAttribute()> _
        <Description("User Id of Creator")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property up_CreatedBy() As Int32
            Get
                Return CInt(Me.CurrentRow.Item("up_CreatedBy"))
            End Get
            Set(ByVal value As Int32)
                Me.CurrentRow.Item("up_CreatedBy") = value
            End Set
        End Property
        <Browsable(False)> _
        <BusinessFieldDisplayInEditorAttribute()> _
        <Description("Created Timestamp")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property up_CreatedAt() As DateTime
            Get
                ' CDate converts the cell; a DBNull cell throws rather than giving a default date.
                Return CDate(Me.CurrentRow.Item("up_CreatedAt"))
            End Get
            Set(ByVal value As DateTime)
                Me.CurrentRow.Item("up_CreatedAt") = value
            End Set
        End Property
        ''' <summary>
        ''' Lets the base class work with field names through this object's enum without knowing the
        ''' type in advance.
        ''' </summary>
        Public Overrides Function GetFieldEnumType() As System.Type
            Return GetType(SFSUsersXPermissionsBOFieldNames)
        End Function
        ''' <summary>
        ''' Creates args typed by this object's field enum; OnCheckFieldSecurity below depends on
        ''' receiving args built here.
        ''' </summary>
        Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As VelmeNex.ZennoRia.Business.CheckFieldSecurityEventArgsBase
            Return New CheckFieldSecurityEventArgs(Of SFSUsersXPermissionsBOFieldNames)(Field, CustomField, PermissionKey, Perm)
        End Function
        Public Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of SFSUsersXPermissionsBOFieldNames))
        ''' <summary>
        ''' DirectCast throws InvalidCastException if the base passes args not created by
        ''' CreateNewFieldSecurityEventArgs.
        ''' </summary>
        Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
            RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of SFSUsersXPermissionsBOFieldNames)))
        End Sub
        ''' <summary>
        ''' Member order gives ordinals 0 to 8 in column order, then CUSTOM_FIELD as 9; a new column
        ''' needs a member here plus entries in every shared lookup and in both FieldDescriptor
        ''' Select blocks.
        ''' </summary>
        Public Enum SFSUsersXPermissionsBOFieldNames
            up_pk
            up_us_pk
            up_pm_pk
            up_Action
            up_Restriction
            up_AlwaysAuditApp
            up_AlwaysAuditData
            up_CreatedBy
            up_CreatedAt
            ''' <summary>
            ''' Has no property, descriptor or column; FieldDescriptor throws for it.
            ''' </summary>
            CUSTOM_FIELD
        End Enum
        ''' <summary>
        ''' Runs once per type, before first use; Shared field initializers such as
        ''' _AreCustomDescriptorsEvaluated = False run before this body.
        ''' </summary>
        Shared Sub New()
            ' Holds nine descriptors, one per column; CUSTOM_FIELD gets none.
            _PropertyDescriptors = New VelmeNex.ZennoRia.Business.PropertyDescriptorDictionary(14)
            _PropertyDescriptors.Add("up_pk", New FieldDescriptor(SFSUsersXPermissionsBOFieldNames.up_pk, GetType(System.Int32)))
            _PropertyDescriptors.Add("up_us_pk", New FieldDescriptor(SFSUsersXPermissionsBOFieldNames.up_us_pk, GetType(System.Int32)))
            _PropertyDescriptors.Add("up_pm_pk", New FieldDescriptor(SFSUsersXPermissionsBOFieldNames.up_pm_pk, GetType(System.Int32)))
            ' Described as PermissionAction so binding sees the enum, while the DataColumn stays
            ' Int32.
            _PropertyDescriptors.Add("up_Action", New FieldDescriptor(SFSUsersXPermissionsBOFieldNames.up_Action, GetType(PermissionAction)))
            _PropertyDescriptors.Add("up_Restriction", New FieldDescriptor(SFSUsersXPermissionsBOFieldNames.up_Restriction, GetType(System.Int32)))
            _PropertyDescriptors.Add("up_AlwaysAuditApp", New FieldDescriptor(SFSUsersXPermissionsBOFieldNames.up_AlwaysAuditApp, GetType(System.Boolean)))
            _PropertyDescriptors.Add("up_AlwaysAuditData", New FieldDescriptor(SFSUsersXPermissionsBOFieldNames.up_AlwaysAuditData, GetType(System.Boolean)))
            _PropertyDescriptors.Add("up_CreatedBy", New FieldDescriptor(SFSUsersXPermissionsBOFieldNames.up_CreatedBy, GetType(System.Int32)))
            _PropertyDescriptors.Add("up_CreatedAt", New FieldDescriptor(SFSUsersXPermissionsBOFieldNames.up_CreatedAt, GetType(System.DateTime)))


            _AllFieldsList = New System.Collections.Generic.List(Of String)(9)
            _AllFieldsList.Add("up_pk")
            _AllFieldsList.Add("up_us_pk")
            _AllFieldsList.Add("up_pm_pk")
            _AllFieldsList.Add("up_Action")
            _AllFieldsList.Add("up_Restriction")
            _AllFieldsList.Add("up_AlwaysAuditApp")
            _AllFieldsList.Add("up_AlwaysAuditData")
            _AllFieldsList.Add("up_CreatedBy")
            _AllFieldsList.Add("up_CreatedAt")


            ' DbType per column for building commands; up_Action maps to Int32, matching the
            ' stored column, not the property's enum type.
            _FieldDbTypes = New Dictionary(Of String, System.Data.DbType)(9)
            _FieldDbTypes.Add("up_pk", System.Data.DbType.Int32)
            _FieldDbTypes.Add("up_us_pk", System.Data.DbType.Int32)
            _FieldDbTypes.Add("up_pm_pk", System.Data.DbType.Int32)
            _FieldDbTypes.Add("up_Action", System.Data.DbType.Int32)
            _FieldDbTypes.Add("up_Restriction", System.Data.DbType.Int32)
            _FieldDbTypes.Add("up_AlwaysAuditApp", System.Data.DbType.Boolean)
            _FieldDbTypes.Add("up_AlwaysAuditData", System.Data.DbType.Boolean)
            _FieldDbTypes.Add("up_CreatedBy", System.Data.DbType.Int32)
            _FieldDbTypes.Add("up_CreatedAt", System.Data.DbType.DateTime)


            _FieldEnums = New BusinessLayerFieldEnumDictionary(10)
            _FieldEnums.Add("up_pk", SFSUsersXPermissionsBOFieldNames.up_pk)
            _FieldEnums.Add("up_us_pk", SFSUsersXPermissionsBOFieldNames.up_us_pk)
            _FieldEnums.Add("up_pm_pk", SFSUsersXPermissionsBOFieldNames.up_pm_pk)
            _FieldEnums.Add("up_Action", SFSUsersXPermissionsBOFieldNames.up_Action)
            _FieldEnums.Add("up_Restriction", SFSUsersXPermissionsBOFieldNames.up_Restriction)
            _FieldEnums.Add("up_AlwaysAuditApp", SFSUsersXPermissionsBOFieldNames.up_AlwaysAuditApp)
            _FieldEnums.Add("up_AlwaysAuditData", SFSUsersXPermissionsBOFieldNames.up_AlwaysAuditData)
            _FieldEnums.Add("up_CreatedBy", SFSUsersXPermissionsBOFieldNames.up_CreatedBy)
            _FieldEnums.Add("up_CreatedAt", SFSUsersXPermissionsBOFieldNames.up_CreatedAt)
            _FieldEnums.Add("CUSTOM_FIELD", SFSUsersXPermissionsBOFieldNames.CUSTOM_FIELD)


            ' Lengths follow the column type: 4 for each Int32 column, 1 for each Boolean and 8
            ' for up_CreatedAt.
            _FieldLengths = New Dictionary(Of String, Integer)(9)
            _FieldLengths.Add("up_pk", 4)
            _FieldLengths.Add("up_us_pk", 4)
            _FieldLengths.Add("up_pm_pk", 4)
            _FieldLengths.Add("up_Action", 4)
            _FieldLengths.Add("up_Restriction", 4)
            _FieldLengths.Add("up_AlwaysAuditApp", 1)
            _FieldLengths.Add("up_AlwaysAuditData", 1)
            _FieldLengths.Add("up_CreatedBy", 4)
            _FieldLengths.Add("up_CreatedAt", 8)


            ' Native type codes also follow the column type: Int32 columns share one value,
            ' Boolean columns another and the DateTime column a third.
            _FieldNativeDbTypes = New Dictionary(Of String, Integer)(9)
            _FieldNativeDbTypes.Add("up_pk", 8)
            _FieldNativeDbTypes.Add("up_us_pk", 8)
            _FieldNativeDbTypes.Add("up_pm_pk", 8)
            _FieldNativeDbTypes.Add("up_Action", 8)
            _FieldNativeDbTypes.Add("up_Restriction", 8)
            _FieldNativeDbTypes.Add("up_AlwaysAuditApp", 2)
            _FieldNativeDbTypes.Add("up_AlwaysAuditData", 2)
            _FieldNativeDbTypes.Add("up_CreatedBy", 8)
            _FieldNativeDbTypes.Add("up_CreatedAt", 4)


            _FieldPermissionKeys = New Dictionary(Of String, String)(9)


        End Sub
#End Region
#Region "Field Descriptors"
        Private Shared _PropertyDescriptors As VelmeNex.ZennoRia.Business.PropertyDescriptorDictionary
        ''' <summary>
        ''' Shared, so the first read on any instance flips it for the whole type.
        ''' </summary>
        Private Shared _AreCustomDescriptorsEvaluated As Boolean = False
        Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
            Get
                ' Returns the previous value and then sets it: the first read in the process
                ' returns False and every later read returns True, so the base sees custom
                ' descriptors as not yet evaluated only once.
                Dim _temp As Boolean = _AreCustomDescriptorsEvaluated
                _AreCustomDescriptorsEvaluated = True

                Return _temp
            End Get
        End Property
        Protected Overrides ReadOnly Property PropertyDescriptors() As VelmeNex.ZennoRia.Business.PropertyDescriptorDictionary
            Get
                ' Returns the shared dictionary built in the static constructor; all instances see
                ' the same descriptors.
                Return _PropertyDescriptors
            End Get
        End Property

        ''' <summary>
        ''' Descriptor bound to one field enum value; it reads and writes through the typed
        ''' properties, so the casts there apply to data binding as well.
        ''' </summary>
        Private Class FieldDescriptor
            Inherits VelmeNex.ZennoRia.Business.FieldPropertyDescriptor(Of SFSUsersXPermissionsBOFieldNames)

            ''' <summary>
            ''' Same type for every descriptor, reported as the component the descriptor belongs to.
            ''' </summary>
            Private Shared _ComponentType As System.Type = GetType(SFSUsersXPermissionsBO)

            Public Sub New(ByVal field As SFSUsersXPermissionsBOFieldNames, ByVal fieldType As System.Type)
                MyBase.New(field, fieldType)
            End Sub

            ''' <summary>
            ''' Casts component to this business object, so passing any other type throws
            ''' InvalidCastException; the result is the boxed property value, up_Action boxed as
            ''' PermissionAction.
            ''' </summary>
            Public Overrides Function GetValue(ByVal component As Object) As Object
                Select Case MyBase.Field
                    Case SFSUsersXPermissionsBOFieldNames.up_pk
                        Return CType(component, SFSUsersXPermissionsBO).up_pk
                    Case SFSUsersXPermissionsBOFieldNames.up_us_pk
                        Return CType(component, SFSUsersXPermissionsBO).up_us_pk
                    Case SFSUsersXPermissionsBOFieldNames.up_pm_pk
                        Return CType(component, SFSUsersXPermissionsBO).up_pm_pk
                    Case SFSUsersXPermissionsBOFieldNames.up_Action
                        Return CType(component, SFSUsersXPermissionsBO).up_Action
                    Case SFSUsersXPermissionsBOFieldNames.up_Restriction
                        Return CType(component, SFSUsersXPermissionsBO).up_Restriction
                    Case SFSUsersXPermissionsBOFieldNames.up_AlwaysAuditApp
                        Return CType(component, SFSUsersXPermissionsBO).up_AlwaysAuditApp
                    Case SFSUsersXPermissionsBOFieldNames.up_AlwaysAuditData
                        Return CType(component, SFSUsersXPermissionsBO).up_AlwaysAuditData
                    Case SFSUsersXPermissionsBOFieldNames.up_CreatedBy
                        Return CType(component, SFSUsersXPermissionsBO).up_CreatedBy
                    Case SFSUsersXPermissionsBOFieldNames.up_CreatedAt
                        Return CType(component, SFSUsersXPermissionsBO).up_CreatedAt
                    ' Reached only for CUSTOM_FIELD or an undefined enum value, since those have
                    ' no property.
                    Case Else
                        Throw New VelmeNex.ZennoRia.Business.BusinessLayerException("Field not supported.")
                End Select
            End Function

            ''' <summary>
            ''' Converts the incoming object with VB conversion rules before assigning, for example
            ''' a string "3" becomes 3, and 1 becomes True through CBool.
            ''' </summary>
            Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
                Select Case MyBase.Field
                    Case SFSUsersXPermissionsBOFieldNames.up_pk
                        CType(component, SFSUsersXPermissionsBO).up_pk = CInt(value)
                    Case SFSUsersXPermissionsBOFieldNames.up_us_pk
                        CType(component, SFSUsersXPermissionsBO).up_us_pk = CInt(value)
                    Case SFSUsersXPermissionsBOFieldNames.up_pm_pk
                        CType(component, SFSUsersXPermissionsBO).up_pm_pk = CInt(value)
                    Case SFSUsersXPermissionsBOFieldNames.up_Action
                        ' Converts to Int32 first and then to the enum, so both integer and
                        ' PermissionAction inputs are accepted.
                        CType(component, SFSUsersXPermissionsBO).up_Action = CType(CInt(value), PermissionAction)
                    Case SFSUsersXPermissionsBOFieldNames.up_Restriction
                        CType(component, SFSUsersXPermissionsBO).up_Restriction = CInt(value)
                    Case SFSUsersXPermissionsBOFieldNames.up_AlwaysAuditApp
                        CType(component, SFSUsersXPermissionsBO).up_AlwaysAuditApp = CBool(value)
                    Case SFSUsersXPermissionsBOFieldNames.up_AlwaysAuditData
                        CType(component, SFSUsersXPermissionsBO).up_AlwaysAuditData = CBool(value)
                    Case SFSUsersXPermissionsBOFieldNames.up_CreatedBy
                        CType(component, SFSUsersXPermissionsBO).up_CreatedBy = CInt(value)
                    Case SFSUsersXPermissionsBOFieldNames.up_CreatedAt
                        ' CDate accepts a DateTime or a convertible string; unconvertible input
                        ' throws InvalidCastException.
                        CType(component, SFSUsersXPermissionsBO).up_CreatedAt = CDate(value)
                    Case Else
                        Throw New VelmeNex.ZennoRia.Business.BusinessLayerException("Field not supported.")
                End Select
            End Sub

            Public Overrides ReadOnly Property ComponentType() As System.Type
                Get
                    Return _ComponentType
                End Get
            End Property
        End Class
#End Region
#Region "Code"

        ''' <summary>
        ''' Designer constructor: InitializeComponent must precede AddHandlers and DataSourceKey, in
        ''' every constructor below as well.
        ''' </summary>
        <DebuggerNonUserCodeAttribute()> _
    Public Sub New()
            MyBase.New()
            Me.InitializeComponent()
            Me.AddHandlers()

            ' Points the object at the security data source rather than a default connection.
            Me.DataSourceKey = SecurityBasics.SecurityDataSourceKey
        End Sub
        <DebuggerNonUserCodeAttribute()> _
        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
            MyBase.New()
            ' Adds this object to the container before configuration, so the container can dispose
            ' it with the others.
            Container.Add(Me)
            Me.InitializeComponent()
            Me.AddHandlers()

            Me.DataSourceKey = SecurityBasics.SecurityDataSourceKey
        End Sub

        ''' <summary>
        ''' Deserialization path: after the base restores its state, the parent relationship, event
        ''' handlers and data-source key are rebuilt exactly as in the other constructors.
        ''' </summary>
        Protected Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
            Me.InitializeComponent()
            Me.AddHandlers()

            Me.DataSourceKey = SecurityBasics.SecurityDataSourceKey
        End Sub

        ''' <summary>
        ''' Hooks the base events to the local handlers; called once per constructor, so each
        ''' instance has one subscription per event.
        ''' </summary>
        Private Sub AddHandlers()

            AddHandler CheckRulesOnCurrentRow, AddressOf UsersXPermissions_CheckRulesOnCurrentRow
            AddHandler SetDefaultValues, AddressOf UsersXPermissions_SetDefaultValues
        End Sub

        ''' <summary>
        ''' Loads every row in the table, ordered by user key so one user's permissions come back
        ''' together.
        ''' </summary>
        Public Sub FillAll()

            FillDataTable("SELECT * FROM " & TableNameAndSchema & " order by up_us_pk")

        End Sub

        Public Sub FillAllByUser(UserPk As Integer)
            ' Parameterized command so the user key is passed as a typed value, not concatenated
            ' into the SQL.
            Dim c As New SqlCommand

            ' The inner join keeps only link rows whose up_pm_pk matches an existing pm_pk in
            ' dbo.SFSPermissions; only UXP columns are selected, so the table shape matches
            ' CreateTableSchema.
            c.CommandText = "SELECT UXP.* FROM " & TableNameAndSchema & "UXP INNER JOIN dbo.SFSPermissions P ON UXP.up_pm_pk = P.pm_pk WHERE up_us_pk = @us_pk ORDER BY up_us_pk"
            ' Declared as SqlDbType.Int to match the Int32 up_us_pk column.
            c.Parameters.Add("@us_pk", SqlDbType.Int)
            c.Parameters("@us_pk").Value = UserPk

            ' Hands the prepared command to the base loader, which fills the object's DataTable
            ' with the result.
            FillDataTable(c)
        End Sub

        ''' <summary>
        ''' Validation hook for the current row; it adds no broken rules, so any rule for these
        ''' fields has to be added here with AddBrokenRule or AddBrokenRuleByKey.
        ''' </summary>
        Private Sub UsersXPermissions_CheckRulesOnCurrentRow(ByVal e As CheckRulesEventArgs)

        End Sub

        ''' <summary>
        ''' Default-value hook for new rows; it assigns nothing, so values such as up_CreatedAt stay
        ''' as the base and DataTable leave them.
        ''' </summary>
        Private Sub UsersXPermissions_SetDefaultValues()

        End Sub


#End Region
End Class
End Namespace
