' Stand-in for the maker's input grid control AEC_GRID, which can't be had: a DataGridView with
' the members that DRALEZA calls or sets, written from those callers.
Public Class AEC_GRID
    Inherits DataGridView

    Private mLineNo As Boolean

    Public Property AEC_GridName As String = ""
    Public Property AEC_HelpMsgCtl As Control
    Public Property AEC_HelpMsgFlag As Boolean
    Public Property AEC_LineMenuFlag As Boolean
    Public Property AEC_EnterFlg As Boolean
    Public Property AEC_KeyCmdDelFlg As Boolean
    Public Property AEC_Gyo_CFlg As Boolean
    Public Property AEC_Gyo_Nmax As Integer
    Public Property AEC_LeaveEv_Flg As Integer
    Public Property AEC_Cell_Col_Flg As Boolean
    Public Property AEC_Cell_EditFlg As Boolean = True
    Public Property AEC_Cell_TxtEditFlg As Boolean = True
    Public Property AEC_CellPst_ReadOnlyFlg As Boolean
    Public Property Aec_Img_Click_Flg As Boolean
    Public Property AEC_Img_Enb_Change As Integer
    Public Property AEC_Txt_Enb_Change As Integer
    Public Property AEC_SelectCellColor_Flg As Boolean
    Public Property AEC_CellColorCheckOn As Color = Color.LightGreen
    Public Property AEC_CellBackColorNotEdit As Color = Color.LightGray
    Public Property AEC_CellForeColorNotEdit As Color = Color.Black
    ''' <summary>A typed value outside MIN to MAX is refused; equal bounds set no limit.</summary>
    Public Property AEC_Cell_MAX_Value As Double
    Public Property AEC_Cell_MIN_Value As Double

    Public Property AEC_ReadOnly_Flg As Boolean
        Get
            Return MyBase.ReadOnly
        End Get
        Set(value As Boolean)
            MyBase.ReadOnly = value
        End Set
    End Property

    ''' <summary>The number of rows; 0 leaves the rows as they are.</summary>
    Public Property AEC_RowCount As Integer
        Get
            Return RowCount
        End Get
        Set(value As Integer)
            If value > 0 Then RowCount = value
        End Set
    End Property

    ''' <summary>True numbers the rows (1, 2, …) in their headers.</summary>
    Public Property AEC_LineNoFlag As Boolean
        Get
            Return mLineNo
        End Get
        Set(value As Boolean)
            mLineNo = value
            If value Then
                For Each r As DataGridViewRow In Rows
                    r.HeaderCell.Value = CStr(r.Index + 1)
                Next
            End If
        End Set
    End Property

    ''' <summary>Makes the grid n text columns wide, with no columns of other kinds.</summary>
    Public Sub Set_GridofRowCount_TxtAll(ByVal n As Integer)
        Columns.Clear()
        For i As Integer = 1 To n
            Columns.Add(New DataGridViewTextBoxColumn With {.SortMode = DataGridViewColumnSortMode.NotSortable})
        Next
    End Sub

    ''' <summary>Gives column col the display format fmt, right-aligned when right is True.</summary>
    Public Sub Set_KetaMoji(ByVal col As Integer, ByVal fmt As String, ByVal right As Boolean)
        ApplyFormat(Columns(col).DefaultCellStyle, fmt, right)
    End Sub

    ''' <summary>Gives the cell in row row of column col the display format fmt.</summary>
    Public Sub Set_KetaMoji(ByVal col As Integer, ByVal row As Integer, ByVal fmt As String, ByVal right As Boolean)
        ApplyFormat(Rows(row).Cells(col).Style, fmt, right)
    End Sub

    Private Sub ApplyFormat(ByVal st As DataGridViewCellStyle, ByVal fmt As String, ByVal right As Boolean)
        st.Format = fmt
        If right Then st.Alignment = DataGridViewContentAlignment.MiddleRight
    End Sub

    ' A formatted cell shows its text as a number in its format; read-only cells take the
    ' not-edit colours, and with AEC_SelectCellColor_Flg the current cell takes AEC_CellColorCheckOn.
    Protected Overrides Sub OnCellFormatting(e As DataGridViewCellFormattingEventArgs)
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            Dim c As DataGridViewCell = Rows(e.RowIndex).Cells(e.ColumnIndex)
            Dim s As String = TryCast(e.Value, String)
            If e.CellStyle.Format <> "" AndAlso s IsNot Nothing AndAlso IsNumeric(s) Then
                e.Value = Microsoft.VisualBasic.Format(CDbl(s), e.CellStyle.Format)
                e.FormattingApplied = True
            End If
            If c.ReadOnly Then
                e.CellStyle.BackColor = AEC_CellBackColorNotEdit
                e.CellStyle.ForeColor = AEC_CellForeColorNotEdit
            End If
            If AEC_SelectCellColor_Flg AndAlso c Is CurrentCell Then e.CellStyle.SelectionBackColor = AEC_CellColorCheckOn
        End If
        MyBase.OnCellFormatting(e)
    End Sub

    Protected Overrides Sub OnCellValidating(e As DataGridViewCellValidatingEventArgs)
        Dim s As String = CStr(e.FormattedValue)
        If AEC_Cell_MAX_Value <> AEC_Cell_MIN_Value AndAlso IsNumeric(s) Then
            If CDbl(s) > AEC_Cell_MAX_Value OrElse CDbl(s) < AEC_Cell_MIN_Value Then e.Cancel = True
        End If
        MyBase.OnCellValidating(e)
    End Sub

    ' A click gives the grid the keyboard focus. (Under Mono, once Tab has left the grid from a
    ' cell being edited, a click on a cell selects it without focusing the grid.)
    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        If Not ContainsFocus Then Focus()
        MyBase.OnMouseDown(e)
    End Sub

    ' The Delete key clears the selected cells when AEC_KeyCmdDelFlg is set; with AEC_EnterFlg
    ' the Enter key moves to the next column instead of the next row.
    Protected Overrides Function ProcessDataGridViewKey(e As KeyEventArgs) As Boolean
        If e.KeyCode = Keys.Delete AndAlso AEC_KeyCmdDelFlg AndAlso Not [ReadOnly] Then
            For Each c As DataGridViewCell In SelectedCells
                If Not c.ReadOnly Then c.Value = ""
            Next
            Return True
        End If
        If e.KeyCode = Keys.Enter AndAlso AEC_EnterFlg Then Return ProcessTabKey(Keys.Tab)
        Return MyBase.ProcessDataGridViewKey(e)
    End Function
End Class
