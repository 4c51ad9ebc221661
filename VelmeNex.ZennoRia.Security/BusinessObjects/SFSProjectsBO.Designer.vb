Option Explicit On
Option Infer Off
Option Strict On

Namespace BusinessObjects

	Partial Public Class SFSProjectsBO
		Inherits Business.BusinessLayer

#Region " Component Designer generated code "

		'Component overrides dispose to clean up the component list.
		<System.Diagnostics.DebuggerNonUserCode()>
		Protected Overrides Sub Dispose(ByVal disposing As Boolean)
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
			MyBase.Dispose(disposing)
		End Sub

		'Required by the Component Designer.
		Private components As System.ComponentModel.IContainer

		'NOTE: The following procedure is required by the Component Designer.
		'You can modify it using the Component Designer. Do not modify
		'it using the code editor.
		<System.Diagnostics.DebuggerNonUserCode()>
		Private Sub InitializeComponent()
			'
			'Required fields
			'
			Dim fldSFSProjectsBOName As New Business.RequiredField
			Dim fldSFSProjectsBOSecurityKey As New Business.RequiredField
			'
			fldSFSProjectsBOName.FieldName = "sproj_Name"
			fldSFSProjectsBOName.FieldType = SqlDbType.Text
			fldSFSProjectsBOSecurityKey.FieldName = "sproj_SecurityKey"
			fldSFSProjectsBOSecurityKey.FieldType = SqlDbType.Text
			'
			'RequiredFields
			'
			RequiredFields.AddRange(New Business.RequiredField() {fldSFSProjectsBOName, fldSFSProjectsBOSecurityKey})
			'
			'SFSProjectsBO
			'
			Me.RowVersionOrTimestampColumn = "sproj_Version"
			Me.UpdateConcurrencyType = Data.ConcurrencyTypeOptions.Optimistic

		End Sub

#End Region

		<System.ComponentModel.Browsable(False)>
		<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
		Public Overrides Property RequiredFields() As Business.RequiredFieldsCollection
			Get
				Return MyBase.RequiredFields
			End Get
			Set(value As Business.RequiredFieldsCollection)
				MyBase.RequiredFields = value
			End Set
		End Property

		<System.ComponentModel.Browsable(False)>
		<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
		Public Overrides Property ParentRelationship As Business.IBusinessParentRelationship
			Get
				Return MyBase.ParentRelationship
			End Get
			Set(value As Business.IBusinessParentRelationship)
				MyBase.ParentRelationship = value
			End Set
		End Property

	End Class

End Namespace
