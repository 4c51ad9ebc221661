Option Explicit On
Option Infer Off
Option Strict On

Imports VelmeNex.ZennoRia.Business

Namespace BusinessObjects
Partial Public Class SFSRestrictionsBO


#Region " Component Designer generated code "


    '''<exclude/>
    '''	Required by the Component Designer
    ''' 
    Private components As System.ComponentModel.IContainer

    '''<exclude/>
    '''	Component overrides dispose to clean up the component list.
    ''' 
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    '''<exclude/>
    '''	NOTE: The following procedure is required by the Component Designer
    '''	It can be modified using the Component Designer.
    ''' 
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub InitializeComponent()
        'dim parent
        Dim parent As VelmeNex.ZennoRia.Business.BusinessParentRelationship
        parent = New VelmeNex.ZennoRia.Business.BusinessParentRelationship
        'init
        FieldsToExcludeFromInsert = New String() {}
        FieldsToExcludeFromUpdate = New String() {}
        'set the foreign keys
        parent.ForeignKeyField = New String() {"rs_sproj_pk"}
        'set the parents data type
        parent.ParentBusinessObjectType = "VelmeNex.ZennoRia.Security.BusinessObjects.SFSProjectsBO"
        'set the parents primary key
        parent.ParentPrimaryKeyField = New String() {"sproj_pk"}
        'set the parent relationship
        Me.ParentRelationship = parent

        'Set the required fields
        Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {New VelmeNex.ZennoRia.Business.RequiredField("rs_Name", System.Data.SqlDbType.Text)})

        'set the concurrency column
        RowVersionOrTimestampColumn = "rs_Version"
        UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.VersionColumn
    End Sub

    '''<exclude/>
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property RequiredFields() As VelmeNex.ZennoRia.Business.RequiredFieldsCollection
        Get
            Return MyBase.RequiredFields
        End Get
        Set(ByVal Value As VelmeNex.ZennoRia.Business.RequiredFieldsCollection)
            MyBase.RequiredFields = Value
        End Set
    End Property

    '''<exclude/>
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property ParentRelationship() As VelmeNex.ZennoRia.Business.IBusinessParentRelationship
        Get
            Return MyBase.ParentRelationship
        End Get
        Set(ByVal Value As VelmeNex.ZennoRia.Business.IBusinessParentRelationship)
            MyBase.ParentRelationship = Value
        End Set
    End Property

    '''<exclude/>
    Protected Overrides ReadOnly Property AllFieldNames() As String
        Get
            'return all of the fields separated by a comma
            Return "[rs_pk],[rs_sproj_pk],[rs_Name],[rs_Description],[rs_CreatedBy],[rs_CreatedAt],[rs_Version]"
        End Get
    End Property

    '''<exclude/>
    Public Overrides ReadOnly Property Database() As String
        Get
            Return "ZennoRia"
        End Get
    End Property

    '''<exclude/>
    Private Shared _PrimaryKeyFields As String() = New String() {"rs_pk"}

    Public Overrides ReadOnly Property PrimaryKeyFields() As String()
        Get
            Return _PrimaryKeyFields
        End Get
    End Property

    '''<exclude/>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "SFSRestrictions"
        End Get
    End Property

    '''<exclude/>
    Public Overrides ReadOnly Property TableSchema() As String
        Get
            Return "dbo"
        End Get
    End Property

    '''<exclude/>
    Protected Overrides Function CreateTableSchema() As System.Data.DataColumn()
        Return New System.Data.DataColumn() { _
            New System.Data.DataColumn("rs_pk", GetType(System.Int32)), _
            New System.Data.DataColumn("rs_sproj_pk", GetType(System.Int32)), _
            New System.Data.DataColumn("rs_Name", GetType(System.String)), _
            New System.Data.DataColumn("rs_Description", GetType(System.String)), _
            New System.Data.DataColumn("rs_CreatedBy", GetType(System.Int32)), _
            New System.Data.DataColumn("rs_CreatedAt", GetType(System.DateTime)), _
            New System.Data.DataColumn("rs_Version", GetType(System.Int32))}
    End Function

#Region " Field Names Enumeration "

    ''' <summary>
    ''' The enumerated values of the fields within this business object.
    ''' </summary>
    Public Enum SFSRestrictionsBOFieldNames As Integer
        rs_pk = 0
        rs_sproj_pk = 1
        rs_Name = 2
        rs_Description = 3
        rs_CreatedBy = 4
        rs_CreatedAt = 5
        rs_Version = 6
        CUSTOM_FIELD = 7
    End Enum

#End Region

#Region " Add Broken Rule Shared Overloads "

    ''' <summary>
    ''' Allows you to add a broken rule for a specified field by referring to the field's enumerated value.
    ''' </summary>
    ''' <param name="Field">The enumerated value of the field.</param>
    ''' <param name="ErrorMessage">The error message associated with the broken rule.</param>
    ''' <remarks>The broken rule is only added to the collection if the value 
    ''' of the specified parameters is different from the current value of this business object.</remarks>
    ''' <seealso cref="AddBrokenRuleByKey(SFSRestrictionsBO.SFSRestrictionsBOFieldNames,String)"></seealso>
    Protected Sub AddBrokenRule(ByVal Field As SFSRestrictionsBO.SFSRestrictionsBOFieldNames, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(CType(Field, System.Enum), ErrorMessage)
    End Sub

    ''' <summary>
    ''' Allows you to add a broken rule for a specified field by referring to the field's string name.
    ''' </summary>
    ''' <param name="FieldName">The verbatim field name.</param>
    ''' <param name="ErrorMessage">The error message associated with the broken rule.</param>
    ''' <remarks>The broken rule is only added to the collection if the value 
    ''' of the specified parameters is different from the current value of this business object.</remarks>
    ''' <seealso cref="AddBrokenRuleByKey(String,String)"></seealso>
    Protected Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(FieldName, ErrorMessage)
    End Sub

    ''' <summary>
    ''' Allows you to add a broken rule for a specified field using a key value from the string table by referring to the field's enumerated value.
    ''' </summary>
    ''' <param name="Field">The enumerated value of the field.</param>
    ''' <param name="ErrorMessageKey">The key that will be used to retrieve the error message from the string table.</param>
    ''' <remarks>The broken rule is only added to the collection if the value 
    ''' of the specified parameters is different from the current value of this business object.
    ''' </remarks>
    ''' <seealso cref="AddBrokenRule(SFSRestrictionsBO.SFSRestrictionsBOFieldNames,String)"></seealso>
    Protected Sub AddBrokenRuleByKey(ByVal Field As SFSRestrictionsBO.SFSRestrictionsBOFieldNames, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(CType(Field, System.Enum), ErrorMessageKey)
    End Sub

    ''' <summary>
    ''' Allows you to add a broken rule for a specified field using a key value from the string table by referring to the field's string name.
    ''' </summary>
    ''' <param name="FieldName">The verbatim field name.</param>
    ''' <param name="ErrorMessageKey">The key that will be used to retrieve the error message from the string table.</param>
    ''' <remarks>The broken rule is only added to the collection if the value 
    ''' of the specified parameters is different from the current value of this business object.
    ''' </remarks>
    ''' <seealso cref="AddBrokenRule(String,String)"></seealso>
    Protected Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
    End Sub

#End Region

#Region " AllFieldsList "

    Private Shared _AllFieldsList As System.Collections.Generic.List(Of String)

    ''' <summary>
    ''' Returns a collection of all of the fields available within this business object.
    ''' </summary>
    Public Overrides ReadOnly Property AllFieldsList() As System.Collections.Generic.List(Of String)
        Get
            Return _AllFieldsList
        End Get
    End Property

#End Region

#Region " FieldDbTypes "

    Private Shared _FieldDbTypes As Generic.Dictionary(Of String, System.Data.DbType)

    ''' <summary>
    ''' Returns a collection of all of the fields' DbTypes by referring to the field's string name.
    ''' </summary>
    Public Overrides ReadOnly Property FieldDbTypes() As System.Collections.Generic.Dictionary(Of String, System.Data.DbType)
        Get
            Return _FieldDbTypes
        End Get
    End Property

#End Region

#Region " FieldEnums "

    Private Shared _FieldEnums As VelmeNex.ZennoRia.Business.BusinessLayerFieldEnumDictionary

    ''' <summary>
    ''' Returns a collection of all of the fields (and their related enumerated values) by referring to the field's string name.
    ''' </summary>
    Public Overrides ReadOnly Property FieldEnums() As VelmeNex.ZennoRia.Business.BusinessLayerFieldEnumDictionary
        Get
            Return _FieldEnums
        End Get
    End Property

#End Region

#Region " FieldLengths "

    Private Shared _FieldLengths As Generic.Dictionary(Of String, Integer)

    ''' <summary>
    ''' Returns a collection of all of the fields' maximum data lengths by referring to the field's string name.
    ''' </summary>
    Public Overrides ReadOnly Property FieldLengths() As System.Collections.Generic.Dictionary(Of String, Integer)
        Get
            Return _FieldLengths
        End Get
    End Property

#End Region

#Region " FieldNativeDbTypes "

    Private Shared _FieldNativeDbTypes As Generic.Dictionary(Of String, Integer)

    ''' <summary>
    ''' Returns a collection of all of the fields' Native DB Types (System.Data.SqlDbType) by referring to the field's string name.
    ''' </summary>
    Public Overrides ReadOnly Property FieldNativeDbTypes() As System.Collections.Generic.Dictionary(Of String, Integer)
        Get
            Return _FieldNativeDbTypes
        End Get
    End Property

#End Region

#Region " FieldPermissionKeys "

    Private Shared _FieldPermissionKeys As Generic.Dictionary(Of String, String)

    ''' <summary>
    ''' Returns a collection of all of the fields' Permission Keys by referring to the field's string name.
    ''' </summary>
    Public Overrides ReadOnly Property FieldPermissionKeys() As System.Collections.Generic.Dictionary(Of String, String)
        Get
            Return _FieldPermissionKeys
        End Get
    End Property

#End Region

#Region " Properties "

    <System.ComponentModel.Browsable(False), _
     UI.Windows.Forms.BusinessFieldDisplayInEditor(),
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Description("Primary Key")> _
    Public Property rs_pk() As Int32
        Get
            Return CInt(CurrentRow.Item("rs_pk"))
        End Get
        Set(ByVal Value As Int32)
            CurrentRow.Item("rs_pk") = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
     UI.Windows.Forms.BusinessFieldDisplayInEditor(),
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Description("Foreign key to security projects")> _
    Public Property rs_sproj_pk() As Integer
        Get
            Return CInt(CurrentRow.Item("rs_sproj_pk"))
        End Get
        Set(ByVal Value As Integer)
            CurrentRow.Item("rs_sproj_pk") = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
     UI.Windows.Forms.BusinessFieldDisplayInEditor(),
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Description("Restriction name")> _
    Public Property rs_Name() As String
        Get
            Return CStr(CurrentRow.Item("rs_Name"))
        End Get
        Set(ByVal Value As String)
            CurrentRow.Item("rs_Name") = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
     UI.Windows.Forms.BusinessFieldDisplayInEditor(),
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Description("Description")> _
    Public Property rs_Description() As String
        Get
            Return CStr(CurrentRow.Item("rs_Description"))
        End Get
        Set(ByVal Value As String)
            CurrentRow.Item("rs_Description") = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
     UI.Windows.Forms.BusinessFieldDisplayInEditor(),
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Description("Created by user")> _
    Public Property rs_CreatedBy() As Integer
        Get
            Return CInt(CurrentRow.Item("rs_CreatedBy"))
        End Get
        Set(ByVal Value As Integer)
            CurrentRow.Item("rs_CreatedBy") = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
     UI.Windows.Forms.BusinessFieldDisplayInEditor(),
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Description("Created timestamp")> _
    Public Property rs_CreatedAt() As DateTime
        Get
            Return CDate(CurrentRow.Item("rs_CreatedAt"))
        End Get
        Set(ByVal Value As DateTime)
            CurrentRow.Item("rs_CreatedAt") = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
     UI.Windows.Forms.BusinessFieldDisplayInEditor(),
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Description("Row version")> _
    Public Property rs_Version() As Integer
        Get
            Return CInt(CurrentRow.Item("rs_Version"))
        End Get
        Set(ByVal Value As Integer)
            CurrentRow.Item("rs_Version") = Value
        End Set
    End Property

#End Region

#Region " GetFieldEnumType "

    Public Overrides Function GetFieldEnumType() As Type
        Return GetType(SFSRestrictionsBOFieldNames)
    End Function

#End Region


#Region " CreateNewFieldSecurityEventArgs "

    ''' <summary>
    ''' This method is used to define the strongly-typed event arguments object which is used to track a CheckFieldSecurity event.
    ''' </summary>
    Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, _
                                                                 ByVal CustomField As String, _
                                                                 ByVal PermissionKey As String, _
                                                                 ByVal Perm As PermissionInfo) _
                                                             As VelmeNex.ZennoRia.Business.CheckFieldSecurityEventArgsBase

        Return New VelmeNex.ZennoRia.Business.CheckFieldSecurityEventArgs(Of SFSRestrictionsBOFieldNames)(Field, CustomField, PermissionKey, Perm)

    End Function

#End Region

#Region " CheckFieldPermission Event "

    ''' <summary>
    ''' Raised when we need to see if the 
    ''' current user has permission to access
    ''' the specified field.
    ''' </summary>
    Public Event CheckFieldSecurity(ByVal sender As Object, ByVal e As VelmeNex.ZennoRia.Business.CheckFieldSecurityEventArgs(Of SFSRestrictionsBO.SFSRestrictionsBOFieldNames))

    ''' <summary>
    ''' Raises the CheckFieldSecurity event.
    ''' </summary>
    Protected Overloads Overrides Sub OnCheckFieldSecurity(ByVal e As VelmeNex.ZennoRia.Business.CheckFieldSecurityEventArgsBase)

        RaiseEvent CheckFieldSecurity(Me, DirectCast(e, VelmeNex.ZennoRia.Business.CheckFieldSecurityEventArgs(Of SFSRestrictionsBO.SFSRestrictionsBOFieldNames)))

    End Sub

#End Region

#Region " FieldDescriptor class - shared optimized version "

    Private Shared _AreCustomDescriptorsEvaluated As Boolean = False
    Private Shared _PropertyDescriptors As New PropertyDescriptorDictionary(12)

    Shared Sub New()
        'create the property descriptors
        _PropertyDescriptors.Add("rs_pk", New FieldDescriptor(SFSRestrictionsBOFieldNames.rs_pk, GetType(System.Int32)))
        _PropertyDescriptors.Add("rs_sproj_pk", New FieldDescriptor(SFSRestrictionsBOFieldNames.rs_sproj_pk, GetType(System.Int32)))
        _PropertyDescriptors.Add("rs_Name", New FieldDescriptor(SFSRestrictionsBOFieldNames.rs_Name, GetType(System.String)))
        _PropertyDescriptors.Add("rs_Description", New FieldDescriptor(SFSRestrictionsBOFieldNames.rs_Description, GetType(System.String)))
        _PropertyDescriptors.Add("rs_CreatedBy", New FieldDescriptor(SFSRestrictionsBOFieldNames.rs_CreatedBy, GetType(System.Int32)))
        _PropertyDescriptors.Add("rs_CreatedAt", New FieldDescriptor(SFSRestrictionsBOFieldNames.rs_CreatedAt, GetType(System.DateTime)))
        _PropertyDescriptors.Add("rs_Version", New FieldDescriptor(SFSRestrictionsBOFieldNames.rs_Version, GetType(System.Int32)))

        'create the list of all fields
        _AllFieldsList = New System.Collections.Generic.List(Of String)(7)
        _AllFieldsList.Add("rs_pk")
        _AllFieldsList.Add("rs_sproj_pk")
        _AllFieldsList.Add("rs_Name")
        _AllFieldsList.Add("rs_Description")
        _AllFieldsList.Add("rs_CreatedBy")
        _AllFieldsList.Add("rs_CreatedAt")
        _AllFieldsList.Add("rs_Version")

        'create the field DbTypes
        _FieldDbTypes = New Generic.Dictionary(Of String, System.Data.DbType)(7)
        _FieldDbTypes.Add("rs_pk", System.Data.DbType.Int32)
        _FieldDbTypes.Add("rs_sproj_pk", System.Data.DbType.Int32)
        _FieldDbTypes.Add("rs_Name", System.Data.DbType.String)
        _FieldDbTypes.Add("rs_Description", System.Data.DbType.String)
        _FieldDbTypes.Add("rs_CreatedBy", System.Data.DbType.Int32)
        _FieldDbTypes.Add("rs_CreatedAt", System.Data.DbType.DateTime)
        _FieldDbTypes.Add("rs_Version", System.Data.DbType.Int32)

        'create the field enums
        _FieldEnums = New VelmeNex.ZennoRia.Business.BusinessLayerFieldEnumDictionary(8)
        _FieldEnums.Add("rs_pk", SFSRestrictionsBOFieldNames.rs_pk)
        _FieldEnums.Add("rs_sproj_pk", SFSRestrictionsBOFieldNames.rs_sproj_pk)
        _FieldEnums.Add("rs_Name", SFSRestrictionsBOFieldNames.rs_Name)
        _FieldEnums.Add("rs_Description", SFSRestrictionsBOFieldNames.rs_Description)
        _FieldEnums.Add("rs_CreatedBy", SFSRestrictionsBOFieldNames.rs_CreatedBy)
        _FieldEnums.Add("rs_CreatedAt", SFSRestrictionsBOFieldNames.rs_CreatedAt)
        _FieldEnums.Add("rs_Version", SFSRestrictionsBOFieldNames.rs_Version)
        _FieldEnums.Add("CUSTOM_FIELD", SFSRestrictionsBOFieldNames.CUSTOM_FIELD)

        'create the field lengths
        _FieldLengths = New Generic.Dictionary(Of String, Integer)(7)
        _FieldLengths.Add("rs_pk", 4)
        _FieldLengths.Add("rs_sproj_pk", 4)
        _FieldLengths.Add("rs_Name", 255)
        _FieldLengths.Add("rs_Description", -1)
        _FieldLengths.Add("rs_CreatedBy", 4)
        _FieldLengths.Add("rs_CreatedAt", 8)
        _FieldLengths.Add("rs_Version", 4)

        'create the native db types
        _FieldNativeDbTypes = New Generic.Dictionary(Of String, Integer)(7)
        _FieldNativeDbTypes.Add("rs_pk", 8) 'SqlDbType.Int
        _FieldNativeDbTypes.Add("rs_sproj_pk", 8) 'SqlDbType.Int
        _FieldNativeDbTypes.Add("rs_Name", 12) 'SqlDbType.NVarChar
        _FieldNativeDbTypes.Add("rs_Description", 12) 'SqlDbType.NVarChar
        _FieldNativeDbTypes.Add("rs_CreatedBy", 8) 'SqlDbType.Int
        _FieldNativeDbTypes.Add("rs_CreatedAt", 4) 'SqlDbType.DateTime
        _FieldNativeDbTypes.Add("rs_Version", 8) 'SqlDbType.Int

        'create the permission keys
        _FieldPermissionKeys = New Generic.Dictionary(Of String, String)(7)
    End Sub

    Private Class FieldDescriptor

        Inherits FieldPropertyDescriptor(Of SFSRestrictionsBOFieldNames)

        Public Sub New(ByVal field As SFSRestrictionsBOFieldNames, ByVal fieldType As System.Type)
            MyBase.New(field, fieldType)
        End Sub

        Public Overrides Function GetValue(ByVal component As Object) As Object

            Select Case Field

                Case SFSRestrictionsBOFieldNames.rs_pk
                    Return CType(component, SFSRestrictionsBO).rs_pk

                Case SFSRestrictionsBOFieldNames.rs_sproj_pk
                    Return CType(component, SFSRestrictionsBO).rs_sproj_pk

                Case SFSRestrictionsBOFieldNames.rs_Name
                    Return CType(component, SFSRestrictionsBO).rs_Name

                Case SFSRestrictionsBOFieldNames.rs_Description
                    Return CType(component, SFSRestrictionsBO).rs_Description

                Case SFSRestrictionsBOFieldNames.rs_CreatedBy
                    Return CType(component, SFSRestrictionsBO).rs_CreatedBy

                Case SFSRestrictionsBOFieldNames.rs_CreatedAt
                    Return CType(component, SFSRestrictionsBO).rs_CreatedAt

                Case SFSRestrictionsBOFieldNames.rs_Version
                    Return CType(component, SFSRestrictionsBO).rs_Version

                Case Else
                    Throw New BusinessLayerException("Field not supported.")
            End Select

        End Function

        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)

            Select Case Field

                Case SFSRestrictionsBOFieldNames.rs_pk
                    CType(component, SFSRestrictionsBO).rs_pk = CType(value, System.Int32)

                Case SFSRestrictionsBOFieldNames.rs_sproj_pk
                    CType(component, SFSRestrictionsBO).rs_sproj_pk = CType(value, System.Int32)

                Case SFSRestrictionsBOFieldNames.rs_Name
                    CType(component, SFSRestrictionsBO).rs_Name = CType(value, System.String)

                Case SFSRestrictionsBOFieldNames.rs_Description
                    CType(component, SFSRestrictionsBO).rs_Description = CType(value, System.String)

                Case SFSRestrictionsBOFieldNames.rs_CreatedBy
                    CType(component, SFSRestrictionsBO).rs_CreatedBy = CType(value, System.Int32)

                Case SFSRestrictionsBOFieldNames.rs_CreatedAt
                    CType(component, SFSRestrictionsBO).rs_CreatedAt = CType(value, System.DateTime)

                Case SFSRestrictionsBOFieldNames.rs_Version
                    CType(component, SFSRestrictionsBO).rs_Version = CType(value, System.Int32)

                Case Else
                    Throw New BusinessLayerException("Field not supported.")
            End Select
        End Sub

        Private Shared _ComponentType As Type = GetType(SFSRestrictionsBO)
        Public Overrides ReadOnly Property ComponentType() As System.Type
            Get
                Return _ComponentType
            End Get
        End Property
    End Class

    Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
        Get
            AreCustomDescriptorsEvaluated = _AreCustomDescriptorsEvaluated 'gets the value before setting it to true
            _AreCustomDescriptorsEvaluated = True
        End Get
    End Property

    Protected Overrides ReadOnly Property PropertyDescriptors() As VelmeNex.ZennoRia.Business.PropertyDescriptorDictionary
        Get
            Return _PropertyDescriptors
        End Get
    End Property

#End Region

#End Region

End Class
End Namespace
