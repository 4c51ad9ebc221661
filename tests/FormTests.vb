''' <summary>Every form of the Security project is built by its InitializeComponent (designer values, resources,
''' framework controls), as each job that opens it needs.</summary>
<Xunit.Collection(TestDatabase.Collection)>
Public Class FormTests
    Implements IDisposable

    Private ReadOnly _Db As New TestDatabase()

    Public Sub Dispose() Implements IDisposable.Dispose
        _Db.Dispose()
    End Sub

    <Fact>
    Public Sub EveryFormIsBuilt()
        Dim forms As New List(Of Func(Of System.Windows.Forms.Control)) From {
            Function() New LoginForm(), Function() New PasswordChangeDialog(), Function() New FormLockPanel(),
            Function() New SecurityDialog(), Function() New UserEditor(0, -1), Function() New RoleEditor(0, -1),
            Function() New RestrictionItemEditor(), Function() New UserCopyDialog(0, "alice"),
            Function() New RoleCopyDialog(0, "Clerks"), Function() New TimeSpanEditor()}
        For Each create As Func(Of System.Windows.Forms.Control) In forms
            Using built As System.Windows.Forms.Control = create()
                Assert.NotEmpty(built.Controls)
            End Using
        Next
    End Sub

End Class
