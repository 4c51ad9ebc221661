' Stand-in for the framework's security primitives (namespace VelmeNex.ZennoRia.Security). They live
' here, not in the Security project, because the Business layer's own signatures take a PermissionInfo.
Namespace VelmeNex.ZennoRia.Security

    ''' <summary>What a user may do with a permission key. The values are stored as integers.</summary>
    Public Enum PermissionAction
        <Tools.EnumDisplayValue("Blocked")> Blocked = 0
        <Tools.EnumDisplayValue("Read Only")> [ReadOnly] = 1
        <Tools.EnumDisplayValue("Granted")> Granted = 2
    End Enum

    ''' <summary>What the program shows in place of something the user may not see.</summary>
    Public Enum DeniedActions
        <Tools.EnumDisplayValue("None")> None = 0
        <Tools.EnumDisplayValue("Message")> Message = 1
        <Tools.EnumDisplayValue("Message Key")> MessageKey = 2
        <Tools.EnumDisplayValue("Replacement")> Replacement = 3
    End Enum

    ''' <summary>Marks a control whose use depends on a permission.</summary>
    Public Interface ISecurityControl
    End Interface

    ''' <summary>The result of a permission check: the action and how a denial is shown.</summary>
    <Serializable()>
    Public Class PermissionInfo

        Private Shared ReadOnly _GrantedInfo As New PermissionInfo(PermissionAction.Granted)

        Public Sub New(ByVal Action As PermissionAction)
            Me.New(Action, DeniedActions.None, String.Empty)
        End Sub

        Public Sub New(ByVal Action As PermissionAction, ByVal DeniedAction As DeniedActions, ByVal BlockedMsgOrKey As String)
            Me.Action = Action
            Me.DeniedAction = DeniedAction
            Me.BlockedMsgOrKey = BlockedMsgOrKey
        End Sub

        Public Shared ReadOnly Property GrantedInfo() As PermissionInfo
            Get
                Return _GrantedInfo
            End Get
        End Property

        Public ReadOnly Property Action() As PermissionAction
        Public ReadOnly Property DeniedAction() As DeniedActions
        Public ReadOnly Property BlockedMsgOrKey() As String

    End Class

End Namespace
