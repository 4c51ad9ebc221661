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

        ''' <summary>Fills a business object as the settings say (ListPopulationSettings.Fill, with these
        ''' arguments, which ListPopulating may set or change) and makes one item of each row: each column's
        ''' text is its FormatColumns entry's FormatString over the DisplayFieldNames values, empty without one
        ''' (whatever its population type: UserCopyDialog's NoPopulation columns carry "{0}" and "{1}" under the
        ''' titles User Name and Full Name), then the RowPopulating handlers set the image and any texts; the
        ''' item's Tag is the row's ValueMember.</summary>
        Public Sub Requery(ByVal ParamArray Args() As Object)
            Dim settings As UI.ListViewPopulationSettings = PopulationDataSourceSettings
            Dim businessObject As Business.BusinessLayer = settings.Fill(Sub(e) RaiseEvent ListPopulating(e), Args)
            BeginUpdate()
            Items.Clear()
            For Each row As Business.BusinessLayer In businessObject.GetEnumerable()
                Dim fields As Object() = settings.DisplayValues(row)
                Dim values As New RowPopulatingValues()
                For Each column As UI.ListViewPopulationColumn In settings.FormatColumns
                    values.Add(New RowPopulatingValue With {.DisplayValue = If(String.IsNullOrEmpty(column.FormatString), String.Empty, String.Format(column.FormatString, fields))})
                Next
                Dim rowArgs As New RowPopulatingEventArgs(row, values)
                RaiseEvent RowPopulating(rowArgs)
                Items.Add(New ListViewItem(values.Select(Function(v) v.DisplayValue).ToArray()) With {.ImageKey = rowArgs.ImageKey, .Tag = row.FieldValue(settings.ValueMember)})
            Next
            EndUpdate()
        End Sub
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
