' Stand-in for the framework's VelmeNex.ZennoRia.UI list-population settings, their enums and events,
' which the ComboBox and ListView stand-ins (UI.Windows.Forms) carry.
Namespace VelmeNex.ZennoRia.UI

    ''' <summary>How a ComboBox fills itself. The files use two names for each way.</summary>
    Public Enum ListPopulationType
        None = 0
        [Enum] = 1
        EnumList = 1
        FromEnum = 1
        BusinessObject = 2
        FromOtherDataSource = 2
    End Enum

    Public Enum ListViewColumnPopulationType
        FormattedString = 0
        StandardProperty = 1
        PopulatedThroughEvent = 2
        NoPopulation = 3
    End Enum

    Public Enum PopulateOnLoadOptions
        PopulateWithMethodToExecute = 0
        PopulateWithFirstBusinessObject = 1
    End Enum

    Public Enum ThemedGroupBoxTitleType
        Text = 0
        BodyOnlyHighCurve
        DividerBar
        EtchedHeading
        FormHeaderTitle
        Line
        ThinHorizonalBar
        VerticalBar
    End Enum

    ''' <summary>What a list fills itself from: a business object type created by name, the fill method
    ''' ("Name;Type1,Type2"), the fields that feed FormatString's placeholders and the value field.</summary>
    Public Class ListPopulationSettings
        Public Property BusinessObjectType As String
        Public Property MethodToExecute As String
        Public ReadOnly Property DisplayFieldNames As New List(Of String)
        Public Property FormatString As String
        Public Property DropDownFormatString As String
        Public Property ValueMember As String
    End Class

    Public Class ListViewPopulationSettings
        Inherits ListPopulationSettings

        ''' <summary>One entry per list column, in column order.</summary>
        Public ReadOnly Property FormatColumns As New ListViewPopulationColumnCollection
    End Class

    Public Class ListViewPopulationColumn
        Public Sub New()
        End Sub

        Public Sub New(ByVal FormatString As String, ByVal PopulationType As ListViewColumnPopulationType)
            Me.FormatString = FormatString
            Me.PopulationType = PopulationType
        End Sub

        Public Property FormatString As String
        Public Property PopulationType As ListViewColumnPopulationType
    End Class

    Public Class ListViewPopulationColumnCollection
        Inherits List(Of ListViewPopulationColumn)

        Public Overloads Sub Add(ByVal FormatString As String, ByVal PopulationType As ListViewColumnPopulationType)
            Add(New ListViewPopulationColumn(FormatString, PopulationType))
        End Sub
    End Class

    ''' <summary>Raised before a list calls its fill method: the handler sets the arguments.</summary>
    Public Class ListPopulatingEventArgs
        Inherits EventArgs

        Public Sub New(ByVal ParameterTypes As IEnumerable(Of Type))
            Parameters = ParameterTypes.Select(Function(t) New ListPopulatingParameter(t)).ToList()
        End Sub

        Public ReadOnly Property Parameters As List(Of ListPopulatingParameter)
    End Class

    Public Class ListPopulatingParameter
        Public Sub New(ByVal ParameterType As Type)
            Me.ParameterType = ParameterType
        End Sub

        Public ReadOnly Property ParameterType As Type
        Public Property Value As Object
    End Class

End Namespace
