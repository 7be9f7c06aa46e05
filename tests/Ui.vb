Imports System.Threading

' Ui.Seen and Ui.Answer are shared by every test and read after Run returns: tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test bodies on one long-lived STA thread, as the program runs on its one UI thread, so
''' that the default instance frmMain is the same form in every test. Modal dialogs that the
''' body opens are answered by Answer (by default: closed with OK), from a timer.
''' </summary>
Module Ui
    Private ReadOnly Work As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private UiThread As Thread
    ''' <summary>The text of every message box or dialog closed during the last Run.</summary>
    Public Seen As New List(Of String)
    Public Answer As Func(Of Form, Boolean)

    Public Sub Run(body As Action)
        If UiThread Is Nothing Then
            UiThread = New Thread(Sub()
                                      For Each a In Work.GetConsumingEnumerable()
                                          a()
                                      Next
                                  End Sub)
            UiThread.SetApartmentState(ApartmentState.STA)
            UiThread.IsBackground = True
            UiThread.Start()
        End If
        Dim err As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        Work.Add(Sub()
                     Seen.Clear()
                     Dim t As New System.Windows.Forms.Timer With {.Interval = 50}
                     AddHandler t.Tick, AddressOf CloseDialogs
                     t.Start()
                     Try
                         body()
                     Catch ex As Exception
                         err = ex
                     End Try
                     t.Stop()
                     Answer = Nothing
                     done.Set()
                 End Sub)
        done.Wait()
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
    End Sub

    Private Sub CloseDialogs(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.Modal Then
                Seen.Add(f.Text & ":" & String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                If Answer Is Nothing OrElse Not Answer(f) Then
                    f.DialogResult = DialogResult.OK
                    f.Close()
                End If
            End If
        Next
    End Sub
End Module
