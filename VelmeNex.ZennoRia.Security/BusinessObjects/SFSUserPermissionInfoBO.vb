' Business object for per-user permission rows held in the security data source. Each of its three
' constructors (plain, container-hosted or deserializing) initializes components, attaches the
' rule-check and default-value handlers, then sets DataSourceKey. FillByUser loads one user's rows
' through the base class.
Option Strict On
Option Explicit On


Imports VelmeNex.ZennoRia.Business
Imports Microsoft.Data.SqlClient
Imports System
Imports VelmeNex.ZennoRia.Data
Namespace BusinessObjects
    <Serializable()> _
    Partial Public Class SFSUserPermissionInfoBO
        Inherits BusinessLayer

#Region "Public Constructors"
        <DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()
            InitializeComponent()
            AddHandlers()
            ' Set last in each constructor, overwriting any key assigned earlier during
            ' construction.
            Me.DataSourceKey = SecurityBasics.SecurityDataSourceKey
        End Sub
        <DebuggerNonUserCode()> _
        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
            MyBase.New()
            ' Registering with the container ties this object's disposal to the container.
            Container.Add(Me)
            InitializeComponent()
            AddHandlers()
            Me.DataSourceKey = SecurityBasics.SecurityDataSourceKey
        End Sub
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Deserialization runs only this constructor, so handlers and the data source key are
            ' set up here too.
            MyBase.New(info, context)
            InitializeComponent()
            AddHandlers()
            Me.DataSourceKey = SecurityBasics.SecurityDataSourceKey
        End Sub
#End Region

#Region "Helper Methods"
        ''' <summary>
        ''' Call once per instance; a second call would attach each handler twice.
        ''' </summary>
        Private Sub AddHandlers()
            AddHandler CheckRulesOnCurrentRow, AddressOf UserPermissionInfoBO_CheckRulesOnCurrentRow
            AddHandler SetDefaultValues, AddressOf UserPermissionInfoBO_SetDefaultValues
        End Sub
#End Region

#Region "Related Records DB Functions"
        Public Sub FillByUser(ByVal UserPK As Integer)
            Dim _Command As New SqlCommand()
            ' Only the user key is parameterized; for example, UserPK 7 returns that user's rows
            ' sorted by pm_pk.
            _Command.CommandText = "SELECT * FROM " & Me.TableNameAndSchema & " WHERE us_pk = @us_pk ORDER BY pm_pk"
            _Command.Parameters.Add("@us_pk", System.Data.SqlDbType.Int)
            _Command.Parameters(0).Value = UserPK
            Me.FillDataTable(_Command)
        End Sub
#End Region

#Region "BusinessLayer special handlers"
        Private Sub UserPermissionInfoBO_CheckRulesOnCurrentRow(ByVal e As VelmeNex.ZennoRia.Business.CheckRulesEventArgs)
        End Sub
        Private Sub UserPermissionInfoBO_SetDefaultValues()
        End Sub
#End Region
    End Class
End Namespace
