' Stand-in for the framework's VelmeNex.ZennoRia.Business.BusinessLayerBase and BusinessLayer, the base
' classes of the business objects: the typed CurrentDataTable, the view with filter, sort and
' current-row position, navigation, broken rules, and the fills, rule checks and saves that run on the
' data source registered under the business object's DataSourceKey (SQLite, see Data.DataSource).

Namespace VelmeNex.ZennoRia.Business

    ''' <summary>A table of rows, a view over it and the position of the current row in that view.</summary>
    <Serializable()>
    Public MustInherit Class BusinessLayerBase
        Inherits Component
        Implements System.Runtime.Serialization.ISerializable

        Private _View As DataView
        Private _Position As Integer
        Private _ShowDeletedRows As Boolean
        Private _PinnedRow As DataRow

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
                If _View Is Nothing Then CurrentDataTable = NewTable()
                Return _View
            End Get
        End Property

        ''' <summary>An empty table of CreateTableSchema's columns.</summary>
        Friend Function NewTable() As DataTable
            Dim table As New DataTable(Me.GetType().Name)
            table.Columns.AddRange(CreateTableSchema())
            Return table
        End Function

        Private ReadOnly Property RowStates As DataViewRowState
            Get
                Return If(_ShowDeletedRows, DataViewRowState.CurrentRows Or DataViewRowState.Deleted, DataViewRowState.CurrentRows)
            End Get
        End Property

        ''' <summary>The current row, Nothing when the view is empty.</summary>
        Public ReadOnly Property CurrentRow As DataRow
            Get
                If _PinnedRow IsNot Nothing Then Return _PinnedRow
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

        Friend Function SeekRow(ByVal Match As Func(Of DataRow, Boolean)) As Boolean
            For i As Integer = 0 To View.Count - 1
                If Match(View(i).Row) Then
                    _Position = i
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>Makes Row the current row while Work runs, also a row the view does not show (a deleted
        ''' one, or one a filter hides): Save checks and writes each pending row so.</summary>
        Friend Sub WithCurrentRow(ByVal Row As DataRow, ByVal Work As Action)
            Dim outer As DataRow = _PinnedRow
            _PinnedRow = Row
            Try
                Work()
            Finally
                _PinnedRow = outer
            End Try
        End Sub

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

        ''' <summary>Copies the rows of another business object into this one: appended rows keep their state,
        ''' rows filled from the view come in unchanged, as from a fill.</summary>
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
            If CloneType = BusinessCloneDataType.ClearAndFillFromDefaultView Then CurrentDataTable.AcceptChanges()
            _Position = 0
        End Sub

        ''' <summary>The controls bound to this business object.</summary>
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

#Region " Data access "

        Private ReadOnly Property DataSource As Data.DataSource
            Get
                Dim source As Data.DataSource = Nothing
                If Not Data.DataLayer.DataSources.TryGetValue(If(DataSourceKey, String.Empty), source) Then Throw New BusinessLayerException("No data source is registered under the key """ & DataSourceKey & """.")
                Return source
            End Get
        End Property

        ''' <summary>Runs the SELECT and makes its rows the rows of the business object. The table keeps the
        ''' typed columns of CreateTableSchema, whatever the query returns: a query of some of them leaves
        ''' the others DBNull, and a column only the query has (a joined table's, read through Item) is
        ''' added to the table.</summary>
        Protected Sub FillDataTable(ByVal Command As SqlCommand)
            Dim table As DataTable = NewTable()
            DataSource.Fill(Command, table)
            CurrentDataTable = table
            EditingState = BusinessEditingState.Browsing
            OnCurrentDataTableRefilled()
        End Sub

        Protected Sub FillDataTable(ByVal SelectStatement As String)
            FillDataTable(New SqlCommand(SelectStatement))
        End Sub

        Public Sub FillByPrimaryKey(ByVal PrimaryKey As Integer)
            FillWhere(PrimaryKeyFields(0), PrimaryKey)
        End Sub

        Public Sub FillByParentPrimaryKey(ByVal ParentPrimaryKey As Integer)
            FillWhere(ParentRelationship.ForeignKeyField(0), ParentPrimaryKey)
        End Sub

        Private Sub FillWhere(ByVal FieldName As String, ByVal Value As Integer)
            Dim command As New SqlCommand("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE [" & FieldName & "] = @value")
            command.Parameters.AddWithValue("@value", Value)
            FillDataTable(command)
        End Sub

        Protected Function ExecuteScalar(ByVal Command As SqlCommand) As Object
            Return DataSource.ExecuteScalar(Command)
        End Function

        Protected Function ExecuteNonQuery(ByVal Command As SqlCommand) As Integer
            Return DataSource.ExecuteNonQuery(Command)
        End Function

#End Region

#Region " Editing "

        ''' <summary>Adds a row (see NewRow) and enters the Adding state.</summary>
        Public Sub Add()
            NewRow()
            EditingState = BusinessEditingState.Adding
        End Sub

        ''' <summary>Adds a row and makes it current: a temporary key (-1, -2 ... so that each new row has
        ''' one of its own until the database gives it one), the type's default in every other column (they
        ''' are NOT NULL), the foreign key of the parent business object's current row, then the
        ''' SetDefaultValues handlers' values.</summary>
        Public Sub NewRow()
            Dim row As DataRow = CurrentDataTable.NewRow()
            If PrimaryKeyFields.Length = 1 Then
                _TemporaryKey -= 1
                row(PrimaryKeyFields(0)) = _TemporaryKey
            End If
            For Each column As DataColumn In CurrentDataTable.Columns
                If row.IsNull(column) Then row(column) = TypeDefault(column.DataType)
            Next
            Dim parentRow As DataRow = If(ParentBusinessObject Is Nothing OrElse ParentRelationship Is Nothing, Nothing, ParentBusinessObject.CurrentRow)
            If parentRow IsNot Nothing Then
                For i As Integer = 0 To ParentRelationship.ForeignKeyField.Length - 1
                    row(ParentRelationship.ForeignKeyField(i)) = parentRow(ParentRelationship.ParentPrimaryKeyField(i))
                Next
            End If
            CurrentDataTable.Rows.Add(row)
            SeekRow(Function(r) r Is row)
            RaiseEvent SetDefaultValues()
        End Sub

        Private Shared Function TypeDefault(ByVal Type As Type) As Object
            If Type Is GetType(String) Then Return String.Empty
            If Type Is GetType(Date) Then Return Date.Now
            Return If(Type.IsValueType, Activator.CreateInstance(Type), DBNull.Value)
        End Function

        Public Sub Edit()
            EditingState = BusinessEditingState.Editing
        End Sub

        ''' <summary>Marks the current row deleted (a row never saved is dropped) and returns the number of
        ''' rows deleted. With DeferSave False the delete is saved at once and counts only when it was
        ''' written (OnBeforeDelete may cancel it); the callers that pass True, or nothing, save later.</summary>
        Public Function DeleteCurrentRow(Optional ByVal DeferSave As Boolean = True) As Integer
            Dim row As DataRow = CurrentRow
            If row Is Nothing OrElse Not ConfirmDelete() Then Return 0
            row.Delete()
            If Not DeferSave Then Save()
            Return If(DeferSave OrElse row.RowState = DataRowState.Detached, 1, 0)
        End Function

        ''' <summary>Asks the user first when the business object's form shows delete confirmations
        ''' (AutoShowDeleteConfirmation, with its title and message keys); True to go on.</summary>
        Private Function ConfirmDelete() As Boolean
            Dim form As UI.Windows.Forms.StandardForm = TryCast(ParentContainer, UI.Windows.Forms.StandardForm)
            If form Is Nothing OrElse Not form.AutoShowDeleteConfirmation Then Return True
            Return Messaging.MessageForm.ShowMessage(UI.Localization.RetrieveTextValue(form.AutoDeleteTitleKey), UI.Localization.RetrieveTextValue(form.AutoDeleteMessageKey), MessageBoxButtons.YesNo) = Messaging.MessageFunctionType.Yes
        End Function

        ''' <summary>Checks the rules of every added or changed row and calls OnBeforeSave for each; a broken
        ''' rule or a cancel refuses the save (Failed, nothing written). Otherwise writes every pending row
        ''' in one transaction (see WriteRow), accepts the changes and calls OnAfterSave.</summary>
        Public Function Save() As Data.SaveUndoResult
            Dim pending As List(Of DataRow) = CurrentDataTable.Rows.Cast(Of DataRow)().Where(Function(r) r.RowState <> DataRowState.Unchanged).ToList()
            Dim changed As List(Of DataRow) = pending.Where(Function(r) r.RowState <> DataRowState.Deleted).ToList()
            Dim e As New BeforeSaveUndoEventArgs()
            BrokenRules.Clear()
            changed.ForEach(Sub(r) WithCurrentRow(r, Sub() CheckRulesOnRow(False)))
            changed.ForEach(Sub(r) WithCurrentRow(r, Sub() OnBeforeSave(e)))
            If e.Cancel OrElse BrokenRules.Count > 0 Then Return Data.SaveUndoResult.Failed
            Dim source As Data.DataSource = DataSource
            source.Execute("BEGIN")
            Try
                If Not pending.All(Function(r) WriteRow(source, r)) Then
                    source.Execute("ROLLBACK")
                    AddBrokenRule(TableName, "The row was changed or deleted by someone else after it was read.")
                    Return Data.SaveUndoResult.Failed
                End If
                source.Execute("COMMIT")
            Catch
                source.Execute("ROLLBACK")
                Throw
            End Try
            CurrentDataTable.AcceptChanges()
            EditingState = BusinessEditingState.Browsing
            OnAfterSave(New AfterSaveUndoEventArgs())
            Return Data.SaveUndoResult.Success
        End Function

        Private _TemporaryKey As Integer

        ''' <summary>Temporary keys of saved rows and the keys the database gave them; a child business
        ''' object whose ParentBusinessObject this is writes its rows with the new keys.</summary>
        Private ReadOnly _SavedKeys As New Dictionary(Of Object, Object)

        ''' <summary>Writes one pending row with the stand-in's own SQL, its values as parameters; False when
        ''' the UpdateConcurrencyType's check finds the stored row changed or gone. An insert takes the
        ''' identity key; the version column starts at 1 and each update adds one in the database (read
        ''' back, as another writer may have added one too). A deleted row is back in place while
        ''' OnBeforeDelete runs (it reads the row), and stays when that cancels the delete.</summary>
        Private Function WriteRow(ByVal Source As Data.DataSource, ByVal Row As DataRow) As Boolean
            Dim key As String = PrimaryKeyFields(0)
            Dim command As New SqlCommand()
            If Row.RowState = DataRowState.Deleted Then
                Row.RejectChanges()
                Dim e As New BeforeDeleteEventArgs()
                WithCurrentRow(Row, Sub() OnBeforeDelete(e))
                If e.Cancel Then Return True
                Row.Delete()
                command.CommandText = "DELETE FROM " & TableNameAndSchema & WhereUnchanged(command, Row)
                Return Source.ExecuteNonQuery(command) > 0 OrElse UpdateConcurrencyType = Data.ConcurrencyTypeOptions.None
            End If
            If ParentBusinessObject IsNot Nothing AndAlso ParentRelationship IsNot Nothing Then
                For Each field As String In ParentRelationship.ForeignKeyField
                    Dim savedKey As Object = Nothing
                    If ParentBusinessObject._SavedKeys.TryGetValue(Row(field), savedKey) Then Row(field) = savedKey
                Next
            End If
            Dim added As Boolean = Row.RowState = DataRowState.Added
            Dim version As DataColumn = VersionColumn
            Dim excluded As String() = If(added, FieldsToExcludeFromInsert, FieldsToExcludeFromUpdate)
            Dim fields As List(Of String) = AllFieldsList.Where(Function(f) f <> key AndAlso Not excluded.Contains(f)).ToList()
            If added Then
                If version IsNot Nothing Then Row(version) = 1
                command.CommandText = "INSERT INTO " & TableNameAndSchema & " ([" & String.Join("],[", fields) & "]) VALUES (" & String.Join(",", fields.Select(Function(f) AddParameter(command, Row(f)))) & ")"
                Source.ExecuteNonQuery(command)
                Dim temporaryKey As Object = Row(key)
                Row(key) = Source.ExecuteScalar(New SqlCommand("SELECT last_insert_rowid()"))
                _SavedKeys(temporaryKey) = Row(key)
                Return True
            End If
            Dim isVersion As Func(Of String, Boolean) = Function(f) version IsNot Nothing AndAlso f = version.ColumnName
            command.CommandText = "UPDATE " & TableNameAndSchema & " SET " & String.Join(",", fields.Select(Function(f) "[" & f & "] = " & If(isVersion(f), "[" & f & "] + 1", AddParameter(command, Row(f))))) & WhereUnchanged(command, Row)
            If Source.ExecuteNonQuery(command) = 0 Then Return UpdateConcurrencyType = Data.ConcurrencyTypeOptions.None
            If version IsNot Nothing Then
                Dim read As New SqlCommand()
                read.CommandText = "SELECT [" & version.ColumnName & "] FROM " & TableNameAndSchema & " WHERE [" & key & "] = " & AddParameter(read, Row(key))
                Row(version) = Source.ExecuteScalar(read)
            End If
            Return True
        End Function

        ''' <summary>The column RowVersionOrTimestampColumn names (in any case), Nothing when it names none.</summary>
        Private ReadOnly Property VersionColumn As DataColumn
            Get
                Return If(String.IsNullOrEmpty(RowVersionOrTimestampColumn), Nothing, CurrentDataTable.Columns(RowVersionOrTimestampColumn))
            End Get
        End Property

        ''' <summary>The WHERE clause that finds the row as it was read: by its key, and as the
        ''' UpdateConcurrencyType asks, by its version too or by all its original values.</summary>
        Private Function WhereUnchanged(ByVal Command As SqlCommand, ByVal Row As DataRow) As String
            Dim fields As New List(Of String) From {PrimaryKeyFields(0)}
            If UpdateConcurrencyType = Data.ConcurrencyTypeOptions.VersionColumn AndAlso VersionColumn IsNot Nothing Then fields.Add(VersionColumn.ColumnName)
            If UpdateConcurrencyType = Data.ConcurrencyTypeOptions.UseOriginalData Then fields = AllFieldsList
            Return " WHERE " & String.Join(" AND ", fields.Select(Function(f) "[" & f & "] IS " & AddParameter(Command, Row(f, DataRowVersion.Original))))
        End Function

        Private Shared Function AddParameter(ByVal Command As SqlCommand, ByVal Value As Object) As String
            Dim name As String = "@p" & Command.Parameters.Count
            Command.Parameters.AddWithValue(name, Value)
            Return name
        End Function

        ''' <summary>Drops the pending changes of the current row (UndoRow) or of all rows and leaves the
        ''' editing state. The rows are then as the last fill or save left them, so
        ''' OnCurrentDataTableRefilled runs again (the first row becomes current).</summary>
        Public Function Undo(ByVal UndoType As BusinessUndoType) As Data.SaveUndoResult
            If UndoType = BusinessUndoType.UndoRow Then
                CurrentRow?.RejectChanges()
            Else
                CurrentDataTable.RejectChanges()
            End If
            EditingState = BusinessEditingState.Browsing
            OnCurrentDataTableRefilled()
            Refresh()
            Return Data.SaveUndoResult.Success
        End Function

        ''' <summary>Checks the current row without saving: its required fields, then the handlers of
        ''' CheckRulesOnCurrentRow. True when no rule is broken. With ClearBrokenRules False the rules
        ''' found before stay (Save checks several rows).</summary>
        Public Function CheckRulesOnRow(Optional ByVal ClearBrokenRules As Boolean = True) As Boolean
            If ClearBrokenRules Then BrokenRules.Clear()
            For Each field As RequiredField In RequiredFields
                Dim value As Object = CurrentRow(field.FieldName)
                If IsDBNull(value) OrElse (TypeOf value Is String AndAlso CStr(value).Trim().Length = 0) Then AddBrokenRuleByKey(field.FieldName, "SFSTText - ErrorProviderRequiredFieldDescKey")
            Next
            RaiseEvent CheckRulesOnCurrentRow(New CheckRulesEventArgs())
            Return BrokenRules.Count = 0
        End Function

        Public ReadOnly Property IsDirty As Boolean
            Get
                Return CurrentDataTable.Rows.Cast(Of DataRow)().Any(Function(r) r.RowState <> DataRowState.Unchanged)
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
