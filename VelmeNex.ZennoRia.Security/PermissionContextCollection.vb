''' <summary>
''' Contains a collection of PermissionContext objects that represent the differences in permissions
''' depending on time of day, day of the week, and the workstation.
''' </summary>
''' <remarks>This collection is designed to help the developer ensure that rulesets do not overlap.</remarks>
<Serializable()> _
Public Class PermissionContextCollection
    ''' <summary>
    ''' Keeps contexts in the order added. Add accepts duplicates and Nothing, and Item throws
    ''' ArgumentOutOfRangeException for an index outside the list.
    ''' </summary>
    Private _List As New List(Of PermissionContext)
    ''' <summary>
    ''' Nothing until it is set.
    ''' </summary>
    Private _DefaultPermission As Permission

    ''' <summary>
    ''' Gets or Sets the Default Permission if no PermissionContext objects match.
    ''' </summary>
    Public Property DefaultPermission() As Permission
        Get
            Return _DefaultPermission
        End Get
        Set(ByVal Value As Permission)
            _DefaultPermission = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets the PermissionContext in the collection at the provided index.
    ''' </summary>
    ''' <param name="Index">The zero based index of the item to be fetched.</param>
    ''' <value></value>
    ''' <returns>The PermissionContext at the supplied index</returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As PermissionContext
        Get
            Return _List.Item(Index)
        End Get
    End Property

    ''' <summary>
    ''' Adds a Permission Context to the collection.
    ''' </summary>
    ''' <param name="Item">The Permission Context to be added.</param>
    ''' <remarks></remarks>
    Public Sub Add(ByVal Item As PermissionContext)
        _List.Add(Item)
    End Sub

    ''' <summary>
    ''' Removes all items from this collection.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Clear()
        _List.Clear()
    End Sub

    ''' <summary>
    ''' Removes the PermissionContext from the collection.
    ''' </summary>
    ''' <param name="Item">The Permission Context to be removed.</param>
    ''' <remarks></remarks>
    Public Sub Remove(ByVal Item As PermissionContext)
        ' PermissionContext does not override Equals, so this removes the first entry that is the
        ' same instance. An item not in the list is ignored.
        _List.Remove(Item)
    End Sub
End Class
