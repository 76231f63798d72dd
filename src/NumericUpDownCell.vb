Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel

Namespace GalneNia
''' <summary>
''' A grid column whose cells are edited through a NumericUpDown rather than a text box.
''' </summary>
Public Class NumericUpDownColumn
    Inherits DataGridViewColumn
    Public Sub New()
        MyBase.New(New NumericUpDownCell())
    End Sub

    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(value As DataGridViewCell)
            If value IsNot Nothing Then
                ' Only NumericUpDownCell or a subclass is accepted, so every cell cloned from the
                ' template uses the numeric editor.
                If Not GetType(NumericUpDownCell).IsAssignableFrom(value.GetType()) Then
                    Throw New InvalidCastException("Must be a CalendarCell")
                End If
            End If
            MyBase.CellTemplate = value
            End Set
    End Property

End Class

''' <summary>
''' The cell displays as text, and the grid swaps in the control named by EditType while editing.
''' </summary>
Public Class NumericUpDownCell
    Inherits DataGridViewTextBoxCell
    Public Sub New()
        ' The "#" format shows whole numbers with no decimals, and a zero value displays as an
        ' empty string.
        Style.Format = "#"
    End Sub


    Public Overrides Sub InitializeEditingControl(rowIndex As Integer, initialFormattedValue As Object, dataGridViewCellStyle As DataGridViewCellStyle)
        Try
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            ' The grid has already created the control of EditType, which is why this cast is
            ' expected to hold.
            Dim ctl As NumericUpDownEditingControl = DirectCast(DataGridView.EditingControl, NumericUpDownEditingControl)
            If Value Is Nothing OrElse IsDBNull(Value) Then
                ctl.Value = ctl.Minimum
            Else
                ' The value is clamped into the control's range. With Maximum 15000, a stored
                ' 20000 opens as 15000 and -5 opens as Minimum. Any exception in this method is
                ' ignored.
                ctl.Value = Math.Max(ctl.Minimum, Math.Min(ctl.Maximum, CDec(Value)))
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(NumericUpDownEditingControl)
        End Get
    End Property

    Public Overrides ReadOnly Property ValueType() As Type
        Get
            Return GetType(Decimal)
        End Get
    End Property

    ''' <summary>
    ''' Rows the user adds start at 0.
    ''' </summary>
    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            Return 0
        End Get
    End Property

End Class

''' <summary>
''' The control hosted inside a NumericUpDownCell during editing. The grid sets its grid, row and
''' dirty flag through the interface members below and reads the value back from it.
''' </summary>
Class NumericUpDownEditingControl
    Inherits NumericUpDown
    Implements IDataGridViewEditingControl
    Private dataGridViewControl As DataGridView
    Private valueIsChanged As Boolean = False
    Private rowIndexNum As Integer

    Public Sub New()
        ' Editing is limited to whole numbers from Minimum up to 15000.
        DecimalPlaces = 0
        [Maximum] = 15000
    End Sub
    Public Property EditingControlFormattedValue() As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            ' With "#", zero yields an empty string.
            Return [Value].ToString("#")
        End Get
        Set(value As Object)
            ' Only Decimal values are applied, and anything else is ignored.
            If TypeOf value Is [Decimal] Then
                [Value] = [Decimal].Parse(CStr(value))
            End If
        End Set
    End Property

    Public Function GetEditingControlFormattedValue(context As DataGridViewDataErrorContexts) _
        As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        ' The grid reads this value when committing. The "0" format returns "0" for zero, unlike
        ' the property getter above.
        Return [Value].ToString("0")
    End Function

    Public Sub ApplyCellStyleToEditingControl(dataGridViewCellStyle As DataGridViewCellStyle) _
        Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        Font = dataGridViewCellStyle.Font
        ForeColor = dataGridViewCellStyle.ForeColor
        BackColor = dataGridViewCellStyle.BackColor
    End Sub

    Public Property EditingControlRowIndex() As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndexNum
        End Get
        Set(value As Integer)
            rowIndexNum = value
        End Set
    End Property

    Public Function EditingControlWantsInputKey(key As Keys, dataGridViewWantsInputKey As Boolean) _
        As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
        ' Modifier bits are masked off, so Shift+Up or Ctrl+Home also match below.
        Dim inputKey As Keys = (key And Keys.KeyCode)
        Select Case inputKey
            ' These keys stay with the control for spinning and caret movement. Returning False
            ' hands keys such as Tab and Enter to the grid for navigation.
            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Home, Keys.[End], Keys.PageUp, Keys.PageDown
                Return True
            Case Else
        End Select

        Return False
    End Function


    ''' <summary>
    ''' Nothing is prepared or selected when editing begins.
    ''' </summary>
    Public Sub PrepareEditingControlForEdit(selectAll As Boolean) _
        Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
    End Sub

    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean _
        Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            Return False
        End Get
    End Property

    Public Property EditingControlDataGridView() As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return dataGridViewControl
        End Get
        Set(value As DataGridView)
            dataGridViewControl = value
        End Set
    End Property

    ''' <summary>
    ''' The grid checks and resets this flag to decide whether the edited value must be pushed back
    ''' to the cell.
    ''' </summary>
    Public Property EditingControlValueChanged() As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return valueIsChanged
        End Get
        Set(value As Boolean)
            valueIsChanged = value
        End Set
    End Property

    Public ReadOnly Property EditingPanelCursor() As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
        Get

            Return MyBase.Cursor

        End Get
    End Property

    Protected Overrides Sub OnValueChanged(eventargs As EventArgs)
        ' Notify the DataGridView that the contents of the cell have changed.
        valueIsChanged = True
        ' Marking the cell dirty makes the grid commit the new value when editing ends. This
        ' relies on the grid having set EditingControlDataGridView before the value changes.
        EditingControlDataGridView.NotifyCurrentCellDirty(True)
        MyBase.OnValueChanged(eventargs)
    End Sub

End Class
End Namespace
