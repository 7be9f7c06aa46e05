Imports System.IO

''' <summary>The Help menu: version check (also at start), manual, FAQ, licence page, update history.</summary>
Public Class HelpTests
    Private Declare Function dup Lib "libc" (fd As Integer) As Integer
    Private Declare Function dup2 Lib "libc" (oldfd As Integer, newfd As Integer) As Integer
    Private Declare Function close Lib "libc" (fd As Integer) As Integer

    ''' <summary>VerCheckFlag as saved when the program closed in the last StartAnd.</summary>
    Private SavedFlag As String
    ''' <summary>The dialogs closed while the program ran in the last StartAnd (Ui.Seen).</summary>
    Private Dialogs As List(Of String)
    Private Const None = "(none)" ' GetSetting's answer for a setting that is not there
    Private Shared ReadOnly Keys As String() = {"LatestVersion", "VerCheckFlag", "Manual", "FAQ", "LicensePage", "UpdateHistory"}

    ''' <summary>
    ''' On the UI thread (so no other test's program sees them): saves the settings, makes the update
    ''' checker quiet, starts the program as users do, runs act on its main form once it has shown (after
    ''' its own Shown handler), closes it, notes the saved VerCheckFlag and the dialogs seen, restores all.
    ''' Returns what the helper programs printed on standard output from the end of Load to the end of act.
    ''' </summary>
    Private Function StartAnd(settings As Dictionary(Of String, String), act As Action(Of DRALEZA.frmMain)) As String
        Dim outFile = Path.GetTempFileName()
        Ui.Run(Sub()
                   Dim old = Keys.ToDictionary(Function(k) k, Function(k) GetSetting("DRALEZA", "Settings", k, None))
                   Dim quiet = Environment.GetEnvironmentVariable("AUTOVERUP_QUIET")
                   Dim saved = -1, err As Exception = Nothing
                   ' The child programs inherit standard output (fd 1): send it to a file for that short while.
                   Dim release As Action = Sub()
                                               If saved >= 0 Then dup2(saved, 1) : close(saved) : saved = -1
                                           End Sub
                   Try
                       For Each k In Keys
                           If settings.ContainsKey(k) Then
                               SaveSetting("DRALEZA", "Settings", k, settings(k))
                           ElseIf old(k) <> None Then
                               DeleteSetting("DRALEZA", "Settings", k)
                           End If
                       Next
                       Environment.SetEnvironmentVariable("AUTOVERUP_QUIET", "1")
                       Dim f = DRALEZA.My.MyProject.Forms.frmMain
                       AddHandler f.Load, Sub()
                                              Console.Out.Flush()
                                              saved = dup(1)
                                              Using fs As New FileStream(outFile, FileMode.Create)
                                                  dup2(fs.SafeFileHandle.DangerousGetHandle().ToInt32(), 1)
                                              End Using
                                          End Sub
                       AddHandler f.Shown, Sub()
                                               Try
                                                   act(f)
                                               Catch ex As Exception
                                                   err = ex
                                               End Try
                                               release()
                                               f.BeginInvoke(New Action(AddressOf f.Close))
                                           End Sub
                       Call New DRALEZA.My.MyApplication().Run(New String() {})
                       SavedFlag = GetSetting("DRALEZA", "Settings", "VerCheckFlag", "")
                       Dialogs = Ui.Seen.ToList()
                   Finally
                       release()
                       Environment.SetEnvironmentVariable("AUTOVERUP_QUIET", quiet)
                       For Each k In Keys
                           If old(k) <> None Then
                               SaveSetting("DRALEZA", "Settings", k, old(k))
                           ElseIf GetSetting("DRALEZA", "Settings", k, None) <> None Then
                               DeleteSetting("DRALEZA", "Settings", k)
                           End If
                       Next
                   End Try
                   If err IsNot Nothing Then Throw err
               End Sub)
        StartAnd = File.ReadAllText(outFile)
        File.Delete(outFile)
    End Function

    <Fact>
    Public Sub VersionCheckTellsNewerOrSame()
        Dim out = StartAnd(New Dictionary(Of String, String) From {{"LatestVersion", "1.0.1"}},
                           Sub(f) f.最新ﾊﾞｰｼﾞｮﾝの確認UToolStripMenuItem.PerformClick())
        Assert.Contains("A newer version 1.0.1 exists (this is 1.0.0)", out)
        out = StartAnd(New Dictionary(Of String, String) From {{"LatestVersion", "1.0.0"}},
                       Sub(f) f.最新ﾊﾞｰｼﾞｮﾝの確認UToolStripMenuItem.PerformClick())
        Assert.Contains("Version 1.0.0 is up to date", out)
    End Sub

    <Fact>
    Public Sub CheckAtStartRunsWhenOnAndTheMenuFlipsTheSavedFlag()
        Dim checkedAtStart, checkedAfter As Boolean
        Dim flip As Action(Of DRALEZA.frmMain) = Sub(f)
                                                     checkedAtStart = f.起動時に最新ﾊﾞｰｼﾞｮﾝをチェックVToolStripMenuItem.Checked
                                                     f.起動時に最新ﾊﾞｰｼﾞｮﾝをチェックVToolStripMenuItem.PerformClick()
                                                     checkedAfter = f.起動時に最新ﾊﾞｰｼﾞｮﾝをチェックVToolStripMenuItem.Checked
                                                 End Sub
        Dim out = StartAnd(New Dictionary(Of String, String) From {{"LatestVersion", "2.0"}, {"VerCheckFlag", "True"}}, flip)
        Assert.Contains("A newer version 2.0 exists (this is 1.0.0)", out)
        Assert.True(checkedAtStart)
        Assert.False(checkedAfter)
        Assert.Equal("False", SavedFlag)

        out = StartAnd(New Dictionary(Of String, String) From {{"LatestVersion", "2.0"}, {"VerCheckFlag", "False"}}, flip)
        Assert.DoesNotContain("2.0", out)
        Assert.False(checkedAtStart)
        Assert.True(checkedAfter)
        Assert.Equal("True", SavedFlag)
    End Sub

    <Fact>
    Public Sub DocumentItemsHandWhatTheirSettingNamesToXdgOpen()
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "help" & Guid.NewGuid().ToString("N"))).FullName
        Dim rec = Path.Combine(dir, "opened.txt")
        ' an xdg-open of the test's own, first on PATH: it records the one argument it was handed
        File.WriteAllText(Path.Combine(dir, "xdg-open"), "#!/bin/sh" & vbLf & "[ $# = 1 ] && printf '%s\n' ""$1"" >> '" & rec & "'" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(dir, "xdg-open")).WaitForExit()
        Dim settings As New Dictionary(Of String, String) From {
            {"Manual", Path.Combine(dir, "操作 説明.pdf")}, {"FAQ", Path.Combine(dir, "faq.html")},
            {"LicensePage", "https://localhost/license?user=1#top"}, {"UpdateHistory", "https://localhost/history"}}
        File.WriteAllText(settings("Manual"), "") : File.WriteAllText(settings("FAQ"), "")
        Dim oldPath = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", dir & ":" & oldPath)
        Try
            StartAnd(settings, Sub(f)
                                   f.操作説明MToolStripMenuItem.PerformClick()
                                   f.ToolStripButton7.PerformClick()
                                   f.よくあるご質問FAQToolStripMenuItem.PerformClick()
                                   f.ライセンス認証ユーザーページToolStripMenuItem.PerformClick()
                                   f.更新履歴の確認RToolStripMenuItem.PerformClick()
                               End Sub)
        Finally
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try
        Dim lines As String() = {}
        Dim until = Now.AddSeconds(20)
        Do While lines.Length < 5 AndAlso Now < until
            Threading.Thread.Sleep(50)
            If File.Exists(rec) Then lines = File.ReadAllLines(rec)
        Loop
        Directory.Delete(dir, True)
        Dim expected = {settings("Manual"), settings("Manual"), settings("FAQ"), settings("LicensePage"), settings("UpdateHistory")}
        Assert.Equal(expected.OrderBy(Function(l) l, StringComparer.Ordinal), lines.OrderBy(Function(l) l, StringComparer.Ordinal))
    End Sub

    <Fact>
    Public Sub DocumentItemsTellWhenNotSetOrNoOpener()
        ' the FAQ is not set; the manual (its default) finds no xdg-open on an empty PATH
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "help" & Guid.NewGuid().ToString("N"))).FullName
        Dim oldPath = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", dir)
        Try
            StartAnd(New Dictionary(Of String, String), Sub(f)
                                                            f.操作説明MToolStripMenuItem.PerformClick()
                                                            f.よくあるご質問FAQToolStripMenuItem.PerformClick()
                                                        End Sub)
        Finally
            Environment.SetEnvironmentVariable("PATH", oldPath)
            Directory.Delete(dir)
        End Try
        ' each tells so in a message box of its own (Mono draws the text, so only the title is seen)
        Assert.Equal(2, Dialogs.Where(Function(t) t.StartsWith("ヘルプ:")).Count())
    End Sub

End Class
