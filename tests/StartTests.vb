Public Class StartTests
    <Fact>
    Public Sub StartOpensMainFormInEvaluationMode()
        Dim title As String = "", saveEnabled As Boolean = True, fill As Boolean = True
        Ui.Run(Sub()
                   Dim app As New DRALEZA.My.MyApplication()
                   Dim t As New System.Windows.Forms.Timer With {.Interval = 500}
                   AddHandler t.Tick, Sub()
                                          Dim f = DRALEZA.My.MyProject.Forms.frmMain
                                          If Not f.Visible Then Return
                                          t.Stop()
                                          title = f.Text
                                          saveEnabled = f.MenuItem_Save.Enabled
                                          fill = f.BtnFill.Enabled
                                          f.Close()
                                      End Sub
                   t.Start()
                   app.Run(New String() {})
               End Sub)
        Assert.Contains("Ver.1.0.0", title)
        Assert.Contains("無題", title)
        Assert.False(saveEnabled)
        Assert.False(fill)
        Assert.Contains(Ui.Seen, Function(s) s.Contains("評価版"))
    End Sub
End Class
