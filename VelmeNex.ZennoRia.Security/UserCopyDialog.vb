' Lets the user pick where a source user's settings are copied: to a new user or to an existing
' user from a list. The constructor keeps the project key, which the list's populating handler
' passes to the list's query. It also shows the source user name, which Load then prefixes with a
' localized label. Radio and list events keep the OK button and SelectedUserPK in step, with -1
' meaning no existing user is chosen.
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports VelmeNex.ZennoRia.Security.BusinessObjects

Public Class UserCopyDialog
    Inherits StandardForm

#Region " Windows Form Designer generated code "

    Public Sub New(ProjectPK As Integer, SourceUser As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ghMain.DetailText = SourceUser
        _ProjectPK = ProjectPK
        SecurityDialog.SetImagesOnList(imgList)
    End Sub

#End Region

#Region " Member Variables "
    Private _ProjectPK As Integer
    ''' <summary>
    ''' -1 means no existing user is chosen, as with Create new or an empty selection.
    ''' </summary>
    Private _SelectedUserPK As Integer = -1

#End Region

#Region " Properties "

    Public ReadOnly Property SelectedUserPK() As Integer
        Get
            Return _SelectedUserPK
        End Get
    End Property

#End Region

#Region " Private Methods "
    Private Sub SetOKState()
        ' With Copy existing checked and no row highlighted, OK stays disabled.
        If (rdoCreateNew.Checked = True) OrElse (rdoCopyExisting.Checked = True AndAlso lvUsers.SelectedItems.Count > 0) Then
            cmdOK.Enabled = True
        Else
            cmdOK.Enabled = False
        End If
    End Sub
#End Region

#Region " Control Event Handlers "
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub lvUsers_ListPopulating(ByVal e As ListPopulatingEventArgs) Handles lvUsers.ListPopulating
        ' The project key from the constructor fills the first parameter of the list's query.
        e.Parameters(0).Value = _ProjectPK
    End Sub

    Private Sub lvUsers_RowPopulating(ByVal e As RowPopulatingEventArgs) Handles lvUsers.RowPopulating
        ' The icon key matches an image loaded into imgList by the constructor.
        If CType(e.BusinessObject, SFSUsersBO).us_IsInactive Then
            e.ImageKey = "User Inactive"
        Else
            e.ImageKey = "User"
        End If
    End Sub

    Private Sub lvUsers_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvUsers.SelectedIndexChanged
        SetOKState()

        If lvUsers.SelectedItems.Count > 0 Then
            ' The row's Tag holds the user key, and only the first selected row is read.
            _SelectedUserPK = CInt(lvUsers.SelectedItems.Item(0).Tag)
        Else
            _SelectedUserPK = -1
        End If
    End Sub

    Private Sub rdoCopyExisting_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoCopyExisting.CheckedChanged
        ' Rerunning the selection handler recomputes OK and restores the key from any row still
        ' highlighted.
        lvUsers.Enabled = rdoCopyExisting.Checked
        ' A user still highlighted from before "Create new" is the destination again.
        If rdoCopyExisting.Checked Then lvUsers_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub rdoCreateNew_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoCreateNew.CheckedChanged
        SetOKState()

        If rdoCreateNew.Checked = True Then
            ' A row may stay highlighted while the list is disabled, so the key is cleared
            ' explicitly.
            _SelectedUserPK = -1
        End If
    End Sub

    Private Sub UserCopyDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ghMain.Title = Localization.RetrieveTextValue("SFSTText - User Copy")
        ' DetailText already holds the source user name from the constructor, so the label goes in
        ' front of it.
        ghMain.DetailText = Localization.RetrieveTextValue("SFSTLabel - Source:") & " " & ghMain.DetailText
        rdoCopyExisting.Text = Localization.RetrieveTextValue("SFSTText - CopyExistingUser")
        rdoCreateNew.Text = Localization.RetrieveTextValue("SFSTText - CreateNewUser")
        lvUsers.Columns(1).Text = Localization.RetrieveTextValue("SFSTText - User Name")
        lvUsers.Columns(2).Text = Localization.RetrieveTextValue("SFSTText - Full Name")
    End Sub

    ''' <summary>
    ''' The base handler runs first, then the help topic for this dialog opens.
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        MyBase.OnHelpRequested(hevent)

        'Show appropriate help topic
        SecurityBasics.RequestSecurityHelp(Me, SecurityHelpTopics.UserMaint_CopySettingsDialog)
    End Sub
#End Region

End Class
