' Replaces the Deklarit runtime's date-picker column, which can't be had: a DataGrid column that
' paints each date in the format of its Picker and edits the date with that DateTimePicker.
Namespace Deklarit.WinHelper
    Public Class DataGridDateTimePickerColumn
        Inherits DataGridColumnStyle

        Private ReadOnly myPicker As New DateTimePicker
        Private editing As Boolean
        Private editValue As DateTime
        Private editChecked As Boolean

        Public Sub New()
            myPicker.Visible = False
        End Sub

        Public ReadOnly Property Picker() As DateTimePicker
            Get
                Return myPicker
            End Get
        End Property

        ''' <summary>
        ''' With the check box shown, a cleared box saves DBNull instead of a date.
        ''' </summary>
        Public Property ShowCheckBox() As Boolean
            Get
                Return myPicker.ShowCheckBox
            End Get
            Set(ByVal value As Boolean)
                myPicker.ShowCheckBox = value
            End Set
        End Property

        ''' <summary>
        ''' Paints dates earlier than now in red.
        ''' </summary>
        Public Property RedIfInPast() As Boolean

        Private Function FormatValue(ByVal value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return NullText
            Dim d As DateTime = CDate(value)
            Select Case myPicker.Format
                Case DateTimePickerFormat.Custom
                    Return d.ToString(myPicker.CustomFormat)
                Case DateTimePickerFormat.Short
                    Return d.ToShortDateString()
                Case DateTimePickerFormat.Time
                    Return d.ToLongTimeString()
                Case Else
                    Return d.ToLongDateString()
            End Select
        End Function

        Protected Overrides Sub Abort(ByVal rowNum As Integer)
            editing = False
            myPicker.Visible = False
        End Sub

        Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
            If editing Then
                editing = False
                myPicker.Visible = False
                Dim value As Object = DBNull.Value
                If Not myPicker.ShowCheckBox OrElse myPicker.Checked Then value = myPicker.Value
                ' Only a date or tick changed since Edit, and unlike the cell's value, is written
                ' back, so leaving a cell, empty or not, does not mark its row as modified.
                Dim changed As Boolean = myPicker.Value <> editValue OrElse myPicker.Checked <> editChecked
                If changed AndAlso Not Object.Equals(GetColumnValueAtRow(dataSource, rowNum), value) Then
                    SetColumnValueAtRow(dataSource, rowNum, value)
                End If
            End If
            Return True
        End Function

        Protected Overrides Sub ConcedeFocus()
            myPicker.Visible = False
        End Sub

        Protected Overloads Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal displayText As String, ByVal cellIsVisible As Boolean)
            If [readOnly] OrElse Me.ReadOnly Then Return
            Dim value As Object = GetColumnValueAtRow(source, rowNum)
            If IsDBNull(value) Then
                myPicker.Value = DateTime.Today
                myPicker.Checked = False
            Else
                myPicker.Value = CDate(value)
                myPicker.Checked = True
            End If
            editValue = myPicker.Value
            editChecked = myPicker.Checked
            Dim grid As DataGrid = DataGridTableStyle.DataGrid
            If myPicker.Parent IsNot grid Then grid.Controls.Add(myPicker)
            myPicker.Bounds = bounds
            myPicker.Visible = cellIsVisible
            If cellIsVisible Then myPicker.BringToFront()
            editing = True
        End Sub

        Protected Overrides Function GetMinimumHeight() As Integer
            Return myPicker.PreferredHeight
        End Function

        Protected Overrides Function GetPreferredHeight(ByVal g As Graphics, ByVal value As Object) As Integer
            Return myPicker.PreferredHeight
        End Function

        Protected Overrides Function GetPreferredSize(ByVal g As Graphics, ByVal value As Object) As Size
            Return New Size(CInt(g.MeasureString(FormatValue(value), myPicker.Font).Width) + 4, myPicker.PreferredHeight)
        End Function

        Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer)
            Paint(g, bounds, source, rowNum, False)
        End Sub

        Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal alignToRight As Boolean)
            Paint(g, bounds, source, rowNum, SystemBrushes.Window, SystemBrushes.ControlText, alignToRight)
        End Sub

        Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
            Dim value As Object = GetColumnValueAtRow(source, rowNum)
            g.FillRectangle(backBrush, bounds)
            ' The grid lines at the cell's bottom and right, as Mono's own columns draw them.
            If DataGridTableStyle IsNot Nothing AndAlso DataGridTableStyle.GridLineStyle = DataGridLineStyle.Solid Then
                Using pen As New Pen(DataGridTableStyle.GridLineColor)
                    g.DrawLine(pen, bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1)
                    g.DrawLine(pen, bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom)
                End Using
            End If
            If RedIfInPast AndAlso Not IsDBNull(value) AndAlso CDate(value) < DateTime.Now Then foreBrush = Brushes.Red
            Using format As New StringFormat(StringFormatFlags.NoWrap)
                Select Case Alignment
                    Case HorizontalAlignment.Right
                        format.Alignment = StringAlignment.Far
                    Case HorizontalAlignment.Center
                        format.Alignment = StringAlignment.Center
                End Select
                If alignToRight Then format.FormatFlags = format.FormatFlags Or StringFormatFlags.DirectionRightToLeft
                Dim font As Font = myPicker.Font
                If DataGridTableStyle IsNot Nothing AndAlso DataGridTableStyle.DataGrid IsNot Nothing Then font = DataGridTableStyle.DataGrid.Font
                ' The text is inset by 2 pixels from the cell's left and top, as in Mono's text columns.
                g.DrawString(FormatValue(value), font, foreBrush, New RectangleF(bounds.X + 2, bounds.Y + 2, bounds.Width - 2, bounds.Height - 2), format)
            End Using
        End Sub
    End Class
End Namespace
