' A designer-configurable control that edits a duration with up to four spinners for days, hours,
' minutes and seconds, and exchanges it as a tick count through Value. GetValue builds a TimeSpan
' from the spinners whose Show* flag is on, and SetValue splits ticks back across all four. The
' Show* setters call ResizeControl to lay out the shown spinners, and OnPaint syncs their
' visibility. Any spinner change raises ValueChanged, and so does a Value assignment that alters
' the total. The IBusinessBindable members keep binding settings and register the control with its
' business object, binding to Value by default.
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Public Class TimeSpanEditor
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.UserControl
    Implements VelmeNex.ZennoRia.UI.Windows.Forms.IBusinessBindable


    Public Event ValueChanged As EventHandler

    ''' <summary>
    ''' Single raise point used both by the Value setter and by every spinner's change handler.
    ''' </summary>
    Protected Overridable Sub OnValueChanged()
        RaiseEvent ValueChanged(Me, EventArgs.Empty)
    End Sub

#Region " Properties "

    ''' <summary>
    ''' Like the other Show* setters, this re-lays the spinners at once. It also changes what
    ''' GetValue reads immediately, even before the next paint hides or shows the spinner.
    ''' </summary>
    <System.ComponentModel.Category("ZennoRia: Framework")> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Description("A value determines whether the days control is visible")> _
    Property ShowDays() As Boolean
        Get
            Return _ShowDays
        End Get
        Set(ByVal value As Boolean)
            _ShowDays = value
            ResizeControl()
        End Set
    End Property
    Private _ShowDays As Boolean = True


    <System.ComponentModel.Category("ZennoRia: Framework")> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Description("A value determines whether the hours control is visible")> _
    Property ShowHours() As Boolean
        Get
            Return _ShowHours
        End Get
        Set(ByVal value As Boolean)
            _ShowHours = value
            ResizeControl()
        End Set
    End Property
    Private _ShowHours As Boolean = True

    <System.ComponentModel.Category("ZennoRia: Framework")> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Description("A value determines whether the minutes control is visible")> _
    Property ShowMinutes() As Boolean
        Get
            Return _ShowMinutes
        End Get
        Set(ByVal value As Boolean)
            _ShowMinutes = value
            ResizeControl()
        End Set
    End Property
    Private _ShowMinutes As Boolean = True

    <System.ComponentModel.Category("ZennoRia: Framework")> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Description("A value determines whether the seconds control is visible")> _
    Property ShowSeconds() As Boolean
        Get
            Return _ShowSeconds
        End Get
        Set(ByVal value As Boolean)
            _ShowSeconds = value
            ResizeControl()
        End Set
    End Property
    Private _ShowSeconds As Boolean = True

    ''' <summary>
    ''' Hidden from designer serialization, so the duration is set at run time or through binding
    ''' rather than stored in the form's code.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Property Value() As Long
        Get
            Return GetValue()
        End Get
        Set(ByVal NewValue As Long)
            ' The old total is read before SetValue overwrites the spinners. Each spinner's own
            ' change handler can also raise ValueChanged while SetValue runs, so one assignment
            ' can raise the event more than once.
            Dim Changed As Boolean = Not (Me.Value.Equals(NewValue))
            SetValue(NewValue)
            If Changed Then Me.OnValueChanged()
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Spinners whose Show* flag is off count as zero even if they still hold a number. Seconds may
    ''' carry a fraction that becomes milliseconds.
    ''' </summary>
    Private Function GetValue() As Long

        Dim Days As Integer = 0
        Dim Hours As Integer = 0
        Dim Minutes As Integer = 0
        Dim Seconds As Double = 0.0

        If _ShowDays Then Days = CInt(nudDays.Value)
        If _ShowHours Then Hours = CInt(nudHours.Value)
        If _ShowMinutes Then Minutes = CInt(nudMinutes.Value)
        If _ShowSeconds Then Seconds = CDbl(nudSeconds.Value)

        ' The fractional seconds go through CInt, which rounds to the nearest millisecond rather
        ' than truncating. For example, 1 day, 2 hours, 3 minutes and 4.5 seconds gives
        ' TimeSpan(1,2,3,4,500), which is 93784.5 seconds or 937,845,000,000 ticks.
        Dim ts As New TimeSpan(Days, Hours, Minutes, CInt(Math.Truncate(Seconds)), CInt(1000 * (Seconds - Math.Truncate(Seconds))))
        Return ts.Ticks

    End Function

    ''' <summary>
    ''' Places each shown spinner left to right with its label directly above it. Hidden ones keep
    ''' their previous location.
    ''' </summary>
    Private Sub ResizeControl()

        ' Spinners start 3 pixels from the left at y=16 under labels at y=0, with a 5-pixel gap
        ' after each.
        Dim x As Integer = 3
        Dim y As Integer = 16
        Dim LabelY As Integer = 0
        Dim XPadding As Integer = 5

        If _ShowDays Then
            nudDays.Location = New Point(x, y)
            lblDays.Location = New Point(x, LabelY)
            x += nudDays.Width + XPadding
        End If

        If _ShowHours Then
            nudHours.Location = New Point(x, y)
            lblHours.Location = New Point(x, LabelY)
            x += nudHours.Width + XPadding
        End If

        If _ShowMinutes Then
            nudMinutes.Location = New Point(x, y)
            lblMinutes.Location = New Point(x, LabelY)
            x += nudMinutes.Width + XPadding
        End If

        If _ShowSeconds Then
            nudSeconds.Location = New Point(x, y)
            lblSeconds.Location = New Point(x, LabelY)
            x += nudSeconds.Width + XPadding
        End If

        ' Removing 2 of the trailing 5-pixel gap leaves a 3-pixel right margin that matches the
        ' left one. With four 40-pixel spinners, x runs 3, 48, 93, 138, 183, and the width becomes
        ' 181.
        x -= 2
        MyBase.Width = x

    End Sub

    ''' <summary>
    ''' All four spinners are written whatever the Show* flags are. Because GetValue ignores hidden
    ''' spinners, part of a value can drop out on read-back; with days hidden, 1 day 2 hours reads
    ''' back as 2 hours.
    ''' </summary>
    Private Sub SetValue(ByVal Ticks As Long)
        Dim ts As New TimeSpan(Ticks)
        nudDays.Value = ts.Days
        nudHours.Value = ts.Hours
        nudMinutes.Value = ts.Minutes
        ' Only whole milliseconds survive, so any smaller remainder of the ticks is dropped. For
        ' example, 4 seconds and 500 ms becomes 4.5.
        nudSeconds.Value = CDec(ts.Seconds + (ts.Milliseconds / 1000))
    End Sub

    ''' <summary>
    ''' The Show* setters only reposition the spinners. Their visibility changes here, at the next
    ''' paint; GetValue reads the Show* settings directly.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Each spinner and label pair is touched only when its visibility differs from the flag,
        ' so a paint with nothing changed sets no Visible property.
        If nudDays.Visible <> _ShowDays Then
            nudDays.Visible = _ShowDays
            lblDays.Visible = _ShowDays
        End If
        If nudHours.Visible <> _ShowHours Then
            nudHours.Visible = _ShowHours
            lblHours.Visible = _ShowHours
        End If
        If nudMinutes.Visible <> _ShowMinutes Then
            nudMinutes.Visible = _ShowMinutes
            lblMinutes.Visible = _ShowMinutes
        End If
        If nudSeconds.Visible <> _ShowSeconds Then
            nudSeconds.Visible = _ShowSeconds
            lblSeconds.Visible = _ShowSeconds
        End If
        MyBase.OnPaint(e)
    End Sub

#Region " IBusinessBindable "


    ''' <summary>
    ''' Stored only, defaulting to OnPropertyChanged. This control does not act on it itself.
    ''' </summary>
    Public Property ControlSourceUpdateMode() As System.Windows.Forms.ControlUpdateMode Implements IBusinessBindable.ControlSourceUpdateMode
        Get
            Return _ControlSourceUpdateMode
        End Get
        Set(ByVal Value As System.Windows.Forms.ControlUpdateMode)
            _ControlSourceUpdateMode = Value
        End Set
    End Property
    Private _ControlSourceUpdateMode As System.Windows.Forms.ControlUpdateMode = System.Windows.Forms.ControlUpdateMode.OnPropertyChanged
    ''' <summary>
    ''' Reset and ShouldSerialize methods are found by name by the designer. The setting is written
    ''' to form code only when it differs from OnPropertyChanged.
    ''' </summary>
    Private Sub ResetControlSourceUpdateMode()
        _ControlSourceUpdateMode = System.Windows.Forms.ControlUpdateMode.OnPropertyChanged
    End Sub
    Private Function ShouldSerializeControlSourceUpdateMode() As Boolean
        Return _ControlSourceUpdateMode <> System.Windows.Forms.ControlUpdateMode.OnPropertyChanged
    End Function
    ''' <summary>
    ''' Designer-facing name for the same field that DataSourceUpdateMode reads and writes, so
    ''' changing either changes both.
    ''' </summary>
    <System.ComponentModel.Category("ZennoRia: Framework")> _
    <System.ComponentModel.Description("Determines how the data source will be updated from the interaction with the control.")> _
    Property BindingUpdateMode() As System.Windows.Forms.DataSourceUpdateMode
        Get
            Return _BindingUpdateMode
        End Get
        Set(ByVal Value As System.Windows.Forms.DataSourceUpdateMode)
            _BindingUpdateMode = Value
        End Set
    End Property
    Public Property DataSourceUpdateMode() As System.Windows.Forms.DataSourceUpdateMode Implements IBusinessBindable.DataSourceUpdateMode
        Get
            Return _BindingUpdateMode
        End Get
        Set(ByVal Value As System.Windows.Forms.DataSourceUpdateMode)
            _BindingUpdateMode = Value
        End Set
    End Property
    Private _BindingUpdateMode As System.Windows.Forms.DataSourceUpdateMode = System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged

    ''' <summary>
    ''' Through its name this also serves as the designer reset for BindingUpdateMode, restoring
    ''' OnPropertyChanged.
    ''' </summary>
    Private Sub ResetBindingUpdateMode() Implements IBusinessBindable.ResetBindingUpdateMode
        _BindingUpdateMode = System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged
    End Sub

    Private Function ShouldSerializeBindingUpdateMode() As Boolean Implements IBusinessBindable.ShouldSerializeBindingUpdateMode
        Return (_BindingUpdateMode <> System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged)
    End Function
    ''' <summary>
    ''' Kept for the binding framework. Nothing in this control reads it.
    ''' </summary>
    Public Property BindingField() As String Implements IBusinessBindable.BindingField
        Get
            Return _BindingField
        End Get
        Set(ByVal Value As String)
            _BindingField = Value
        End Set
    End Property
    Private _BindingField As String = ""
    Public Property BusinessObject() As BusinessLayerBase Implements IBusinessBindable.BusinessObject
        Get
            Return _BusinessObject
        End Get
        Set(ByVal Value As BusinessLayerBase)
            ' Clearing or replacing the business object removes this control from the old object's bound list.
            ' Registration is skipped in the designer.
            If Not _BusinessObject Is Nothing AndAlso Not _BusinessObject Is Value Then _BusinessObject.RemoveFromListOfBoundControls(Me)
            If Not Me.DesignMode AndAlso Not Value Is Nothing AndAlso Not Value Is _BusinessObject Then Value.AddToListOfBoundControls(Me)
            ' The field is typed BusinessLayer, so a BusinessLayerBase that is not a BusinessLayer
            ' makes this CType throw InvalidCastException.
            _BusinessObject = CType(Value, BusinessLayer)
        End Set
    End Property
    Private _BusinessObject As BusinessLayer
    Public Property BindingProperty() As String Implements IBusinessBindable.BindingProperty
        Get
            Return _BindingProperty
        End Get
        Set(ByVal Value As String)
            _BindingProperty = Value
        End Set
    End Property
    ''' <summary>
    ''' By default binding targets Value, so the bound data carries the duration as a Long tick
    ''' count.
    ''' </summary>
    Private _BindingProperty As String = "Value"

    ''' <summary>
    ''' Not part of IBusinessBindable. The control only stores the flag for whatever code manages
    ''' read-only state.
    ''' </summary>
    <System.ComponentModel.Category("ZennoRia: Framework")> _
    <System.ComponentModel.DefaultValue(False)> _
    <ComponentModel.Description("If True, the control will ignore that auto manage editing state of the business object.  The control will not be automatically enabled/disabled by the business object.")> _
    Public Property IgnoreManageUIReadOnlyState() As Boolean
        Get
            Return _IgnoreManageUIReadOnlyState
        End Get
        Set(ByVal Value As Boolean)
            _IgnoreManageUIReadOnlyState = Value
        End Set
    End Property
    Private _IgnoreManageUIReadOnlyState As Boolean = False
    Public Property BindingFormat() As String Implements IBusinessBindable.BindingFormat
        Get
            Return _BindingFormat
        End Get
        Set(ByVal Value As String)
            _BindingFormat = Value
        End Set
    End Property
    Private _BindingFormat As String = ""
    ''' <summary>
    ''' Reads true only when all four spinners are editable. Setting it applies to every spinner,
    ''' hidden ones included.
    ''' </summary>
    Public Property BindingEditable() As Boolean Implements IBusinessBindable.BindingEditable
        Get
            Return nudDays.BindingEditable AndAlso nudHours.BindingEditable AndAlso nudMinutes.BindingEditable AndAlso nudSeconds.BindingEditable
        End Get
        Set(ByVal Value As Boolean)
            nudDays.BindingEditable = Value
            nudHours.BindingEditable = Value
            nudMinutes.BindingEditable = Value
            nudSeconds.BindingEditable = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Each spinner handler forwards to OnValueChanged. This covers user edits and also the writes
    ''' SetValue makes.
    ''' </summary>
    Private Sub nudDays_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudDays.ValueChanged
        Me.OnValueChanged()
    End Sub

    Private Sub nudHours_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudHours.ValueChanged
        Me.OnValueChanged()
    End Sub

    Private Sub nudMinutes_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudMinutes.ValueChanged
        Me.OnValueChanged()
    End Sub

    Private Sub nudSeconds_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudSeconds.ValueChanged
        Me.OnValueChanged()
    End Sub

End Class
