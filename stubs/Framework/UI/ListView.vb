' Stand-in for the framework's ListView in VelmeNex.ZennoRia.UI.Windows.Forms: a list that fills itself
' from a business object (the settings in UI.ListViewPopulationSettings), one item a row.
Namespace VelmeNex.ZennoRia.UI.Windows.Forms

    ''' <summary>A list that fills itself from a business object, one item a row.</summary>
    Public Class ListView
        Inherits System.Windows.Forms.ListView
        Implements IParentFormLoading

        Public Event ListPopulating(ByVal e As UI.ListPopulatingEventArgs)
        Public Event RowPopulating(ByVal e As RowPopulatingEventArgs)

        Public Property ParentContainer As ContainerControl
        Public Property PopulationDataSourceSettings As UI.ListViewPopulationSettings
        ''' <summary>PopulateWithMethodToExecute fills the list when its form loads; with
        ''' PopulateWithFirstBusinessObject the form fills it through Requery.</summary>
        Public Property PopulateOnFormLoad As UI.PopulateOnLoadOptions

        Private Sub OnParentFormLoading() Implements IParentFormLoading.OnParentFormLoading
            If PopulateOnFormLoad = UI.PopulateOnLoadOptions.PopulateWithMethodToExecute AndAlso PopulationDataSourceSettings IsNot Nothing Then Requery()
        End Sub

        ''' <summary>Creates a business object of the settings' BusinessObjectType, calls the fill method
        ''' MethodToExecute names ("Name;Type1,Type2") with these arguments (ListPopulating may set or change
        ''' them), and makes one item of each row: the text of each column from FormatColumns, then the
        ''' RowPopulating handlers' image and texts; the item's Tag is the row's ValueMember.</summary>
        Public Sub Requery(ByVal ParamArray Args() As Object)
            Dim settings As UI.ListViewPopulationSettings = PopulationDataSourceSettings
            Dim method As String() = settings.MethodToExecute.Split(";"c)
            Dim types As Type() = If(method.Length > 1 AndAlso method(1).Length > 0, method(1).Split(","c).Select(Function(n) FindType(n.Trim())).ToArray(), New Type() {})
            Dim e As New UI.ListPopulatingEventArgs(types)
            For i As Integer = 0 To Math.Min(Args.Length, types.Length) - 1
                e.Parameters(i).Value = Args(i)
            Next
            RaiseEvent ListPopulating(e)
            Dim businessObject As Business.BusinessLayer = DirectCast(Activator.CreateInstance(FindType(settings.BusinessObjectType)), Business.BusinessLayer)
            businessObject.GetType().GetMethod(method(0), types).Invoke(businessObject, e.Parameters.Select(Function(p) If(p.Value Is Nothing, Nothing, Convert.ChangeType(p.Value, p.ParameterType))).ToArray())
            BeginUpdate()
            Items.Clear()
            For Each row As Business.BusinessLayer In businessObject.GetEnumerable()
                Dim fields As Object() = settings.DisplayFieldNames.Select(Function(f) FieldValue(row, f)).ToArray()
                Dim values As New RowPopulatingValues()
                For Each column As UI.ListViewPopulationColumn In settings.FormatColumns
                    Dim formatted As Boolean = column.PopulationType = UI.ListViewColumnPopulationType.FormattedString OrElse column.PopulationType = UI.ListViewColumnPopulationType.StandardProperty
                    values.Add(New RowPopulatingValue With {.DisplayValue = If(formatted AndAlso Not String.IsNullOrEmpty(column.FormatString), String.Format(column.FormatString, fields), String.Empty)})
                Next
                Dim rowArgs As New RowPopulatingEventArgs(row, values)
                RaiseEvent RowPopulating(rowArgs)
                Dim item As New ListViewItem(values.Select(Function(v) v.DisplayValue).ToArray()) With {.ImageKey = rowArgs.ImageKey, .Tag = FieldValue(row, settings.ValueMember)}
                Items.Add(item)
            Next
            EndUpdate()
        End Sub

        ''' <summary>A field of the current row: the business object's property of that name (in any case), else its column.</summary>
        Private Shared Function FieldValue(ByVal Row As Business.BusinessLayer, ByVal Field As String) As Object
            Dim found As PropertyInfo = Row.GetType().GetProperty(Field, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            Return If(found Is Nothing, Row(Field), found.GetValue(Row))
        End Function

        ''' <summary>A type by its full name, in any loaded assembly.</summary>
        Private Shared Function FindType(ByVal Name As String) As Type
            Return If(Type.GetType(Name), AppDomain.CurrentDomain.GetAssemblies().Select(Function(a) a.GetType(Name)).First(Function(t) t IsNot Nothing))
        End Function
    End Class

    ''' <summary>One row being added to a ListView: its business object (positioned on the row), image and column texts.</summary>
    Public Class RowPopulatingEventArgs
        Inherits EventArgs

        Public Sub New(ByVal BusinessObject As Business.BusinessLayer, ByVal Values As RowPopulatingValues)
            Me.BusinessObject = BusinessObject
            Me.Values = Values
        End Sub

        Public ReadOnly Property BusinessObject As Business.BusinessLayer
        Public ReadOnly Property Values As RowPopulatingValues
        Public Property ImageKey As String
    End Class

    Public Class RowPopulatingValues
        Inherits List(Of RowPopulatingValue)

        ''' <summary>The value of a list column (0 is the first column).</summary>
        Public Function ItemByColumnIndex(ByVal ColumnIndex As Integer) As RowPopulatingValue
            Return Me(ColumnIndex)
        End Function
    End Class

    Public Class RowPopulatingValue
        Public Property DisplayValue As String
    End Class

End Namespace
