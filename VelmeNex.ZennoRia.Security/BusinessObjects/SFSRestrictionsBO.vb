' Reads and validates rows of the SFSRestrictions table through the security data source. Every
' constructor runs the base constructor, then designer initialization, then wires the rule-check
' and default-value handlers, and last sets DataSourceKey to the security source. FillAll loads
' rows, optionally for one project, ordered by name. The rule check asks the database whether
' another row already uses the current name. New rows are stamped with the current time and the
' current user's key.
Option Explicit On
Option Strict On
Option Infer Off

Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Data
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports System.ComponentModel
Imports System.Runtime.Serialization


Namespace BusinessObjects

    <Serializable()> _
    Partial Public Class SFSRestrictionsBO
        Inherits BusinessLayer

#Region " General Business Methods "

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()

            MyBase.New()

            ' Required for Windows.Forms Class Composition Designer support
            InitializeComponent()

            AddHandlers()

            ' Use the security data source
            DataSourceKey = SecurityBasics.SecurityDataSourceKey

        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New(ByVal Container As IContainer)

            MyBase.New()

            ' Adds this component to the supplied container so the container tracks it with its
            ' other components.
            Container.Add(Me)

            ' Required for Windows.Forms Class Composition Designer support
            InitializeComponent()

            AddHandlers()

            ' Use the security data source
            DataSourceKey = SecurityBasics.SecurityDataSourceKey

        End Sub

        ''' <summary>
        ''' The deserialization constructor repeats the handler wiring and the data source setting,
        ''' so a deserialized instance behaves like a newly built one.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            MyBase.New(info, context)

            ' Required for Windows.Forms Class Composition Designer support
            InitializeComponent()

            AddHandlers()

            ' Use the security data source
            DataSourceKey = SecurityBasics.SecurityDataSourceKey

        End Sub

        Private Sub AddHandlers()

            AddHandler CheckRulesOnCurrentRow, AddressOf SFSRestrictions_CheckRulesOnCurrentRow

            AddHandler SetDefaultValues, AddressOf SFSRestrictions_SetDefaultValues

        End Sub

        Public Sub FillAll(ByVal ProjectPK As Integer)

            Dim cmd As New Microsoft.Data.SqlClient.SqlCommand

            cmd.CommandText = "SELECT * FROM SFSRestrictions"

            ' A ProjectPK of zero or less skips the filter, so FillAll(0) loads the restrictions
            ' of every project.
            If ProjectPK > 0 Then

                cmd.CommandText &= " WHERE rs_sproj_pk = @sproj_pk"

                cmd.Parameters.Add("@sproj_pk", SqlDbType.Int)
                cmd.Parameters(0).Value = ProjectPK

            End If

            ' ORDER BY is appended after the optional WHERE clause so the clauses stay in valid
            ' SQL order.
            cmd.CommandText &= " ORDER BY rs_name"

            FillDataTable(cmd)

        End Sub

        Private Function DupeNameExists() As Boolean

            Dim cmd As New Microsoft.Data.SqlClient.SqlCommand

            ' Excluding the current row's own key lets an unchanged row pass when edited. For
            ' example, saving row 5 named A counts only other rows named A.
            cmd.CommandText = "SELECT COUNT(*) FROM SFSRestrictions WHERE rs_Name = @rs_Name AND rs_pk != @rs_pk"

            cmd.Parameters.Add("@rs_Name", SqlDbType.NVarChar)
            cmd.Parameters(0).Value = rs_Name

            cmd.Parameters.Add("@rs_pk", SqlDbType.Int)
            cmd.Parameters(1).Value = rs_pk

            ' Any count above zero means another row already has this name.
            Return (CInt(ExecuteScalar(cmd)) > 0)

        End Function

        Private Sub SFSRestrictions_CheckRulesOnCurrentRow(ByVal e As CheckRulesEventArgs)

            ' Runs one database query each time the current row's rules are checked.
            If DupeNameExists() Then
                AddBrokenRuleByKey(SFSRestrictionsBOFieldNames.rs_Name, _
                                       "SFST_DuplicateEntry")
            End If

        End Sub

        ''' <summary>
        ''' Sets default values for the current row of data in this business object.
        ''' </summary>
        Private Sub SFSRestrictions_SetDefaultValues()

            rs_CreatedAt = Date.Now
            rs_CreatedBy = SecurityBasics.CurrentUser.UserPK

        End Sub

#End Region

    End Class

End Namespace
