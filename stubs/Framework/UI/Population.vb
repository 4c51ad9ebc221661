' Stand-in for the framework's VelmeNex.ZennoRia.UI list-population settings, their enums and events,
' which the ComboBox and ListView stand-ins (UI.Windows.Forms) carry; the settings fill the business
' object a list shows.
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

        ''' <summary>A new business object of BusinessObjectType, filled by the method MethodToExecute names
        ''' ("Name;Type1,Type2") with these arguments, which the Populating handler may set or change.</summary>
        Friend Function Fill(ByVal Populating As Action(Of ListPopulatingEventArgs), ByVal ParamArray Args() As Object) As Business.BusinessLayer
            Dim method As String() = MethodToExecute.Split(";"c)
            Dim types As Type() = If(method.Length > 1 AndAlso method(1).Length > 0, method(1).Split(","c).Select(Function(n) FindType(n.Trim())).ToArray(), New Type() {})
            Dim e As New ListPopulatingEventArgs(types)
            For i As Integer = 0 To Math.Min(Args.Length, types.Length) - 1
                e.Parameters(i).Value = Args(i)
            Next
            Populating(e)
            Dim businessObject As Business.BusinessLayer = DirectCast(Activator.CreateInstance(FindType(BusinessObjectType)), Business.BusinessLayer)
            businessObject.GetType().GetMethod(method(0), types).Invoke(businessObject, e.Parameters.Select(Function(p) If(p.Value Is Nothing, Nothing, Convert.ChangeType(p.Value, p.ParameterType))).ToArray())
            Return businessObject
        End Function

        ''' <summary>The DisplayFieldNames' values of the current row, for FormatString's placeholders.</summary>
        Friend Function DisplayValues(ByVal Row As Business.BusinessLayer) As Object()
            Return DisplayFieldNames.Select(Function(f) Row.FieldValue(f)).ToArray()
        End Function

        ''' <summary>A type by its full name, in any loaded assembly.</summary>
        Friend Shared Function FindType(ByVal Name As String) As Type
            Return If(Type.GetType(Name), AppDomain.CurrentDomain.GetAssemblies().Select(Function(a) a.GetType(Name)).First(Function(t) t IsNot Nothing))
        End Function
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
