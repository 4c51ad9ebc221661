Public Class RoleCopyDialog

    Private _ProjectPK As Integer
    ''' <summary>
    ''' Holds -1 whenever no existing role is chosen, which callers read as "create a new role".
    ''' </summary>
    Private _SelectedRolePK As Integer = -1

    Public Sub New(ByVal ProjectPK As Integer, ByVal SourceRole As String)
        MyBase.New()
        InitializeComponent()
        ghMain.DetailText = SourceRole
        _ProjectPK = ProjectPK
        SecurityDialog.SetImagesOnList(imgList)
    End Sub

    Public ReadOnly Property SelectedRolePK() As Integer
        Get
            Return _SelectedRolePK
        End Get
    End Property

    Private Sub SetOKState()
        ' OK stays disabled until a destination is fully specified.
        If rdoCreateNew.Checked OrElse (rdoCopyExisting.Checked AndAlso lvRoles.SelectedItems.Count > 0) Then
            'New role specified fine
            cmdOK.Enabled = True
        Else
            'No role was specified for copying
            cmdOK.Enabled = False
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub lvRoles_ListPopulating(ByVal e As UI.ListPopulatingEventArgs) Handles lvRoles.ListPopulating
        ' Supplies the single Int32 argument of FillAll, so only this project's roles are listed.
        e.Parameters(0).Value = _ProjectPK
    End Sub

    Private Sub lvRoles_RowPopulating(ByVal e As UI.Windows.Forms.RowPopulatingEventArgs) Handles lvRoles.RowPopulating
        e.ImageKey = "Role"
    End Sub

    Private Sub lvRoles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvRoles.SelectedIndexChanged
        'Set the button state
        SetOKState()

        'Set value
        If lvRoles.SelectedItems.Count > 0 Then
            _SelectedRolePK = CInt(lvRoles.SelectedItems(0).Tag)
        Else
            _SelectedRolePK = -1
        End If
    End Sub

    ''' <summary>
    ''' Both radio buttons share one group box, so checking this one unchecks rdoCreateNew, whose
    ''' handler updates the OK button; a role still highlighted from before is the destination again.
    ''' </summary>
    Private Sub rdoCopyExisting_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoCopyExisting.CheckedChanged
        'Set the relevant controls
        lvRoles.Enabled = rdoCopyExisting.Checked
        If rdoCopyExisting.Checked Then lvRoles_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub rdoCreateNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoCreateNew.CheckedChanged
        'Set the button state
        SetOKState()

        'Set the value
        If rdoCreateNew.Checked Then
            ' Drops any role still selected in the now-disabled list so the dialog reports a new
            ' role.
            _SelectedRolePK = -1
        End If
    End Sub

    Private Sub RoleCopyDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Localize the form
        ghMain.Title = UI.Localization.RetrieveTextValue("SFSTText - RoleCopy")
        ' DetailText still holds the source role name set in the constructor, so the localized
        ' label is prefixed to it here rather than replacing it.
        ghMain.DetailText = UI.Localization.RetrieveTextValue("SFSTLabel - Source:") & " " & ghMain.DetailText
        rdoCopyExisting.Text = UI.Localization.RetrieveTextValue("SFSTText - CopyRole")
        rdoCreateNew.Text = UI.Localization.RetrieveTextValue("SFSTText - CreateNewRole")
        lvRoles.Columns(1).Text = UI.Localization.RetrieveTextValue("SFSTText - Role")
    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        'Call parent
        MyBase.OnHelpRequested(hevent)

        'Call the security basics global help feature
        SecurityBasics.RequestSecurityHelp(Me, SecurityHelpTopics.RoleCopyDialog)
    End Sub
End Class
