Imports System.Reflection

Public Class EventTests
    ''' <summary>Raises a control's event as the control itself does (OnClick, OnGotFocus).</summary>
    Private Shared Sub Raise(c As Object, Optional onName As String = "OnClick")
        ' The control's own protected On… method is found by name and invoked with
        ' EventArgs.Empty, so every handler joined to the event runs by the same path as real
        ' input. If the type has no such method, GetMethod returns Nothing and the Invoke line
        ' throws.
        c.GetType().GetMethod(onName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>Calls the Click handlers joined to a menu item, also where evaluation mode disables it (Mono's OnClick then skips them).</summary>
    Private Shared Sub RaiseClick(item As ToolStripItem)
        ' The static ClickEvent field holds the key under which ToolStripItem stores its Click
        ' handlers in the component's Events list.
        Dim key = GetType(ToolStripItem).GetField("ClickEvent", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        ' Events is a protected property of Component, so it is read through reflection to reach
        ' the handler list directly.
        Dim events = CType(GetType(System.ComponentModel.Component).GetProperty("Events", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(item), System.ComponentModel.EventHandlerList)
        ' The stored delegate combines all joined handlers, and invoking it calls each in order.
        ' If no handler is joined, the lookup gives Nothing and this call throws.
        CType(events(key), EventHandler)(item, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub RecentFileEntryOpensItsFile()
        Dim file = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "EventTests.kfa")
        ' GetAllSettings returns Nothing when the section holds no entries, which is why the
        ' restore below checks for Nothing.
        Dim saved = GetAllSettings("DRALEZA", ThisKey)
        ' These globals are changed by the test and written back in Finally, so later tests start
        ' with the values they had before.
        Dim shownKH = "", title = "", openedKH = 0.0, dataPath = BRINERIA_DATA_PATH, dataFile = BRINERIA_FILE, kh = KTakasa
        Try
            Ui.Started(Sub(f)
                            ' The file is written by the save code that evaluation mode keeps behind its check.
                            f.TxtKH.Text = "12.345"
                            ' GetValue(0) copies the form's 12.345 into the globals before
                            ' FileWrite_Stream writes them, so the file holds that height.
                            f.GetValue(0)
                            FileWrite_Stream(file, 0)
                            ' Putting the file into the recent-file list creates the menu entry
                            ' whose Text is the full path, which is picked out below.
                            UpdateFileMenu(file)
                            ' KTakasa is set to 1 and SetValue shows it on the form. After this, a
                            ' 12.345 in either KTakasa or TxtKH can only have come from reading
                            ' the file.
                            KTakasa = 1
                            f.SetValue()
                            ' Evaluation mode disables the entry: its Click handler is called behind the check.
                            RaiseClick(RecentFile.First(Function(m) m.Text = file))
                            shownKH = f.TxtKH.Text : openedKH = KTakasa : title = f.Text
                        End Sub)
        Finally
            ' The section is cleared and then rebuilt from the saved array, where column 0 is each
            ' key and column 1 its value.
            DeleteSetting("DRALEZA", ThisKey)
            If saved IsNot Nothing Then
                For i = 0 To saved.GetUpperBound(0)
                    SaveSetting("DRALEZA", ThisKey, saved(i, 0), saved(i, 1))
                Next
            End If
            ' File.Delete does not throw when the file is absent, so cleanup also works if the
            ' write failed.
            System.IO.File.Delete(file)
            BRINERIA_DATA_PATH = dataPath : BRINERIA_FILE = dataFile : KTakasa = kh
        End Try
        Assert.Equal(12.345, openedKH, 6)
        Assert.Equal("12.345", shownKH)
        ' The window title is expected to end with the opened file's name without its extension.
        Assert.EndsWith(" - EventTests", title)
    End Sub

    <Fact>
    Public Sub SlitButtonOpensBulkheadFormAndOkSetsSlitPar_K()
        Dim n = 0, h = 0.0, b1 = 0.0, start1 = 0.0, answered = False
        Ui.Answer = Function(d)
                        Dim s = TryCast(d, DRALEZA.frm隔壁部スリット)
                        ' Only the first frm隔壁部スリット is filled. Before that, other forms get False;
                        ' after it, every form gets True.
                        If s Is Nothing OrElse answered Then Return answered
                        answered = True
                        s.TxtSlitH.Text = "7.5"
                        Dim g = s.GardeNia_GRID隔壁部スリット
                        ' Column 0 takes the count (2), then the distance, width, interval and
                        ' width: 0.5, 0.4, 1.0 and 0.3.
                        g.Rows(0).Cells(0).Value = "2"
                        g.Rows(1).Cells(0).Value = "0.5" : g.Rows(2).Cells(0).Value = "0.4"
                        g.Rows(3).Cells(0).Value = "1.0" : g.Rows(4).Cells(0).Value = "0.3"
                        s.Button2.PerformClick()
                        Return True
                    End Function
        Ui.Started(Sub(f)
                        Raise(f.Button2)
                        ' Subtracting Atu.Mae leaves the offset of the second slit, 0.5 + 0.4 +
                        ' 1.0 = 1.9, whatever Mae holds.
                        n = SlitPar_K.N : h = SlitCom_K.H : b1 = SlitPar_K.B(1) : start1 = SlitPar_K.BSoutai(1) - Atu.Mae
                        ' Both are reset so that later tests do not see the slit values set here.
                        SlitCom_K.ini() : SlitPar_K.ini()
                    End Sub)
        Assert.Equal(2, n)
        Assert.Equal(7.5, h, 6)
        Assert.Equal(0.3, b1, 6)
        Assert.Equal(1.9, start1, 6)
    End Sub

    <Fact>
    Public Sub GotFocusNamesTheFieldInTheStatusBar()
        Dim mae = "", riku = ""
        Ui.Started(Sub(f)
                        Raise(f.TxtMae, "OnGotFocus")
                        mae = f.ToolStripStatusLabel1.Text
                        Raise(f.Txt8, "OnGotFocus")
                        riku = f.ToolStripStatusLabel1.Text
                    End Sub)
        Assert.Equal("前壁の厚さ(m)を入力します", mae)
        Assert.Equal("フーチング先端高(m)を入力します", riku)
    End Sub

    <Fact>
    Public Sub SystemEndClosesTheMainWindow()
        Dim stillOpen = True
        Ui.Started(Sub(f)
                        f.MenuItem_End.PerformClick()
                        ' A main window that is either disposed or hidden counts as closed.
                        stillOpen = Not f.IsDisposed AndAlso f.Visible
                    End Sub)
        Assert.False(stillOpen)
    End Sub
End Class
