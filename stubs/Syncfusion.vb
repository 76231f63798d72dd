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
        ''' <summary>
        ''' Style, ThemeName, BeforeTouchSize, CanOverrideStyle, ExpandFill and HotBackgroundColor
        ''' are only stored and change nothing on screen. Syncfusion's SplitContainerAdv paints its
        ''' splitter and panes in the chosen visual style.
        ''' </summary>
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
        ''' <summary>
        ''' Office12Mode and OfficeColorScheme are only kept, and the strip keeps the default
        ''' ToolStrip renderer. Syncfusion's ToolStripEx paints itself in the chosen Office colour
        ''' scheme.
        ''' </summary>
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
            CheckBox.AutoSize = False
            AddHandler CheckBox.CheckedChanged, Sub(s, e) OnCheckedChanged(e)
            AddHandler CheckBox.TextChanged, Sub(s, e) Size = MyBase.Size
            AddHandler CheckBox.FontChanged, Sub(s, e) Size = MyBase.Size
            ' The host raises Click for a click on the box on .NET but not on Mono.
            AddHandler CheckBox.Click, Sub(s, e)
                                           If Not clickRaised Then OnClick(e)
                                           clickRaised = False
                                       End Sub
        End Sub

        Private clickRaised As Boolean

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            clickRaised = True
            MyBase.OnClick(e)
        End Sub

        ''' <summary>Wide enough for the text in the font at hand.</summary>
        Public Shadows Property Size As Size
            Get
                Return MyBase.Size
            End Get
            Set(ByVal value As Size)
                MyBase.Size = New Size(Math.Max(value.Width, TextRenderer.MeasureText(CheckBox.Text, CheckBox.Font).Width + 24), value.Height)
            End Set
        End Property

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

Namespace Syncfusion.Windows.Forms.Grid

    Public Enum GridHorizontalAlignment
        Left
        Center
        Right
    End Enum

    Public Enum GridShowCurrentCellBorder
        AlwaysVisible
        HideAlways
        GrayWhenLostFocus
        WhenGridActive
    End Enum

    Public Enum GridBorderStyle
        None
        Solid
        Standard
        Dotted
        Dashed
    End Enum

    Public Class GridBorder
        Public Property Style As GridBorderStyle
        Public Property Color As Color

        Public Sub New(ByVal style As GridBorderStyle, ByVal color As Color)
            Me.Style = style
            Me.Color = color
        End Sub
    End Class

    Public Class GridFontInfo
        Public Property Facename As String
        Private cached As Font

        Friend Function GetFont(ByVal baseFont As Font) As Font
            If String.IsNullOrEmpty(Facename) Then Return Nothing
            If cached Is Nothing OrElse cached.Name <> Facename OrElse cached.Size <> baseFont.Size Then
                cached = New Font(Facename, baseFont.Size, baseFont.Style)
            End If
            Return cached
        End Function
    End Class

    ''' <summary>The look and content of a cell. Only what has been set is applied.</summary>
    Public Class GridStyleInfo
        Public Property Format As String
        Public Property CellType As String
        Public Property CellValue As Object
        Public Property BackColor As Color = Color.Empty
        Public Property TextColor As Color = Color.Empty
        Public ReadOnly Property Font As New GridFontInfo
        Private align As GridHorizontalAlignment?
        Private brush As Syncfusion.Drawing.BrushInfo

        Public Property HorizontalAlignment As GridHorizontalAlignment
            Get
                Return align.GetValueOrDefault()
            End Get
            Set(ByVal value As GridHorizontalAlignment)
                align = value
            End Set
        End Property

        Public Property Interior As Syncfusion.Drawing.BrushInfo
            Get
                Return brush
            End Get
            Set(ByVal value As Syncfusion.Drawing.BrushInfo)
                brush = value
                If value IsNot Nothing Then BackColor = value.BackColor
            End Set
        End Property

        Friend ReadOnly Property HasHorizontalAlignment As Boolean
            Get
                Return align.HasValue
            End Get
        End Property

        Friend Sub CopyFrom(ByVal s As GridStyleInfo)
            If s.Format IsNot Nothing Then Format = s.Format
            If s.CellType IsNot Nothing Then CellType = s.CellType
            If Not s.BackColor.IsEmpty Then BackColor = s.BackColor
            If Not s.TextColor.IsEmpty Then TextColor = s.TextColor
            If s.align.HasValue Then align = s.align
            If s.Font.Facename IsNot Nothing Then Font.Facename = s.Font.Facename
        End Sub

        Friend Sub ApplyTo(ByVal cs As DataGridViewCellStyle, ByVal baseFont As Font)
            If Not String.IsNullOrEmpty(Format) Then cs.Format = Format
            If Not BackColor.IsEmpty Then cs.BackColor = BackColor
            If Not TextColor.IsEmpty Then cs.ForeColor = TextColor
            If align.HasValue Then cs.Alignment = ToContentAlignment(align.Value)
            Dim f = Font.GetFont(baseFont)
            If f IsNot Nothing Then cs.Font = f
        End Sub

        Friend Shared Function ToContentAlignment(ByVal a As GridHorizontalAlignment) As DataGridViewContentAlignment
            Select Case a
                Case GridHorizontalAlignment.Center : Return DataGridViewContentAlignment.MiddleCenter
                Case GridHorizontalAlignment.Right : Return DataGridViewContentAlignment.MiddleRight
            End Select
            Return DataGridViewContentAlignment.MiddleLeft
        End Function
    End Class

End Namespace

Namespace Syncfusion.Grouping

    Public Enum SummaryType
        Count
        DoubleAggregate
        Int32Aggregate
    End Enum

    Public Enum DisplayElementKind
        None
        Caption
        ColumnHeader
        Record
        Summary
    End Enum

    Public Class Group
        Public Property Name As String
        Public Property Category As Object
    End Class

    Public Class Record
        Private ReadOnly item As Object

        Friend Sub New(ByVal item As Object)
            Me.item = item
        End Sub

        Public Function GetValue(ByVal fieldName As String) As Object
            Dim pd = TypeDescriptor.GetProperties(item).Find(fieldName, True)
            Return If(pd Is Nothing, Nothing, pd.GetValue(item))
        End Function
    End Class

    ''' <summary>A displayed element of the grid (a record, a caption…).</summary>
    Public Class Element
        Public Property Kind As DisplayElementKind
        Public Property ParentGroup As Group
        Public Property ParentRecord As Record
        Public Property ParentTableDescriptor As Syncfusion.Windows.Forms.Grid.Grouping.GridTableDescriptor
    End Class

End Namespace

Namespace Syncfusion.GroupingGridExcelConverter

    Public Class GroupingGridExportPreviewRowQueryInfoEventArgs
        Inherits EventArgs
        Public Property Element As Syncfusion.Grouping.Element
        Public Property Style As New Syncfusion.Windows.Forms.Grid.GridStyleInfo
        Public Property Handled As Boolean
    End Class

End Namespace

Namespace Syncfusion.Windows.Forms.Grid.Grouping

    Public Enum GridTableCellType
        None
        ColumnHeaderCell
        RecordFieldCell
        AlternateRecordFieldCell
        SummaryFieldCell
    End Enum

    Public Class GridTableCellStyleInfo
        Inherits GridStyleInfo
    End Class

    Public Class GridAppearance
        Public ReadOnly Property AnyCell As New GridTableCellStyleInfo
        Public ReadOnly Property AlternateRecordFieldCell As New GridTableCellStyleInfo
        Public ReadOnly Property AnySummaryCell As New GridTableCellStyleInfo
    End Class

    Public Class GridTableCellStyleInfoIdentity
        Public Property RowIndex As Integer
        Public Property ColIndex As Integer
        Public Property Column As GridColumnDescriptor
        Public Property TableCellType As GridTableCellType
        Public Property DisplayElement As Syncfusion.Grouping.Element
    End Class

    Public Class GridTableCellStyleInfoEventArgs
        Inherits EventArgs
        Public Property TableCellIdentity As GridTableCellStyleInfoIdentity
        Public Property Style As GridTableCellStyleInfo
    End Class

    Public Delegate Sub GridTableCellStyleInfoEventHandler(ByVal sender As Object, ByVal e As GridTableCellStyleInfoEventArgs)

    ''' <summary>A list that tells its owner when it changes.</summary>
    Public Class GridDescriptorList(Of T)
        Inherits System.Collections.ObjectModel.Collection(Of T)
        Friend Changed As Action

        Public Sub AddRange(ByVal items As IEnumerable(Of T))
            For Each x In items
                Add(x)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            MyBase.InsertItem(index, item)
            If Changed IsNot Nothing Then Changed()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            If Changed IsNot Nothing Then Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            If Changed IsNot Nothing Then Changed()
        End Sub
    End Class

    Public Class GridGroupOptions
        Friend Changed As Action
        Private stacked As Boolean
        Public Property ShowAddNewRecordBeforeDetails As Boolean = True
        ''' <summary>
        ''' ShowCaption and ShowAddNewRecordBeforeDetails are never read in this stub, so no caption
        ''' row or add-new row appears whatever they hold. Syncfusion's grid shows a caption bar
        ''' above the records when ShowCaption is true.
        ''' </summary>
        Public Property ShowCaption As Boolean = True

        Public Property ShowStackedHeaders As Boolean
            Get
                Return stacked
            End Get
            Set(ByVal value As Boolean)
                stacked = value
                If Changed IsNot Nothing Then Changed()
            End Set
        End Property
    End Class

    Public Class GridTableOptions
        Private ReadOnly owner As GridGroupingControl
        Private border As GridBorder

        Friend Sub New(ByVal owner As GridGroupingControl)
            Me.owner = owner
        End Sub

        Public Property GridLineBorder As GridBorder
            Get
                Return border
            End Get
            Set(ByVal value As GridBorder)
                border = value
                ' Only the colour reaches the DataGridView. The Style is kept but ignored, so
                ' None, Dotted and Dashed all give solid lines here. Syncfusion's grid draws the
                ' lines in that style and hides them for None.
                If value IsNot Nothing Then owner.Grid.GridColor = value.Color
            End Set
        End Property
    End Class

    ''' <summary>A field of the data source, shown as a grid column.</summary>
    Public Class GridColumnDescriptor
        Friend ReadOnly Column As DataGridViewColumn
        Public Property AllowFilter As Boolean
        Public ReadOnly Property Appearance As New GridAppearance

        Friend Sub New(ByVal column As DataGridViewColumn)
            Me.Column = column
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Column.DataPropertyName
            End Get
        End Property

        Public ReadOnly Property MappingName As String
            Get
                Return Column.DataPropertyName
            End Get
        End Property

        Public Property HeaderText As String
            Get
                Return Column.HeaderText
            End Get
            Set(ByVal value As String)
                Column.HeaderText = value
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return Column.Width
            End Get
            Set(ByVal value As Integer)
                Column.Width = value
            End Set
        End Property
    End Class

    Public Class GridColumnDescriptorCollection
        Implements IEnumerable(Of GridColumnDescriptor)
        Private ReadOnly items As New List(Of GridColumnDescriptor)

        Friend Sub Add(ByVal d As GridColumnDescriptor)
            items.Add(d)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As GridColumnDescriptor
            Get
                Return items(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As GridColumnDescriptor
            Get
                Return items.Find(Function(d) String.Equals(d.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of GridColumnDescriptor) Implements IEnumerable(Of GridColumnDescriptor).GetEnumerator
            Return items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function
    End Class

    ''' <summary>The shown columns in display order.</summary>
    Public Class GridVisibleColumnDescriptorCollection
        Private ReadOnly owner As GridGroupingControl

        Friend Sub New(ByVal owner As GridGroupingControl)
            Me.owner = owner
        End Sub

        Private Function Ordered() As List(Of DataGridViewColumn)
            Return owner.Grid.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Ordered().Count
            End Get
        End Property

        ''' <summary>Moves the column at visible position fromIndex to visible position toIndex.</summary>
        Public Sub Move(ByVal fromIndex As Integer, ByVal toIndex As Integer)
            Dim cols = Ordered()
            Dim all = owner.Grid.Columns.Cast(Of DataGridViewColumn)().OrderBy(Function(c) c.DisplayIndex).ToList()
            Dim moved = cols(fromIndex), target = cols(toIndex)
            all.Remove(moved)
            all.Insert(all.IndexOf(target) + If(fromIndex < toIndex, 1, 0), moved)
            ' Each column in turn goes to the end. Mono takes an index past the end (any equal index
            ' would tie in its unstable sort); .NET takes only the last one.
            Dim last = If(Type.GetType("Mono.Runtime") Is Nothing, all.Count - 1, all.Count)
            For Each c In all
                c.DisplayIndex = last
            Next
        End Sub
    End Class

    Public Class GridSummaryColumnDescriptor
        Public Property Name As String
        Public Property SummaryType As Syncfusion.Grouping.SummaryType
        Public Property DataMember As String
        Public Property Format As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, ByVal summaryType As Syncfusion.Grouping.SummaryType, ByVal dataMember As String, ByVal format As String)
            Me.Name = name
            Me.SummaryType = summaryType
            Me.DataMember = dataMember
            Me.Format = format
        End Sub

        ''' <summary>
        ''' The text of the summary over values: "{Sum:fmt}", "{Average}", "{Count}", "{Minimum}" and
        ''' "{Maximum}" are replaced.
        ''' </summary>
        Friend Function GetText(ByVal values As IEnumerable(Of Object), ByVal culture As IFormatProvider) As String
            Dim count = 0, sum = 0.0, min = Double.NaN, max = Double.NaN
            For Each v In values
                If v Is Nothing OrElse IsDBNull(v) Then Continue For
                count += 1
                If SummaryType = Syncfusion.Grouping.SummaryType.Count OrElse Not IsNumeric(v) Then Continue For
                Dim d = CDbl(v)
                sum += d
                If Double.IsNaN(min) OrElse d < min Then min = d
                If Double.IsNaN(max) OrElse d > max Then max = d
            Next
            Dim fmt = If(String.IsNullOrEmpty(Format), If(SummaryType = Syncfusion.Grouping.SummaryType.Count, "{Count}", "{Sum}"), Format)
            Return System.Text.RegularExpressions.Regex.Replace(fmt, "\{(\w+)(?::([^}]*))?\}",
                Function(m)
                    Dim value As Object
                    Select Case m.Groups(1).Value.ToLowerInvariant()
                        Case "sum" : value = sum
                        Case "count" : value = count
                        Case "average" : value = If(count = 0, 0.0, sum / count)
                        Case "minimum" : value = If(Double.IsNaN(min), 0.0, min)
                        Case "maximum" : value = If(Double.IsNaN(max), 0.0, max)
                        Case Else : Return m.Value
                    End Select
                    Return String.Format(culture, "{0:" & m.Groups(2).Value & "}", value)
                End Function)
        End Function
    End Class

    Public Class GridSummaryRowDescriptor
        Public Property Name As String
        Public ReadOnly Property SummaryColumns As New GridDescriptorList(Of GridSummaryColumnDescriptor)
        Public ReadOnly Property Appearance As New GridAppearance
    End Class

    Public Class GridStackedHeaderVisibleColumnDescriptor
        Public Property Name As String

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class GridStackedHeaderDescriptor
        Public Property Name As String
        Public Property HeaderText As String
        Public ReadOnly Property VisibleColumns As New GridDescriptorList(Of GridStackedHeaderVisibleColumnDescriptor)

        Public Sub New(ByVal name As String, ByVal headerText As String)
            Me.Name = name
            Me.HeaderText = headerText
        End Sub
    End Class

    Public Class GridStackedHeaderRowDescriptor
        Public Property Name As String
        Public ReadOnly Property Headers As New GridDescriptorList(Of GridStackedHeaderDescriptor)

        Public Sub New(ByVal name As String, ByVal headers As GridStackedHeaderDescriptor())
            Me.Name = name
            Me.Headers.AddRange(headers)
        End Sub
    End Class

    Public Class GridTableDescriptor
        Public ReadOnly Property Columns As New GridColumnDescriptorCollection
        Public ReadOnly Property VisibleColumns As GridVisibleColumnDescriptorCollection
        Public ReadOnly Property SummaryRows As New GridDescriptorList(Of GridSummaryRowDescriptor)
        Public ReadOnly Property StackedHeaderRows As New GridDescriptorList(Of GridStackedHeaderRowDescriptor)

        Friend Sub New(ByVal owner As GridGroupingControl)
            VisibleColumns = New GridVisibleColumnDescriptorCollection(owner)
            SummaryRows.Changed = AddressOf owner.LayoutParts
            StackedHeaderRows.Changed = AddressOf owner.LayoutParts
        End Sub

        Public ReadOnly Property Fields As GridColumnDescriptorCollection
            Get
                Return Columns
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A data grid over its DataSource (on a DataGridView): column descriptors, per-cell styles
    ''' through QueryCellStyleInfo, stacked headers above the column headers, summary rows below
    ''' the records, and sorting by a click on a column header.
    ''' </summary>
    Public Class GridGroupingControl
        Inherits Panel
        Implements ISupportInitialize

        Friend ReadOnly Grid As New DataGridView
        Private ReadOnly summaryBar As New SummaryPanel
        Private source As Object
        Friend View As DataView
        Friend BaseRowFilter As String = ""
        Friend ExcelFilter As Syncfusion.GridHelperClasses.GridExcelFilter
        Private props As PropertyDescriptorCollection

        Public Event QueryCellStyleInfo As GridTableCellStyleInfoEventHandler

        Public Property TableDescriptor As GridTableDescriptor
        Public ReadOnly Property Appearance As New GridAppearance
        Public ReadOnly Property TopLevelGroupOptions As New GridGroupOptions
        Public ReadOnly Property ChildGroupOptions As New GridGroupOptions
        Public ReadOnly Property NestedTableGroupOptions As New GridGroupOptions
        Public ReadOnly Property TableOptions As GridTableOptions
        ''' <summary>
        ''' GridVisualStyles is only stored. Syncfusion's grid applies the chosen theme to headers,
        ''' cells and scroll bars, but here the DataGridView keeps its own look.
        ''' </summary>
        Public Property GridVisualStyles As Syncfusion.Windows.Forms.GridVisualStyles
        Public Property ShowCurrentCellBorderBehavior As GridShowCurrentCellBorder
        ''' <summary>
        ''' ShowGroupDropArea is never read, and this stub does no grouping at all. Syncfusion's
        ''' grid shows an area above the headers where a column can be dropped to group the records
        ''' by it. Because of this, Element.ParentGroup is never set here.
        ''' </summary>
        Public Property ShowGroupDropArea As Boolean
        Public Property UseInvariantCulture As Boolean
        Public Property UseRightToLeftCompatibleTextBox As Boolean
        Public Property VersionInfo As String

        Private Class SummaryPanel
            Inherits Panel
            Public Sub New()
                DoubleBuffered = True
                ResizeRedraw = True
            End Sub
        End Class

        Public Sub New()
            TableOptions = New GridTableOptions(Me)
            TableDescriptor = New GridTableDescriptor(Me)
            TopLevelGroupOptions.Changed = AddressOf LayoutParts
            With Grid
                .Dock = DockStyle.Fill
                .AutoGenerateColumns = False
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .BorderStyle = BorderStyle.None
            End With
            summaryBar.Dock = DockStyle.Bottom
            summaryBar.Visible = False
            Controls.Add(Grid)
            Controls.Add(summaryBar)
            AddHandler Grid.CellFormatting, AddressOf Grid_CellFormatting
            AddHandler Grid.CellBeginEdit, AddressOf Grid_CellBeginEdit
            AddHandler Grid.CellPainting, AddressOf Grid_CellPainting
            AddHandler Grid.Paint, AddressOf Grid_Paint
            AddHandler Grid.ColumnHeaderMouseClick, AddressOf Grid_ColumnHeaderMouseClick
            AddHandler summaryBar.Paint, AddressOf SummaryBar_Paint
        End Sub

        Public Property AlphaBlendSelectionColor As Color
            Get
                Return Grid.DefaultCellStyle.SelectionBackColor
            End Get
            Set(ByVal value As Color)
                ' The colour blended over white.
                Dim a = value.A / 255.0
                ' Syncfusion's grid blends the translucent selection over each cell's own colours.
                ' This stub instead works out one opaque colour against white. For example, an
                ' alpha of 128 on pure blue gives about (127, 127, 255), so a coloured cell
                ' background does not show through a selected cell.
                Grid.DefaultCellStyle.SelectionBackColor = Color.FromArgb(CInt(255 - (255 - value.R) * a), CInt(255 - (255 - value.G) * a), CInt(255 - (255 - value.B) * a))
                Grid.DefaultCellStyle.SelectionForeColor = Grid.DefaultCellStyle.ForeColor
            End Set
        End Property

        Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)
            MyBase.OnBackColorChanged(e)
            Grid.BackgroundColor = BackColor
        End Sub

        Public Property DataSource As Object
            Get
                Return source
            End Get
            Set(ByVal value As Object)
                source = value
                Bind()
            End Set
        End Property

        Private Sub Bind()
            If View IsNot Nothing Then RemoveHandler View.ListChanged, AddressOf View_ListChanged
            Grid.DataSource = Nothing
            Grid.Columns.Clear()
            View = Nothing
            BaseRowFilter = ""
            props = Nothing
            TableDescriptor = New GridTableDescriptor(Me)
            If ExcelFilter IsNot Nothing Then ExcelFilter.Reset()
            Dim bound As Object = source
            If TypeOf source Is DataSet AndAlso DirectCast(source, DataSet).Tables.Count > 0 Then bound = DirectCast(source, DataSet).Tables(0)
            If TypeOf bound Is DataTable Then
                View = New DataView(DirectCast(bound, DataTable))
            ElseIf TypeOf bound Is DataView Then
                Dim dv = DirectCast(bound, DataView)
                View = New DataView(dv.Table, dv.RowFilter, dv.Sort, dv.RowStateFilter)
                BaseRowFilter = dv.RowFilter
            End If
            If View IsNot Nothing Then
                bound = View
                AddHandler View.ListChanged, AddressOf View_ListChanged
            End If
            If bound IsNot Nothing Then
                props = ListBindingHelper.GetListItemProperties(bound)
                For Each pd As PropertyDescriptor In props
                    If GetType(IList).IsAssignableFrom(pd.PropertyType) Then Continue For
                    Dim col As DataGridViewColumn
                    If pd.PropertyType Is GetType(Boolean) Then col = New DataGridViewCheckBoxColumn Else col = New DataGridViewTextBoxColumn
                    col.Name = pd.Name
                    col.DataPropertyName = pd.Name
                    col.HeaderText = pd.DisplayName
                    col.ValueType = pd.PropertyType
                    col.SortMode = DataGridViewColumnSortMode.Programmatic
                    Grid.Columns.Add(col)
                    TableDescriptor.Columns.Add(New GridColumnDescriptor(col))
                Next
                Grid.DataSource = bound
            End If
            LayoutParts()
        End Sub

        Private Sub View_ListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
            summaryBar.Invalidate()
        End Sub

        Private ReadOnly Property StackedLevels As Integer
            Get
                Return If(TopLevelGroupOptions.ShowStackedHeaders, TableDescriptor.StackedHeaderRows.Count, 0)
            End Get
        End Property

        Private ReadOnly Property HeaderFont As Font
            Get
                Return If(Grid.ColumnHeadersDefaultCellStyle.Font, Grid.Font)
            End Get
        End Property

        Private ReadOnly Property LevelHeight As Integer
            Get
                Return TextRenderer.MeasureText("Ag", HeaderFont).Height + 8
            End Get
        End Property

        ''' <summary>Sizes the header band for the stacked header rows and the summary band below.</summary>
        Friend Sub LayoutParts()
            Grid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            Grid.ColumnHeadersHeight = LevelHeight * (StackedLevels + 1)
            summaryBar.Height = Grid.RowTemplate.Height * TableDescriptor.SummaryRows.Count + 1
            summaryBar.Visible = TableDescriptor.SummaryRows.Count > 0
            Grid.Invalidate()
            summaryBar.Invalidate()
        End Sub

        Private Function CellStyle(ByVal rowIndex As Integer, ByVal colIndex As Integer, ByVal value As Object) As GridTableCellStyleInfoEventArgs
            Dim d = TableDescriptor.Columns(colIndex)
            Dim alternate = rowIndex Mod 2 = 1
            Dim st As New GridTableCellStyleInfo
            st.CopyFrom(Appearance.AnyCell)
            If alternate Then st.CopyFrom(Appearance.AlternateRecordFieldCell)
            st.CopyFrom(d.Appearance.AnyCell)
            st.CellValue = value
            Dim el As New Syncfusion.Grouping.Element With {.Kind = Syncfusion.Grouping.DisplayElementKind.Record,
                .ParentRecord = New Syncfusion.Grouping.Record(Grid.Rows(rowIndex).DataBoundItem), .ParentTableDescriptor = TableDescriptor}
            Dim id As New GridTableCellStyleInfoIdentity With {.RowIndex = rowIndex, .ColIndex = colIndex, .Column = d, .DisplayElement = el,
                .TableCellType = If(alternate, GridTableCellType.AlternateRecordFieldCell, GridTableCellType.RecordFieldCell)}
            Dim args As New GridTableCellStyleInfoEventArgs With {.TableCellIdentity = id, .Style = st}
            ' This is the only place the event is raised, and CellStyle is only called for record
            ' cells from CellFormatting and CellBeginEdit. So handlers never see ColumnHeaderCell
            ' or SummaryFieldCell identities here. Syncfusion's grid raises QueryCellStyleInfo for
            ' header and summary cells as well.
            RaiseEvent QueryCellStyleInfo(Me, args)
            Return args
        End Function

        Private Sub Grid_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.ColumnIndex >= TableDescriptor.Columns.Count Then Return
            Dim args = CellStyle(e.RowIndex, e.ColumnIndex, e.Value)
            e.Value = args.Style.CellValue
            args.Style.ApplyTo(e.CellStyle, Grid.Font)
            If UseInvariantCulture Then e.CellStyle.FormatProvider = Globalization.CultureInfo.InvariantCulture
        End Sub

        Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex >= TableDescriptor.Columns.Count Then Return
            ' "Static" cells are display only.
            If String.Equals(CellStyle(e.RowIndex, e.ColumnIndex, Grid(e.ColumnIndex, e.RowIndex).Value).Style.CellType, "Static", StringComparison.OrdinalIgnoreCase) Then e.Cancel = True
        End Sub

        Private Function FilterGlyph(ByVal colIndex As Integer) As Boolean
            Return ExcelFilter IsNot Nothing AndAlso colIndex < TableDescriptor.Columns.Count AndAlso TableDescriptor.Columns(colIndex).AllowFilter
        End Function

        ''' <summary>Column headers: the text in the lowest band (the stacked headers go above) and the filter button.</summary>
        Private Sub Grid_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs)
            If e.RowIndex <> -1 OrElse e.ColumnIndex < 0 Then Return
            Dim glyph = FilterGlyph(e.ColumnIndex)
            If StackedLevels = 0 AndAlso Not glyph Then Return
            e.Paint(e.ClipBounds, DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border)
            Dim r = e.CellBounds
            Dim h = If(StackedLevels > 0, LevelHeight, r.Height)
            Dim textRect As New Rectangle(r.X + 2, r.Bottom - h, r.Width - If(glyph, 18, 4), h)
            TextRenderer.DrawText(e.Graphics, CStr(e.FormattedValue), HeaderFont, textRect, e.CellStyle.ForeColor,
                                  TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            If glyph Then
                Dim filtered = ExcelFilter.IsFiltered(Grid.Columns(e.ColumnIndex).DataPropertyName)
                Dim cx = r.Right - 10, cy = r.Bottom - h \ 2
                e.Graphics.FillPolygon(If(filtered, Brushes.RoyalBlue, Brushes.DimGray), {New Point(cx - 4, cy - 2), New Point(cx + 4, cy - 2), New Point(cx, cy + 3)})
            End If
            e.Handled = True
        End Sub

        ''' <summary>Draws each stacked header across the displayed columns it spans.</summary>
        Private Sub Grid_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
            summaryBar.Invalidate()
            If StackedLevels = 0 OrElse Not Grid.ColumnHeadersVisible Then Return
            Dim h = LevelHeight
            Dim cols = Grid.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
            For level = 0 To StackedLevels - 1
                Dim row = TableDescriptor.StackedHeaderRows(level)
                Dim runHeader As GridStackedHeaderDescriptor = Nothing
                Dim runRect = Rectangle.Empty
                For i = 0 To cols.Count
                    Dim hd As GridStackedHeaderDescriptor = Nothing
                    Dim cr = Rectangle.Empty
                    If i < cols.Count Then
                        cr = Grid.GetCellDisplayRectangle(cols(i).Index, -1, False)
                        If cr.Width = 0 Then Continue For
                        Dim name = cols(i).DataPropertyName
                        hd = row.Headers.FirstOrDefault(Function(x) x.VisibleColumns.Any(Function(v) String.Equals(v.Name, name, StringComparison.OrdinalIgnoreCase)))
                    End If
                    If runHeader IsNot Nothing AndAlso (hd IsNot runHeader OrElse i = cols.Count) Then
                        Dim band As New Rectangle(runRect.X, runRect.Y + level * h, runRect.Width - 1, h - 1)
                        Using b As New SolidBrush(Grid.ColumnHeadersDefaultCellStyle.BackColor), p As New Pen(Grid.GridColor)
                            e.Graphics.FillRectangle(b, band)
                            e.Graphics.DrawRectangle(p, band)
                        End Using
                        TextRenderer.DrawText(e.Graphics, runHeader.HeaderText, HeaderFont, band, Grid.ColumnHeadersDefaultCellStyle.ForeColor,
                                              TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                        runHeader = Nothing
                    End If
                    If hd Is Nothing Then Continue For
                    If runHeader Is Nothing Then
                        runHeader = hd
                        runRect = cr
                    Else
                        runRect = Rectangle.Union(runRect, cr)
                    End If
                Next
            Next
        End Sub

        Private Sub Grid_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
            If e.Button <> MouseButtons.Left OrElse e.ColumnIndex < 0 Then Return
            Dim col = Grid.Columns(e.ColumnIndex)
            If FilterGlyph(e.ColumnIndex) AndAlso e.X >= Grid.GetCellDisplayRectangle(e.ColumnIndex, -1, False).Width - 18 Then
                ExcelFilter.ShowMenu(Me, col)
                Return
            End If
            If View Is Nothing Then Return
            Grid.Sort(col, If(Grid.SortedColumn Is col AndAlso Grid.SortOrder = SortOrder.Ascending, ListSortDirection.Descending, ListSortDirection.Ascending))
        End Sub

        ''' <summary>The values of a field over the shown records.</summary>
        Friend Function FieldValues(ByVal field As String) As IEnumerable(Of Object)
            Dim result As New List(Of Object)
            Dim pd = If(props Is Nothing, Nothing, props.Find(field, True))
            If pd Is Nothing Then Return result
            For Each r As DataGridViewRow In Grid.Rows
                If r.DataBoundItem IsNot Nothing Then result.Add(pd.GetValue(r.DataBoundItem))
            Next
            Return result
        End Function

        Private Sub SummaryBar_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
            Dim h = Grid.RowTemplate.Height
            Dim culture As IFormatProvider = If(UseInvariantCulture, Globalization.CultureInfo.InvariantCulture, Globalization.CultureInfo.CurrentCulture)
            Dim rows = TableDescriptor.SummaryRows
            For r = 0 To rows.Count - 1
                Dim st = rows(r).Appearance.AnySummaryCell
                Dim y = r * h
                If Grid.RowHeadersVisible Then
                    Using b As New SolidBrush(Grid.RowHeadersDefaultCellStyle.BackColor)
                        e.Graphics.FillRectangle(b, 0, y, Grid.RowHeadersWidth, h)
                    End Using
                End If
                For Each col As DataGridViewColumn In Grid.Columns
                    If Not col.Visible Then Continue For
                    Dim cr = Grid.GetColumnDisplayRectangle(col.Index, False)
                    If cr.Width = 0 Then Continue For
                    Dim cell As New Rectangle(cr.X, y, cr.Width - 1, h - 1)
                    If st.Interior IsNot Nothing Then
                        st.Interior.FillRectangle(e.Graphics, cell)
                    Else
                        e.Graphics.FillRectangle(SystemBrushes.Info, cell)
                    End If
                    Using p As New Pen(Grid.GridColor)
                        e.Graphics.DrawRectangle(p, cell)
                    End Using
                    Dim name = col.DataPropertyName
                    Dim sc = rows(r).SummaryColumns.FirstOrDefault(Function(x) String.Equals(x.DataMember, name, StringComparison.OrdinalIgnoreCase))
                    If sc Is Nothing Then Continue For
                    Dim flags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis
                    If st.HasHorizontalAlignment Then
                        If st.HorizontalAlignment = GridHorizontalAlignment.Right Then flags = flags Or TextFormatFlags.Right
                        If st.HorizontalAlignment = GridHorizontalAlignment.Center Then flags = flags Or TextFormatFlags.HorizontalCenter
                    End If
                    Dim font = If(st.Font.GetFont(Grid.Font), If(Appearance.AnyCell.Font.GetFont(Grid.Font), Grid.Font))
                    TextRenderer.DrawText(e.Graphics, sc.GetText(FieldValues(name), culture), font, cell,
                                          If(st.TextColor.IsEmpty, Grid.DefaultCellStyle.ForeColor, st.TextColor), flags)
                Next
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            LayoutParts()
        End Sub
    End Class

End Namespace

Namespace Syncfusion.GridHelperClasses

    ''' <summary>
    ''' Excel-like filtering for a GridGroupingControl: a button in each filterable column header
    ''' opens a list of the column's values to tick, and number/date conditions. The choice becomes
    ''' the RowFilter of the grid's DataView.
    ''' </summary>
    Public Class GridExcelFilter
        Public Property AllowResize As Boolean
        ''' <summary>
        ''' AllowResize and AllowFilterByColor are only stored. The popup menu has a fixed layout
        ''' and offers no colour-based choices. Syncfusion's Excel filter honours both settings.
        ''' </summary>
        Public Property AllowFilterByColor As Boolean
        Public Property EnableDateFilter As Boolean = True
        Public Property EnableNumberFilter As Boolean = True

        Private ReadOnly filters As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly excluded As New Dictionary(Of String, HashSet(Of String))(StringComparer.OrdinalIgnoreCase)

        Public Sub WireGrid(ByVal grid As Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl)
            grid.ExcelFilter = Me
            Reset()
            grid.Grid.Invalidate()
        End Sub

        Friend Sub Reset()
            filters.Clear()
            excluded.Clear()
        End Sub

        Friend Function IsFiltered(ByVal field As String) As Boolean
            Return filters.ContainsKey(field)
        End Function

        Private Shared Function Literal(ByVal v As Object) As String
            If TypeOf v Is String Then Return "'" & CStr(v).Replace("'", "''") & "'"
            If TypeOf v Is DateTime Then Return "#" & CDate(v).ToString("MM/dd/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "#"
            If TypeOf v Is Boolean Then Return If(CBool(v), "true", "false")
            If TypeOf v Is Double OrElse TypeOf v Is Single Then Return CDbl(v).ToString("R", Globalization.CultureInfo.InvariantCulture)
            If TypeOf v Is IConvertible Then Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
            Return "'" & v.ToString().Replace("'", "''") & "'"
        End Function

        Private Shared Function Key(ByVal v As Object) As String
            Return If(v Is Nothing OrElse IsDBNull(v), "(Blanks)", Convert.ToString(v))
        End Function

        Friend Sub ShowMenu(ByVal grid As Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl, ByVal col As DataGridViewColumn)
            If grid.View Is Nothing Then Return
            Dim field = col.DataPropertyName
            Dim dc = grid.View.Table.Columns(field)
            If dc Is Nothing Then Return
            Dim menu As New ContextMenuStrip
            If Not excluded.ContainsKey(field) Then excluded(field) = New HashSet(Of String)
            Dim off = excluded(field)
            Dim values = grid.View.Table.Rows.Cast(Of DataRow)().Where(Function(r) r.RowState <> DataRowState.Deleted).
                Select(Function(r) r(dc)).GroupBy(Function(v) Key(v)).Select(Function(g) g.First()).
                OrderBy(Function(v) If(IsDBNull(v), Nothing, v)).ToList()
            Dim all As New ToolStripMenuItem("(Select All)") With {.Checked = off.Count = 0}
            menu.Items.Add(all)
            Dim items As New List(Of ToolStripMenuItem)
            For Each v In values
                Dim k = Key(v)
                Dim it As New ToolStripMenuItem(k) With {.Checked = Not off.Contains(k), .Tag = v}
                items.Add(it)
                menu.Items.Add(it)
                AddHandler it.Click, Sub()
                                         it.Checked = Not it.Checked
                                         If it.Checked Then off.Remove(k) Else off.Add(k)
                                         all.Checked = off.Count = 0
                                         SetValueFilter(grid, dc, values, off)
                                     End Sub
            Next
            AddHandler all.Click, Sub()
                                      off.Clear()
                                      If all.Checked Then off.UnionWith(values.Select(Function(v) Key(v)))
                                      all.Checked = off.Count = 0
                                      For Each it In items
                                          it.Checked = Not off.Contains(Key(it.Tag))
                                      Next
                                      SetValueFilter(grid, dc, values, off)
                                  End Sub
            Dim numeric = dc.DataType IsNot GetType(String) AndAlso dc.DataType IsNot GetType(Boolean) AndAlso dc.DataType.IsPrimitive OrElse dc.DataType Is GetType(Decimal)
            Dim isDate = dc.DataType Is GetType(DateTime)
            If (numeric AndAlso EnableNumberFilter) OrElse (isDate AndAlso EnableDateFilter) Then
                Dim conditions As New ToolStripMenuItem(If(isDate, "Date Filters", "Number Filters"))
                For Each op In {"=", ">", ">=", "<", "<="}
                    Dim o = op
                    conditions.DropDownItems.Add(o & " …", Nothing, Sub()
                                                                        Dim text = InputBox(col.HeaderText & " " & o, "Filter")
                                                                        If text = "" Then Return
                                                                        Dim value As Object
                                                                        Try
                                                                            value = Convert.ChangeType(text, dc.DataType)
                                                                        Catch
                                                                            Return
                                                                        End Try
                                                                        off.Clear()
                                                                        filters(field) = "[" & field.Replace("]", "\]") & "] " & o & " " & Literal(value)
                                                                        Apply(grid)
                                                                    End Sub)
                Next
                menu.Items.Add(New ToolStripSeparator)
                menu.Items.Add(conditions)
            End If
            menu.Items.Add(New ToolStripSeparator)
            menu.Items.Add("Clear Filter", Nothing, Sub()
                                                         off.Clear()
                                                         filters.Remove(field)
                                                         Apply(grid)
                                                     End Sub)
            ' Ticking values keeps the list open.
            AddHandler menu.Closing, Sub(s, e)
                                         If e.CloseReason = ToolStripDropDownCloseReason.ItemClicked AndAlso
                                            (menu.GetItemAt(menu.PointToClient(Cursor.Position)) Is all OrElse items.Contains(TryCast(menu.GetItemAt(menu.PointToClient(Cursor.Position)), ToolStripMenuItem))) Then e.Cancel = True
                                     End Sub
            Dim hr = grid.Grid.GetCellDisplayRectangle(col.Index, -1, False)
            menu.Show(grid.Grid, New Point(hr.Left, hr.Bottom))
        End Sub

        Private Sub SetValueFilter(ByVal grid As Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl, ByVal dc As DataColumn, ByVal values As List(Of Object), ByVal off As HashSet(Of String))
            Dim name = "[" & dc.ColumnName.Replace("]", "\]") & "]"
            If off.Count = 0 Then
                filters.Remove(dc.ColumnName)
            Else
                Dim shown = values.Where(Function(v) Not off.Contains(Key(v))).ToList()
                Dim parts As New List(Of String)
                Dim kept = shown.Where(Function(v) Not IsDBNull(v)).Select(Function(v) Literal(v)).ToList()
                If kept.Count > 0 Then parts.Add(name & " IN (" & String.Join(", ", kept) & ")")
                If shown.Any(Function(v) IsDBNull(v)) Then parts.Add(name & " IS NULL")
                filters(dc.ColumnName) = If(parts.Count = 0, "1 = 0", "(" & String.Join(" OR ", parts) & ")")
            End If
            Apply(grid)
        End Sub

        Private Sub Apply(ByVal grid As Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl)
            Dim parts = filters.Values.ToList()
            If Not String.IsNullOrEmpty(grid.BaseRowFilter) Then parts.Insert(0, "(" & grid.BaseRowFilter & ")")
            grid.View.RowFilter = String.Join(" AND ", parts)
            grid.Grid.Invalidate()
        End Sub
    End Class

End Namespace
