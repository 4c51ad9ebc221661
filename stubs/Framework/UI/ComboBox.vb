' Stand-in for the framework's ComboBox in VelmeNex.ZennoRia.UI.Windows.Forms: a drop-down list that fills
' itself when its form loads, from an enum or from a business object, each item a row of "Value" and
' "Description" (the shape of Tools.Common.BuildDataTableFromEnum's table, which the editors put in its place).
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
        ''' <summary>Shows an enum member's name as words ("ReadOnly" as "Read Only").</summary>
        Public Property EnumSeparatePascalCase As Boolean
        Public Property PopulationDataSourceSettings As UI.ListPopulationSettings
        ''' <summary>An extra first item, e.g. "(none)" with value 0.</summary>
        Public ReadOnly Property TopMostItem As New ComboBoxTopMostItem

        ''' <summary>The ParentFormLoading handlers run, then the list fills itself.</summary>
        Private Sub OnParentFormLoading() Implements IParentFormLoading.OnParentFormLoading
            RaiseEvent ParentFormLoading()
            Select Case PopulationType
                Case UI.ListPopulationType.Enum
                    PopulateFromEnum()
                Case UI.ListPopulationType.BusinessObject
                    PopulateFromBusinessObject()
            End Select
        End Sub

        ''' <summary>One item a member of the enum PopulationEnumName names, its value the member's number.</summary>
        Private Sub PopulateFromEnum()
            Dim enumType As Type = UI.ListPopulationSettings.FindType(PopulationEnumName)
            Dim table As DataTable = NewTable([Enum].GetUnderlyingType(enumType))
            For Each member As [Enum] In [Enum].GetValues(enumType)
                Dim name As String = member.ToString()
                table.Rows.Add(Convert.ChangeType(member, [Enum].GetUnderlyingType(enumType)), If(EnumSeparatePascalCase, System.Text.RegularExpressions.Regex.Replace(name, "(?<=[a-z0-9])(?=[A-Z])", " "), name))
            Next
            ShowList(table)
        End Sub

        ''' <summary>One item a row of the business object PopulationDataSourceSettings fills (ListPopulating
        ''' sets the fill method's arguments): its value the ValueMember field, its text FormatString over the
        ''' DisplayFieldNames.</summary>
        Private Sub PopulateFromBusinessObject()
            Dim settings As UI.ListPopulationSettings = PopulationDataSourceSettings
            Dim businessObject As Business.BusinessLayer = settings.Fill(Sub(e) RaiseEvent ListPopulating(e))
            Dim valueColumn As DataColumn = businessObject.CurrentDataTable.Columns(settings.ValueMember)
            Dim table As DataTable = NewTable(If(valueColumn Is Nothing, GetType(Object), valueColumn.DataType))
            For Each row As Business.BusinessLayer In businessObject.GetEnumerable()
                table.Rows.Add(row.FieldValue(settings.ValueMember), String.Format(settings.FormatString, settings.DisplayValues(row)))
            Next
            ShowList(table)
        End Sub

        ''' <summary>An empty list of values of this type, with TopMostItem first when it has a text.</summary>
        Private Function NewTable(ByVal ValueType As Type) As DataTable
            Dim table As New DataTable()
            table.Columns.Add("Value", ValueType)
            table.Columns.Add("Description", GetType(String))
            If Not String.IsNullOrEmpty(TopMostItem.TopMostDescription) Then table.Rows.Add(Convert.ChangeType(TopMostItem.TopMostValue, ValueType), TopMostItem.TopMostDescription)
            Return table
        End Function

        Private Sub ShowList(ByVal Table As DataTable)
            ValueMember = "Value"
            DisplayMember = "Description"
            DataSource = Table
        End Sub

        ''' <summary>The value of the selected item. Setting it selects the item whose value equals it once
        ''' converted to that value's type (an enum member finds its number, "0" finds 0), or no item.</summary>
        Public Shadows Property SelectedValue As Object
            Get
                Return MyBase.SelectedValue
            End Get
            Set(ByVal Value As Object)
                For i As Integer = 0 To Items.Count - 1
                    Dim itemValue As Object = FilterItemOnProperty(Items(i), ValueMember)
                    If Value IsNot Nothing AndAlso itemValue IsNot Nothing AndAlso itemValue.Equals(Convert.ChangeType(Value, itemValue.GetType())) Then
                        SelectedIndex = i
                        Return
                    End If
                Next
                SelectedIndex = -1
            End Set
        End Property
    End Class

    Public Class ComboBoxTopMostItem
        Public Property TopMostDescription As String
        Public Property TopMostValue As String
    End Class

End Namespace
