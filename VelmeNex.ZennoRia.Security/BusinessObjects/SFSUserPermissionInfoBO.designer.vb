Option Strict On
Option Explicit On


Imports VelmeNex.ZennoRia.Business
Imports Microsoft.Data.SqlClient
Imports System
Imports VelmeNex.ZennoRia.Data
Imports System.ComponentModel
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports System.Security.Permissions

Namespace BusinessObjects
    Partial Public Class SFSUserPermissionInfoBO
        Inherits BusinessLayer

        'Required by the Component Designer
        Private components As System.ComponentModel.IContainer

        'NOTE: The following procedure is required by the Component Designer
        'Do not modify it using the code editor.
        <DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub
        <DebuggerNonUserCode()> _
        Private Sub InitializeComponent()
            'NOTE: The following procedure is required by the Component Designer
            'It can be modified using the Component Designer.
            'Do not modify it using the code editor.
        End Sub
        <Browsable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overrides Property RequiredFields() As VelmeNex.ZennoRia.Business.RequiredFieldsCollection
            Get
                Return MyBase.RequiredFields
            End Get
            Set(ByVal value As VelmeNex.ZennoRia.Business.RequiredFieldsCollection)
                MyBase.RequiredFields = value
            End Set
        End Property
        <Browsable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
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
                Return "[us_pk],[pm_pk],[pm_Key],[up_Action],[pm_BlockedMsgOrKey],[pm_BlockedAction],[ri_Action],[ri_DaysOfWeek],[ri_StartTime],[ri_EndTime],[ri_Workstation]"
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
                Return "SFSUserPermissionInfo"
            End Get
        End Property
        Public Overrides ReadOnly Property TableSchema() As String
            Get
                Return "dbo"
            End Get
        End Property
        Protected Overrides Function CreateTableSchema() As System.Data.DataColumn()
            Return New System.Data.DataColumn() {New System.Data.DataColumn("us_pk", GetType(Integer)), _
                    New System.Data.DataColumn("pm_pk", GetType(Integer)), _
                    New System.Data.DataColumn("pm_Key", GetType(String)), _
                    New System.Data.DataColumn("up_Action", GetType(Integer)), _
                    New System.Data.DataColumn("pm_BlockedMsgOrKey", GetType(String)), _
                    New System.Data.DataColumn("pm_BlockedAction", GetType(Integer)), _
                    New System.Data.DataColumn("ri_Action", GetType(Integer)), _
                    New System.Data.DataColumn("ri_DaysOfWeek", GetType(Integer)), _
                    New System.Data.DataColumn("ri_StartTime", GetType(Integer)), _
                    New System.Data.DataColumn("ri_EndTime", GetType(Integer)), _
                    New System.Data.DataColumn("ri_Workstation", GetType(String))}
        End Function

        Protected Overloads Sub AddBrokenRule(ByVal Field As SFSUserPermissionInfoBOFieldNames, ByVal ErrorMessage As String)
            MyBase.AddBrokenRule(CType(Field, System.Enum), ErrorMessage)
        End Sub
        Protected Overloads Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
            MyBase.AddBrokenRule(FieldName, ErrorMessage)
        End Sub
        Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As SFSUserPermissionInfoBOFieldNames, ByVal ErrorMessageKey As String)
            MyBase.AddBrokenRuleByKey(CType(Field, System.Enum), ErrorMessageKey)
        End Sub
        Protected Overloads Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
            MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
        End Sub
        Public Overrides ReadOnly Property AllFieldsList() As System.Collections.Generic.List(Of String)
            Get
                Return _AllFieldsList
            End Get
        End Property
        Public Overrides ReadOnly Property FieldDbTypes() As System.Collections.Generic.Dictionary(Of String, System.Data.DbType)
            Get
                Return _FieldDbTypes
            End Get
        End Property
        Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
            Get
                Return _FieldEnums
            End Get
        End Property
        Public Overrides ReadOnly Property FieldLengths() As System.Collections.Generic.Dictionary(Of String, Integer)
            Get
                Return _FieldLengths
            End Get
        End Property
        Public Overrides ReadOnly Property FieldNativeDbTypes() As System.Collections.Generic.Dictionary(Of String, Integer)
            Get
                Return _FieldNativeDbTypes
            End Get
        End Property
        Public Overrides ReadOnly Property FieldPermissionKeys() As System.Collections.Generic.Dictionary(Of String, String)
            Get
                Return _FieldPermissionKeys
            End Get
        End Property
        <Browsable(False), _
        BusinessFieldDisplayInEditor(), _
        Description("us_pk"), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property us_pk() As Integer
            Get
                Return CType(CurrentRow("us_pk"), Integer)
            End Get
            Set(ByVal value As Integer)
                CurrentRow("us_pk") = value
            End Set
        End Property
        <Browsable(False), _
        BusinessFieldDisplayInEditor(), _
        Description("pm_pk"), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property pm_pk() As Integer
            Get
                Return CType(CurrentRow("pm_pk"), Integer)
            End Get
            Set(ByVal value As Integer)
                CurrentRow("pm_pk") = value
            End Set
        End Property
        <Browsable(False), _
        BusinessFieldDisplayInEditor(), _
        Description("pm_Key"), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property pm_Key() As String
            Get
                Return CType(CurrentRow("pm_Key"), String)
            End Get
            Set(ByVal value As String)
                CurrentRow("pm_Key") = value
            End Set
        End Property
        <Browsable(False), _
        BusinessFieldDisplayInEditor(), _
        Description("up_Action"), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property up_Action() As PermissionAction
            Get
                Return CType(CType(CurrentRow("up_Action"), Integer), PermissionAction)
            End Get
            Set(ByVal value As PermissionAction)
                CurrentRow("up_Action") = value
            End Set
        End Property
        <Browsable(False), _
        BusinessFieldDisplayInEditor(), _
        Description("pm_BlockedMsgOrKey"), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property pm_BlockedMsgOrKey() As String
            Get
                Return CType(CurrentRow("pm_BlockedMsgOrKey"), String)
            End Get
            Set(ByVal value As String)
                CurrentRow("pm_BlockedMsgOrKey") = value
            End Set
        End Property
        <Browsable(False), _
        BusinessFieldDisplayInEditor(), _
        Description("pm_BlockedAction"), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property pm_BlockedAction() As DeniedActions
            Get
                Return CType(CType(CurrentRow("pm_BlockedAction"), Integer), DeniedActions)
            End Get
            Set(ByVal value As DeniedActions)
                CurrentRow("pm_BlockedAction") = value
            End Set
        End Property
        <Browsable(False), _
        BusinessFieldDisplayInEditor(), _
        Description("ri_Action"), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property ri_Action() As System.Nullable(Of PermissionAction)
            Get
                Dim _tempObj As Object = CurrentRow("ri_Action")
                If _tempObj Is System.DBNull.Value Then
                    Return Nothing
                End If
                Return CType(CType(_tempObj, Integer), PermissionAction)
            End Get
            Set(ByVal value As System.Nullable(Of PermissionAction))
                If value.HasValue Then
                    CurrentRow("ri_Action") = value.Value
                Else
                    CurrentRow("ri_Action") = System.DBNull.Value
                End If
            End Set
        End Property
        <Browsable(False), _
        BusinessFieldDisplayInEditor(), _
        Description("ri_DaysOfWeek"), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property ri_DaysOfWeek() As DaysOfWeek
            Get
                Return CType(CType(CurrentRow("ri_DaysOfWeek"), Integer), DaysOfWeek)
            End Get
            Set(ByVal value As DaysOfWeek)
                CurrentRow("ri_DaysOfWeek") = value
            End Set
        End Property
        <Browsable(False), _
        BusinessFieldDisplayInEditor(), _
        Description("ri_StartTime"), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property ri_StartTime() As Integer
            Get
                Return CType(CurrentRow("ri_StartTime"), Integer)
            End Get
            Set(ByVal value As Integer)
                CurrentRow("ri_StartTime") = value
            End Set
        End Property
        <Browsable(False), _
        BusinessFieldDisplayInEditor(), _
        Description("ri_EndTime"), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property ri_EndTime() As Integer
            Get
                Return CType(CurrentRow("ri_EndTime"), Integer)
            End Get
            Set(ByVal value As Integer)
                CurrentRow("ri_EndTime") = value
            End Set
        End Property
        <Browsable(False), _
        BusinessFieldDisplayInEditor(), _
        Description("ri_Workstation"), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property ri_Workstation() As String
            Get
                Return CType(CurrentRow("ri_Workstation"), String)
            End Get
            Set(ByVal value As String)
                CurrentRow("ri_Workstation") = value
            End Set
        End Property
        Public Overrides Function GetFieldEnumType() As System.Type
            Return GetType(SFSUserPermissionInfoBOFieldNames)
        End Function
        Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
            Return New CheckFieldSecurityEventArgs(Of SFSUserPermissionInfoBOFieldNames)(Field, CustomField, PermissionKey, Perm)
        End Function
        Public Enum SFSUserPermissionInfoBOFieldNames
            us_pk
            pm_pk
            pm_Key
            up_Action
            pm_BlockedMsgOrKey
            pm_BlockedAction
            ri_Action
            ri_DaysOfWeek
            ri_StartTime
            ri_EndTime
            ri_Workstation
            <SuppressIntellisense(True)> CUSTOM_FIELD
        End Enum

#Region "CheckFieldSecurity Event"
        Public Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of SFSUserPermissionInfoBOFieldNames))
        Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
            RaiseEvent CheckFieldSecurity(Me, CType(e, CheckFieldSecurityEventArgs(Of SFSUserPermissionInfoBOFieldNames)))
        End Sub
#End Region

        Private Shared _PrimaryKeyFields() As String = New String() {}
        Private Shared _AllFieldsList As System.Collections.Generic.List(Of String)
        Private Shared _FieldDbTypes As System.Collections.Generic.Dictionary(Of String, System.Data.DbType)
        Private Shared _FieldEnums As BusinessLayerFieldEnumDictionary
        Private Shared _FieldLengths As System.Collections.Generic.Dictionary(Of String, Integer)
        Private Shared _FieldNativeDbTypes As System.Collections.Generic.Dictionary(Of String, Integer)
        Private Shared _FieldPermissionKeys As System.Collections.Generic.Dictionary(Of String, String)

#Region "Shared Custom Descriptors"
        Private Class FieldDescriptor
            Inherits FieldPropertyDescriptor(Of SFSUserPermissionInfoBOFieldNames)
            Public Sub New(ByVal field As SFSUserPermissionInfoBOFieldNames, ByVal fieldType As System.Type)
                MyBase.New(field, fieldType)
            End Sub
            Public Overrides Function GetValue(ByVal component As Object) As Object
                Select Case Me.Field
                    Case SFSUserPermissionInfoBOFieldNames.us_pk
                        Return CType(component, SFSUserPermissionInfoBO).us_pk
                    Case SFSUserPermissionInfoBOFieldNames.pm_pk
                        Return CType(component, SFSUserPermissionInfoBO).pm_pk
                    Case SFSUserPermissionInfoBOFieldNames.pm_Key
                        Return CType(component, SFSUserPermissionInfoBO).pm_Key
                    Case SFSUserPermissionInfoBOFieldNames.up_Action
                        Return CType(component, SFSUserPermissionInfoBO).up_Action
                    Case SFSUserPermissionInfoBOFieldNames.pm_BlockedMsgOrKey
                        Return CType(component, SFSUserPermissionInfoBO).pm_BlockedMsgOrKey
                    Case SFSUserPermissionInfoBOFieldNames.pm_BlockedAction
                        Return CType(component, SFSUserPermissionInfoBO).pm_BlockedAction
                    Case SFSUserPermissionInfoBOFieldNames.ri_Action
                        Return CType(component, SFSUserPermissionInfoBO).ri_Action
                    Case SFSUserPermissionInfoBOFieldNames.ri_DaysOfWeek
                        Return CType(component, SFSUserPermissionInfoBO).ri_DaysOfWeek
                    Case SFSUserPermissionInfoBOFieldNames.ri_StartTime
                        Return CType(component, SFSUserPermissionInfoBO).ri_StartTime
                    Case SFSUserPermissionInfoBOFieldNames.ri_EndTime
                        Return CType(component, SFSUserPermissionInfoBO).ri_EndTime
                    Case SFSUserPermissionInfoBOFieldNames.ri_Workstation
                        Return CType(component, SFSUserPermissionInfoBO).ri_Workstation
                    Case Else
                        Throw New BusinessLayerException("Field not supported.")
                End Select
            End Function
            Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
                Select Case Me.Field
                    Case SFSUserPermissionInfoBOFieldNames.us_pk
                        CType(component, SFSUserPermissionInfoBO).us_pk = CType(value, Integer)
                    Case SFSUserPermissionInfoBOFieldNames.pm_pk
                        CType(component, SFSUserPermissionInfoBO).pm_pk = CType(value, Integer)
                    Case SFSUserPermissionInfoBOFieldNames.pm_Key
                        CType(component, SFSUserPermissionInfoBO).pm_Key = CType(value, String)
                    Case SFSUserPermissionInfoBOFieldNames.up_Action
                        CType(component, SFSUserPermissionInfoBO).up_Action = CType(value, PermissionAction)
                    Case SFSUserPermissionInfoBOFieldNames.pm_BlockedMsgOrKey
                        CType(component, SFSUserPermissionInfoBO).pm_BlockedMsgOrKey = CType(value, String)
                    Case SFSUserPermissionInfoBOFieldNames.pm_BlockedAction
                        CType(component, SFSUserPermissionInfoBO).pm_BlockedAction = CType(value, DeniedActions)
                    Case SFSUserPermissionInfoBOFieldNames.ri_Action
                        CType(component, SFSUserPermissionInfoBO).ri_Action = CType(value, System.Nullable(Of PermissionAction))
                    Case SFSUserPermissionInfoBOFieldNames.ri_DaysOfWeek
                        CType(component, SFSUserPermissionInfoBO).ri_DaysOfWeek = CType(value, DaysOfWeek)
                    Case SFSUserPermissionInfoBOFieldNames.ri_StartTime
                        CType(component, SFSUserPermissionInfoBO).ri_StartTime = CType(value, Integer)
                    Case SFSUserPermissionInfoBOFieldNames.ri_EndTime
                        CType(component, SFSUserPermissionInfoBO).ri_EndTime = CType(value, Integer)
                    Case SFSUserPermissionInfoBOFieldNames.ri_Workstation
                        CType(component, SFSUserPermissionInfoBO).ri_Workstation = CType(value, String)
                    Case Else
                        Throw New BusinessLayerException("Field not supported.")
                End Select
            End Sub
            Public Overrides ReadOnly Property ComponentType() As System.Type
                Get
                    Return _ComponentType
                End Get
            End Property
            Private Shared _ComponentType As System.Type = GetType(SFSUserPermissionInfoBO)
        End Class

        Private Shared _AreCustomDescriptorsEvaluated As Boolean = False
        Private Shared _PropertyDescriptors As New PropertyDescriptorDictionary(16)
        Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
            Get
                ' Inform the calling function if the descriptors are already
                ' evaulated.
                Dim _EvalItems As Boolean = _AreCustomDescriptorsEvaluated
                _AreCustomDescriptorsEvaluated = True
                Return _EvalItems
            End Get
        End Property
        Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
            Get
                Return _PropertyDescriptors
            End Get
        End Property
#End Region

#Region "Shared Constructor"
        Shared Sub New()
            _PropertyDescriptors.Add("us_pk", New FieldDescriptor(SFSUserPermissionInfoBOFieldNames.us_pk, GetType(Integer)))
            _PropertyDescriptors.Add("pm_pk", New FieldDescriptor(SFSUserPermissionInfoBOFieldNames.pm_pk, GetType(Integer)))
            _PropertyDescriptors.Add("pm_Key", New FieldDescriptor(SFSUserPermissionInfoBOFieldNames.pm_Key, GetType(String)))
            _PropertyDescriptors.Add("up_Action", New FieldDescriptor(SFSUserPermissionInfoBOFieldNames.up_Action, GetType(PermissionAction)))
            _PropertyDescriptors.Add("pm_BlockedMsgOrKey", New FieldDescriptor(SFSUserPermissionInfoBOFieldNames.pm_BlockedMsgOrKey, GetType(String)))
            _PropertyDescriptors.Add("pm_BlockedAction", New FieldDescriptor(SFSUserPermissionInfoBOFieldNames.pm_BlockedAction, GetType(DeniedActions)))
            _PropertyDescriptors.Add("ri_Action", New FieldDescriptor(SFSUserPermissionInfoBOFieldNames.ri_Action, GetType(PermissionAction)))
            _PropertyDescriptors.Add("ri_DaysOfWeek", New FieldDescriptor(SFSUserPermissionInfoBOFieldNames.ri_DaysOfWeek, GetType(DaysOfWeek)))
            _PropertyDescriptors.Add("ri_StartTime", New FieldDescriptor(SFSUserPermissionInfoBOFieldNames.ri_StartTime, GetType(Integer)))
            _PropertyDescriptors.Add("ri_EndTime", New FieldDescriptor(SFSUserPermissionInfoBOFieldNames.ri_EndTime, GetType(Integer)))
            _PropertyDescriptors.Add("ri_Workstation", New FieldDescriptor(SFSUserPermissionInfoBOFieldNames.ri_Workstation, GetType(String)))

            _AllFieldsList = New System.Collections.Generic.List(Of String)(11)
            _AllFieldsList.Add("us_pk")
            _AllFieldsList.Add("pm_pk")
            _AllFieldsList.Add("pm_Key")
            _AllFieldsList.Add("up_Action")
            _AllFieldsList.Add("pm_BlockedMsgOrKey")
            _AllFieldsList.Add("pm_BlockedAction")
            _AllFieldsList.Add("ri_Action")
            _AllFieldsList.Add("ri_DaysOfWeek")
            _AllFieldsList.Add("ri_StartTime")
            _AllFieldsList.Add("ri_EndTime")
            _AllFieldsList.Add("ri_Workstation")

            _FieldDbTypes = New System.Collections.Generic.Dictionary(Of String, System.Data.DbType)(11)
            _FieldDbTypes.Add("us_pk", System.Data.DbType.Int32)
            _FieldDbTypes.Add("pm_pk", System.Data.DbType.Int32)
            _FieldDbTypes.Add("pm_Key", System.Data.DbType.String)
            _FieldDbTypes.Add("up_Action", System.Data.DbType.Int32)
            _FieldDbTypes.Add("pm_BlockedMsgOrKey", System.Data.DbType.String)
            _FieldDbTypes.Add("pm_BlockedAction", System.Data.DbType.Int32)
            _FieldDbTypes.Add("ri_Action", System.Data.DbType.Int32)
            _FieldDbTypes.Add("ri_DaysOfWeek", System.Data.DbType.Int32)
            _FieldDbTypes.Add("ri_StartTime", System.Data.DbType.Int32)
            _FieldDbTypes.Add("ri_EndTime", System.Data.DbType.Int32)
            _FieldDbTypes.Add("ri_Workstation", System.Data.DbType.String)

            _FieldEnums = New BusinessLayerFieldEnumDictionary(12)
            _FieldEnums.Add("us_pk", SFSUserPermissionInfoBOFieldNames.us_pk)
            _FieldEnums.Add("pm_pk", SFSUserPermissionInfoBOFieldNames.pm_pk)
            _FieldEnums.Add("pm_Key", SFSUserPermissionInfoBOFieldNames.pm_Key)
            _FieldEnums.Add("up_Action", SFSUserPermissionInfoBOFieldNames.up_Action)
            _FieldEnums.Add("pm_BlockedMsgOrKey", SFSUserPermissionInfoBOFieldNames.pm_BlockedMsgOrKey)
            _FieldEnums.Add("pm_BlockedAction", SFSUserPermissionInfoBOFieldNames.pm_BlockedAction)
            _FieldEnums.Add("ri_Action", SFSUserPermissionInfoBOFieldNames.ri_Action)
            _FieldEnums.Add("ri_DaysOfWeek", SFSUserPermissionInfoBOFieldNames.ri_DaysOfWeek)
            _FieldEnums.Add("ri_StartTime", SFSUserPermissionInfoBOFieldNames.ri_StartTime)
            _FieldEnums.Add("ri_EndTime", SFSUserPermissionInfoBOFieldNames.ri_EndTime)
            _FieldEnums.Add("ri_Workstation", SFSUserPermissionInfoBOFieldNames.ri_Workstation)
            _FieldEnums.Add("CUSTOM_FIELD", SFSUserPermissionInfoBOFieldNames.CUSTOM_FIELD)

            _FieldLengths = New System.Collections.Generic.Dictionary(Of String, Integer)(11)
            _FieldLengths.Add("us_pk", 0)
            _FieldLengths.Add("pm_pk", 0)
            _FieldLengths.Add("pm_Key", 50)
            _FieldLengths.Add("up_Action", 0)
            _FieldLengths.Add("pm_BlockedMsgOrKey", 1000)
            _FieldLengths.Add("pm_BlockedAction", 0)
            _FieldLengths.Add("ri_Action", 0)
            _FieldLengths.Add("ri_DaysOfWeek", 0)
            _FieldLengths.Add("ri_StartTime", 0)
            _FieldLengths.Add("ri_EndTime", 0)
            _FieldLengths.Add("ri_Workstation", 255)

            _FieldNativeDbTypes = New System.Collections.Generic.Dictionary(Of String, Integer)(11)
            _FieldNativeDbTypes.Add("us_pk", CInt(System.Data.SqlDbType.Int))
            _FieldNativeDbTypes.Add("pm_pk", CInt(System.Data.SqlDbType.Int))
            _FieldNativeDbTypes.Add("pm_Key", CInt(System.Data.SqlDbType.NVarChar))
            _FieldNativeDbTypes.Add("up_Action", CInt(System.Data.SqlDbType.Int))
            _FieldNativeDbTypes.Add("pm_BlockedMsgOrKey", CInt(System.Data.SqlDbType.NVarChar))
            _FieldNativeDbTypes.Add("pm_BlockedAction", CInt(System.Data.SqlDbType.Int))
            _FieldNativeDbTypes.Add("ri_Action", CInt(System.Data.SqlDbType.Int))
            _FieldNativeDbTypes.Add("ri_DaysOfWeek", CInt(System.Data.SqlDbType.Int))
            _FieldNativeDbTypes.Add("ri_StartTime", CInt(System.Data.SqlDbType.Int))
            _FieldNativeDbTypes.Add("ri_EndTime", CInt(System.Data.SqlDbType.Int))
            _FieldNativeDbTypes.Add("ri_Workstation", CInt(System.Data.SqlDbType.NVarChar))

            _FieldPermissionKeys = New System.Collections.Generic.Dictionary(Of String, String)(11)
        End Sub
#End Region

    End Class
End Namespace
