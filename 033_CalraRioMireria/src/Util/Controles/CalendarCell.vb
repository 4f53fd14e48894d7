' A DataGridView column type whose cells are edited with a date picker. CalendarColumn uses a
' CalendarCell as its template, and the cell tells the grid to host a CalendarEditingControl and
' to store DateTime values. When editing starts, the grid creates that editor and calls
' InitializeEditingControl, which loads the cell's date into it. Each change in the picker then
' sets the editor's changed flag and marks the grid's current cell dirty, so the grid knows to
' commit the edited value.
Namespace Util.Controles

Public Class CalendarCell
    Inherits DataGridViewTextBoxCell
    Public Sub New()
        ' Use the short date format.
        Me.Style.Format = "d"
    End Sub

    Public Overrides Sub InitializeEditingControl(rowIndex As Integer,
                                                  initialFormattedValue As Object,
                                                  dataGridViewCellStyle As DataGridViewCellStyle)
        ' Set the value of the editing control to the current cell value.
        MyBase.InitializeEditingControl(rowIndex,
                                        initialFormattedValue,
                                        dataGridViewCellStyle)
        Dim ctl As CalendarEditingControl = TryCast(DataGridView.EditingControl, CalendarEditingControl)

        Dim cellValue As Object = Nothing
        ' If reading the cell value throws, the method returns early and the editor keeps whatever
        ' date it already shows.
        Try
            cellValue = Me.Value
        Catch ex As Exception
            Return
        End Try

        ' A DBNull cell leaves the editor's current date unchanged; a cell without a value starts
        ' at the current date, as a new row does.
        If cellValue IsNot DBNull.Value Then
            ctl.Value = CType(If(cellValue, DefaultNewRowValue), Date)
        End If
    End Sub

    Public Overrides ReadOnly Property EditType As Type
        Get
            ' Return the type of the editing control that CalendarCell uses.
            Return GetType(CalendarEditingControl)
        End Get
    End Property

    Public Overrides ReadOnly Property ValueType As Type
        Get
            ' Return the type of the value that CalendarCell contains.
            Return GetType(DateTime)
        End Get
    End Property

    ''' <summary>
    ''' Evaluated on every read, so each new row gets the time at which it is created, not a fixed
    ''' date.
    ''' </summary>
    Public Overrides ReadOnly Property DefaultNewRowValue As Object
        Get
            'Use the current date and time as the default value.
            Return DateTime.Now
        End Get
    End Property

End Class

#Region "Calendar Column"
''' <summary>
''' Column whose cell template is a CalendarCell, so every cell the grid creates for this column
''' edits dates.
''' </summary>
Public Class CalendarColumn
    Inherits DataGridViewColumn
    Public Sub New()
        MyBase.New(New CalendarCell())
    End Sub

    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(value As DataGridViewCell)
            ' Ensure that the cell used for the template is a CalendarCell.
            If value IsNot Nothing AndAlso
                    Not value.[GetType]().IsAssignableFrom(GetType(CalendarCell)) Then
                Throw New InvalidCastException("Must be a CalendarCell")
            End If
            MyBase.CellTemplate = value

        End Set
    End Property


End Class
#End Region

#Region "Calendar Control"
''' <summary>
''' Editor the grid places over a CalendarCell while it is edited. The grid drives it through the
''' IDataGridViewEditingControl members below to get the value, apply the cell style, route keys and
''' track changes.
''' </summary>
Friend Class CalendarEditingControl
    Inherits DatePicker
    Implements IDataGridViewEditingControl
    Private dataGridViewControl As DataGridView
    ''' <summary>
    ''' Set in OnValueChanged and read or reset by the grid through EditingControlValueChanged.
    ''' </summary>
    Private valueIsChanged As Boolean = False
    Private rowIndex As Integer

    Public Sub New()
        ' Short format, to match the "d" short date format the cell displays.
        Me.Format = DateTimePickerFormat.[Short]
    End Sub


    Public Property EditingControlFormattedValue() As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            Return Me.ToShortDateString()
        End Get
        Set(value As Object)
            ' Only strings are applied, and any other type is ignored. DateTime.Parse uses the
            ' current culture and throws on text that is not a date.
            If TypeOf value Is [String] Then
                Me.Value = DateTime.Parse(DirectCast(value, [String]))
            End If
        End Set
    End Property

    Public Function GetEditingControlFormattedValue(context As DataGridViewDataErrorContexts) As Object _
        Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return Me.EditingControlFormattedValue
    End Function

    Public Sub ApplyCellStyleToEditingControl(dataGridViewCellStyle As DataGridViewCellStyle) _
        Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        ' The cell's font and colours carry over, so the open editor matches the cell: ForeColor
        ' goes to the calendar text and BackColor to the month background.
        Me.Font = dataGridViewCellStyle.Font
        Me.CalendarForeColor = dataGridViewCellStyle.ForeColor
        Me.CalendarMonthBackground = dataGridViewCellStyle.BackColor
    End Sub

    Public Property EditingControlRowIndex() As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndex
        End Get
        Set(value As Integer)
            rowIndex = value
        End Set
    End Property

    Public Function EditingControlWantsInputKey(key As Keys, dataGridViewWantsInputKey As Boolean) _
        As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey

        ' Let the DateTimePicker handle the keys listed.
        Select Case key And Keys.KeyCode
            ' Masking with Keys.KeyCode drops modifiers, so Shift+Left also matches and stays in
            ' the picker. Keys such as Tab or Enter return False and go to the grid.
            Case Keys.Left, Keys.Up, Keys.Down, Keys.Right,
             Keys.Home, Keys.[End], Keys.PageDown, Keys.PageUp
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Sub PrepareEditingControlForEdit(selectAll As Boolean) _
        Implements IDataGridViewEditingControl.PrepareEditingControlForEdit

        ' No preparation needs to be done.
    End Sub

    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean _
        Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            ' The editor keeps its position and size when its value changes.
            Return False
        End Get
    End Property

    Public Property EditingControlDataGridView() As DataGridView _
        Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return dataGridViewControl
        End Get
        Set(value As DataGridView)
            dataGridViewControl = value
        End Set
    End Property

    Public Property EditingControlValueChanged() As Boolean _
        Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return valueIsChanged
        End Get
        Set(value As Boolean)
            valueIsChanged = value
        End Set
    End Property

    Public ReadOnly Property EditingPanelCursor() As Cursor _
        Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

    ''' <summary>
    ''' The flag is set and the cell marked dirty before the base call. Subscribers to ValueChanged
    ''' therefore run with the cell already flagged as modified.
    ''' </summary>
    Protected Overrides Sub OnValueChanged(eventargs As EventArgs)
        ' Notify the DataGridView that the contents of the cell
        ' have changed.
        valueIsChanged = True
        Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
        MyBase.OnValueChanged(eventargs)
    End Sub
End Class

#End Region

End Namespace
