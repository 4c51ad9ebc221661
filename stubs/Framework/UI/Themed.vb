' Stand-in for the framework's themed containers and decorations in VelmeNex.ZennoRia.UI.Windows.Forms:
' group box, panel, form header, strips, detail window, panel manager, and the application theme.
' Theme colours are kept as set; the controls draw their content plainly.

Namespace VelmeNex.ZennoRia.UI.Windows.Forms

    Public Enum ApplicationThemeSupport
        Inherit = 0
        ApplicationTheme
        ApplicationThemeColor
        UseApplicationSetting
        Theme
        System
        ShowBorder
    End Enum

    Public Enum ApplicationThemeName
        Standard = 0
        Metro = 1
    End Enum

    Public NotInheritable Class ApplicationTheme

        Private Sub New()
        End Sub

        Public Shared Property Theme As ApplicationThemeName = ApplicationThemeName.Standard
        Public Shared ReadOnly Property ThemeProperties As New ApplicationThemeProperties
    End Class

    Public Class ApplicationThemeProperties
        Public Property BorderColor As Color = SystemColors.ControlDarkDark
    End Class

    ''' <summary>A group box whose Title is its caption.</summary>
    Public Class ThemedGroupBox
        Inherits System.Windows.Forms.GroupBox
        Implements ISupportInitialize, IParentFormLoading

        Public Property ParentContainer As ContainerControl
        Public Property LocalizationKey As String
        Public Property FillBody As Boolean
        Public Property ThemeSupport As ApplicationThemeSupport
        Public Property TitleStyle As UI.ThemedGroupBoxTitleType
        Public Property TitleFont As Font
        Public Property TitleHeadingGradientBegin As Color
        Public Property TitleHeadingGradientDirection As LinearGradientMode
        Public Property TitleHeight As Integer
        Public Property TitleShadow As Boolean
        Public Property TitleTextColor As Color
        Public Property TransparentBackground As Boolean

        Public Property Title As String
            Get
                Return Text
            End Get
            Set(ByVal Value As String)
                Text = Value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout()
        End Sub

        Private Sub OnParentFormLoading() Implements IParentFormLoading.OnParentFormLoading
            Title = UI.Localization.Localize(LocalizationKey, Title)
        End Sub
    End Class

    Public Class ThemedPanel
        Inherits System.Windows.Forms.Panel
        Public Property RenderAsSolidBackground As Boolean
    End Class

    Public Class ThemedStatusStrip
        Inherits System.Windows.Forms.StatusStrip
    End Class

    Public Class ThemedToolStrip
        Inherits System.Windows.Forms.ToolStrip

        Public Sub New()
            MyBase.New(New ToolStripItem() {})
        End Sub

        Public Property UseAlternateThemeColors As Boolean
    End Class

    Public Class ThemedContextMenuStrip
        Inherits System.Windows.Forms.ContextMenuStrip

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    ''' <summary>The header band of a dialog: a gradient, a title, a detail line and an image.</summary>
    Public Class GradientFormHeader
        Inherits System.Windows.Forms.Control
        Implements IParentFormLoading

        Private _Title As String
        Private _DetailText As String
        Private _HeaderImage As Image

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        Public Property ParentContainer As ContainerControl
        Public Property TitleLocalizationKey As String
        Public Property PropertyToLocalize As String
        Public Property UseAlternateThemeColors As Boolean
        Public Property ThemeSupport As ApplicationThemeSupport
        Public Property LineColor As Color = SystemColors.ControlDark
        Public Property LineWidth As Integer = 1
        Public Property PrimaryGradient As Color = SystemColors.Window
        Public Property SecondaryGradient As Color = SystemColors.Control
        Public Property TitleColor As Color = SystemColors.ControlText
        Public Property TitleFont As New Font(SystemFonts.DefaultFont.FontFamily, 12.0!, FontStyle.Bold)
        Public Property TitleReflection As Boolean
        Public Property TitleShadow As Boolean
        Public Property WatermarkInverted As Boolean
        Public Property TitleXOffset As Integer = 5
        Public Property TitleYOffset As Integer = 5

        Public Property Title As String
            Get
                Return _Title
            End Get
            Set(ByVal Value As String)
                _Title = Value
                Invalidate()
            End Set
        End Property

        Public Property DetailText As String
            Get
                Return _DetailText
            End Get
            Set(ByVal Value As String)
                _DetailText = Value
                Invalidate()
            End Set
        End Property

        Public Property HeaderImage As Image
            Get
                Return _HeaderImage
            End Get
            Set(ByVal Value As Image)
                _HeaderImage = Value
                Invalidate()
            End Set
        End Property

        ''' <summary>The property PropertyToLocalize names is always Title in the designer files.</summary>
        Private Sub OnParentFormLoading() Implements IParentFormLoading.OnParentFormLoading
            Title = UI.Localization.Localize(TitleLocalizationKey, Title)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If Width <= 0 OrElse Height <= 0 Then Return
            Using back As New LinearGradientBrush(ClientRectangle, PrimaryGradient, SecondaryGradient, LinearGradientMode.Vertical)
                e.Graphics.FillRectangle(back, ClientRectangle)
            End Using
            Dim textRight As Integer = Width
            If _HeaderImage IsNot Nothing Then
                textRight = Width - _HeaderImage.Width - 8
                e.Graphics.DrawImage(_HeaderImage, textRight + 4, (Height - _HeaderImage.Height) \ 2)
            End If
            Dim titleHeight As Integer = TextRenderer.MeasureText(If(_Title, " "), TitleFont).Height
            TextRenderer.DrawText(e.Graphics, _Title, TitleFont, New Rectangle(TitleXOffset, TitleYOffset, textRight - TitleXOffset, titleHeight), TitleColor, TextFormatFlags.EndEllipsis)
            TextRenderer.DrawText(e.Graphics, _DetailText, Font, New Rectangle(TitleXOffset + 10, TitleYOffset + titleHeight, textRight - TitleXOffset - 10, Height - TitleYOffset - titleHeight), ForeColor, TextFormatFlags.WordBreak)
            Using line As New Pen(LineColor, LineWidth)
                e.Graphics.DrawLine(line, 0, Height - LineWidth, Width, Height - LineWidth)
            End Using
        End Sub
    End Class

    ''' <summary>A two-column list of "description: value" items, found by name.</summary>
    Public Class ThemedDetailWindow
        Inherits System.Windows.Forms.Control
        Implements IParentFormLoading

        Private _Updating As Boolean

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        Public Property ParentContainer As ContainerControl
        Public Property DescriptionColumnWidth As Integer = 150
        Public ReadOnly Property Items As New DetailWindowItemCollection

        Public Sub BeginUpdate()
            _Updating = True
        End Sub

        Public Sub EndUpdate()
            _Updating = False
            Invalidate()
        End Sub

        Private Sub OnParentFormLoading() Implements IParentFormLoading.OnParentFormLoading
            For Each item As DetailWindowItem In Items
                item.Description = UI.Localization.Localize(item.LocalizationKey, item.Description)
            Next
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If _Updating Then Return
            e.Graphics.Clear(BackColor)
            Dim top As Integer = 2
            For Each item As DetailWindowItem In Items
                Dim lineHeight As Integer = TextRenderer.MeasureText(If(item.Value, " "), Font, New Size(Math.Max(1, Width - DescriptionColumnWidth), 0), TextFormatFlags.WordBreak).Height
                TextRenderer.DrawText(e.Graphics, item.Description, Font, New Rectangle(2, top, DescriptionColumnWidth - 4, lineHeight), ForeColor, TextFormatFlags.EndEllipsis)
                TextRenderer.DrawText(e.Graphics, item.Value, Font, New Rectangle(DescriptionColumnWidth, top, Width - DescriptionColumnWidth, lineHeight), ForeColor, TextFormatFlags.WordBreak)
                top += lineHeight + 2
            Next
        End Sub
    End Class

    Public Class DetailWindowItem
        Public Property Name As String
        Public Property Description As String
        Public Property Value As String
        Public Property LocalizationKey As String
    End Class

    Public Class DetailWindowItemCollection
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, DetailWindowItem)

        Public Sub AddRange(ByVal Items() As DetailWindowItem)
            For Each item As DetailWindowItem In Items
                Add(item)
            Next
        End Sub

        Protected Overrides Function GetKeyForItem(ByVal Item As DetailWindowItem) As String
            Return Item.Name
        End Function
    End Class

    ''' <summary>Pages laid over each other, one shown at a time.</summary>
    Public Class PanelManager
        Inherits System.Windows.Forms.Panel
        Implements ISupportInitialize

        Public Property ParentContainer As ContainerControl
        Public Property ShowPageNumbersInDesigner As Boolean
        Public ReadOnly Property PageCollection As New List(Of PanelManagerPage)

        Public Sub SetActivePage(ByVal Page As PanelManagerPage)
            For Each other As PanelManagerPage In PageCollection
                other.Visible = other Is Page
            Next
            Page.BringToFront()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout()
        End Sub
    End Class

    Public Class PanelManagerPage
        Inherits System.Windows.Forms.Panel
        Public Property PageDescription As String
        Public Property RenderAsSolidBackground As Boolean
    End Class

End Namespace
