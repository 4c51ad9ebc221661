' Defines a data-bound business object over the dbo.SFSPreferences table, which holds the login,
' password and session rules for a security project. Every field has a typed property that reads
' and writes the current row, and a matching entry in a set of shared lookup tables that the
' inherited BusinessLayer uses to build SQL, parameters and designer bindings. The shared
' constructor fills those tables once per type, and each instance constructor attaches the
' default-value and rule handlers and points the object at the security data source. FillAll loads
' preferences and creates and saves a row when none is found. RetrieveSecurityPreferences then
' copies the loaded values into the SecurityBasics module, turning the stored tick counts into
' TimeSpan values.
Imports VelmeNex.ZennoRia.Business
Imports System.Data.Common
Imports Microsoft.Data.SqlClient
Imports System.ComponentModel


Namespace BusinessObjects

    <Serializable()> _
    Public Class SFSPreferencesBO
        Inherits VelmeNex.ZennoRia.Business.BusinessLayer

        ''' <summary>
        ''' Field identifiers in column order. The first fourteen members match, position for
        ''' position, the columns in AllFieldNames, CreateTableSchema, _AllFieldsList and the
        ''' FieldDescriptor switches, so adding a column means updating each of these lists in the
        ''' same order.
        ''' </summary>
        Public Enum SFSPreferencesBOFieldNames
            sp_pk
            sp_sproj_pk
            sp_WaitTimeAfterLoginFailure
            sp_MaxInvalidLoginAttempts
            sp_MaxInvalidLoginAttemptsTime
            sp_PwMinAge
            sp_PwMaxAge
            sp_PwMaxLength
            sp_PwMinLength
            sp_PwAreComplex
            sp_PwBeforeRepeat
            sp_SessionTimeout
            sp_AllowWindowsAuth
            sp_Version
            ''' <summary>
            ''' Extra member with no column behind it. It is registered only in _FieldEnums, which
            ''' is why that dictionary is sized for 15 entries and the others for 14.
            ''' FieldDescriptor sends it to its Case Else branch.
            ''' </summary>
            [CUSTOM_FIELD]
        End Enum

#Region "Designer generated code"

        Private components As IContainer

        ' NOTE: The following procedure is required by the Component Designer
        ' It can be modified using the Component Designer.  Do not modify it
        ' using the code editor.
        <DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso Not components Is Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Required by the Component Designer
        <DebuggerNonUserCode()> _
        Private Sub InitializeComponent()
        End Sub

#End Region

#Region "Properties.."

#Region "Browsability of base class properties.."

        ''' <summary>
        ''' Overridden only to attach the Browsable(False) and Hidden serialization attributes, so
        ''' the property grid does not show it and the designer does not persist it. Reads and
        ''' writes go straight to the base class.
        ''' </summary>
        <Browsable(False), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overrides Property RequiredFields() As RequiredFieldsCollection
            Get
                Return MyBase.RequiredFields
            End Get
            Set(ByVal value As RequiredFieldsCollection)
                MyBase.RequiredFields = value
            End Set
        End Property

        ''' <summary>
        ''' Same pattern as RequiredFields: hidden from the property grid and from designer
        ''' serialization, with the base implementation left unchanged.
        ''' </summary>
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

#End Region

        ''' <summary>
        ''' Bracketed, comma-separated column list in the same order as the enum, for the base class
        ''' to use where it needs every column by name. A column that is added here must also be
        ''' added to the schema and to the shared field tables.
        ''' </summary>
        Protected Overrides ReadOnly Property AllFieldNames() As String
            Get
                Return "[sp_pk],[sp_sproj_pk],[sp_WaitTimeAfterLoginFailure],[sp_MaxInvalidLoginAttempts],[sp_MaxInvalidLoginAttemptsTime],[sp_PwMinAge],[sp_PwMaxAge],[sp_PwMaxLength],[sp_PwMinLength],[sp_PwAreComplex],[sp_PwBeforeRepeat],[sp_SessionTimeout],[sp_AllowWindowsAuth],[sp_Version]"
            End Get
        End Property


        ''' <summary>
        ''' Fixed database name reported to the base class; the connection itself is chosen through
        ''' DataSourceKey, which each constructor sets.
        ''' </summary>
        Public Overrides ReadOnly Property Database() As String
            Get
                Return "ZennoRia"
            End Get
        End Property

        ''' <summary>
        ''' One shared array returned by reference to every instance, so a caller that writes into
        ''' the returned array changes the primary key list for all SFSPreferencesBO objects.
        ''' </summary>
        Private Shared _PrimaryKeyFields As String() = {"sp_pk"}
        Public Overrides ReadOnly Property PrimaryKeyFields() As String()
            Get
                Return _PrimaryKeyFields
            End Get
        End Property

        ''' <summary>
        ''' Together with TableSchema this forms the qualified name that FillAll reads through
        ''' MyBase.TableNameAndSchema.
        ''' </summary>
        Public Overrides ReadOnly Property TableName() As String
            Get
                Return "SFSPreferences"
            End Get
        End Property

        Public Overrides ReadOnly Property TableSchema() As String
            Get
                Return "dbo"
            End Get
        End Property

        ''' <summary>
        ''' Builds the in-memory DataTable columns whose CLR types must agree with the typed
        ''' properties below; for example, a Long property reading an Integer column would still
        ''' convert, but the DataTable would then store values under the wrong type.
        ''' </summary>
        Protected Overrides Function CreateTableSchema() As System.Data.DataColumn()
            ' VB arrays are declared by upper bound, so dtCols(13) holds fourteen slots, one for
            ' each indexed assignment 0 through 13.
            Dim dtCols(13) As DataColumn

            dtCols(0) = New DataColumn("sp_pk", GetType(Integer))
            dtCols(1) = New DataColumn("sp_sproj_pk", GetType(Integer))
            dtCols(2) = New DataColumn("sp_WaitTimeAfterLoginFailure", GetType(Long))
            dtCols(3) = New DataColumn("sp_MaxInvalidLoginAttempts", GetType(Integer))
            dtCols(4) = New DataColumn("sp_MaxInvalidLoginAttemptsTime", GetType(Long))
            dtCols(5) = New DataColumn("sp_PwMinAge", GetType(Long))
            dtCols(6) = New DataColumn("sp_PwMaxAge", GetType(Long))
            dtCols(7) = New DataColumn("sp_PwMaxLength", GetType(Integer))
            dtCols(8) = New DataColumn("sp_PwMinLength", GetType(Integer))
            dtCols(9) = New DataColumn("sp_PwAreComplex", GetType(Boolean))
            dtCols(10) = New DataColumn("sp_PwBeforeRepeat", GetType(Integer))
            dtCols(11) = New DataColumn("sp_SessionTimeout", GetType(Long))
            dtCols(12) = New DataColumn("sp_AllowWindowsAuth", GetType(Boolean))
            dtCols(13) = New DataColumn("sp_Version", GetType(Integer))
            Return dtCols
        End Function

#Region "Broken Rules for API consistency.."

        ''' <summary>
        ''' Shadowing overloads that let rule code in this class pass either the typed field enum or
        ''' a raw column name; each one forwards its arguments unchanged to the base method of the
        ''' same name.
        ''' </summary>
        Protected Shadows Sub AddBrokenRule(ByVal Field As SFSPreferencesBO.SFSPreferencesBOFieldNames, ByVal ErrorMessage As String)
            MyBase.AddBrokenRule(Field, ErrorMessage)
        End Sub
        Protected Shadows Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
            MyBase.AddBrokenRule(FieldName, ErrorMessage)
        End Sub

        ''' <summary>
        ''' Key-based variants of the rule helpers; they pass a message key rather than message text
        ''' through to the base class.
        ''' </summary>
        Protected Shadows Sub AddBrokenRuleByKey(ByVal Field As SFSPreferencesBO.SFSPreferencesBOFieldNames, ByVal ErrorMessageKey As String)
            MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
        End Sub
        Protected Shadows Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
            MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
        End Sub

#End Region

        ''' <summary>
        ''' This and the following Shared backing fields are created and filled in Shared Sub New
        ''' before any instance exists, so every instance shares the same collections through these
        ''' read-only overrides.
        ''' </summary>
        Private Shared _AllFieldsList As List(Of String)
        Public Overrides ReadOnly Property AllFieldsList() As System.Collections.Generic.List(Of String)
            Get
                Return _AllFieldsList
            End Get
        End Property

        Private Shared _FieldDbTypes As Dictionary(Of String, DbType)
        Public Overrides ReadOnly Property FieldDbTypes() As Dictionary(Of String, System.Data.DbType)
            Get
                Return _FieldDbTypes
            End Get
        End Property

        ''' <summary>
        ''' Maps each column name, plus CUSTOM_FIELD, to its enum member, letting string-based base
        ''' code find the typed field.
        ''' </summary>
        Private Shared _FieldEnums As BusinessLayerFieldEnumDictionary
        Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
            Get
                Return _FieldEnums
            End Get
        End Property

        ''' <summary>
        ''' Per-column numbers filled in the shared constructor; in the shown values each Int32
        ''' column gets 4, each Int64 column 8 and each Boolean column 1.
        ''' </summary>
        Private Shared _FieldLengths As Dictionary(Of String, Integer)
        Public Overrides ReadOnly Property FieldLengths() As Dictionary(Of String, Integer)
            Get
                Return _FieldLengths
            End Get
        End Property

        ''' <summary>
        ''' Per-column integer codes filled in the shared constructor; in the shown values each
        ''' Int32 column gets 8, each Int64 column 0 and each Boolean column 2.
        ''' </summary>
        Private Shared _FieldNativeDbTypes As Dictionary(Of String, Integer)
        Public Overrides ReadOnly Property FieldNativeDbTypes() As Dictionary(Of String, Integer)
            Get
                Return _FieldNativeDbTypes
            End Get
        End Property

        ''' <summary>
        ''' Created empty in the shared constructor, so no column here has a permission key entry.
        ''' </summary>
        Private Shared _FieldPermissionKeys As Dictionary(Of String, String)
        Public Overrides ReadOnly Property FieldPermissionKeys() As Dictionary(Of String, String)
            Get
                Return _FieldPermissionKeys
            End Get
        End Property

        ''' <summary>
        ''' Each typed property below reads and writes a cell of CurrentRow by column name, so there
        ''' must be a current row. The getter converts with CType, which fails on DBNull, so a
        ''' column must hold a value before it is read.
        ''' </summary>
        <Browsable(False), _
         ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
         Description("Primary Key")> _
        Public Property sp_pk() As Integer
            Get
                ' CType unboxes the cell value into an Integer; a DBNull cell makes this
                ' conversion throw instead of returning zero.
                Return CType(Me.CurrentRow.Item("sp_pk"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me.CurrentRow.Item("sp_pk") = Value
            End Set
        End Property

        ''' <summary>
        ''' Owning project key. FillAll filters on this column when it is given a positive key, and
        ''' it writes the key here when it has to create a missing row.
        ''' </summary>
        <Browsable(False), _
         ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor(), _
         Description("Foreign key to security project"), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property sp_sproj_pk() As Integer
            Get
                Return CType(Me.CurrentRow.Item("sp_sproj_pk"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me.CurrentRow.Item("sp_sproj_pk") = Value
            End Set
        End Property

        ''' <summary>
        ''' Stored as a raw tick count in a Long rather than as a TimeSpan;
        ''' RetrieveSecurityPreferences turns it back with New TimeSpan(ticks). The default of 5
        ''' seconds is held as 50,000,000 ticks.
        ''' </summary>
        <Browsable(False), _
         ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor(), _
         Description("Time delay on password entry after invalid attempt"), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property sp_WaitTimeAfterLoginFailure() As Long
            Get
                Return CType(Me.CurrentRow.Item("sp_WaitTimeAfterLoginFailure"), Long)
            End Get
            Set(ByVal Value As Long)
                Me.CurrentRow.Item("sp_WaitTimeAfterLoginFailure") = Value
            End Set
        End Property

        ''' <summary>
        ''' Plain count with no unit conversion; the default is 3 and it is copied unchanged to
        ''' SecurityBasics.MaximumInvalidLoginAttempts.
        ''' </summary>
        <Browsable(False), _
         ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor(), _
         Description("Maximum login attempts before making user inactive"), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property sp_MaxInvalidLoginAttempts() As Integer
            Get
                Return CType(Me.CurrentRow.Item("sp_MaxInvalidLoginAttempts"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me.CurrentRow.Item("sp_MaxInvalidLoginAttempts") = Value
            End Set
        End Property

        ''' <summary>
        ''' Tick count, like the other Long fields. The default of 10 minutes is 10 × 600,000,000 =
        ''' 6,000,000,000 ticks.
        ''' </summary>
        <Browsable(False), _
         ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor(), _
         Description("Amount of time to expire during invalid login attempts"), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property sp_MaxInvalidLoginAttemptsTime() As Long
            Get
                Return CType(Me.CurrentRow.Item("sp_MaxInvalidLoginAttemptsTime"), Long)
            End Get
            Set(ByVal Value As Long)
                Me.CurrentRow.Item("sp_MaxInvalidLoginAttemptsTime") = Value
            End Set
        End Property

        ''' <summary>
        ''' Tick count. The default of 2 days is 2 × 864,000,000,000 = 1,728,000,000,000 ticks.
        ''' </summary>
        <Browsable(False), _
         ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor(), _
         Description("Minimum Password Age"), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property sp_PwMinAge() As Long
            Get
                Return CType(Me.CurrentRow.Item("sp_PwMinAge"), Long)
            End Get
            Set(ByVal Value As Long)
                Me.CurrentRow.Item("sp_PwMinAge") = Value
            End Set
        End Property

        ''' <summary>
        ''' Tick count. The default of 42 days is 42 × 864,000,000,000 = 36,288,000,000,000 ticks,
        ''' which needs the Long column because it far exceeds Integer range.
        ''' </summary>
        <Browsable(False), _
         ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor(), _
         Description("Maximum Password Age"), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property sp_PwMaxAge() As Long
            Get
                Return CType(Me.CurrentRow.Item("sp_PwMaxAge"), Long)
            End Get
            Set(ByVal Value As Long)
                Me.CurrentRow.Item("sp_PwMaxAge") = Value
            End Set
        End Property

        ''' <summary>
        ''' Character count as an Integer, default 14. Nothing in this class checks it against
        ''' sp_PwMinLength.
        ''' </summary>
        <Browsable(False), _
         ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor(), _
         Description("Maximum length of the password"), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property sp_PwMaxLength() As Integer
            Get
                Return CType(Me.CurrentRow.Item("sp_PwMaxLength"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me.CurrentRow.Item("sp_PwMaxLength") = Value
            End Set
        End Property

        ''' <summary>
        ''' Character count as an Integer, default 6; it is copied unchanged to
        ''' SecurityBasics.PasswordMinimumLength.
        ''' </summary>
        <Browsable(False), _
         ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor(), _
         Description("Minimum length of the password"), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property sp_PwMinLength() As Integer
            Get
                Return CType(Me.CurrentRow.Item("sp_PwMinLength"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me.CurrentRow.Item("sp_PwMinLength") = Value
            End Set
        End Property

        ''' <summary>
        ''' Boolean flag that is set to True by the default-value handler.
        ''' </summary>
        <Browsable(False), _
         ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor(), _
         Description("Enforces password complexity"), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property sp_PwAreComplex() As Boolean
            Get
                Return CType(Me.CurrentRow.Item("sp_PwAreComplex"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me.CurrentRow.Item("sp_PwAreComplex") = Value
            End Set
        End Property

        ''' <summary>
        ''' Integer count of passwords, default 10, copied to
        ''' SecurityBasics.UniquePasswordsBeforeRepeat.
        ''' </summary>
        <Browsable(False), _
         ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor(), _
         Description("Number of unique passwords before allowing a repeat of a particular password"), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property sp_PwBeforeRepeat() As Integer
            Get
                Return CType(Me.CurrentRow.Item("sp_PwBeforeRepeat"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me.CurrentRow.Item("sp_PwBeforeRepeat") = Value
            End Set
        End Property

        ''' <summary>
        ''' Tick count. The default of 20 minutes is 12,000,000,000 ticks, later turned back into a
        ''' TimeSpan by RetrieveSecurityPreferences.
        ''' </summary>
        <Browsable(False), _
         ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor(), _
         Description("Session Inactivity Timeout"), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property sp_SessionTimeout() As Long
            Get
                Return CType(Me.CurrentRow.Item("sp_SessionTimeout"), Long)
            End Get
            Set(ByVal Value As Long)
                Me.CurrentRow.Item("sp_SessionTimeout") = Value
            End Set
        End Property

        ''' <summary>
        ''' The default-value handler does not assign this flag, so a new row's value comes from
        ''' wherever the base class or the database sets it.
        ''' </summary>
        <Browsable(False), _
         ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor(), _
         Description("Allows windows authentication"), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property sp_AllowWindowsAuth() As Boolean
            Get
                Return CType(Me.CurrentRow.Item("sp_AllowWindowsAuth"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me.CurrentRow.Item("sp_AllowWindowsAuth") = Value
            End Set
        End Property

        ''' <summary>
        ''' Integer version column; no code in this class assigns it except through the
        ''' FieldDescriptor setter.
        ''' </summary>
        <Browsable(False), _
         ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor(), _
         Description("Concurrency row versioning"), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property sp_Version() As Integer
            Get
                Return CType(Me.CurrentRow.Item("sp_Version"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me.CurrentRow.Item("sp_Version") = Value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Tells the base class which enum names the fields of this object, so its generic code can
        ''' map between strings and SFSPreferencesBOFieldNames.
        ''' </summary>
        Public Overrides Function GetFieldEnumType() As System.Type
            Return GetType(SFSPreferencesBOFieldNames)
        End Function

        ''' <summary>
        ''' Factory hook: the base class receives a typed CheckFieldSecurityEventArgs for this enum,
        ''' which is what lets OnCheckFieldSecurity below cast the argument without checking it.
        ''' </summary>
        Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As ZennoRia.Business.CheckFieldSecurityEventArgsBase
            Return New CheckFieldSecurityEventArgs(Of SFSPreferencesBOFieldNames)(Field, CustomField, PermissionKey, Perm)
        End Function

        ''' <summary>
        ''' Shadows the base event with one whose argument is typed to this enum, so handlers get
        ''' the field as SFSPreferencesBOFieldNames instead of a general System.Enum.
        ''' </summary>
        Public Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of SFSPreferencesBOFieldNames))

        ''' <summary>
        ''' The cast succeeds only for arguments built by CreateNewFieldSecurityEventArgs; any other
        ''' CheckFieldSecurityEventArgsBase would throw InvalidCastException here.
        ''' </summary>
        Protected Overrides Sub OnCheckFieldSecurity(ByVal e As ZennoRia.Business.CheckFieldSecurityEventArgsBase)
            RaiseEvent CheckFieldSecurity(Me, CType(e, CheckFieldSecurityEventArgs(Of SFSPreferencesBOFieldNames)))
        End Sub

        ''' <summary>
        ''' Property descriptor used for data binding and grids; it routes reads and writes through
        ''' the typed properties, so those properties' conversions and CurrentRow access still
        ''' apply.
        ''' </summary>
        Private Class FieldDescriptor
            Inherits FieldPropertyDescriptor(Of SFSPreferencesBOFieldNames)
            ''' <summary>
            ''' Shared by every descriptor instance; ComponentType reports it so binding code knows
            ''' which objects this descriptor applies to.
            ''' </summary>
            Private Shared _ComponentType As Type = GetType(SFSPreferencesBO)

            Public Sub New(ByVal [field] As SFSPreferencesBOFieldNames, ByVal fieldType As Type)
                MyBase.New([field], fieldType)
            End Sub

            ''' <summary>
            ''' Switches on the field this descriptor was built for and returns the typed property
            ''' boxed as Object. The component must be an SFSPreferencesBO, or the CType cast
            ''' throws.
            ''' </summary>
            Public Overrides Function GetValue(ByVal component As Object) As Object
                Select Case Me.Field
                    Case SFSPreferencesBOFieldNames.sp_pk
                        Return CType(component, SFSPreferencesBO).sp_pk
                    Case SFSPreferencesBOFieldNames.sp_sproj_pk
                        Return CType(component, SFSPreferencesBO).sp_sproj_pk
                    Case SFSPreferencesBOFieldNames.sp_WaitTimeAfterLoginFailure
                        Return CType(component, SFSPreferencesBO).sp_WaitTimeAfterLoginFailure
                    Case SFSPreferencesBOFieldNames.sp_MaxInvalidLoginAttempts
                        Return CType(component, SFSPreferencesBO).sp_MaxInvalidLoginAttempts
                    Case SFSPreferencesBOFieldNames.sp_MaxInvalidLoginAttemptsTime
                        Return CType(component, SFSPreferencesBO).sp_MaxInvalidLoginAttemptsTime
                    Case SFSPreferencesBOFieldNames.sp_PwMinAge
                        Return CType(component, SFSPreferencesBO).sp_PwMinAge
                    Case SFSPreferencesBOFieldNames.sp_PwMaxAge
                        Return CType(component, SFSPreferencesBO).sp_PwMaxAge
                    Case SFSPreferencesBOFieldNames.sp_PwMaxLength
                        Return CType(component, SFSPreferencesBO).sp_PwMaxLength
                    Case SFSPreferencesBOFieldNames.sp_PwMinLength
                        Return CType(component, SFSPreferencesBO).sp_PwMinLength
                    Case SFSPreferencesBOFieldNames.sp_PwAreComplex
                        Return CType(component, SFSPreferencesBO).sp_PwAreComplex
                    Case SFSPreferencesBOFieldNames.sp_PwBeforeRepeat
                        Return CType(component, SFSPreferencesBO).sp_PwBeforeRepeat
                    Case SFSPreferencesBOFieldNames.sp_SessionTimeout
                        Return CType(component, SFSPreferencesBO).sp_SessionTimeout
                    Case SFSPreferencesBOFieldNames.sp_AllowWindowsAuth
                        Return CType(component, SFSPreferencesBO).sp_AllowWindowsAuth
                    Case SFSPreferencesBOFieldNames.sp_Version
                        Return CType(component, SFSPreferencesBO).sp_Version
                    ' Reached for CUSTOM_FIELD or any value outside the enum, because no such
                    ' descriptor maps to a column.
                    Case Else
                        Throw New BusinessLayerException("Field not supported.")
                End Select
            End Function

            ''' <summary>
            ''' Mirror of GetValue: value is converted with CType to the property's type before
            ''' assignment. A boxed Long of 5 passed for an Integer field converts to 5, while a
            ''' value out of Integer range makes the conversion throw.
            ''' </summary>
            Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
                Select Case Me.Field
                    Case SFSPreferencesBOFieldNames.sp_pk
                        CType(component, SFSPreferencesBO).sp_pk = CType(value, Integer)
                    Case SFSPreferencesBOFieldNames.sp_sproj_pk
                        CType(component, SFSPreferencesBO).sp_sproj_pk = CType(value, Integer)
                    Case SFSPreferencesBOFieldNames.sp_WaitTimeAfterLoginFailure
                        CType(component, SFSPreferencesBO).sp_WaitTimeAfterLoginFailure = CType(value, Long)
                    Case SFSPreferencesBOFieldNames.sp_MaxInvalidLoginAttempts
                        CType(component, SFSPreferencesBO).sp_MaxInvalidLoginAttempts = CType(value, Integer)
                    Case SFSPreferencesBOFieldNames.sp_MaxInvalidLoginAttemptsTime
                        CType(component, SFSPreferencesBO).sp_MaxInvalidLoginAttemptsTime = CType(value, Long)
                    Case SFSPreferencesBOFieldNames.sp_PwMinAge
                        CType(component, SFSPreferencesBO).sp_PwMinAge = CType(value, Long)
                    Case SFSPreferencesBOFieldNames.sp_PwMaxAge
                        CType(component, SFSPreferencesBO).sp_PwMaxAge = CType(value, Long)
                    Case SFSPreferencesBOFieldNames.sp_PwMaxLength
                        CType(component, SFSPreferencesBO).sp_PwMaxLength = CType(value, Integer)
                    Case SFSPreferencesBOFieldNames.sp_PwMinLength
                        CType(component, SFSPreferencesBO).sp_PwMinLength = CType(value, Integer)
                    Case SFSPreferencesBOFieldNames.sp_PwAreComplex
                        CType(component, SFSPreferencesBO).sp_PwAreComplex = CType(value, Boolean)
                    Case SFSPreferencesBOFieldNames.sp_PwBeforeRepeat
                        CType(component, SFSPreferencesBO).sp_PwBeforeRepeat = CType(value, Integer)
                    Case SFSPreferencesBOFieldNames.sp_SessionTimeout
                        CType(component, SFSPreferencesBO).sp_SessionTimeout = CType(value, Long)
                    Case SFSPreferencesBOFieldNames.sp_AllowWindowsAuth
                        CType(component, SFSPreferencesBO).sp_AllowWindowsAuth = CType(value, Boolean)
                    Case SFSPreferencesBOFieldNames.sp_Version
                        CType(component, SFSPreferencesBO).sp_Version = CType(value, Integer)
                    ' Same guard as GetValue: CUSTOM_FIELD and unknown values cannot be written.
                    Case Else
                        Throw New BusinessLayerException("Field not supported.")
                End Select
            End Sub

            ''' <summary>
            ''' Returns the shared type captured when the class was loaded rather than calling
            ''' GetType on each request.
            ''' </summary>
            Public Overrides ReadOnly Property ComponentType() As System.Type
                Get
                    Return _ComponentType
                End Get
            End Property
        End Class

#Region "Property descriptors for designer/grid support.."

        ''' <summary>
        ''' Shared flag, so it belongs to the type and not to one instance.
        ''' </summary>
        Private Shared _AreCustomDescriptorsEvaluated As Boolean = False
        Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
            Get
                ' Returns the old value and then sets the flag, so across all instances the first
                ' read returns False and every later read returns True; this gives the base class
                ' a one-time signal for custom descriptor work.
                Dim b As Boolean = _AreCustomDescriptorsEvaluated
                _AreCustomDescriptorsEvaluated = True
                Return b
            End Get
        End Property

        ''' <summary>
        ''' Shared dictionary created with a capacity of 19 and filled by the shared constructor
        ''' with one FieldDescriptor per column, 14 in all.
        ''' </summary>
        Private Shared _PropertyDescriptors As New PropertyDescriptorDictionary(19)
        Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
            Get
                Return _PropertyDescriptors
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Runs once before the type is first used and fills every shared lookup table. Each Add
        ''' call throws on a duplicate key, so adding a column twice fails when the type is first
        ''' used.
        ''' </summary>
        Shared Sub New()
            '' Property descriptors..
            _PropertyDescriptors.Add("sp_pk", New FieldDescriptor(SFSPreferencesBOFieldNames.sp_pk, GetType(Integer)))
            _PropertyDescriptors.Add("sp_sproj_pk", New FieldDescriptor(SFSPreferencesBOFieldNames.sp_sproj_pk, GetType(Integer)))
            _PropertyDescriptors.Add("sp_WaitTimeAfterLoginFailure", New FieldDescriptor(SFSPreferencesBOFieldNames.sp_WaitTimeAfterLoginFailure, GetType(Long)))
            _PropertyDescriptors.Add("sp_MaxInvalidLoginAttempts", New FieldDescriptor(SFSPreferencesBOFieldNames.sp_MaxInvalidLoginAttempts, GetType(Integer)))
            _PropertyDescriptors.Add("sp_MaxInvalidLoginAttemptsTime", New FieldDescriptor(SFSPreferencesBOFieldNames.sp_MaxInvalidLoginAttemptsTime, GetType(Long)))
            _PropertyDescriptors.Add("sp_PwMinAge", New FieldDescriptor(SFSPreferencesBOFieldNames.sp_PwMinAge, GetType(Long)))
            _PropertyDescriptors.Add("sp_PwMaxAge", New FieldDescriptor(SFSPreferencesBOFieldNames.sp_PwMaxAge, GetType(Long)))
            _PropertyDescriptors.Add("sp_PwMaxLength", New FieldDescriptor(SFSPreferencesBOFieldNames.sp_PwMaxLength, GetType(Integer)))
            _PropertyDescriptors.Add("sp_PwMinLength", New FieldDescriptor(SFSPreferencesBOFieldNames.sp_PwMinLength, GetType(Integer)))
            _PropertyDescriptors.Add("sp_PwAreComplex", New FieldDescriptor(SFSPreferencesBOFieldNames.sp_PwAreComplex, GetType(Boolean)))
            _PropertyDescriptors.Add("sp_PwBeforeRepeat", New FieldDescriptor(SFSPreferencesBOFieldNames.sp_PwBeforeRepeat, GetType(Integer)))
            _PropertyDescriptors.Add("sp_SessionTimeout", New FieldDescriptor(SFSPreferencesBOFieldNames.sp_SessionTimeout, GetType(Long)))
            _PropertyDescriptors.Add("sp_AllowWindowsAuth", New FieldDescriptor(SFSPreferencesBOFieldNames.sp_AllowWindowsAuth, GetType(Boolean)))
            _PropertyDescriptors.Add("sp_Version", New FieldDescriptor(SFSPreferencesBOFieldNames.sp_Version, GetType(Integer)))

            ' Name list in the same order as the enum and AllFieldNames, sized for exactly
            ' fourteen entries.
            _AllFieldsList = New List(Of String)(14)
            _AllFieldsList.Add("sp_pk")
            _AllFieldsList.Add("sp_sproj_pk")
            _AllFieldsList.Add("sp_WaitTimeAfterLoginFailure")
            _AllFieldsList.Add("sp_MaxInvalidLoginAttempts")
            _AllFieldsList.Add("sp_MaxInvalidLoginAttemptsTime")
            _AllFieldsList.Add("sp_PwMinAge")
            _AllFieldsList.Add("sp_PwMaxAge")
            _AllFieldsList.Add("sp_PwMaxLength")
            _AllFieldsList.Add("sp_PwMinLength")
            _AllFieldsList.Add("sp_PwAreComplex")
            _AllFieldsList.Add("sp_PwBeforeRepeat")
            _AllFieldsList.Add("sp_SessionTimeout")
            _AllFieldsList.Add("sp_AllowWindowsAuth")
            _AllFieldsList.Add("sp_Version")

            ' Maps each column to the DbType used for its parameters; the choices match
            ' CreateTableSchema, with Int32 for Integer, Int64 for Long and Boolean for Boolean.
            _FieldDbTypes = New Dictionary(Of String, DbType)(14)
            _FieldDbTypes.Add("sp_pk", DbType.Int32)
            _FieldDbTypes.Add("sp_sproj_pk", DbType.Int32)
            _FieldDbTypes.Add("sp_WaitTimeAfterLoginFailure", DbType.Int64)
            _FieldDbTypes.Add("sp_MaxInvalidLoginAttempts", DbType.Int32)
            _FieldDbTypes.Add("sp_MaxInvalidLoginAttemptsTime", DbType.Int64)
            _FieldDbTypes.Add("sp_PwMinAge", DbType.Int64)
            _FieldDbTypes.Add("sp_PwMaxAge", DbType.Int64)
            _FieldDbTypes.Add("sp_PwMaxLength", DbType.Int32)
            _FieldDbTypes.Add("sp_PwMinLength", DbType.Int32)
            _FieldDbTypes.Add("sp_PwAreComplex", DbType.Boolean)
            _FieldDbTypes.Add("sp_PwBeforeRepeat", DbType.Int32)
            _FieldDbTypes.Add("sp_SessionTimeout", DbType.Int64)
            _FieldDbTypes.Add("sp_AllowWindowsAuth", DbType.Boolean)
            _FieldDbTypes.Add("sp_Version", DbType.Int32)

            ' Sized for fifteen entries because it is the only table that also registers
            ' CUSTOM_FIELD.
            _FieldEnums = New BusinessLayerFieldEnumDictionary(15)
            _FieldEnums.Add("sp_pk", SFSPreferencesBOFieldNames.sp_pk)
            _FieldEnums.Add("sp_sproj_pk", SFSPreferencesBOFieldNames.sp_sproj_pk)
            _FieldEnums.Add("sp_WaitTimeAfterLoginFailure", SFSPreferencesBOFieldNames.sp_WaitTimeAfterLoginFailure)
            _FieldEnums.Add("sp_MaxInvalidLoginAttempts", SFSPreferencesBOFieldNames.sp_MaxInvalidLoginAttempts)
            _FieldEnums.Add("sp_MaxInvalidLoginAttemptsTime", SFSPreferencesBOFieldNames.sp_MaxInvalidLoginAttemptsTime)
            _FieldEnums.Add("sp_PwMinAge", SFSPreferencesBOFieldNames.sp_PwMinAge)
            _FieldEnums.Add("sp_PwMaxAge", SFSPreferencesBOFieldNames.sp_PwMaxAge)
            _FieldEnums.Add("sp_PwMaxLength", SFSPreferencesBOFieldNames.sp_PwMaxLength)
            _FieldEnums.Add("sp_PwMinLength", SFSPreferencesBOFieldNames.sp_PwMinLength)
            _FieldEnums.Add("sp_PwAreComplex", SFSPreferencesBOFieldNames.sp_PwAreComplex)
            _FieldEnums.Add("sp_PwBeforeRepeat", SFSPreferencesBOFieldNames.sp_PwBeforeRepeat)
            _FieldEnums.Add("sp_SessionTimeout", SFSPreferencesBOFieldNames.sp_SessionTimeout)
            _FieldEnums.Add("sp_AllowWindowsAuth", SFSPreferencesBOFieldNames.sp_AllowWindowsAuth)
            _FieldEnums.Add("sp_Version", SFSPreferencesBOFieldNames.sp_Version)
            _FieldEnums.Add("CUSTOM_FIELD", SFSPreferencesBOFieldNames.[CUSTOM_FIELD])
            ' Lengths follow the DbType of each column, as in the values listed below.
            _FieldLengths = New Dictionary(Of String, Integer)(14)
            _FieldLengths.Add("sp_pk", 4)
            _FieldLengths.Add("sp_sproj_pk", 4)
            _FieldLengths.Add("sp_WaitTimeAfterLoginFailure", 8)
            _FieldLengths.Add("sp_MaxInvalidLoginAttempts", 4)
            _FieldLengths.Add("sp_MaxInvalidLoginAttemptsTime", 8)
            _FieldLengths.Add("sp_PwMinAge", 8)
            _FieldLengths.Add("sp_PwMaxAge", 8)
            _FieldLengths.Add("sp_PwMaxLength", 4)
            _FieldLengths.Add("sp_PwMinLength", 4)
            _FieldLengths.Add("sp_PwAreComplex", 1)
            _FieldLengths.Add("sp_PwBeforeRepeat", 4)
            _FieldLengths.Add("sp_SessionTimeout", 8)
            _FieldLengths.Add("sp_AllowWindowsAuth", 1)
            _FieldLengths.Add("sp_Version", 4)

            ' Codes follow the DbType of each column as well; a new column should reuse the code
            ' already given to columns of the same DbType.
            _FieldNativeDbTypes = New Dictionary(Of String, Integer)(14)
            _FieldNativeDbTypes.Add("sp_pk", 8)
            _FieldNativeDbTypes.Add("sp_sproj_pk", 8)
            _FieldNativeDbTypes.Add("sp_WaitTimeAfterLoginFailure", 0)
            _FieldNativeDbTypes.Add("sp_MaxInvalidLoginAttempts", 8)
            _FieldNativeDbTypes.Add("sp_MaxInvalidLoginAttemptsTime", 0)
            _FieldNativeDbTypes.Add("sp_PwMinAge", 0)
            _FieldNativeDbTypes.Add("sp_PwMaxAge", 0)
            _FieldNativeDbTypes.Add("sp_PwMaxLength", 8)
            _FieldNativeDbTypes.Add("sp_PwMinLength", 8)
            _FieldNativeDbTypes.Add("sp_PwAreComplex", 2)
            _FieldNativeDbTypes.Add("sp_PwBeforeRepeat", 8)
            _FieldNativeDbTypes.Add("sp_SessionTimeout", 0)
            _FieldNativeDbTypes.Add("sp_AllowWindowsAuth", 2)
            _FieldNativeDbTypes.Add("sp_Version", 8)

            ' Left empty, so lookups for any column find no permission key.
            _FieldPermissionKeys = New Dictionary(Of String, String)(14)
        End Sub

        ''' <summary>
        ''' Default constructor. AddHandlers must run in every constructor, because nothing else
        ''' attaches the default-value and rule handlers to an instance.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()

            'This call is required by the Component Designer.
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call
            AddHandlers()

            ' Since our DS for this object is this dll, we need to set the
            ' DataSourceKey for all objects in this dll so the app knows
            ' what database the object will be talking to.
            Me.DataSourceKey = SecurityBasics.SecurityDataSourceKey
        End Sub

        ''' <summary>
        ''' Designer constructor. The given container takes ownership through Container.Add, so the
        ''' container disposes this object along with its other components; passing Nothing makes
        ''' that call throw.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
            MyBase.New()

            'Required for Windows.Forms Class Composition Designer support
            Container.Add(Me)

            'This call is required by the Component Designer.
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call
            AddHandlers()

            ' Since our DS for this object is this dll, we need to set the
            ' DataSourceKey for all objects in this dll so the app knows
            ' what database the object will be talking to.
            Me.DataSourceKey = SecurityBasics.SecurityDataSourceKey
        End Sub

        ''' <summary>
        ''' Deserialization constructor. The base rebuilds state from the SerializationInfo, but the
        ''' event handlers and DataSourceKey are set again here, as in the other constructors.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)

            'This call is required by the Component Designer.
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call
            AddHandlers()

            ' Since our DS for this object is this dll, we need to set the
            ' DataSourceKey for all objects in this dll so the app knows
            ' what database the object will be talking to.
            Me.DataSourceKey = SecurityBasics.SecurityDataSourceKey
        End Sub

        ''' <summary>
        ''' Connects the two base-class events to this object's handlers; since it runs in each
        ''' constructor, calling it again on the same instance would attach every handler twice.
        ''' </summary>
        Private Sub AddHandlers()
            ' The rule handler attached here is empty, so no field-level validation is added by
            ' this class.
            AddHandler MyBase.CheckRulesOnCurrentRow, AddressOf Me.SecurityPreferencesBO_CheckRulesOnCurrentRow
            AddHandler MyBase.SetDefaultValues, AddressOf Me.SecurityPreferencesBO_SetDefaultValues
        End Sub

#Region "Data Transfer Object Methods.."

        ''' <summary>
        ''' Fills all data, restricted to the given project when its pk is
        ''' greater than zero.
        ''' </summary>
        Public Overloads Sub FillAll(ByVal ProjectPK As Integer)
            ' The command is built without a connection; FillDataTable is left to run it against
            ' this object's data source.
            Dim dc As New SqlCommand
            Dim strSQL As String
            ' SELECT * returns every column, which matches CreateTableSchema as long as the
            ' database table has the same columns.
            strSQL = "SELECT * FROM " & MyBase.TableNameAndSchema
            ' Only a positive key adds the filter, so 0 or a negative key loads every preferences
            ' row. For example, FillAll(7) runs "... WHERE sp_sproj_pk = @sproj_pk" with 7, while
            ' FillAll(0) runs the query with no WHERE clause.
            If ProjectPK > 0 Then
                strSQL &= " WHERE sp_sproj_pk = @sproj_pk"
                dc.Parameters.Add("@sproj_pk", SqlDbType.Int)
                dc.Parameters(0).Value = ProjectPK
            End If
            dc.CommandText = strSQL
            Me.FillDataTable(dc)

            ' When nothing was loaded, a row is created and saved immediately, so later reads of
            ' the typed properties have a row to read. With FillAll(0) on an empty table, the new
            ' row is saved with sp_sproj_pk = 0.
            If Me.Count < 1 Then
                Me.NewRow()
                Me.sp_sproj_pk = ProjectPK
                Me.Save()
            End If
        End Sub

#End Region

#Region "Business layer events.."

        ''' <summary>
        ''' Empty handler; it does not add broken rules, so saves are not blocked by any check made
        ''' here.
        ''' </summary>
        Private Sub SecurityPreferencesBO_CheckRulesOnCurrentRow(ByVal e As VelmeNex.ZennoRia.Business.CheckRulesEventArgs)
        End Sub

        ''' <summary>
        ''' Runs when the base class raises SetDefaultValues, filling policy defaults into the
        ''' current row; sp_pk, sp_sproj_pk, sp_AllowWindowsAuth and sp_Version are not set here.
        ''' </summary>
        Private Sub SecurityPreferencesBO_SetDefaultValues()
            sp_MaxInvalidLoginAttempts = 3
            ' TimeSpan.TicksPerMinute is 600,000,000, so 10 minutes is stored as 6,000,000,000
            ' ticks; the Long field keeps this free of overflow.
            sp_MaxInvalidLoginAttemptsTime = TimeSpan.TicksPerMinute * 10
            sp_WaitTimeAfterLoginFailure = TimeSpan.TicksPerSecond * 5
            sp_PwAreComplex = True
            sp_PwBeforeRepeat = 10
            ' TimeSpan.TicksPerDay is 864,000,000,000; 42 days gives 36,288,000,000,000 ticks, and
            ' the minimum age of 2 days on the next line gives 1,728,000,000,000.
            sp_PwMaxAge = TimeSpan.TicksPerDay * 42
            sp_PwMinAge = TimeSpan.TicksPerDay * 2
            sp_PwMaxLength = 14
            sp_PwMinLength = 6
            sp_SessionTimeout = TimeSpan.TicksPerMinute * 20
        End Sub

        ''' <summary>
        ''' This is called by the application when it starts.
        ''' It assigns the SecurityBasics module properties.
        ''' </summary>
        Public Shared Sub RetrieveSecurityPreferences()
            ' Temporary instance disposed by the Using block once the values have been copied into
            ' the module.
            Using secPref As New SFSPreferencesBO
                With secPref
                    ' Passing 0 skips the project filter, so all rows are loaded and a row is
                    ' created if the table is empty; the values copied below come from whichever
                    ' row is current after the load.
                    .FillAll(0)
                    ' Each tick count becomes a TimeSpan through the tick constructor; for
                    ' example, 50,000,000 ticks becomes 5 seconds. Integer and Boolean fields are
                    ' copied unchanged.
                    SecurityBasics.InvalidLoginRetryDelay = New TimeSpan(.sp_WaitTimeAfterLoginFailure)
                    SecurityBasics.MaximumInvalidLoginAttempts = .sp_MaxInvalidLoginAttempts
                    SecurityBasics.MaximumInvalidLoginAttemptsTime = New TimeSpan(.sp_MaxInvalidLoginAttemptsTime)
                    SecurityBasics.PasswordMaximumAge = New TimeSpan(.sp_PwMaxAge)
                    SecurityBasics.PasswordMinimumAge = New TimeSpan(.sp_PwMinAge)
                    SecurityBasics.PasswordMaximumLength = .sp_PwMaxLength
                    SecurityBasics.PasswordMinimumLength = .sp_PwMinLength
                    SecurityBasics.PasswordMustBeComplex = .sp_PwAreComplex
                    SecurityBasics.UniquePasswordsBeforeRepeat = .sp_PwBeforeRepeat
                    SecurityBasics.SessionTimeout = New TimeSpan(.sp_SessionTimeout)
                    SecurityBasics.AllowWindowsAuth = .sp_AllowWindowsAuth
                End With
            End Using
        End Sub

#End Region

    End Class

End Namespace
