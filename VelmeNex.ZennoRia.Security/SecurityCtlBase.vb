Imports VelmeNex.ZennoRia.Base
Imports VelmeNex.ZennoRia.UI.Windows.Forms

''' <summary>
''' Base security control class that handles applicability of its inherited controls based on permissions.
''' </summary>
Public MustInherit Class SecurityCtlBase
    Inherits FocusableConstrainedMessageControl
    Implements ISecurityControl



    ' Wrap the property of Visible so we can force the control to not be hidden.
    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property Visible() As Boolean
        Get
            ' Shadows hides the base Visible only for calls made through this type; a call
            ' through a Control reference goes straight to the base. Browsable(False) keeps it
            ' out of the designer.
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
        End Set
    End Property

End Class
