' Stand-in for the framework's controls in VelmeNex.ZennoRia.UI.Windows.Forms: each is the WinForms
' control it extends plus the properties the designer files set. StandardForm.OnLoad binds the controls
' that name a business object and a field (IFieldBound here, IBusinessBindable in the Security project;
' Business.BusinessLayer does the binding) and lets each control do its part of the load
' (IParentFormLoading: its text by key, its own ParentFormLoading). The ComboBox is in ComboBox.vb, the
' CheckedTreeView in CheckedTreeView.vb, the ListView in ListView.vb.
Namespace VelmeNex.ZennoRia.UI.Windows.Forms

    ''' <summary>A control bound to a field of a business object (the members TimeSpanEditor implements).</summary>
    Public Interface IBusinessBindable
        Property ControlSourceUpdateMode As System.Windows.Forms.ControlUpdateMode
        Property DataSourceUpdateMode As System.Windows.Forms.DataSourceUpdateMode
        Sub ResetBindingUpdateMode()
        Function ShouldSerializeBindingUpdateMode() As Boolean
        Property BindingField As String
        Property BusinessObject As Business.BusinessLayerBase
        Property BindingProperty As String
        Property BindingFormat As String
        Property BindingEditable As Boolean
    End Interface

    ''' <summary>A framework control bound to a field (BindingField) of a business object through one of its properties.</summary>
    Friend Interface IFieldBound
        ReadOnly Property BusinessObject As Business.BusinessLayerBase
        ReadOnly Property BindingField As String
        ReadOnly Property BindingProperty As String
    End Interface

    ''' <summary>A framework control's part in the load of its form, before the form's Load handlers run.</summary>
    Friend Interface IParentFormLoading
        Sub OnParentFormLoading()
    End Interface

    ''' <summary>Marks a business object property for the designer's field list.</summary>
    <AttributeUsage(AttributeTargets.Property)>
    Public Class BusinessFieldDisplayInEditorAttribute
        Inherits Attribute
    End Class

    Public Class Label
        Inherits System.Windows.Forms.Label
        Implements IParentFormLoading
        Public Property ParentContainer As ContainerControl
        Public Property LocalizationKey As String
        Public Property IgnoreManageReadOnlyState As Boolean

        Private Sub OnParentFormLoading() Implements IParentFormLoading.OnParentFormLoading
            Text = UI.Localization.Localize(LocalizationKey, Text)
        End Sub

        ' Mono draws no text in a label that is not higher than its font's line (13 pixels, the height the designer
        ' files give most labels): a label is made at least one pixel higher than that.
        Protected Overrides Sub SetBoundsCore(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal specified As BoundsSpecified)
            MyBase.SetBoundsCore(x, y, width, Math.Max(height, FontHeight + 1), specified)
        End Sub
    End Class

    Public Class LinkLabel
        Inherits System.Windows.Forms.LinkLabel
        Public Property ParentContainer As ContainerControl
        Public Property IgnoreManageReadOnlyState As Boolean
    End Class

    Public Class Button
        Inherits System.Windows.Forms.Button
        Implements IParentFormLoading
        Public Property ParentContainer As ContainerControl
        Public Property LocalizationKey As String

        Private Sub OnParentFormLoading() Implements IParentFormLoading.OnParentFormLoading
            Text = UI.Localization.Localize(LocalizationKey, Text)
        End Sub
    End Class

    Public Class Textbox
        Inherits System.Windows.Forms.TextBox
        Implements IFieldBound
        Public Property ParentContainer As ContainerControl
        Public Property LocalizationKey As String
        Public Property IgnoreManageReadOnlyState As Boolean
        Public Property BusinessObjectEvaluated As Boolean
        Public Property BusinessObject As Business.BusinessLayerBase Implements IFieldBound.BusinessObject
        Public Property BindingField As String Implements IFieldBound.BindingField
        Public Property BindingEditable As Boolean
        Private ReadOnly Property BindingProperty As String = "Text" Implements IFieldBound.BindingProperty
    End Class

    Public Class CheckBox
        Inherits System.Windows.Forms.CheckBox
        Implements IFieldBound, IParentFormLoading
        Public Property ParentContainer As ContainerControl
        Public Property LocalizationKey As String
        Public Property IgnoreManageReadOnlyState As Boolean
        Public Property BusinessObjectEvaluated As Boolean
        Public Property BusinessObject As Business.BusinessLayerBase Implements IFieldBound.BusinessObject
        Public Property BindingField As String Implements IFieldBound.BindingField
        Public Property BindingEditable As Boolean
        Private ReadOnly Property BindingProperty As String = "Checked" Implements IFieldBound.BindingProperty

        Private Sub OnParentFormLoading() Implements IParentFormLoading.OnParentFormLoading
            Text = UI.Localization.Localize(LocalizationKey, Text)
        End Sub
    End Class

    Public Class NumericUpDown
        Inherits System.Windows.Forms.NumericUpDown
        Implements IFieldBound
        Public Property ParentContainer As ContainerControl
        Public Property IgnoreManageReadOnlyState As Boolean
        Public Property BusinessObjectEvaluated As Boolean
        Public Property BusinessObject As Business.BusinessLayerBase Implements IFieldBound.BusinessObject
        Public Property BindingField As String Implements IFieldBound.BindingField
        Public Property BindingEditable As Boolean
        Private ReadOnly Property BindingProperty As String = "Value" Implements IFieldBound.BindingProperty
    End Class

    Public Class DateTimePicker
        Inherits System.Windows.Forms.DateTimePicker
        Implements IFieldBound
        Public Property ParentContainer As ContainerControl
        Public Property IgnoreManageReadOnlyState As Boolean
        Public Property BusinessObjectEvaluated As Boolean
        Public Property BusinessObject As Business.BusinessLayerBase Implements IFieldBound.BusinessObject
        Public Property BindingField As String Implements IFieldBound.BindingField
        Public Property BindingEditable As Boolean
        Private ReadOnly Property BindingProperty As String = "Value" Implements IFieldBound.BindingProperty
    End Class

    Public Class TabControl
        Inherits System.Windows.Forms.TabControl
        Public Property ParentContainer As ContainerControl
    End Class

    Public Class TabPage
        Inherits System.Windows.Forms.TabPage
        Public Property ParentContainer As ContainerControl
    End Class

    ''' <summary>A user control the designer initializes through ISupportInitialize.</summary>
    Public Class UserControl
        Inherits System.Windows.Forms.UserControl
        Implements ISupportInitialize

        Public Property ParentContainer As ContainerControl

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout()
        End Sub
    End Class

    Public Class FocusableConstrainedMessageControl
        Inherits System.Windows.Forms.UserControl
    End Class

End Namespace
