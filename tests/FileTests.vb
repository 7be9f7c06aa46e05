Imports System.IO

''' <summary>
''' The ファイル menu jobs: new, open, save, save as, import, the recent-file list and the question
''' on close. Saving is disabled in evaluation mode, so its tests call IO.File_Save/File_SaveAs,
''' the work behind the menu items, directly.
''' </summary>
Public Class FileTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh folder with a GUID name is made for every test instance, so files from one test
    ''' never reach another.
    ''' </summary>
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "kfa_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Recent As String(,)

    Public Sub New()
        ' A sub folder makes the dialog's file list non-empty, so a test knows when it is filled.
        Directory.CreateDirectory(Path.Combine(Dir, "sub"))
        ' This is the recent-file section as it stood before the test, or Nothing when the section
        ' is empty.
        Recent = GetAllSettings("DRALEZA", IO.ThisKey)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The main form left shown by a test is closed, so the next test's Main() shows it again.
        Ui.Run(Sub()
                   If DRALEZA.My.MyProject.Forms.frmMain.Visible Then DRALEZA.My.MyProject.Forms.frmMain.Close()
               End Sub)
        ' DeleteSetting raises an error when the section does not exist, so it is called only when
        ' GetAllSettings found entries.
        If GetAllSettings("DRALEZA", IO.ThisKey) IsNot Nothing Then DeleteSetting("DRALEZA", IO.ThisKey)
        If Recent IsNot Nothing Then
            For i = 0 To Recent.GetUpperBound(0)
                SaveSetting("DRALEZA", IO.ThisKey, Recent(i, 0), Recent(i, 1))
            Next
        End If
        ' The folder is deleted recursively, together with every file the test wrote into it.
        Directory.Delete(Dir, True)
    End Sub

    ''' <summary>The main form as the program starts it (paths from MyApplication_Startup).</summary>
    Private Function Main() As frmMain
        ' The data path points at the temp folder, so the file dialogs open there.
        Hensu.BRINERIA_PATH = GetAppPath()
        Hensu.BRINERIA_DATA_PATH = Dir
        Dim f = DRALEZA.My.MyProject.Forms.frmMain
        ' Show is called only when the form is hidden, so a test can call Main() more than once.
        If Not f.Visible Then f.Show()
        Return f
    End Function

    ''' <summary>
    ''' Answers a file dialog as a user does: goes to the folder of FileName (typed into the name box;
    ''' a save dialog takes a typed folder as a file name, so it must start there), waits until the
    ''' folder is listed, then types the file and presses Open/Save. Each message box gets the next
    ''' of Replies (OK when they run out).
    ''' </summary>
    Private Shared Function Pick(FileName As String, ParamArray Replies As DialogResult()) As Func(Of Form, Boolean)
        ' n lives in the closure and counts message boxes across every call of the returned
        ' function, so the replies are handed out in order.
        Dim n As Integer = 0
        Return Function(d)
                   ' A form without a ListView is treated as a message box. It gets the n-th entry
                   ' of Replies, or OK once they run out.
                   Dim view = d.Controls.OfType(Of ListView)().FirstOrDefault()
                   If view Is Nothing Then
                       n += 1
                       d.DialogResult = If(n <= Replies.Length, Replies(n - 1), DialogResult.OK)
                       Return True
                   End If
                   ' The folder box is found by its type name. The name box is the plain ComboBox
                   ' with DropDown style.
                   Dim look = d.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType().Name = "DirComboBox")
                   Dim name = d.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                   ' Example with Pick(Dir\設計1.kfa): while the folder box shows another folder,
                   ' Dir is typed in and accepted. Once it shows Dir's last name, the full path is
                   ' typed, but only after the list holds the "sub" folder.
                   If look.Text = Path.GetFileName(Path.GetDirectoryName(FileName)) Then
                       If view.Items.Count = 0 Then Return True
                       name.Text = FileName
                   Else
                       name.Text = Path.GetDirectoryName(FileName)
                   End If
                   CType(d.AcceptButton, Button).PerformClick()
                   Return True
               End Function
    End Function

    ''' <summary>Every input control on the form and every cell of its two input grids.</summary>
    Private Shared Function Snap(f As frmMain) As Dictionary(Of String, String)
        Dim s As New Dictionary(Of String, String)
        Dim walk As Action(Of Control) = Nothing
        walk = Sub(c)
                   ' Each value is stored under the control's name and nested containers are
                   ' walked recursively. A repeated name keeps the value of the last control
                   ' visited. Check states are stored as "True" or "False".
                   If TypeOf c Is TextBox OrElse TypeOf c Is ComboBox Then s(c.Name) = c.Text
                   If TypeOf c Is RadioButton Then s(c.Name) = CType(c, RadioButton).Checked.ToString()
                   If TypeOf c Is CheckBox Then s(c.Name) = CType(c, CheckBox).Checked.ToString()
                   For Each ch As Control In c.Controls : walk(ch) : Next
               End Sub
        walk(f)
        For Each g In {f.AeC_GRID任意荷重, f.AeC_GRIDスリット部}
            For Each r As DataGridViewRow In g.Rows
                For Each c As DataGridViewCell In r.Cells
                    ' The key is the grid name followed by (row,column). Concatenating with ""
                    ' turns a Nothing cell value into "".
                    s(g.Name & "(" & r.Index & "," & c.ColumnIndex & ")") = c.Value & ""
                Next
            Next
        Next
        Return s
    End Function

    ''' <summary>A design unlike the defaults in every value the .kfa file holds.</summary>
    Private Shared Sub FillDesign()
        Dim k As Double = 0
        ' Each call gives the next value in the series 1.01, 1.02, 1.03 and so on. KTakasa gets
        ' 1.01 and YTakasa 1.02, so no two filled values are equal.
        Dim N As Func(Of Double) = Function()
                                       k += 1
                                       Return 1 + k / 100
                                   End Function
        KType = 4 : MaruSw = 1 : RNumA = 3 : RNum1 = 4
        TitleUR(0) = "港側,A" : TitleUR(1) = "陸側Ｂ"
        KTakasa = N() : YTakasa = N()
        For i = 0 To 7 : RSzA(i) = N() : RSz1(i) = N() : RSz1Y(i) = N() : Next
        Atu.Mae = N() : Atu.Kou = N() : Atu.KouY = N() : Atu.SokuHyou = N() : Atu.SokuIkei = N() : Atu.KakuCok = N()
        Atu.KakuHei = N() : Atu.KakuY = N() : Atu.Hanti = N() : Atu.Tei = N() : Atu.Mat = N()
        UFu.Haba = N() : UFu.Sen = N() : UFu.Tuke = N() : UFu.Hanti = N()
        RFu.Haba = N() : RFu.Sen = N() : RFu.Tuke = N() : RFu.Hanti = N()
        ' The angles take 60 or 70 plus the next value, for example Keisya.θ = 60 + N().
        Keisya.Atu = N() : Keisya.θ = 60 + N() : Keisya.VMae = N() : Keisya.VK1 = N()
        Ikei.Iti = 1 : Ikei.θ = 70 + N() : Ikei.L1 = N() : Ikei.L2 = N()
        Tan.Tekkon = N() : Tan.Mat = N() : Tan.SeaWater = N()
        SlitCom.H = N() : SlitCom.Katan = N() : SlitCom.N = 2
        For i = 0 To 5 : SlitCom.B(i) = N() : SlitCom.Kankaku(i) = N() : Next
        For j = 0 To 7
            ' Mod binds tighter than +, so the counts for j = 0..7 are 1, 2, 3, 4, 5, 6, 1, 2.
            SlitPar(j).N = 1 + j Mod 6
            For i = 0 To 5 : SlitPar(j).B(i) = N() : SlitPar(j).Kankaku(i) = N() : Next
        Next
        Sisuiban.W = N() : Sisuiban.G.X = N() : Sisuiban.G.Y = N() : Sisuiban.G.Z = N()
        FB.UmeTan = N() : FB.BalTan = N() : SB.BalTan = N() : SB.OsaFlgMain = 1 : SB.OsaAtu = N() : SB.OsaTan = N()
        For j = 0 To 7
            ' (i + j) Mod 2 gives UmeFlg a checkerboard of 0s and 1s.
            For i = 0 To 7 : FB.UmeFlg(j, i) = (i + j) Mod 2 : FB.BalAtu(j, i) = N() : SB.BalAtu(j, i) = N() : Next
            SB.Bal2atu(j) = N()
        Next
        GCLimit = 0.0123 : KangenLimit = N() : SuetukeLimit = N() : SuetukeSuisin = N() : CalPitch = 0.02
        SlitCom_K.H = N() : SlitCom_K.Katan = N() : SlitCom_K.C = N() : SlitCom_K.N = 3 : SlitPar_K.N = 4
        For i = 0 To 5
            SlitCom_K.B(i) = N() : SlitCom_K.Kankaku(i) = N() : SlitPar_K.B(i) = N() : SlitPar_K.Kankaku(i) = N()
        Next
        For j = 0 To 4
            EtcK(j).Flg = j Mod 2 : EtcK(j).Name = "荷重," & j : EtcK(j).W = N() : EtcK(j).G.X = N() : EtcK(j).G.Y = N() : EtcK(j).G.Z = N()
        Next
        KyuSyuSw = 1 : KyuSyuValue = N() : KaisuiBSw = 1
    End Sub

    Private Shared Function Differences(a As Dictionary(Of String, String), b As Dictionary(Of String, String)) As List(Of String)
        ' Only keys of a are checked, so keys found only in b are ignored. Each mismatch reads
        ' "key: valueA / valueB", with "-" when b lacks the key.
        Return a.Keys.Where(Function(key) Not b.ContainsKey(key) OrElse a(key) <> b(key)).Select(Function(key) key & ": " & a(key) & " / " & If(b.ContainsKey(key), b(key), "-")).ToList()
    End Function

    <Fact>
    Public Sub NewResetsEveryPageToTheDefaults()
        Dim changed, after As List(Of String), title As String = ""
        Ui.Run(Sub()
                   Dim f = Main()
                   ' Syokika followed by SetValue gives the default snapshot that New must
                   ' reproduce.
                   Syokika() : f.SetValue()
                   Dim defaults = Snap(f)
                   FillDesign() : f.SetValue()
                   ' The title is overwritten so that the title check later shows New really
                   ' rewrote it.
                   f.Text = "x - y"
                   changed = Differences(defaults, Snap(f))
                   f.MenuItem_New.PerformClick()
                   after = Differences(defaults, Snap(f))
                   title = f.Text
               End Sub)
        ' More than 100 changed entries shows that FillDesign reached most controls, which gives
        ' the empty result after New its weight.
        Assert.True(changed.Count > 100, changed.Count.ToString())
        Assert.Empty(after)
        Assert.EndsWith(" - 無題", title)
    End Sub

    <Fact>
    Public Sub SavedDesignOpensWithTheSameValuesOnEveryPage()
        Dim kfa = Path.Combine(Dir, "設計1.kfa")
        Dim saved, diff As List(Of String), title As String = "", folder As String = "", name As String = ""
        Dim first As String = "", recent As String = "", newer = Path.Combine(Dir, "新版.kfa"), afterNewer As String = ""
        Ui.Run(Sub()
                   Dim f = Main()
                   f.MenuItem_New.PerformClick()
                   BRINERIA_DATA_PATH = Dir ' the data folder the save dialog starts in (build/ has no DATA)
                   FillDesign() : f.SetValue()
                   Dim before = Snap(f)
                   Ui.Answer = Pick(kfa)
                   ' File_SaveAs goes through the save dialog answered by Pick and returns True
                   ' once the file is written.
                   Assert.True(IO.File_SaveAs())
                   ' The first file text is kept so it can be compared with the text written by
                   ' the later 上書き保存.
                   first = File.ReadAllText(kfa)
                   f.MenuItem_New.PerformClick()
                   ' Checking after New that more than 100 values changed shows that the open, not
                   ' leftover state, restores them.
                   saved = Differences(before, Snap(f))
                   Ui.Answer = Pick(kfa)
                   f.MenuItem_Open.PerformClick()
                   diff = Differences(before, Snap(f))
                   title = f.Text : folder = BRINERIA_DATA_PATH : name = BRINERIA_FILE
                   ' RecentFile(1) is the top entry of the list and should be the file just
                   ' opened.
                   recent = If(IO.RecentFile(1).Available, IO.RecentFile(1).Text, "")
                   ' 上書き保存 of the opened design writes the same file again.
                   File.Delete(kfa)
                   Assert.Equal(-1, IO.File_Save())
                   ' A file from a newer version is refused, and the open design keeps its file name.
                   File.WriteAllText(newer, "99" & vbCrLf)
                   Ui.Answer = Pick(newer)
                   f.MenuItem_Open.PerformClick()
                   afterNewer = BRINERIA_FILE
               End Sub)
        Assert.True(saved.Count > 100, saved.Count.ToString())
        Assert.True(diff.Count = 0, String.Join(vbLf, diff))
        Assert.EndsWith(" - 設計1", title)
        ' The folder is expected to be Dir followed by "/", and the name to include the extension.
        Assert.Equal(Dir & "/|設計1.kfa", folder & "|" & name)
        Assert.Equal(kfa, recent)
        Assert.Equal(first, File.ReadAllText(kfa))
        Assert.Equal("設計1.kfa", afterNewer)
    End Sub

    <Fact>
    Public Sub SaveOfAnUntitledDesignAsksForAName()
        Dim kfa = Path.Combine(Dir, "新.kfa")
        Dim first, second, asked As Integer, title As String = ""
        Ui.Run(Sub()
                   Dim f = Main()
                   f.MenuItem_New.PerformClick()
                   BRINERIA_DATA_PATH = Dir ' the data folder the save dialog starts in (build/ has no DATA)
                   Ui.Answer = Pick(kfa)
                   ' The untitled design makes File_Save ask for a name through the dialog. The
                   ' test expects -1 when the save succeeds.
                   first = IO.File_Save()
                   title = f.Text
                   File.Delete(kfa)
                   Ui.Seen.Clear()
                   ' Once the design has a file name, a second save is expected to write it again
                   ' without asking, even after the file is deleted.
                   second = IO.File_Save()
                   asked = Ui.Seen.Count
               End Sub)
        Assert.Equal(-1, first)
        Assert.EndsWith(" - 新", title)
        Assert.Equal(-1, second)
        Assert.Equal(0, asked)
        Assert.True(File.Exists(kfa))
    End Sub

    <Fact>
    Public Sub SaveAsAsksBeforeOverwritingAnExistingFile()
        Dim kfa = Path.Combine(Dir, "既存.kfa")
        File.WriteAllText(kfa, "old")
        Dim cancelled, saved As Boolean, keptOld As String = "", asked As New List(Of String), title As String = ""
        Ui.Run(Sub()
                   Dim f = Main()
                   f.MenuItem_New.PerformClick()
                   BRINERIA_DATA_PATH = Dir ' the data folder the save dialog starts in (build/ has no DATA)
                   ' Cancel on the overwrite question makes File_SaveAs return False and leaves
                   ' "old" in the file.
                   Ui.Answer = Pick(kfa, DialogResult.Cancel)
                   cancelled = IO.File_SaveAs()
                   keptOld = File.ReadAllText(kfa)
                   ' No opens the dialog again; the second time Yes overwrites.
                   Ui.Answer = Pick(kfa, DialogResult.No, DialogResult.Yes)
                   Ui.Seen.Clear()
                   saved = IO.File_SaveAs()
                   asked.AddRange(Ui.Seen)
                   title = f.Text
               End Sub)
        Assert.False(cancelled)
        Assert.Equal("old", keptOld)
        Assert.True(saved)
        ' Entries starting with "Save" are dropped, which leaves the two overwrite questions.
        Assert.Equal({"CHECK:Yes No Cancel", "CHECK:Yes No Cancel"}, asked.Where(Function(s) Not s.StartsWith("Save")))
        ' Lone LFs become CRLF and CR CRLF collapses to CRLF, so the check holds with either line
        ' ending. The file must start with the lines "1" and "0".
        Assert.StartsWith("1" & vbCrLf & "0" & vbCrLf, File.ReadAllText(kfa).Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf))
        Assert.EndsWith(" - 既存", title)
    End Sub

    <Fact>
    Public Sub ImportFillsTheDimensionsFromAKsnFile()
        Dim ksn = Path.Combine(Dir, "寸法.ksn")
        ' The layout KSNRead reads: marker, version, three skipped lines, then the shape, the walls,
        ' the heights, the brace and the two rows of rooms; the .kfu beside it gives the mat.
        File.WriteAllText(ksn, String.Join(vbCrLf, "#1", "1", "1", "skip", "skip", "skip", "1,0,0,0",
                                           "0.8,0.45,0,0.55,0.35", "0,12.5,3.2,0.7,0.25", "1.5,0.6,0.3",
                                           "3,4.1,4.2,4.3", "2,5.1,5.2") & vbCrLf)
        File.WriteAllText(Path.Combine(Dir, "寸法.kfu"), "0,0,0.15,21.5" & vbCrLf)
        ' A file without the marker starts with the version and has no extra value before the heights.
        Dim plain = Path.Combine(Dir, "旧寸法.ksn")
        ' Substring(4) drops "#1" and its CRLF, so the copy starts at the version line. The
        ' Replace removes the leading 0 of the heights line.
        File.WriteAllText(plain, File.ReadAllText(ksn).Substring(4).Replace("0,12.5,", "12.5,"))
        ' The copied .kfu sits beside the unmarked file so the mat value is read for it as well.
        File.Copy(Path.Combine(Dir, "寸法.kfu"), Path.Combine(Dir, "旧寸法.kfu"))
        Dim got As Dictionary(Of String, String) = Nothing, gotPlain As Dictionary(Of String, String) = Nothing, flag As Integer, title As String = ""
        Ui.Run(Sub()
                   Dim f = Main()
                   f.MenuItem_New.PerformClick()
                   Ui.Answer = Pick(ksn)
                   f.MenuItem_Import.PerformClick()
                   got = Snap(f)
                   ' The test expects DataFlg to be 1 after the import.
                   flag = DataFlg
                   title = f.Text
                   f.MenuItem_New.PerformClick()
                   Ui.Answer = Pick(plain)
                   f.MenuItem_Import.PerformClick()
                   gotPlain = Snap(f)
               End Sub)
        Dim want As New Dictionary(Of String, String) From {
            {"TxtMae", "0.800"}, {"TxtKou", "0.800"}, {"TxtKakuHei", "0.450"}, {"TxtSokuHyou", "0.550"},
            {"TxtKakuCok", "0.350"}, {"TxtKH", "12.500"}, {"TxtTei", "0.700"}, {"TxtHanti", "0.250"},
            {"Txt3", "1.500"}, {"Txt4", "0.600"}, {"Txt5", "0.600"}, {"Txt6", "0.300"},
            {"Txt7", "1.500"}, {"Txt8", "0.600"}, {"Txt9", "0.600"}, {"Txt10", "0.300"},
            {"ComboRNA", "3"}, {"TxtRSzA1", "4.100"}, {"TxtRSzA2", "4.200"}, {"TxtRSzA3", "4.300"},
            {"ComboRN1", "2"}, {"TxtRSz11", "5.100"}, {"TxtRSz12", "5.200"},
            {"TxtMat", "0.150"}, {"TxtTanMat", "21.50"}, {"OptKtype1", "True"}}
        Assert.Empty(Differences(want, got))
        Assert.Empty(Differences(want, gotPlain))
        Assert.Equal(1, flag)
        ' Importing does not name the design, so the title keeps 無題.
        Assert.EndsWith(" - 無題", title)
    End Sub

    <Fact>
    Public Sub RecentFileListPutsTheLastFileFirst()
        Dim menu As String() = Nothing
        Ui.Run(Sub()
                   Main()
                   ' With the order a, b, c, d, e, c, the repeated c moves to the top. The four
                   ' shown become c, e, d, b, and a drops off.
                   For Each name In {"a", "b", "c", "d", "e", "c"}
                       IO.UpdateFileMenu(Path.Combine(Dir, name & ".kfa"))
                   Next
                   menu = Enumerable.Range(1, 4).Select(Function(i) If(IO.RecentFile(i).Available, Path.GetFileName(IO.RecentFile(i).Text), "")).ToArray()
               End Sub)
        ' The stored keys RecentFile1 to RecentFile4 must list the same names in the same order as
        ' the menu.
        Dim stored = Enumerable.Range(1, 4).Select(Function(i) Path.GetFileName(GetSetting("DRALEZA", IO.ThisKey, "RecentFile" & i))).ToArray()
        Assert.Equal({"c.kfa", "e.kfa", "d.kfa", "b.kfa"}, menu)
        Assert.Equal(menu, stored)
    End Sub

    <Fact>
    Public Sub ClosingWithChangedDataAsksToSaveAndCancelKeepsTheWindow()
        Dim unchanged, changed, yesThenCancel As Integer, asked As New List(Of String)
        Ui.Run(Sub()
                   Dim f = Main()
                   f.MenuItem_New.PerformClick()
                   Ui.Seen.Clear()
                   ' An unchanged design gives 0 and asks nothing.
                   unchanged = IO.SaveCheck()
                   asked.AddRange(Ui.Seen)
                   f.TxtMae.Text = "0.123"
                   ' frmMain_FormClosing keeps the window open when SaveCheck gives vbCancel.
                   Ui.Answer = Pick("", DialogResult.Cancel)
                   changed = IO.SaveCheck()
                   asked.AddRange(Ui.Seen)
                   ' Yes, then Cancel in the Save As dialog of the untitled design.
                   Ui.Answer = Function(d)
                                   ' The message box gets Yes, and the Save As dialog it leads to,
                                   ' recognised by its ListView, gets Cancel.
                                   d.DialogResult = If(d.Controls.OfType(Of ListView)().Any(), DialogResult.Cancel, DialogResult.Yes)
                                   Return True
                               End Function
                   yesThenCancel = IO.SaveCheck()
               End Sub)
        Assert.Equal(0, unchanged)
        Assert.Equal(vbCancel, changed)
        ' Only one question is expected: the first call asks none, and what the third asks is not
        ' collected.
        Assert.Equal({"保存確認:Yes No Cancel"}, asked)
        Assert.Equal(vbCancel, yesThenCancel)
    End Sub
End Class
