Imports System.IO
Imports System.Reflection
Imports System.Text

''' <summary>
''' 帳票印刷 (MenuItem_Print_Click): evaluation mode disables the menu, so the tests call the
''' handler's work directly, on a design set by the program's presets (one per caisson type).
''' </summary>
Public Class PrintTests
    ' The program's presets, one for each caisson type (KType 0 to 4 = OptKtype1 to 5).
    Private Shared ReadOnly Presets As Action() = {AddressOf S_KeisenganH19, AddressOf S_BouhateiSlitH19,
        AddressOf S_KeisyaJireisyu, AddressOf S_Kouritu, AddressOf S_Sinkaihatu}
    Private Shared ReadOnly Written As String() = {"*.pdt", "*.pzk", "*.PLT", "*.plt", "*.CSV", "DXF_CONV.TMP"}

    <Fact>
    Public Sub PrintWritesReportsAndDxfDrawingsForEveryCaissonType()
        Dim pdts As New List(Of String()), pairs As New List(Of Tuple(Of Double(), Double()))
        Dim menuOff As Boolean = True
        InPrintFolder(Sub(f)
                          menuOff = Not f.MenuItem_Print.Enabled AndAlso Not f.ToolStripButton6.Enabled
                          For k = 0 To 4
                              ' Before each print, Syokika, the k-th preset and f.SetValue run;
                              ' KType must then equal k, which ties the order of Presets to
                              ' caisson types 0 to 4.
                              Syokika() : Presets(k)() : f.SetValue()
                              Print(f)
                              Assert.Equal(k, KType)
                              pdts.Add(Directory.GetFiles(BRINERIA_PATH, "*.pdt").Select(Function(p) Path.GetFileName(p)).OrderBy(Function(p) p, StringComparer.Ordinal).ToArray())
                              ' Types 1 and 4 draw the plan as 平面図Slit, e.g. k = 1 reads
                              ' Test平面図Slit.PLT and 印刷試験平面図Slit.DXF; the DXF prefix follows
                              ' BRINERIA_FILE set in InPrintFolder.
                              For Each d In {If(KType = 1 Or KType = 4, "平面図Slit", "平面図"), "断面図"}
                                  Dim plt = DlLines(BRINERIA_PATH & "/Test" & d & ".PLT")
                                  Dim dxf = DxfLines(BRINERIA_PATH & "/DATA/印刷試験" & d & ".DXF")
                                  ' More than three lines rules out a nearly empty drawing; equal
                                  ' counts let PLT and DXF lines be paired by index.
                                  Assert.True(plt.Count > 3, d)
                                  Assert.Equal(plt.Count, dxf.Count)
                                  For i = 0 To plt.Count - 1
                                      pairs.Add(Tuple.Create(plt(i), dxf(i)))
                                  Next
                              Next
                          Next
                      End Sub)
        Assert.True(menuOff)
        Dim common = {"00ChkList.pdt", "05平面図.pdt", "15断面図.pdt", "20座標一覧.pdt", "25平面図座標.pdt", "30重心計算.pdt", "35断面図A.pdt", "40バラスト.pdt"}
        For k = 0 To 4
            ' Eight reports for every type, plus 10平面図Slit.pdt for types 1 and 4, sorted ordinally
            ' as pdts was.
            Dim expected = common.Concat(If(k = 1 Or k = 4, {"10平面図Slit.pdt"}, {})).OrderBy(Function(p) p, StringComparer.Ordinal)
            Assert.Equal(expected, pdts(k))
        Next
        For Each p In pairs
            For j = 0 To 3
                ' Each coordinate must match its DXF counterpart to 6 decimal places.
                Assert.Equal(p.Item1(j), p.Item2(j), 6)
            Next
        Next
    End Sub

    <Fact>
    Public Sub PrintWithoutHeightStopsBeforeDeletingOldReports()
        ' Starting values are the opposite of what is asserted, so the test fails if the body
        ' never runs.
        Dim kept As Boolean = False, wrote As Boolean = True
        InPrintFolder(Sub(f)
                          File.WriteAllText(BRINERIA_PATH & "/99前回.pdt", "")
                          Syokika() : f.SetValue()
                          Print(f)
                          kept = File.Exists(BRINERIA_PATH & "/99前回.pdt")
                          wrote = File.Exists(BRINERIA_PATH & "/00ChkList.pdt")
                      End Sub)
        ' A data error dialog, the old 99前回.pdt still there and no new 00ChkList.pdt together show
        ' that the check stops printing before old reports are deleted.
        Assert.Contains(Ui.Seen, Function(s) s.StartsWith("データエラー"))
        Assert.True(kept)
        Assert.False(wrote)
    End Sub

    Private Shared Sub Print(f As frmMain)
        ' The handler is private, so it is called by reflection; any exception it throws arrives
        ' wrapped in a TargetInvocationException.
        f.GetType().GetMethod("MenuItem_Print_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f.MenuItem_Print, EventArgs.Empty})
    End Sub

    ' Starts the program and runs body on its shown main form, then removes what printing wrote and
    ' restores the folders, the file name and the working directory.
    Private Shared Sub InPrintFolder(body As Action(Of frmMain))
        Dim oldPath = BRINERIA_PATH, oldData = BRINERIA_DATA_PATH, oldFile = BRINERIA_FILE, oldDir = Directory.GetCurrentDirectory()
        ' The file name gives the 印刷試験 prefix that the cleanup below uses to find the DXF files.
        BRINERIA_PATH = GetAppPath() : BRINERIA_DATA_PATH = BRINERIA_PATH & "\DATA" : BRINERIA_FILE = "印刷試験.kfa"
        Dim dataDir = BRINERIA_PATH & "/DATA", hadData = Directory.Exists(dataDir)
        ' Files matching Written before the run are kept; only the paths added since are deleted
        ' afterwards.
        Dim before = Written.SelectMany(Function(w) Directory.GetFiles(BRINERIA_PATH, w)).ToList()
        Try
            Ui.Started(body)
        Finally
            For Each p In Written.SelectMany(Function(w) Directory.GetFiles(BRINERIA_PATH, w)).Except(before).ToList()
                File.Delete(p)
            Next
            If Directory.Exists(dataDir) Then
                For Each p In Directory.GetFiles(dataDir, "印刷試験*.DXF")
                    File.Delete(p)
                Next
                ' The DATA folder is removed only if this run created it and nothing else is left
                ' in it.
                If Not hadData AndAlso Not Directory.EnumerateFileSystemEntries(dataDir).Any() Then Directory.Delete(dataDir)
            End If
            BRINERIA_PATH = oldPath : BRINERIA_DATA_PATH = oldData : BRINERIA_FILE = oldFile
            Directory.SetCurrentDirectory(oldDir)
        End Try
    End Sub

    ' x1, y1, x2, y2 of each "DL0,layer,-1,-1,-1,x1,y1,x2,y2" line of a PLT.
    Private Shared Function DlLines(plt As String) As List(Of Double())
        ' Skip(5) drops "DL0", the layer and the three -1 fields, e.g. "DL0,3,-1,-1,-1,0,0,10,5"
        ' gives {0, 0, 10, 5}; the invariant culture reads "." as the decimal point.
        Return File.ReadAllLines(plt).Where(Function(s) s.StartsWith("DL0,")).
            Select(Function(s) s.Split(","c).Skip(5).Select(Function(v) Double.Parse(v, Globalization.CultureInfo.InvariantCulture)).ToArray()).ToList()
    End Function

    ' x1, y1, x2, y2 (groups 10, 20, 11, 21) of each LINE entity of a DXF (Shift-JIS).
    Private Shared Function DxfLines(dxf As String) As List(Of Double())
        Dim t = File.ReadAllLines(dxf, Encoding.GetEncoding(932))
        Dim r As New List(Of Double())
        ' A DXF is pairs of lines, group code then value; stopping at Length - 2 never reads past
        ' a trailing unpaired line.
        For i = 0 To t.Length - 2 Step 2
            Dim code = CInt(t(i)), v = t(i + 1).Trim()
            ' Each "0 / LINE" pair opens a new entry that the following groups fill in; groups met
            ' before the first LINE are ignored because r is empty.
            If code = 0 AndAlso v = "LINE" Then r.Add(New Double(3) {})
            ' Maps groups 10, 20, 11, 21 to indexes 0 to 3; any other code gives -1 and is
            ' skipped.
            Dim j = Array.IndexOf({10, 20, 11, 21}, code)
            If j >= 0 AndAlso r.Count > 0 Then r(r.Count - 1)(j) = Double.Parse(v, Globalization.CultureInfo.InvariantCulture)
        Next
        Return r
    End Function
End Class
