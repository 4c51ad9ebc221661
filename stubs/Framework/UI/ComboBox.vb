' Stand-in for the framework's ComboBox in VelmeNex.ZennoRia.UI.Windows.Forms: a drop-down list that fills
' itself when its form loads.
Namespace VelmeNex.ZennoRia.UI.Windows.Forms

    ''' <summary>A drop-down list that fills itself from an enum (by type name) or a business object.</summary>
    Public Class ComboBox
        Inherits System.Windows.Forms.ComboBox
        Implements IParentFormLoading

        Public Event ParentFormLoading()
        Public Event ListPopulating(ByVal e As UI.ListPopulatingEventArgs)

        Public Property ParentContainer As ContainerControl
        Public Property IgnoreManageReadOnlyState As Boolean
        Public Property BusinessObjectEvaluated As Boolean
        Public Property PopulationType As UI.ListPopulationType
        Public Property PopulationEnumName As String
        Public Property EnumSeparatePascalCase As Boolean
        Public Property PopulationDataSourceSettings As UI.ListPopulationSettings
        ''' <summary>An extra first item, e.g. "(none)" with value 0.</summary>
        Public ReadOnly Property TopMostItem As New ComboBoxTopMostItem

        Private Sub OnParentFormLoading() Implements IParentFormLoading.OnParentFormLoading
            RaiseEvent ParentFormLoading()
        End Sub
    End Class

    Public Class ComboBoxTopMostItem
        Public Property TopMostDescription As String
        Public Property TopMostValue As String
    End Class

End Namespace
