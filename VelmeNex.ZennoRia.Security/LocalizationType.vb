Imports VelmeNex.ZennoRia.Tools


''' <summary>
''' The LocalizationType enum contains values used to determine
''' if an item is a permission or role.
''' </summary>
Public Enum LocalizationType
    ''' <summary>
    ''' The display value is the readable text shown for each kind.
    ''' </summary>
    <EnumDisplayValue("Permission")>
    Permission
    <EnumDisplayValue("Role")>
    Role
End Enum
