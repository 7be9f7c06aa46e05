Imports System.Reflection

''' <summary>
''' The input grids (AEC_GRID): frmMain's 任意荷重 grid and スリット部 grid, and frm隔壁部スリット's grid.
''' </summary>
Public Class GridTests
    ' Types text into a cell as the user does: into the cell's editing box, then ends the edit.
    Private Shared Sub TypeIn(g As DataGridView, col As Integer, row As Integer, text As String)
        ' The cell is made current and opened for editing. The text goes into its editing control
        ' and EndEdit commits it, so the grid's change handlers run as they do for typed input.
        g.CurrentCell = g(col, row)
        g.BeginEdit(True)
        g.EditingControl.Text = text
        g.EndEdit()
    End Sub

    Private Shared Sub ClickCell(g As DataGridView, col As Integer, row As Integer)
        ' OnCellClick is protected, so it is invoked through reflection to fire the CellClick
        ' handlers without a mouse.
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(g, New Object() {New DataGridViewCellEventArgs(col, row)})
    End Sub

    ' Answers the グリッドに反映 question (a Yes/No message box) with Yes.
    Private Shared Function AnswerYes(f As Form) As Boolean
        ' First throws when the form has no button labelled "Yes".
        f.Controls.OfType(Of Button).First(Function(b) b.Text = "Yes").PerformClick()
        Return True
    End Function

    ' The slit page of 寸法, for a caisson with slits (標準函 スリット).
    Private Shared Sub OpenSlitPage(f As frmMain)
        ' The slit caisson type is chosen before the toolbar button and the tab switch, so the
        ' slit page holds the slit fields.
        f.OptKtype2.Checked = True
        f.ToolStripButton10.PerformClick()
        f.TabControl2.SelectedIndex = 3
    End Sub

    <Fact>
    Public Sub TypedLoadReachesEtcKAndTheWeight()
        Ui.Started(Sub(f)
                   Dim g = f.AeC_GRID任意荷重
                   f.TabControl1.SelectedTab = f.TabPage13
                   ' The first calculation gives the weight w0 without the load, for comparison
                   ' below.
                   f.CalAntei(-1)
                   Dim w0 As Double = Result(0).W
                   ' The columns are 1 for the name, 2 for the weight, 3 for X and 5 for Z. Column
                   ' 4 stays untouched.
                   TypeIn(g, 1, 1, "クレーン")
                   TypeIn(g, 2, 1, "150")
                   TypeIn(g, 3, 1, "2.5")
                   TypeIn(g, 5, 1, "12")
                   ' Clicking column 0 switches the row into the calculation and shows ○.
                   ClickCell(g, 0, 1)
                   Assert.Equal("○", g(0, 1).FormattedValue)
                   Assert.Equal("150.000", g(2, 1).FormattedValue)
                   f.CalAntei(-1)
                   Assert.Equal(1, EtcK(1).Flg)
                   Assert.Equal("クレーン", EtcK(1).Name)
                   Assert.Equal({150.0, 2.5, 12.0}, {EtcK(1).W, EtcK(1).G.X, EtcK(1).G.Z})
                   ' The whole 150 of the load is expected to add to Result(0).W.
                   Assert.Equal(w0 + 150.0, Result(0).W, 6)
                   ' A second click on 検討 leaves the load out of the calculation again.
                   ClickCell(g, 0, 1)
                   f.CalAntei(-1)
                   Assert.Equal(0, EtcK(1).Flg)
                   Assert.Equal(w0, Result(0).W, 6)
               End Sub)
    End Sub

    <Fact>
    Public Sub SavedLoadIsShownWhenTheFileIsRead()
        Dim path As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "grid_load_test.kfa")
        Ui.Started(Sub(f)
                   Dim g = f.AeC_GRID任意荷重
                   f.TabControl1.SelectedTab = f.TabPage13
                   TypeIn(g, 1, 4, "crane")
                   TypeIn(g, 2, 4, "20.5")
                   ClickCell(g, 0, 4)
                   Try
                       ' GetValue(0) stores the grid into the globals before the write. Syokika
                       ' and SetValue then show the reset grid, with "－" in column 0.
                       f.GetValue(0)
                       FileWrite_Stream(path, 0)
                       Syokika()
                       f.SetValue()
                       Assert.Equal("－", g(0, 4).Value)
                       ' FileRead returns 0 on success, and the following SetValue shows the read
                       ' load in the grid.
                       Assert.Equal(0, FileRead(path))
                       f.SetValue()
                   Finally
                       System.IO.File.Delete(path)
                   End Try
                   Assert.Equal({"○", "crane", "20.500"}, {g(0, 4).FormattedValue, g(1, 4).FormattedValue, g(2, 4).FormattedValue})
               End Sub)
    End Sub

    ' GetValue(1) compares: a load typed in the grid is reported as a change and EtcK is left as it
    ' was; GetValue(0) then stores it.
    <Fact>
    Public Sub CheckReportsATypedLoadAndStoreKeepsIt()
        Ui.Started(Sub(f)
                   Dim g = f.AeC_GRID任意荷重
                   f.TabControl1.SelectedTab = f.TabPage13
                   ' GetValue(1) returns 0 while the form matches the stored values and 1 after a
                   ' change, without storing anything.
                   Assert.Equal(0, f.GetValue(1))
                   TypeIn(g, 2, 0, "7")
                   Assert.Equal(1, f.GetValue(1))
                   Assert.Equal(0.0, EtcK(0).W)
                   f.GetValue(0)
                   Assert.Equal(7.0, EtcK(0).W)
                   Assert.Equal(0, f.GetValue(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub SlitCountThroughGridButtonReachesSlitPar()
        Ui.Started(Sub(f)
                   OpenSlitPage(f)
                   f.TxtSlitN.Text = "3"
                   f.TxtSlitKyori.Text = "0.5"
                   f.TxtSlitB.Text = "0.3"
                   f.TxtSlitKankaku.Text = "0.4"
                   Ui.Answer = AddressOf AnswerYes
                   ' The button fills column 0 with the count, distance, width and interval.
                   ' AnswerYes confirms the グリッドに反映 question.
                   f.Button1.PerformClick()
                   Dim g = f.AeC_GRIDスリット部
                   Assert.Equal({"3", "0.500", "0.300", "0.400"}, {g(0, 0).FormattedValue, g(0, 1).FormattedValue, g(0, 2).FormattedValue, g(0, 3).FormattedValue})
                   For i As Integer = 0 To f.GetRNum1() - 1
                       Assert.Equal(3, SlitPar(i).N)
                       ' Kankaku begins with the distance 0.5 and then repeats the interval 0.4
                       ' for the remaining slits.
                       Assert.Equal({0.5, 0.4, 0.4}, SlitPar(i).Kankaku.Take(3))
                       Assert.Equal({0.3, 0.3, 0.3}, SlitPar(i).B.Take(3))
                   Next
               End Sub)
    End Sub

    ' A count raised in the grid itself makes Get_Grid_Slit read the rows the button left blank.
    <Fact>
    Public Sub SlitCountRaisedInGridReadsBlankCellsAsZero()
        Ui.Started(Sub(f)
                   OpenSlitPage(f)
                   f.TxtSlitN.Text = "1"
                   f.TxtSlitKyori.Text = "0.5"
                   f.TxtSlitB.Text = "0.3"
                   Ui.Answer = AddressOf AnswerYes
                   f.Button1.PerformClick()
                   ' Typing the count into the grid updates SlitPar at once, before any GetValue.
                   ' The second slit's blank width reads as 0.
                   TypeIn(f.AeC_GRIDスリット部, 0, 0, "2")
                   Assert.Equal(2, SlitPar(0).N)
                   Assert.Equal({0.3, 0.0}, SlitPar(0).B.Take(2))
                   ' A blank count box reads as 0, and the values after it are still read.
                   f.TxtSlitN.Text = ""
                   f.TxtSlitB.Text = "0.25"
                   f.GetValue(0)
                   Assert.Equal(0, SlitCom.N)
                   Assert.Equal(0.25, SlitCom.B(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub KakuhekiGridButtonFillsSlitParK()
        Ui.Started(Sub(f)
                   Dim k As New frm隔壁部スリット
                   Try
                       ' Mae = 1.0 gives positions of 1.0 + 0.6 = 1.6 for the first slit and 1.6 +
                       ' 0.25 + 1.2 = 3.05 for the second.
                       Atu.Mae = 1.0
                       k.Show()
                       k.TxtSlitN.Text = "2"
                       k.TxtSlitKyori.Text = "0.6"
                       k.TxtSlitB.Text = "0.25"
                       k.TxtSlitKankaku.Text = "1.2"
                       Ui.Answer = AddressOf AnswerYes
                       k.Button1.PerformClick()
                       Assert.Equal("0.250", k.GardeNia_GRID隔壁部スリット(0, 2).FormattedValue)
                       k.Button2.PerformClick()
                       ' Button2 stores the grid into SlitPar_K and closes the form.
                       Assert.True(k.IsDisposed)
                       Assert.Equal(2, SlitPar_K.N)
                       Assert.Equal({0.6, 1.2}, SlitPar_K.Kankaku.Take(2))
                       Assert.Equal({0.25, 0.25}, SlitPar_K.B.Take(2))
                       Assert.Equal(1.6, SlitPar_K.BSoutai(0), 6)
                       Assert.Equal(3.05, SlitPar_K.BSoutai(1), 6)
                   Finally
                       ' Calling Dispose on an already disposed form does nothing, so this cleanup
                       ' is harmless after Button2.
                       k.Dispose()
                   End Try
               End Sub)
    End Sub
End Class
