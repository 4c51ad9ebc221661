''' <summary>
''' Edits a restriction set: its name, description and items. In copy mode it makes a new set with
''' copies of the items. Restrictions holds the set after OK.
''' </summary>
Public Class RestrictionEditor

    Private ReadOnly _ProjectPK As Integer
    Private ReadOnly _RestrictionPK As Integer
    Private ReadOnly _IsCopy As Boolean

    ''' <param name="RestrictionPK">The set to edit, or -1 for a new one.</param>
    Public Sub New(ByVal ProjectPK As Integer, ByVal RestrictionPK As Integer)
        Me.New(ProjectPK, RestrictionPK, False)
    End Sub

    Public Sub New(ByVal ProjectPK As Integer, ByVal RestrictionPK As Integer, ByVal IsCopy As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _ProjectPK = ProjectPK
        _RestrictionPK = RestrictionPK
        _IsCopy = IsCopy
    End Sub

    Private Sub RestrictionEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Throw New NotImplementedException("RestrictionEditor: loading and editing restriction set " & _RestrictionPK & " of project " & _ProjectPK & If(_IsCopy, " as a copy", "") & " is issue 11.")
    End Sub

End Class
