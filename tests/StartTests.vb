''' <summary>
''' Starts the program through Ui.Started and checks its shown main form in evaluation mode: version
''' and 無題 in the title, Save and BtnFill disabled, and an evaluation-mode dialog seen.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartOpensMainFormInEvaluationMode()
        Dim title As String = "", saveEnabled As Boolean = True, fill As Boolean = True
        Ui.Started(Sub(f)
                       title = f.Text
                       saveEnabled = f.MenuItem_Save.Enabled
                       fill = f.BtnFill.Enabled
                   End Sub)
        Assert.Contains("Ver.1.0.0", title)
        Assert.Contains("無題", title)
        Assert.False(saveEnabled)
        Assert.False(fill)
        Assert.Contains(Ui.Seen, Function(s) s.Contains("評価版"))
    End Sub
End Class
