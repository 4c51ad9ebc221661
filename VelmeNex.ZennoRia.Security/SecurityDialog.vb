' Declares the designer-side fields of a security dialog form built on StandardForm: two controls,
' public localization key constants, per-instance state and two shared flags; no logic runs here.
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Security.BusinessObjects

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SecurityDialog
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events with Handles clauses, and Friend
    ''' exposes them throughout the assembly.
    ''' </summary>
    Friend WithEvents ThemedGroupBox4 As UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

#Region "FIELDS"

#Region "CONSTANTS"

#Region "LOCALIZATION"
    ''' <summary>
    ''' Being Public Const, these values are compiled into any code that references them.
    ''' </summary>
    Public Const LOCALIZATION_DESCRIPTION_PREFIX As String = "SEC_"
    Public Const LOCALIZATION_DESCRIPTION_MODIFIER As String = "_DESC"
#End Region

#End Region

#Region "PRIVATE"

#Region "VARIABLES"

    Private _Count1 As Integer
    Private _Count2 As Integer
    Private _Count3 As Integer
    Private _CurrentSecurityItem As SecurityItem
    Private _ProjectPK As Integer
    Private _ProjectPermissions As CreatePermissionEditor
    Private _ProjectProperties As ShowProjectPropertiesDeleg

    'Static/Shared Variables
    Private Shared _ShowPermissions As Boolean
    ''' <summary>
    ''' Shared, so this flag is common to every SecurityDialog instance and keeps its value after a
    ''' dialog closes.
    ''' </summary>
    Private Shared _ShowRestrictionSets As Boolean

#End Region

#End Region

#End Region

End Class
