' Stand-in for the framework's VelmeNex.ZennoRia.Tools helpers that the product calls.

Namespace VelmeNex.ZennoRia.Tools

    ''' <summary>The readable text of an enum member.</summary>
    <AttributeUsage(AttributeTargets.Field)>
    Public Class EnumDisplayValueAttribute
        Inherits Attribute

        Public Sub New(ByVal DisplayValue As String)
            Me.DisplayValue = DisplayValue
        End Sub

        Public ReadOnly Property DisplayValue() As String
    End Class

    Public NotInheritable Class Common

        ''' <summary>The EnumDisplayValue text of a member, else its name.</summary>
        Public Shared Function GetEnumDisplayValue(ByVal Value As [Enum]) As String
            Dim field As FieldInfo = Value.GetType().GetField(Value.ToString())
            If field Is Nothing Then Return Value.ToString()
            Dim attr = CType(Attribute.GetCustomAttribute(field, GetType(EnumDisplayValueAttribute)), EnumDisplayValueAttribute)
            Return If(attr Is Nothing, field.Name, attr.DisplayValue)
        End Function

        ''' <summary>One row a member: "Value" holds its number (as the database stores it), "Description" its display text.</summary>
        Public Shared Function BuildDataTableFromEnum(ByVal EnumType As Type, ByVal Order As System.Windows.Forms.SortOrder) As DataTable
            Dim table As New DataTable(EnumType.Name)
            table.Columns.Add("Value", [Enum].GetUnderlyingType(EnumType))
            table.Columns.Add("Description", GetType(String))
            For Each member As [Enum] In [Enum].GetValues(EnumType)
                table.Rows.Add(Convert.ChangeType(member, [Enum].GetUnderlyingType(EnumType)), GetEnumDisplayValue(member))
            Next
            If Order <> System.Windows.Forms.SortOrder.None Then
                table.DefaultView.Sort = "Description" & If(Order = System.Windows.Forms.SortOrder.Descending, " DESC", " ASC")
                table = table.DefaultView.ToTable()
            End If
            Return table
        End Function

        ''' <summary>True for a network card that has a hardware address of its own (not loopback or a tunnel).</summary>
        Public Shared Function IsValidInterfaceType(ByVal AnInterface As NetworkInterface) As Boolean
            Select Case AnInterface.NetworkInterfaceType
                Case NetworkInterfaceType.Loopback, NetworkInterfaceType.Tunnel, NetworkInterfaceType.Unknown
                    Return False
            End Select
            Return AnInterface.GetPhysicalAddress().GetAddressBytes().Length > 0
        End Function

    End Class

    Public NotInheritable Class Helpers

        ''' <summary>True when Value lies between Low and High (the bounds count when Inclusive).</summary>
        Public Shared Function Between(ByVal Value As IComparable, ByVal Low As IComparable, ByVal High As IComparable, ByVal Inclusive As Boolean) As Boolean
            If Inclusive Then Return Value.CompareTo(Low) >= 0 AndAlso Value.CompareTo(High) <= 0
            Return Value.CompareTo(Low) > 0 AndAlso Value.CompareTo(High) < 0
        End Function

    End Class

End Namespace
