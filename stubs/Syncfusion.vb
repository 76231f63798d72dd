' Stand-in for Syncfusion Essential Windows Forms (MetroForm, Tools, Grid Grouping, GridHelperClasses):
' only the members the program calls, written from its callers and built on plain Windows Forms.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace Syncfusion.Drawing

    Public Enum GradientStyle
        None
        Vertical
        Horizontal
        ForwardDiagonal
        BackwardDiagonal
    End Enum

    ''' <summary>A solid colour or a two-colour gradient.</summary>
    Public Class BrushInfo
        Public Property Style As GradientStyle
        Public Property BackColor As Color
        Public Property ForeColor As Color

        Public Sub New(ByVal color As Color)
            Me.New(GradientStyle.None, color, color)
        End Sub

        Public Sub New(ByVal style As GradientStyle, ByVal color1 As Color, ByVal color2 As Color)
            Me.Style = style
            BackColor = color1
            ForeColor = color2
        End Sub

        Public Sub FillRectangle(ByVal g As Graphics, ByVal r As Rectangle)
            If r.Width <= 0 OrElse r.Height <= 0 Then Return
            If Style = GradientStyle.None Then
                Using b As New SolidBrush(BackColor)
                    g.FillRectangle(b, r)
                End Using
                Return
            End If
            Dim mode As LinearGradientMode = LinearGradientMode.Vertical
            Select Case Style
                Case GradientStyle.Horizontal : mode = LinearGradientMode.Horizontal
                Case GradientStyle.ForwardDiagonal : mode = LinearGradientMode.ForwardDiagonal
                Case GradientStyle.BackwardDiagonal : mode = LinearGradientMode.BackwardDiagonal
            End Select
            Using b As New LinearGradientBrush(r, BackColor, ForeColor, mode)
                g.FillRectangle(b, r)
            End Using
        End Sub
    End Class

End Namespace

Namespace Syncfusion.Windows.Forms

    Public Enum VerticalAlignment
        Top
        Middle
        Bottom
    End Enum

    Public Enum GridVisualStyles
        SystemTheme
        Office2007Blue
        Office2007Silver
        Office2007Black
        Office2010Blue
        Metro
    End Enum

    ''' <summary>An image shown in the caption bar of a MetroForm.</summary>
    Public Class CaptionImage
        Public Property Name As String
        Public Property Image As Image
        Public Property Location As Point
        Public Property Size As Size
        Public Property BackColor As Color
    End Class

    ''' <summary>
    ''' A Form with the caption and border settings of the metro style. The system draws the caption
    ''' and border here, so the settings are only kept.
    ''' </summary>
    Public Class MetroForm
        Inherits Form

        Public Property BorderColor As Color = Color.Empty
        Public Property BorderThickness As Integer = 1
        Public Property CaptionBarColor As Color = Color.Empty
        Public Property CaptionForeColor As Color = Color.Empty
        Public Property CaptionButtonColor As Color = Color.Empty
        Public Property CaptionButtonHoverColor As Color = Color.Empty
        Public Property CaptionAlign As HorizontalAlignment = HorizontalAlignment.Left
        Public Property CaptionVerticalAlignment As VerticalAlignment = VerticalAlignment.Middle
        Public Property MetroColor As Color = Color.Empty
        Public Property CaptionFont As Font
        Public ReadOnly Property CaptionImages As New List(Of CaptionImage)
    End Class

End Namespace

Namespace Syncfusion.Windows.Forms.Tools.Enums
    Public Enum Style
        [Default]
        Office2007
        Office2010
        Metro
    End Enum
End Namespace

Namespace Syncfusion.Windows.Forms.Tools

    Public Enum ToolStripBorderStyle
        None
        Etched
        StaticEdge
    End Enum

    ''' <summary>One pane of a SplitContainerAdv (it wraps the SplitterPanel).</summary>
    Public Class SplitterPanelAdv
        Private ReadOnly panel As SplitterPanel
        Private brush As Syncfusion.Drawing.BrushInfo

        Friend Sub New(ByVal panel As SplitterPanel)
            Me.panel = panel
            AddHandler panel.Paint, Sub(s, e) If brush IsNot Nothing Then brush.FillRectangle(e.Graphics, panel.ClientRectangle)
        End Sub

        Public Property BackgroundColor As Syncfusion.Drawing.BrushInfo
            Get
                Return brush
            End Get
            Set(ByVal value As Syncfusion.Drawing.BrushInfo)
                brush = value
                If value IsNot Nothing Then panel.BackColor = value.BackColor
                panel.Invalidate()
            End Set
        End Property

        Public ReadOnly Property Controls As Control.ControlCollection
            Get
                Return panel.Controls
            End Get
        End Property

        Public Property Margin As Padding
            Get
                Return panel.Margin
            End Get
            Set(ByVal value As Padding)
                panel.Margin = value
            End Set
        End Property

        Public Sub SuspendLayout()
            panel.SuspendLayout()
        End Sub

        Public Sub ResumeLayout(ByVal performLayout As Boolean)
            panel.ResumeLayout(performLayout)
        End Sub

        Public Sub PerformLayout()
            panel.PerformLayout()
        End Sub

        Public Shared Widening Operator CType(ByVal p As SplitterPanelAdv) As SplitterPanel
            Return p.panel
        End Operator
    End Class

    ''' <summary>
    ''' A SplitContainer whose Orientation names the direction of the splitter bar: Horizontal (the
    ''' default) puts the panes side by side, Vertical stacks them. SplitContainer means the opposite.
    ''' </summary>
    Public Class SplitContainerAdv
        Inherits SplitContainer
        Implements ISupportInitialize

        Private ReadOnly p1 As SplitterPanelAdv
        Private ReadOnly p2 As SplitterPanelAdv
        Private brush As Syncfusion.Drawing.BrushInfo

        Public Property BeforeTouchSize As Integer
        Public Property CanOverrideStyle As Boolean
        Public Property Style As Enums.Style
        Public Property ThemeName As String
        Public Property ExpandFill As Syncfusion.Drawing.BrushInfo
        Public Property HotBackgroundColor As Syncfusion.Drawing.BrushInfo

        Public Sub New()
            MyBase.New()
            p1 = New SplitterPanelAdv(MyBase.Panel1)
            p2 = New SplitterPanelAdv(MyBase.Panel2)
        End Sub

        Public Shadows ReadOnly Property Panel1 As SplitterPanelAdv
            Get
                Return p1
            End Get
        End Property

        Public Shadows ReadOnly Property Panel2 As SplitterPanelAdv
            Get
                Return p2
            End Get
        End Property

        Public Shadows Property Orientation As Orientation
            Get
                Return If(MyBase.Orientation = Orientation.Vertical, Orientation.Horizontal, Orientation.Vertical)
            End Get
            Set(ByVal value As Orientation)
                MyBase.Orientation = If(value = Orientation.Vertical, Orientation.Horizontal, Orientation.Vertical)
            End Set
        End Property

        ''' <summary>Colour of the splitter bar.</summary>
        Public Property BackgroundColor As Syncfusion.Drawing.BrushInfo
            Get
                Return brush
            End Get
            Set(ByVal value As Syncfusion.Drawing.BrushInfo)
                brush = value
                If value IsNot Nothing Then BackColor = value.ForeColor
            End Set
        End Property

        Public Shadows Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Shadows Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A ToolStrip with the extra settings of the Office style.</summary>
    Public Class ToolStripEx
        Inherits ToolStrip

        Public Enum ColorScheme
            Blue
            Silver
            Black
            Managed
        End Enum

        Public Property Image As Image
        Public Shadows Property BorderStyle As ToolStripBorderStyle
        Public Property CaptionFont As Font
        Public Property Office12Mode As Boolean
        Public Property OfficeColorScheme As ColorScheme

        Public Sub New()
            MyBase.New()
        End Sub
    End Class

    ''' <summary>A check box on a ToolStrip.</summary>
    Public Class ToolStripCheckBox
        Inherits ToolStripControlHost

        Public Event CheckedChanged As EventHandler

        Public Sub New()
            MyBase.New(New CheckBox())
            CheckBox.BackColor = Color.Transparent
            CheckBox.AutoSize = True
            AddHandler CheckBox.CheckedChanged, Sub(s, e) OnCheckedChanged(e)
        End Sub

        Public ReadOnly Property CheckBox As CheckBox
            Get
                Return DirectCast(Control, CheckBox)
            End Get
        End Property

        Public Property Checked As Boolean
            Get
                Return CheckBox.Checked
            End Get
            Set(ByVal value As Boolean)
                CheckBox.Checked = value
            End Set
        End Property

        Protected Overridable Sub OnCheckedChanged(ByVal e As EventArgs)
            RaiseEvent CheckedChanged(Me, e)
        End Sub
    End Class

End Namespace
