' Stand-in for the framework's VelmeNex.ZennoRia.Business.BusinessLayerBase and BusinessLayer, the base
' classes of the business objects. The in-memory part is here: the typed CurrentDataTable, the view with
' filter, sort and current-row position, navigation, broken rules. Database access, saving and the
' editing life cycle are declared with the signatures the business objects use and throw until
' issue 5 implements them on SQLite.

Namespace VelmeNex.ZennoRia.Business

    ''' <summary>A table of rows, a view over it and the position of the current row in that view.</summary>
    <Serializable()>
    Public MustInherit Class BusinessLayerBase
        Inherits Component
        Implements System.Runtime.Serialization.ISerializable

        Private _View As DataView
        Private _Position As Integer
        Private _ShowDeletedRows As Boolean

        Protected Sub New()
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            CurrentDataTable = CType(info.GetValue("CurrentDataTable", GetType(DataTable)), DataTable)
        End Sub

        Public Overridable Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
            info.AddValue("CurrentDataTable", CurrentDataTable)
        End Sub

        ''' <summary>The columns of the empty table used before any fill.</summary>
        Protected MustOverride Function CreateTableSchema() As DataColumn()

        Public MustOverride ReadOnly Property PrimaryKeyFields As String()

        ''' <summary>The rows of the business object, at first an empty table of CreateTableSchema's columns.
        ''' Setting it replaces the rows (in a view with no filter or sort) and makes the first row current.</summary>
        Protected Friend Property CurrentDataTable As DataTable
            Get
                Return View.Table
            End Get
            Set(ByVal Value As DataTable)
                _View = New DataView(Value, String.Empty, String.Empty, RowStates)
                _Position = 0
            End Set
        End Property

        Private ReadOnly Property View As DataView
            Get
                If _View Is Nothing Then
                    Dim table As New DataTable(Me.GetType().Name)
                    table.Columns.AddRange(CreateTableSchema())
                    CurrentDataTable = table
                End If
                Return _View
            End Get
        End Property

        Private ReadOnly Property RowStates As DataViewRowState
            Get
                Return If(_ShowDeletedRows, DataViewRowState.CurrentRows Or DataViewRowState.Deleted, DataViewRowState.CurrentRows)
            End Get
        End Property

        ''' <summary>The current row, Nothing when the view is empty.</summary>
        Public ReadOnly Property CurrentRow As DataRow
            Get
                If _Position < 0 OrElse _Position >= View.Count Then Return Nothing
                Return View(_Position).Row
            End Get
        End Property

        ''' <summary>Any column of the current row, also one only the fill query returned.</summary>
        Default Public Property Item(ByVal FieldName As String) As Object
            Get
                Return CurrentRow(FieldName)
            End Get
            Set(ByVal Value As Object)
                CurrentRow(FieldName) = Value
            End Set
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return View.Count
            End Get
        End Property

        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return Count = 0
            End Get
        End Property

        Public Function MoveFirst() As Boolean
            _Position = 0
            Return Count > 0
        End Function

        Public Function MoveNext() As Boolean
            If _Position + 1 >= Count Then Return False
            _Position += 1
            Return True
        End Function

        ''' <summary>A DataView row filter on the rows; the current row stays current when it passes it.</summary>
        Public Property Filter As String
            Get
                Return View.RowFilter
            End Get
            Set(ByVal Value As String)
                ChangeView(Sub() View.RowFilter = Value)
            End Set
        End Property

        ''' <summary>A DataView sort on the rows; the current row stays current.</summary>
        Public Property Sort As String
            Get
                Return View.Sort
            End Get
            Set(ByVal Value As String)
                ChangeView(Sub() View.Sort = Value)
            End Set
        End Property

        ''' <summary>Keeps deleted rows in the view, so a walk that deletes each row can go on.</summary>
        Public Property ShowDeletedRows As Boolean
            Get
                Return _ShowDeletedRows
            End Get
            Set(ByVal Value As Boolean)
                _ShowDeletedRows = Value
                ChangeView(Sub() View.RowStateFilter = RowStates)
            End Set
        End Property

        Private Sub ChangeView(ByVal Change As Action)
            Dim row As DataRow = CurrentRow
            Change()
            _Position = 0
            If row IsNot Nothing Then SeekRow(Function(r) r Is row)
        End Sub

        Private Function SeekRow(ByVal Match As Func(Of DataRow, Boolean)) As Boolean
            For i As Integer = 0 To View.Count - 1
                If Match(View(i).Row) Then
                    _Position = i
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>Makes the first row of the view that matches a DataView expression current.</summary>
        Public Function Seek(ByVal FilterExpression As String) As Boolean
            Dim matches As New HashSet(Of DataRow)(CurrentDataTable.Select(FilterExpression, String.Empty, View.RowStateFilter))
            Return SeekRow(AddressOf matches.Contains)
        End Function

        ''' <summary>Makes the row with this primary key current (in memory, no database).</summary>
        Public Function SeekToPrimaryKey(ByVal PrimaryKey As Object) As Boolean
            Dim column As DataColumn = CurrentDataTable.Columns(PrimaryKeyFields(0))
            Dim key As Object = Convert.ChangeType(PrimaryKey, column.DataType)
            Return SeekRow(Function(r) r.RowState <> DataRowState.Deleted AndAlso key.Equals(r(column)))
        End Function

        ''' <summary>The business object itself, positioned on each row of the view in turn.</summary>
        Public Iterator Function GetEnumerable() As IEnumerable
            For i As Integer = 0 To Count - 1
                _Position = i
                Yield Me
            Next
        End Function

        ''' <summary>Copies the rows of another business object into this one.</summary>
        Public Sub CopyDataFrom(ByVal Source As BusinessLayerBase, ByVal CloneType As BusinessCloneDataType)
            Dim rows As IEnumerable(Of DataRow)
            If CloneType = BusinessCloneDataType.ClearAndFillFromDefaultView Then
                CurrentDataTable.Clear()
                rows = Source.View.Cast(Of DataRowView)().Select(Function(v) v.Row).ToList()
            Else
                rows = Source.CurrentDataTable.Rows.Cast(Of DataRow)().ToList()
            End If
            For Each row As DataRow In rows
                CurrentDataTable.ImportRow(row)
            Next
            _Position = 0
        End Sub

        ''' <summary>The controls bound to this business object (kept for the binding of issue 7).</summary>
        Protected Friend ReadOnly Property BoundControls As New List(Of System.Windows.Forms.Control)

        Public Sub AddToListOfBoundControls(ByVal BoundControl As System.Windows.Forms.Control)
            If Not BoundControls.Contains(BoundControl) Then BoundControls.Add(BoundControl)
        End Sub

        Public Sub RemoveFromListOfBoundControls(ByVal BoundControl As System.Windows.Forms.Control)
            BoundControls.Remove(BoundControl)
        End Sub

    End Class

    ''' <summary>A business object over one table or view of a data source.</summary>
    <Serializable()>
    Public MustInherit Class BusinessLayer
        Inherits BusinessLayerBase

        Public Event CheckRulesOnCurrentRow(ByVal e As CheckRulesEventArgs)
        Public Event SetDefaultValues()
        Public Event ParentFormLoading()

        Protected Sub New()
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#Region " Description of the table "

        Public Overridable Property RequiredFields As New RequiredFieldsCollection
        Public Overridable Property ParentRelationship As IBusinessParentRelationship
        ''' <summary>The bracketed column list, "[a],[b],...", that goes into SQL text.</summary>
        Protected MustOverride ReadOnly Property AllFieldNames As String
        Public MustOverride ReadOnly Property Database As String
        Public MustOverride ReadOnly Property TableName As String
        Public MustOverride ReadOnly Property TableSchema As String
        Public MustOverride ReadOnly Property AllFieldsList As List(Of String)
        Public MustOverride ReadOnly Property FieldDbTypes As Dictionary(Of String, DbType)
        Public MustOverride ReadOnly Property FieldEnums As BusinessLayerFieldEnumDictionary
        Public MustOverride ReadOnly Property FieldLengths As Dictionary(Of String, Integer)
        ''' <summary>System.Data.SqlDbType codes per column.</summary>
        Public MustOverride ReadOnly Property FieldNativeDbTypes As Dictionary(Of String, Integer)
        Public MustOverride ReadOnly Property FieldPermissionKeys As Dictionary(Of String, String)
        Public MustOverride Function GetFieldEnumType() As Type
        Protected MustOverride Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As Security.PermissionInfo) As CheckFieldSecurityEventArgsBase
        Protected MustOverride Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
        ''' <summary>Read-and-set per type: False on the first read only.</summary>
        Protected MustOverride ReadOnly Property AreCustomDescriptorsEvaluated As Boolean
        Protected MustOverride ReadOnly Property PropertyDescriptors As PropertyDescriptorDictionary

        ''' <summary>Descriptors for bindable properties that are not columns; the base has none.</summary>
        Protected Overridable Function GetCustomBindablePropertyDescriptors() As FieldPropertyDescriptor()
            Return New FieldPropertyDescriptor() {}
        End Function

        Protected ReadOnly Property TableNameAndSchema As String
            Get
                Return "[" & TableSchema & "].[" & TableName & "]"
            End Get
        End Property

#End Region

#Region " Settings "

        Public Property DataSourceKey As String
        Public Property UpdateConcurrencyType As Data.ConcurrencyTypeOptions
        Public Property RowVersionOrTimestampColumn As String
        Public Property FieldsToExcludeFromInsert As String() = {}
        Public Property FieldsToExcludeFromUpdate As String() = {}
        Public Property ParentBusinessObject As BusinessLayer
        Public Property ParentContainer As System.Windows.Forms.ContainerControl
        Public Property SynchronizingObject As ISynchronizeInvoke
        Public Property InitializationPriority As Integer
        Public Property EditingState As BusinessEditingState

#End Region

#Region " Data access (issue 5) "

        Private Shared Function NotYet(ByVal What As String) As NotImplementedException
            Return New NotImplementedException("BusinessLayer." & What & " needs the data source on SQLite: issue 5.")
        End Function

        ''' <summary>Runs the SELECT and replaces CurrentDataTable with its result (the reader's columns).</summary>
        Protected Sub FillDataTable(ByVal Command As SqlCommand)
            Throw NotYet("FillDataTable")
        End Sub

        Protected Sub FillDataTable(ByVal SelectStatement As String)
            Throw NotYet("FillDataTable")
        End Sub

        Public Sub FillByPrimaryKey(ByVal PrimaryKey As Integer)
            Throw NotYet("FillByPrimaryKey")
        End Sub

        Public Sub FillByParentPrimaryKey(ByVal ParentPrimaryKey As Integer)
            Throw NotYet("FillByParentPrimaryKey")
        End Sub

        Protected Function ExecuteScalar(ByVal Command As SqlCommand) As Object
            Throw NotYet("ExecuteScalar")
        End Function

        Protected Function ExecuteNonQuery(ByVal Command As SqlCommand) As Integer
            Throw NotYet("ExecuteNonQuery")
        End Function

#End Region

#Region " Editing (issue 5) "

        ''' <summary>Adds a row with defaults and a temporary key, and enters the Adding state.</summary>
        Public Sub Add()
            Throw NotYet("Add")
        End Sub

        Public Sub NewRow()
            Throw NotYet("NewRow")
        End Sub

        Public Sub Edit()
            Throw NotYet("Edit")
        End Sub

        ''' <summary>Marks the current row deleted; returns the number of rows deleted (0 when declined).
        ''' The callers fit "DeferSave = False: write the delete at once".</summary>
        Public Function DeleteCurrentRow(Optional ByVal DeferSave As Boolean = True) As Integer
            Throw NotYet("DeleteCurrentRow")
        End Function

        Public Function Save() As Data.SaveUndoResult
            Throw NotYet("Save")
        End Function

        Public Function Undo(ByVal UndoType As BusinessUndoType) As Data.SaveUndoResult
            Throw NotYet("Undo")
        End Function

        ''' <summary>Checks the required fields and raises CheckRulesOnCurrentRow without saving; True when
        ''' no rule is broken. What the Boolean one caller passes (True) selects is not plain from the files.</summary>
        Public Function CheckRulesOnRow() As Boolean
            Throw NotYet("CheckRulesOnRow")
        End Function

        Public Function CheckRulesOnRow(ByVal Choice As Boolean) As Boolean
            Throw NotYet("CheckRulesOnRow")
        End Function

        Public ReadOnly Property IsDirty As Boolean
            Get
                Return CurrentDataTable.GetChanges() IsNot Nothing
            End Get
        End Property

        Protected Overridable Sub OnBeforeDelete(ByVal e As BeforeDeleteEventArgs)
            ' A hook for the business objects; the base has nothing to do before a delete.
        End Sub

        Protected Overridable Sub OnBeforeSave(ByVal e As BeforeSaveUndoEventArgs)
            ' A hook for the business objects; the base has nothing to do before a save.
        End Sub

        Protected Overridable Sub OnAfterSave(ByVal e As AfterSaveUndoEventArgs)
            ' A hook for the business objects; the base has nothing to do after a save.
        End Sub

        ''' <summary>Called after a fill replaced CurrentDataTable: the first row becomes current.</summary>
        Protected Overridable Sub OnCurrentDataTableRefilled()
            MoveFirst()
        End Sub

#End Region

#Region " Broken rules "

        Public ReadOnly Property BrokenRules As New BrokenRulesCollection

        Protected Sub AddBrokenRule(ByVal Field As [Enum], ByVal ErrorMessage As String)
            AddBrokenRule(Field.ToString(), ErrorMessage)
        End Sub

        ''' <summary>Adds a rule with a literal message, unless the same rule is there already.</summary>
        Protected Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
            AddRule(New BrokenRule(FieldName, ErrorMessage, String.Empty))
        End Sub

        Protected Sub AddBrokenRuleByKey(ByVal Field As [Enum], ByVal ErrorMessageKey As String)
            AddBrokenRuleByKey(Field.ToString(), ErrorMessageKey)
        End Sub

        ''' <summary>Adds a rule whose message is the key's text, prefixed with the field name.</summary>
        Protected Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
            AddRule(New BrokenRule(FieldName, FieldName & ": " & UI.Localization.RetrieveTextValue(ErrorMessageKey), ErrorMessageKey))
        End Sub

        Private Sub AddRule(ByVal Rule As BrokenRule)
            If Not BrokenRules.Any(Function(r) r.FieldName = Rule.FieldName AndAlso r.Description = Rule.Description) Then BrokenRules.Add(Rule)
        End Sub

#End Region

    End Class

End Namespace
