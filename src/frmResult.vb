''' <summary>
''' Result form: loading it calls frmMain.frmResultDisp to fill the display, and clicking Button1
''' closes the form.
''' </summary>
Public Class frmResult

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click

    End Sub
    Private Sub frmResult_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        frmMain.frmResultDisp()
    End Sub

End Class
