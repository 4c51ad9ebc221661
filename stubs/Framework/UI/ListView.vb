' Stand-in for the framework's ListView in VelmeNex.ZennoRia.UI.Windows.Forms: a list that fills itself
' from a business object (the settings in UI.ListViewPopulationSettings), one item a row.
Namespace VelmeNex.ZennoRia.UI.Windows.Forms

    ''' <summary>A list that fills itself from a business object, one item a row.</summary>
    Public Class ListView
        Inherits System.Windows.Forms.ListView

        Public Event ListPopulating(ByVal e As UI.ListPopulatingEventArgs)
        Public Event RowPopulating(ByVal e As RowPopulatingEventArgs)

        Public Property ParentContainer As ContainerControl
        Public Property PopulationDataSourceSettings As UI.ListViewPopulationSettings
        Public Property PopulateOnFormLoad As UI.PopulateOnLoadOptions

        ''' <summary>Calls the settings' fill method with these arguments and fills the items again.</summary>
        Public Sub Requery(ByVal ParamArray Args() As Object)
            Throw New NotImplementedException("ListView.Requery: populating the list from a business object is issue 9.")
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
