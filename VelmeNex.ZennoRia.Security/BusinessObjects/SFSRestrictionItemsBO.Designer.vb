Option Infer Off
Option Strict On
Option Explicit On
Imports System.Data
Imports System.Data.SqlClient

Imports VelmeNex.ZennoRia.Base
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Configuration
Imports VelmeNex.ZennoRia.Data
Imports VelmeNex.ZennoRia.Security.DataAccess


Namespace BusinessObjects

    <Serializable()> _
    Partial Public Class SFSRestrictionItemsBO
        Inherits BusinessLayer

        ''' <summary>
        ''' Code required by the Component Designer.
        ''' </summary>
        Private components As System.ComponentModel.IContainer
        Private Shared _PrimaryKeyFields As String()
        Public Enum SFSRestrictionItemsBOFieldNames
            [ri_pk]
            [ri_rs_pk]
            [ri_Action]
            [ri_DaysOfWeek]
            [ri_StartTime]
            [ri_EndTime]
            [ri_Workstation]
            [ri_CreatedBy]
            [ri_CreatedAt]
            [ri_Version]
            [CUSTOM_FIELD]
        End Enum


        '''<summary>
        '''  Dispose of this Business Object
        '''</summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If

            MyBase.Dispose(disposing)
        End Sub


        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub InitializeComponent()
            Dim ParentRelationship As New VelmeNex.ZennoRia.Business.BusinessParentRelationship()

            ParentRelationship.ForeignKeyField = New String() {"ri_rs_pk"}
            ParentRelationship.ParentBusinessObjectType = "VelmeNex.ZennoRia.Security.BusinessObjects.SFSRestrictionsBO"
            ParentRelationship.ParentPrimaryKeyField = New String() {"rs_pk"}
            MyBase.ParentRelationship = ParentRelationship

            Me.RowVersionOrTimestampColumn = "ri_Version"

            Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.RowVersionNumber


        End Sub

        <Global.System.ComponentModel.Browsable(False), _
        Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Overrides Property RequiredFields() As RequiredFieldsCollection
            Get
                Return MyBase.RequiredFields
            End Get
            Set(ByVal value As RequiredFieldsCollection)
                MyBase.RequiredFields = value
            End Set
        End Property

        <Global.System.ComponentModel.Browsable(False), _
        Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Overrides Property ParentRelationship() As IBusinessParentRelationship
            Get
                Return MyBase.ParentRelationship
            End Get
            Set(ByVal value As IBusinessParentRelationship)
                MyBase.ParentRelationship = value
            End Set
        End Property

        Protected Overrides ReadOnly Property AllFieldNames() As String
            Get
                Return "[ri_pk],[ri_rs_pk],[ri_Action],[ri_DaysOfWeek],[ri_StartTime],[ri_EndTime],[ri_Workstation],[ri_CreatedBy],[ri_CreatedAt],[ri_Version]"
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
                Return "SFSRestrictionItems"
            End Get
        End Property

        Public Overrides ReadOnly Property TableSchema() As String
            Get
                Return "dbo"
            End Get
        End Property

        Protected Overrides Function CreateTableSchema() As DataColumn()
            Return New DataColumn() { _
                New DataColumn("ri_pk", GetType(System.Int32)), _
                New DataColumn("ri_rs_pk", GetType(System.Int32)), _
                New DataColumn("ri_Action", GetType(System.Int32)), _
                New DataColumn("ri_DaysOfWeek", GetType(System.Int32)), _
                New DataColumn("ri_StartTime", GetType(System.Int32)), _
                New DataColumn("ri_EndTime", GetType(System.Int32)), _
                New DataColumn("ri_Workstation", GetType(System.String)), _
                New DataColumn("ri_CreatedBy", GetType(System.Int32)), _
                New DataColumn("ri_CreatedAt", GetType(System.DateTime)), _
                New DataColumn("ri_Version", GetType(System.Int32))}
        End Function

        Protected Sub AddBrokenRule(ByVal Field As SFSRestrictionItemsBOFieldNames, ByVal ErrorMessage As String)
            MyBase.AddBrokenRule(Field, ErrorMessage)
        End Sub

        Protected Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
            MyBase.AddBrokenRule(FieldName, ErrorMessage)
        End Sub

        Protected Sub AddBrokenRuleByKey(ByVal Field As SFSRestrictionItemsBOFieldNames, ByVal ErrorMessageKey As String)
            MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
        End Sub

        Protected Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
            MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
        End Sub

        Public Overrides ReadOnly Property AllFieldsList() As Generic.List(Of String)
            Get
                Return _AllFieldsList
            End Get
        End Property

        Private Shared _AllFieldsList As Generic.List(Of String)


        Public Overrides ReadOnly Property FieldDbTypes() As Generic.Dictionary(Of String, DbType)
            Get
                Return _FieldDbTypes
            End Get
        End Property

        Private Shared _FieldDbTypes As Generic.Dictionary(Of String, DbType)


        Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
            Get
                Return _FieldEnums
            End Get
        End Property

        Private Shared _FieldEnums As BusinessLayerFieldEnumDictionary


        Public Overrides ReadOnly Property FieldLengths() As Generic.Dictionary(Of String, Int32)
            Get
                Return _FieldLengths
            End Get
        End Property

        Private Shared _FieldLengths As Generic.Dictionary(Of String, Int32)


        Public Overrides ReadOnly Property FieldNativeDbTypes() As Generic.Dictionary(Of String, Int32)
            Get
                Return _FieldNativeDbTypes
            End Get
        End Property

        Private Shared _FieldNativeDbTypes As Generic.Dictionary(Of String, Int32)


        Public Overrides ReadOnly Property FieldPermissionKeys() As Generic.Dictionary(Of String, String)
            Get
                Return _FieldPermissionKeys
            End Get
        End Property

        Private Shared _FieldPermissionKeys As Generic.Dictionary(Of String, String)

        <Global.System.ComponentModel.Browsable(False), _
        UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute, _
        Global.System.ComponentModel.Description("Primary key"),
        Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property ri_pk() As Int32
            Get
                Return CType(CurrentRow("ri_pk"), Int32)
            End Get
            Set(ByVal value As Int32)
                CurrentRow("ri_pk") = value
            End Set
        End Property

        <Global.System.ComponentModel.Browsable(False), _
        UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute, _
        Global.System.ComponentModel.Description("Foreign key to SFSRestrictions"),
        Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property ri_rs_pk() As Int32
            Get
                Return CType(CurrentRow("ri_rs_pk"), Int32)
            End Get
            Set(ByVal value As Int32)
                CurrentRow("ri_rs_pk") = value
            End Set
        End Property

        <Global.System.ComponentModel.Browsable(False), _
        UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute, _
        Global.System.ComponentModel.Description("Action to take during this restriction item"),
        Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property ri_Action() As PermissionAction
            Get
                Return CType(CurrentRow("ri_Action"), PermissionAction)
            End Get
            Set(ByVal value As PermissionAction)
                CurrentRow("ri_Action") = value
            End Set
        End Property

        <Global.System.ComponentModel.Browsable(False), _
        UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute, _
        Global.System.ComponentModel.Description("Enumeration containing days of the week"),
        Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property ri_DaysOfWeek() As DaysOfWeek
            Get
                Return CType(CurrentRow("ri_DaysOfWeek"), DaysOfWeek)
            End Get
            Set(ByVal value As DaysOfWeek)
                CurrentRow("ri_DaysOfWeek") = value
            End Set
        End Property

        <Global.System.ComponentModel.Browsable(False), _
        UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute, _
        Global.System.ComponentModel.Description("Minutes since midnight"),
        Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property ri_StartTime() As Int32
            Get
                Return CType(CurrentRow("ri_StartTime"), Int32)
            End Get
            Set(ByVal value As Int32)
                CurrentRow("ri_StartTime") = value
            End Set
        End Property

        <Global.System.ComponentModel.Browsable(False), _
        UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute, _
        Global.System.ComponentModel.Description("Minutes since midnight"),
        Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property ri_EndTime() As Int32
            Get
                Return CType(CurrentRow("ri_EndTime"), Int32)
            End Get
            Set(ByVal value As Int32)
                CurrentRow("ri_EndTime") = value
            End Set
        End Property

        <Global.System.ComponentModel.Browsable(False), _
        UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute, _
        Global.System.ComponentModel.Description("Workstation"),
        Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property ri_Workstation() As String
            Get
                Return CType(CurrentRow("ri_Workstation"), String)
            End Get
            Set(ByVal value As String)
                CurrentRow("ri_Workstation") = value
            End Set
        End Property

        <Global.System.ComponentModel.Browsable(False), _
        UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute, _
        Global.System.ComponentModel.Description("Create by user"),
        Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property ri_CreatedBy() As Int32
            Get
                Return CType(CurrentRow("ri_CreatedBy"), Int32)
            End Get
            Set(ByVal value As Int32)
                CurrentRow("ri_CreatedBy") = value
            End Set
        End Property

        <Global.System.ComponentModel.Browsable(False), _
        UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute, _
        Global.System.ComponentModel.Description("Created timestamp"),
        Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property ri_CreatedAt() As Date
            Get
                Return CType(CurrentRow("ri_CreatedAt"), Date)
            End Get
            Set(ByVal value As Date)
                CurrentRow("ri_CreatedAt") = value
            End Set
        End Property

        <Global.System.ComponentModel.Browsable(False), _
        UI.Windows.Forms.BusinessFieldDisplayInEditorAttribute, _
        Global.System.ComponentModel.Description("Row version"),
        Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property ri_Version() As Int32
            Get
                Return CType(CurrentRow("ri_Version"), Int32)
            End Get
            Set(ByVal value As Int32)
                CurrentRow("ri_Version") = value
            End Set
        End Property

        Public Overrides Function GetFieldEnumType() As Type

            Return GetType(SFSRestrictionItemsBOFieldNames)

        End Function

        Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase

            Return New CheckFieldSecurityEventArgs(Of SFSRestrictionItemsBOFieldNames)(Field, CustomField, PermissionKey, Perm)

        End Function

        Public Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of SFSRestrictionItemsBOFieldNames))


        Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)

            RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of SFSRestrictionItemsBOFieldNames)))

        End Sub

        Private Shared _AreCustomDescriptorsEvaluated As Boolean = False
        Private Shared _PropertyDescriptors As New PropertyDescriptorDictionary(15)

        Private Class FieldDescriptor
            Inherits FieldPropertyDescriptor(Of SFSRestrictionItemsBOFieldNames)

            Public Sub New(ByVal field As SFSRestrictionItemsBOFieldNames, ByVal fieldType As Type)
                MyBase.New(field, fieldType)
            End Sub

            Public Overrides Function GetValue(ByVal component As Object) As Object

                Select Case MyBase.Field
                    Case SFSRestrictionItemsBOFieldNames.ri_pk
                        Return DirectCast(component, SFSRestrictionItemsBO).ri_pk
                    Case SFSRestrictionItemsBOFieldNames.ri_rs_pk
                        Return DirectCast(component, SFSRestrictionItemsBO).ri_rs_pk
                    Case SFSRestrictionItemsBOFieldNames.ri_Action
                        Return DirectCast(component, SFSRestrictionItemsBO).ri_Action
                    Case SFSRestrictionItemsBOFieldNames.ri_DaysOfWeek
                        Return DirectCast(component, SFSRestrictionItemsBO).ri_DaysOfWeek
                    Case SFSRestrictionItemsBOFieldNames.ri_StartTime
                        Return DirectCast(component, SFSRestrictionItemsBO).ri_StartTime
                    Case SFSRestrictionItemsBOFieldNames.ri_EndTime
                        Return DirectCast(component, SFSRestrictionItemsBO).ri_EndTime
                    Case SFSRestrictionItemsBOFieldNames.ri_Workstation
                        Return DirectCast(component, SFSRestrictionItemsBO).ri_Workstation
                    Case SFSRestrictionItemsBOFieldNames.ri_CreatedBy
                        Return DirectCast(component, SFSRestrictionItemsBO).ri_CreatedBy
                    Case SFSRestrictionItemsBOFieldNames.ri_CreatedAt
                        Return DirectCast(component, SFSRestrictionItemsBO).ri_CreatedAt
                    Case SFSRestrictionItemsBOFieldNames.ri_Version
                        Return DirectCast(component, SFSRestrictionItemsBO).ri_Version
                    Case Else
                        Throw New BusinessLayerException("Field not supported.")
                End Select

            End Function

            Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)

                Select Case MyBase.Field
                    Case SFSRestrictionItemsBOFieldNames.ri_pk
                        DirectCast(component, SFSRestrictionItemsBO).ri_pk = CType(value, System.Int32)
                    Case SFSRestrictionItemsBOFieldNames.ri_rs_pk
                        DirectCast(component, SFSRestrictionItemsBO).ri_rs_pk = CType(value, System.Int32)
                    Case SFSRestrictionItemsBOFieldNames.ri_Action
                        DirectCast(component, SFSRestrictionItemsBO).ri_Action = CType(value, PermissionAction)
                    Case SFSRestrictionItemsBOFieldNames.ri_DaysOfWeek
                        DirectCast(component, SFSRestrictionItemsBO).ri_DaysOfWeek = CType(value, DaysOfWeek)
                    Case SFSRestrictionItemsBOFieldNames.ri_StartTime
                        DirectCast(component, SFSRestrictionItemsBO).ri_StartTime = CType(value, System.Int32)
                    Case SFSRestrictionItemsBOFieldNames.ri_EndTime
                        DirectCast(component, SFSRestrictionItemsBO).ri_EndTime = CType(value, System.Int32)
                    Case SFSRestrictionItemsBOFieldNames.ri_Workstation
                        DirectCast(component, SFSRestrictionItemsBO).ri_Workstation = CType(value, System.String)
                    Case SFSRestrictionItemsBOFieldNames.ri_CreatedBy
                        DirectCast(component, SFSRestrictionItemsBO).ri_CreatedBy = CType(value, System.Int32)
                    Case SFSRestrictionItemsBOFieldNames.ri_CreatedAt
                        DirectCast(component, SFSRestrictionItemsBO).ri_CreatedAt = CType(value, System.DateTime)
                    Case SFSRestrictionItemsBOFieldNames.ri_Version
                        DirectCast(component, SFSRestrictionItemsBO).ri_Version = CType(value, System.Int32)
                    Case Else
                        Throw New BusinessLayerException("Field not supported.")
                End Select

            End Sub

            Private Shared _ComponentType As Type = GetType(SFSRestrictionItemsBO)

            Public Overrides ReadOnly Property ComponentType() As Type
                Get
                    Return _ComponentType
                End Get
            End Property
        End Class

        Shared Sub New()
            _PrimaryKeyFields = New String() {"ri_pk"}

            _PropertyDescriptors.Add("ri_pk", New FieldDescriptor(SFSRestrictionItemsBOFieldNames.ri_pk, GetType(System.Int32)))
            _PropertyDescriptors.Add("ri_rs_pk", New FieldDescriptor(SFSRestrictionItemsBOFieldNames.ri_rs_pk, GetType(System.Int32)))
            _PropertyDescriptors.Add("ri_Action", New FieldDescriptor(SFSRestrictionItemsBOFieldNames.ri_Action, GetType(PermissionAction)))
            _PropertyDescriptors.Add("ri_DaysOfWeek", New FieldDescriptor(SFSRestrictionItemsBOFieldNames.ri_DaysOfWeek, GetType(DaysOfWeek)))
            _PropertyDescriptors.Add("ri_StartTime", New FieldDescriptor(SFSRestrictionItemsBOFieldNames.ri_StartTime, GetType(System.Int32)))
            _PropertyDescriptors.Add("ri_EndTime", New FieldDescriptor(SFSRestrictionItemsBOFieldNames.ri_EndTime, GetType(System.Int32)))
            _PropertyDescriptors.Add("ri_Workstation", New FieldDescriptor(SFSRestrictionItemsBOFieldNames.ri_Workstation, GetType(System.String)))
            _PropertyDescriptors.Add("ri_CreatedBy", New FieldDescriptor(SFSRestrictionItemsBOFieldNames.ri_CreatedBy, GetType(System.Int32)))
            _PropertyDescriptors.Add("ri_CreatedAt", New FieldDescriptor(SFSRestrictionItemsBOFieldNames.ri_CreatedAt, GetType(System.DateTime)))
            _PropertyDescriptors.Add("ri_Version", New FieldDescriptor(SFSRestrictionItemsBOFieldNames.ri_Version, GetType(System.Int32)))
            _AllFieldsList = New Generic.List(Of String)(10)
            _AllFieldsList.Add("ri_pk")
            _AllFieldsList.Add("ri_rs_pk")
            _AllFieldsList.Add("ri_Action")
            _AllFieldsList.Add("ri_DaysOfWeek")
            _AllFieldsList.Add("ri_StartTime")
            _AllFieldsList.Add("ri_EndTime")
            _AllFieldsList.Add("ri_Workstation")
            _AllFieldsList.Add("ri_CreatedBy")
            _AllFieldsList.Add("ri_CreatedAt")
            _AllFieldsList.Add("ri_Version")
            _FieldDbTypes = New Generic.Dictionary(Of String, DbType)(10)
            _FieldDbTypes.Add("ri_pk", DbType.Int32)
            _FieldDbTypes.Add("ri_rs_pk", DbType.Int32)
            _FieldDbTypes.Add("ri_Action", DbType.Int32)
            _FieldDbTypes.Add("ri_DaysOfWeek", DbType.Int32)
            _FieldDbTypes.Add("ri_StartTime", DbType.Int32)
            _FieldDbTypes.Add("ri_EndTime", DbType.Int32)
            _FieldDbTypes.Add("ri_Workstation", DbType.String)
            _FieldDbTypes.Add("ri_CreatedBy", DbType.Int32)
            _FieldDbTypes.Add("ri_CreatedAt", DbType.DateTime)
            _FieldDbTypes.Add("ri_Version", DbType.Int32)
            _FieldEnums = New BusinessLayerFieldEnumDictionary(11)
            _FieldEnums.Add("ri_pk", SFSRestrictionItemsBOFieldNames.ri_pk)
            _FieldEnums.Add("ri_rs_pk", SFSRestrictionItemsBOFieldNames.ri_rs_pk)
            _FieldEnums.Add("ri_Action", SFSRestrictionItemsBOFieldNames.ri_Action)
            _FieldEnums.Add("ri_DaysOfWeek", SFSRestrictionItemsBOFieldNames.ri_DaysOfWeek)
            _FieldEnums.Add("ri_StartTime", SFSRestrictionItemsBOFieldNames.ri_StartTime)
            _FieldEnums.Add("ri_EndTime", SFSRestrictionItemsBOFieldNames.ri_EndTime)
            _FieldEnums.Add("ri_Workstation", SFSRestrictionItemsBOFieldNames.ri_Workstation)
            _FieldEnums.Add("ri_CreatedBy", SFSRestrictionItemsBOFieldNames.ri_CreatedBy)
            _FieldEnums.Add("ri_CreatedAt", SFSRestrictionItemsBOFieldNames.ri_CreatedAt)
            _FieldEnums.Add("ri_Version", SFSRestrictionItemsBOFieldNames.ri_Version)
            _FieldEnums.Add("CUSTOM_FIELD", SFSRestrictionItemsBOFieldNames.CUSTOM_FIELD)
            _FieldLengths = New Generic.Dictionary(Of String, Int32)(10)
            _FieldLengths.Add("ri_pk", 4)
            _FieldLengths.Add("ri_rs_pk", 4)
            _FieldLengths.Add("ri_Action", 4)
            _FieldLengths.Add("ri_DaysOfWeek", 4)
            _FieldLengths.Add("ri_StartTime", 4)
            _FieldLengths.Add("ri_EndTime", 4)
            _FieldLengths.Add("ri_Workstation", 255)
            _FieldLengths.Add("ri_CreatedBy", 4)
            _FieldLengths.Add("ri_CreatedAt", 8)
            _FieldLengths.Add("ri_Version", 4)
            _FieldNativeDbTypes = New Generic.Dictionary(Of String, Int32)(10)
            _FieldNativeDbTypes.Add("ri_pk", SqlDbType.Int)
            _FieldNativeDbTypes.Add("ri_rs_pk", SqlDbType.Int)
            _FieldNativeDbTypes.Add("ri_Action", SqlDbType.Int)
            _FieldNativeDbTypes.Add("ri_DaysOfWeek", SqlDbType.Int)
            _FieldNativeDbTypes.Add("ri_StartTime", SqlDbType.Int)
            _FieldNativeDbTypes.Add("ri_EndTime", SqlDbType.Int)
            _FieldNativeDbTypes.Add("ri_Workstation", SqlDbType.NVarChar)
            _FieldNativeDbTypes.Add("ri_CreatedBy", SqlDbType.Int)
            _FieldNativeDbTypes.Add("ri_CreatedAt", SqlDbType.DateTime)
            _FieldNativeDbTypes.Add("ri_Version", SqlDbType.Int)
            _FieldPermissionKeys = New Generic.Dictionary(Of String, String)(10)
        End Sub

        Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
            Get
                Dim areEvaluated As Boolean = SFSRestrictionItemsBO._AreCustomDescriptorsEvaluated
                SFSRestrictionItemsBO._AreCustomDescriptorsEvaluated = True

                Return areEvaluated
            End Get
        End Property

        Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
            Get

                Return SFSRestrictionItemsBO._PropertyDescriptors

            End Get
        End Property
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New()
            MyBase.New()

            'This call is required by the Component Designer.
            InitializeComponent()

            AddHandlers()

            Me.DataSourceKey = SecurityBasics.SecurityDataSourceKey
        End Sub
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
            MyBase.New()

            'Required for Windows.Forms Class Composition Designer support
            Container.Add(Me)

            'This call is required by the Component Designer.
            InitializeComponent()

            AddHandlers()

            Me.DataSourceKey = SecurityBasics.SecurityDataSourceKey
        End Sub

        Protected Sub New(ByVal Info As System.Runtime.Serialization.SerializationInfo, ByVal Context As System.Runtime.Serialization.StreamingContext)

            MyBase.New(Info, Context)

            'This call is required by the Component Designer.
            InitializeComponent()

            AddHandlers()

            Me.DataSourceKey = SecurityBasics.SecurityDataSourceKey
        End Sub
    End Class

End Namespace
