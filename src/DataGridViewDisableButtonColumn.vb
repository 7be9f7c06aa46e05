' Supplies a DataGridView button column whose cells can be shown greyed out. The column's
' constructor installs the custom cell as its template, and the grid clones that template for new
' rows. The cell keeps an Enabled flag and copies it in Clone. When the flag is False, the cell
' paints the background, the border, a disabled-style button and grey caption text itself;
' otherwise it leaves all painting to the base button cell.
Imports System.Windows.Forms.VisualStyles

Public Class DataGridViewDisableButtonColumn
    Inherits DataGridViewButtonColumn

    Public Sub New()
        ' Cells for new rows are made by cloning CellTemplate, which is why Clone below has to
        ' carry Enabled across.
        Me.CellTemplate = New DataGridViewDisableButtonCell()
    End Sub
End Class

Public Class DataGridViewDisableButtonCell
    Inherits DataGridViewButtonCell

    ''' <summary>
    ''' Backing field for Enabled; the constructor sets it to True, so a cell draws as an ordinary
    ''' button until it is switched off.
    ''' </summary>
    Private enabledValue As Boolean

    '-------------------------------------
    ''' <summary>ボタンの使用可否</summary>
    ''' 
    Public Property Enabled() As Boolean
        Get
            Return enabledValue
        End Get
        Set(ByVal value As Boolean)
            enabledValue = value
        End Set
    End Property

    Public Overrides Function Clone() As Object
        ' The base clone copies the standard button-cell state but not this added field, so it is
        ' copied by hand next; without that, cloned cells would lose the template's setting.
        Dim cell As DataGridViewDisableButtonCell = CType(MyBase.Clone(), DataGridViewDisableButtonCell)
        cell.Enabled = Me.Enabled
        Return cell
    End Function

    Public Sub New()
        Me.enabledValue = True
    End Sub

    Protected Overrides Sub Paint(ByVal graphics As Graphics, _
                                  ByVal clipBounds As Rectangle, _
                                  ByVal cellBounds As Rectangle, _
                                  ByVal rowIndex As Integer, _
                                  ByVal elementState As DataGridViewElementStates, _
                                  ByVal value As Object, _
                                  ByVal formattedValue As Object, _
                                  ByVal errorText As String, _
                                  ByVal cellStyle As DataGridViewCellStyle, _
                                  ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, _
                                  ByVal paintParts As DataGridViewPaintParts)

        ' The disabled path does its own drawing and handles only the background and border parts
        ' of paintParts; enabled cells go straight to the base painter with every argument
        ' unchanged.
        If Not Me.enabledValue Then
            Dim buttonArea As Rectangle
            Dim buttonAdjustment As Rectangle

            '背景の描画
            If (paintParts And DataGridViewPaintParts.Background) = DataGridViewPaintParts.Background Then
                Dim cellBackground As New SolidBrush(cellStyle.BackColor)
                graphics.FillRectangle(cellBackground, cellBounds)
                cellBackground.Dispose()
            End If

            '枠線の描画
            If (paintParts And DataGridViewPaintParts.Border) = DataGridViewPaintParts.Border Then
                Me.PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
            End If

            '使用不可のボタンを描画
            buttonArea = cellBounds
            ' BorderWidths returns the border thickness for each side, packed into X, Y, Width and
            ' Height. The button is moved in by the left and top widths and shrunk by the right
            ' and bottom ones. For example, a cell at 0,0 of size 100x20 with right and bottom
            ' widths of 1 gives a 99x19 button.
            buttonAdjustment = Me.BorderWidths(advancedBorderStyle)
            buttonArea.X += buttonAdjustment.X
            buttonArea.Y += buttonAdjustment.Y
            buttonArea.Height -= buttonAdjustment.Height
            buttonArea.Width -= buttonAdjustment.Width
            ButtonRenderer.DrawButton(graphics, buttonArea, PushButtonState.Disabled)

            '文字列を灰色で描画
            If TypeOf Me.FormattedValue Is String Then
                ' Caption text is drawn only when the formatted value is a String, and it uses the
                ' grid's font rather than cellStyle.Font.
                TextRenderer.DrawText(graphics, CStr(Me.FormattedValue), Me.DataGridView.Font, buttonArea, SystemColors.GrayText)
            End If
        Else
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
        End If
    End Sub
End Class
