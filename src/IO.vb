' Loads and saves the calculation data held in shared globals as a line-based Shift-JIS text file,
' imports a dimension file into the same globals, and keeps a four-slot recent-files list in the
' Visual Basic settings store. Opening runs File_Open, FileRead, GetFilePath, UpdateFileMenu and
' then frmMain.SetValue; saving runs File_Save or File_SaveAs, frmMain.GetValue(0) and
' FileWrite_Stream. FileWrite_Stream and FileRead must list the fields in the same order, since
' the file holds bare values and FileRead uses the leading version number to decide which later
' blocks are present. BRINERIA_DATA_PATH, BRINERIA_FILE, the window title and DataFlg together
' record which file is open and whether it has unsaved changes.
Option Strict Off
Option Explicit On

Imports System.IO
Module IO
    ''' <summary>
    ''' Menu items for the recent-file list, used at indexes 1 to 4 only; index 0 is never read
    ''' here, so the array needs at least five elements, with items 1 to 4 in place before any
    ''' recent-file method runs.
    ''' </summary>
    Public RecentFile As ToolStripMenuItem()

    Public Const ThisApp As String = "DRALEZA"
    Public Const ThisAppWeb As String = "DRALEZA"
    ''' <summary>
    ''' Section name for every recent-file key; the calls below pass the application name as a
    ''' literal with the same text as ThisApp.
    ''' </summary>
    Public Const ThisKey As String = "Recent Files"


    '=========================================================================
    '　機能：最近使ったファイルをメニューに読み込む
    '
    '　返値：
    '
    '　備考：
    '=========================================================================
    Sub GetRecentFile()
        Dim HistCnt As Integer
        Dim HistData As Object

        ' Runs only when slot 1 holds a non-empty path; an empty string counts as missing.
        ' GetAllSettings gives the number of entries, and entry RecentFileN goes to menu item N,
        ' read by its name because the rows need not come in key order (Mono's registry). This
        ' module writes no key beyond RecentFile4.
        If GetSetting("DRALEZA", ThisKey, "RecentFile1", "") <> Nothing Then
            HistData = GetAllSettings("DRALEZA", ThisKey)

            ' HistData is a two-dimensional array of key and value pairs, and UBound gives its
            ' first bound, the entry count minus one. With three stored keys HistCnt runs 0 to 2
            ' and menu items 1 to 3 are filled; items above the count keep the text and visibility
            ' they already had.
            For HistCnt = 0 To UBound(HistData)
                RecentFile(HistCnt + 1).Text = GetSetting("DRALEZA", ThisKey, "RecentFile" & HistCnt + 1, "")
                ' Items are made visible here, and nowhere in this module are they hidden again.
                RecentFile(HistCnt + 1).Visible = True
            Next
        End If
    End Sub

    '=========================================================================
    '　機能：ファイルを開く
    '
    '　返値：
    '
    '　備考：
    '=========================================================================
    Public Function File_Open(SW As Integer, FileName As String)
        Dim OFileName As String = ""

        ' SW = 0 asks for the file through the main form's open dialog; any other value skips the
        ' dialog and loads FileName as given. The result is -1 when the dialog is cancelled, 1
        ' when FileRead returns non-zero, and 0 after a successful load.
        If SW = 0 Then
            With frmMain.OpenFileDialog1
                .FileName = ""
                .Filter = "ケーソン浮遊時安定検討(*.kfa)|*.kfa"
                ' Starts the dialog in the folder GetFilePath last stored, which keeps its
                ' trailing separator.
                .InitialDirectory = BRINERIA_DATA_PATH
            End With
            With frmMain.OpenFileDialog1
                If .ShowDialog() = DialogResult.OK Then
                    OFileName = frmMain.OpenFileDialog1.FileName
                    File_Open = 0
                Else
                    OFileName = ""
                    File_Open = -1
                    Exit Function
                End If
            End With
        Else
            OFileName = FileName
        End If

        ' The path and name globals are split off only after a successful read, so a failed read
        ' leaves them naming the previous file.
        If FileRead(OFileName) <> 0 Then
            ' FileRead returns -1 for a missing file or one written by a newer version, before any
            ' field is read; a read error part-way is rethrown by FileRead and passes out of this
            ' function to the caller, with the fields read so far already replaced.
            File_Open = 1
        Else
            ' The last two arguments are ByRef, so this call stores the folder and the bare file
            ' name in the two globals used by File_Save and by the title below.
            GetFilePath(OFileName, BRINERIA_DATA_PATH, BRINERIA_FILE)
            ' Moves the opened path to slot 1 of the recent list before the menu is rebuilt;
            ' WriteRecentFile does the shift.
            UpdateFileMenu(OFileName)

            '設定値を画面に表示　　クリンナップ
            frmMain.SetValue()

            ' Replacing the title also clears the untitled marker that File_Save tests, so a later
            ' save writes straight to this file instead of going through Save As.
            frmMain.Text = My.Application.Info.Title & " Ver." & SystemVer & " - " & System.IO.Path.GetFileNameWithoutExtension(BRINERIA_FILE)
            File_Open = 0
            ' The freshly loaded data counts as unchanged, so SaveCheck will not prompt until
            ' frmMain.GetValue(1) returns 1.
            DataFlg = 0
        End If

    End Function

    '=========================================================================
    '　機能：寸法データ（*.ksn)を開く
    '
    '　返値：
    '
    '　備考：
    '=========================================================================
    Public Function KSN_Open() As Integer
        Dim OFileName As String = ""

        '...<< Version.1.85.0 2016/11/22 ADD START >>...
        With frmMain.OpenFileDialog1
            .Title = "寸法データのインポート"
            .FileName = ""
            .Filter = "寸法データ(*.ksn)|*.ksn"
            .InitialDirectory = BRINERIA_DATA_PATH
        End With
        With frmMain.OpenFileDialog1
            If .ShowDialog() = DialogResult.OK Then
                OFileName = frmMain.OpenFileDialog1.FileName
                KSN_Open = 0
            Else
                OFileName = ""
                KSN_Open = -1
                Exit Function
            End If
        End With
        '...<<-------------------------------------------------------------->>...

        If KSNRead(OFileName) <> 0 Then
            ' KSNRead returns -1 only for a missing file and otherwise 0, so 1 here means the file
            ' was not found.
            KSN_Open = 1
        Else
            '設定値を画面に表示　　クリンナップ
            frmMain.SetValue()

            ' UpdateFileMenu is not called, so the imported file is never added to the recent-file
            ' list.
            KSN_Open = 0
            ' The imported dimensions are not yet in a .kfa file, so the data is marked changed
            ' and SaveCheck will ask before it is lost. BRINERIA_FILE and the title stay as they were,
            ' so a later save goes to the file already open, or to Save As when untitled.
            DataFlg = 1 ' 2016/11/22 ADD
        End If

    End Function

    '=========================================================================
    '　機能：ファイル（上書き保存）
    '
    '　返値：
    '
    '　備考：
    '=========================================================================
    Function File_Save() As Integer
        ' An untitled project is handed to File_SaveAs. With no file name, 0 is returned without
        ' writing. After a write the result is -1, and when Save As is cancelled or the write
        ' fails it is 1. SaveCheck depends on these values.
        Dim DataFileName As String

        '...履歴....  Ver.1.77.0 2014/07/24 ADD START..............
        If frmMain.Text = My.Application.Info.Title & " Ver." & SystemVer & " - 無題" Then
            ' The untitled state is recognised only by this exact title text, built as in
            ' File_Open and File_SaveAs but with the untitled suffix, so any change to the title
            ' format must be made in all of them. File_SaveAs returns True or False and does its
            ' own write.
            If File_SaveAs() Then
                File_Save = -1
            Else
                File_Save = 1
            End If
            Exit Function
        ElseIf BRINERIA_FILE = "" Then
            ' Reached when a file title is shown but no file name is stored; nothing is written,
            ' and the 0 result makes SaveCheck return 1, as if the user had chosen No.
            File_Save = 0
            Exit Function
        Else
            ' Called before each FileWrite_Stream in this module; SaveCheck calls the same method
            ' with 1 and takes its result as the changed flag.
            frmMain.GetValue(0)
            DataFileName = BRINERIA_DATA_PATH & BRINERIA_FILE
            If FileWrite_Stream(DataFileName, 0) <> 0 Then
                File_Save = 1
                Exit Function
            End If
            File_Save = -1

            ' Re-splitting the name just built from the two globals gives them back unchanged:
            ' "C:\data\" and "a.kfa" join to "C:\data\a.kfa" and split back into the same parts.
            GetFilePath(DataFileName, BRINERIA_DATA_PATH, BRINERIA_FILE)

            ' Cleared only after a successful write, so a failed save keeps the data marked as
            ' changed.
            DataFlg = 0
        End If
        '...<<-------------------------------------------------------------->>...

    End Function

    '=========================================================================
    '　機能：ファイル（名前を付けて保存）
    '
    '　返値：
    '
    '　備考：
    '=========================================================================
    Function File_SaveAs()
        Dim DataFileName As String
        Dim YesNo As Integer

        If frmMain.Text = My.Application.Info.Title & " Ver." & SystemVer & " - 無題" Then
            ' An untitled project starts the dialog on the untitled name with the .kfa extension;
            ' otherwise the current bare file name is offered, and GetFileName supplies the folder
            ' through InitialDirectory.
            DataFileName = "無題.kfa"
        Else
            DataFileName = BRINERIA_FILE
        End If

        ' Repeats the save dialog for as long as the user answers No to overwriting; Yes or a new
        ' name ends the loop with YesNo = 1, and Cancel in either place returns False.
        Do
            DataFileName = GetFileName(DataFileName)

            If DataFileName = "" Then
                File_SaveAs = False
                Exit Function
            End If

            ' Dir returns the file name when the path exists, so a non-empty result means the
            ' chosen file is already on disk.
            If Dir(DataFileName) <> "" Then
                ' The dialog's FileName is the full path, and dropping its last four characters
                ' removes the extension when it is ".kfa", so the question shows the path without
                ' it.
                YesNo = MsgBox("既存の［" & Left(frmMain.SaveFileDialog1.FileName, Len(frmMain.SaveFileDialog1.FileName) - 4) & "］に上書きしますか？", vbYesNoCancel + vbExclamation, "CHECK")
                If YesNo = vbYes Then
                    YesNo = 1
                ElseIf YesNo = vbNo Then
                    ' On No, that path without its extension becomes the name offered by the next
                    ' dialog; for example an existing "C:\data\a.kfa" is offered again as
                    ' "C:\data\a", and AddExtension adds ".kfa" back when OK is pressed.
                    DataFileName = Left(frmMain.SaveFileDialog1.FileName, Len(frmMain.SaveFileDialog1.FileName) - 4)
                    YesNo = 0
                Else
                    File_SaveAs = False
                    Exit Function
                End If
            Else
                ' A name not yet on disk is written without asking.
                YesNo = 1
            End If

        Loop While YesNo = 0

        If DataFileName <> "" Then

            frmMain.GetValue(0)
            ' On a failed write nothing after this runs, so the recent list, path globals, title
            ' and DataFlg still describe the previous file.
            If FileWrite_Stream(DataFileName, 0) <> 0 Then
                File_SaveAs = False
                Exit Function
            End If

            ' The steps below run in this order because the recent list takes the full path,
            ' GetFilePath then splits it into the globals, and the title reads the new
            ' BRINERIA_FILE.
            File_SaveAs = True

            '...<< Version.1.62.0 2014/07/14 ADD >>
            UpdateFileMenu(DataFileName)
            '...<<-------------------------------------------------------------->>...

            GetFilePath(DataFileName, BRINERIA_DATA_PATH, BRINERIA_FILE)

            '...<< Version.1.66.0 2015/01/28 ADD >>
            frmMain.Text = My.Application.Info.Title & " Ver." & SystemVer & " - " & System.IO.Path.GetFileNameWithoutExtension(BRINERIA_FILE)
            '...<<-------------------------------------------------------------->>...

            DataFlg = 0
        Else
            File_SaveAs = False

        End If

    End Function

    '=========================================================================
    '　機能：保存ファイル名の取得
    '
    '　返値：
    '
    '　備考：
    '=========================================================================
    Function GetFileName(ByVal FileName As String)

        ' Sets up the save dialog on every call, so settings left by an earlier call are replaced;
        ' the result is the chosen full path, or an empty string on Cancel, which File_SaveAs
        ' treats as cancelling the save.
        With frmMain.SaveFileDialog1
            .AddExtension = True
            .DefaultExt = ".kfa"
            .FileName = FileName
            .Filter = "ケーソン浮遊時安定検討(*.kfa)|*.kfa"
            .InitialDirectory = BRINERIA_DATA_PATH
            ' Overwrite confirmation is off here because File_SaveAs asks its own Yes, No or
            ' Cancel question, where No reopens the dialog.
            .OverwritePrompt = False
        End With
        If frmMain.SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            GetFileName = frmMain.SaveFileDialog1.FileName
        Else
            GetFileName = ""
        End If

    End Function

    '=========================================================================
    '　機能：最近使ったファイルの履歴更新
    '
    '　返値：
    '
    '　備考：
    '=========================================================================
    Public Sub UpdateFileMenu(ByVal FileName As String)
        Dim nPos As Integer

        ' nPos comes back as the 1-based slot holding FileName, or 4 when it is absent. With slots
        ' A, B, C, D, saving C gives nPos 3 and the list C, A, B, D; opening a new E gives nPos 4
        ' and E, A, B, C, so D drops out.
        OnRecentFileList(FileName, nPos)

        WriteRecentFile(FileName, nPos)

        ' Reloads the menu from the stored keys so its text matches the new order, which
        ' OnRecentFileList compares against on the next call.
        GetRecentFile()

    End Sub

    '---------------------------------------------------------------------
    '　機能：最近使ったファイルリストの位置を返す
    '
    '　返値：
    '
    '　備考：
    '
    '---------------------------------------------------------------------
    Public Function OnRecentFileList(ByVal FileName As String, ByRef nPos As Integer) As Integer
        Dim HistCnt As Integer

        ' Compares with the menu text, not the stored keys, so the menu must already show the
        ' stored list; the whole path text has to match.
        For HistCnt = 1 To 4 'MAX_HISTORY
            If RecentFile(HistCnt).Text = FileName Then
                OnRecentFileList = True
                nPos = HistCnt
                Exit Function
            End If
        Next

        ' As an Integer function, True and False come back as -1 and 0 under Option Strict Off;
        ' UpdateFileMenu uses only nPos.
        OnRecentFileList = False
        ' A name not in the list is treated as sitting in the last slot, so the shift drops the
        ' oldest entry.
        nPos = 4

    End Function

    '---------------------------------------------------------------------
    '　機能：最近使ったファイル履歴をレジストリへ書き込む
    '
    '　返値：
    '
    '　備考：
    '
    '---------------------------------------------------------------------
    Public Sub WriteRecentFile(ByVal FileName As String, ByVal nPos As Integer)
        Dim RKey As String
        Dim i As Integer
        Dim RegData As String

        ' Walks from nPos - 1 up to slot 1, copying each entry one slot down; starting at the
        ' bottom means each value moves before the slot above overwrites it. With nPos = 1 the
        ' loop does not run and only slot 1 is rewritten.
        For i = nPos - 1 To 1 Step -1
            RKey = "RecentFile" & i
            RegData = GetSetting("DRALEZA", ThisKey, RKey, "")
            ' An empty slot equals Nothing in a VB string comparison and is not copied, so the
            ' slot below it keeps its old value.
            If RegData <> Nothing Then
                RKey = "RecentFile" & i + 1
                SaveSetting("DRALEZA", ThisKey, RKey, RegData)
            End If
        Next

        ' Written last, after the shift has freed slot 1.
        SaveSetting("DRALEZA", ThisKey, "RecentFile1", FileName)

    End Sub

    '=========================================================================
    '　機能：データファイルに書く（データファイル出力関数）
    '　　　　Version  1.23EX  1999/12
    '
    '　返値：
    '
    '　備考：
    '=========================================================================
    Public Function FileWrite_Stream(ByVal DataFileName As String, _
                    ByVal WFlg As Integer) '出力文字
        Dim i, j As Integer
        Try

            ' False opens the file for overwriting, not appending, and the Using block closes it
            ' even when a write throws, before the Catch shows the message. Arrays go on one
            ' comma-separated line; FileRead's Input treats commas and line ends alike as
            ' separators, so it reads such a line back one element at a time.
            Using sw As New StreamWriter(DataFileName, False, System.Text.Encoding.GetEncoding("Shift-JIS"))

                ' FileVer comes first so that FileRead can refuse newer files and choose defaults
                ' for fields an older file lacks.
                sw.WriteLine(FileVer)
                sw.WriteLine(KType)
                ' Titles are wrapped in double quotes so that Input reads a title containing
                ' commas as one value.
                sw.WriteLine(Chr(34) & TitleUR(0) & Chr(34))
                sw.WriteLine(Chr(34) & TitleUR(1) & Chr(34))

                sw.WriteLine(MaruSw)

                sw.WriteLine(RNumA)
                sw.WriteLine(RNum1)

                sw.WriteLine(KTakasa)
                sw.WriteLine(YTakasa)
                ' Eight values on one line, the first seven each followed by a comma and the last
                ' ending the line, e.g. "1,2,3,4,5,6,7,8".
                For i = 0 To 7
                    If i < 7 Then
                        sw.Write(RSzA(i))
                        sw.Write(",")
                    Else
                        sw.WriteLine(RSzA(i))
                    End If
                Next i
                For i = 0 To 7
                    If i < 7 Then
                        sw.Write(RSz1(i))
                        sw.Write(",")
                    Else
                        sw.WriteLine(RSz1(i))
                    End If
                Next i
                For i = 0 To 7
                    If i < 7 Then
                        sw.Write(RSz1Y(i))
                        sw.Write(",")
                    Else
                        sw.WriteLine(RSz1Y(i))
                    End If
                Next i

                sw.WriteLine(Atu.Mae)
                sw.WriteLine(Atu.Kou)
                sw.WriteLine(Atu.KouY)
                sw.WriteLine(Atu.SokuHyou)  'v.1.7      1999/12
                sw.WriteLine(Atu.SokuIkei)  'v.1.7      1999/12
                sw.WriteLine(Atu.KakuCok)
                sw.WriteLine(Atu.KakuHei)   'v.1.7      1999/12
                sw.WriteLine(Atu.KakuY)
                sw.WriteLine(Atu.Hanti)
                sw.WriteLine(Atu.Tei)               'v.Ver2.23 (2007/07/09) Add
                sw.WriteLine(Atu.Mat)               '係船索取付位置及び曲げモーメント腹起の検討       2008/06/24 Add

                sw.WriteLine(UFu.Haba)
                sw.WriteLine(UFu.Sen)
                sw.WriteLine(UFu.Tuke)
                sw.WriteLine(UFu.Hanti)
                sw.WriteLine(RFu.Haba)
                sw.WriteLine(RFu.Sen)
                sw.WriteLine(RFu.Tuke)
                sw.WriteLine(RFu.Hanti)

                sw.WriteLine(Keisya.Atu)
                sw.WriteLine(Keisya.θ)
                sw.WriteLine(Keisya.VMae)
                sw.WriteLine(Keisya.VK1)
                sw.WriteLine(Ikei.Iti)
                sw.WriteLine(Ikei.θ)
                sw.WriteLine(Ikei.L1)
                sw.WriteLine(Ikei.L2)
                sw.WriteLine(Tan.Tekkon)   '比重　鉄筋コンクリート
                sw.WriteLine(Tan.Mat)      '比重　捨石・礫材
                sw.WriteLine(Tan.SeaWater) '比重　海水
                'スリット筋の入力
                sw.WriteLine(SlitCom.H)
                sw.WriteLine(SlitCom.Katan)
                sw.WriteLine(SlitCom.N)
                For i = 0 To 5
                    If i < 5 Then
                        sw.Write(SlitCom.B(i))
                        sw.Write(",")
                    Else
                        sw.WriteLine(SlitCom.B(i))
                    End If
                Next i
                For i = 0 To 5
                    If i < 5 Then
                        sw.Write(SlitCom.Kankaku(i))
                        sw.Write(",")
                    Else
                        sw.WriteLine(SlitCom.Kankaku(i))
                    End If
                Next i
                ' Eight groups in turn, each a count line, a six-value B line and a six-value
                ' Kankaku line, matching the nested loops in FileRead.
                For j = 0 To 7
                    sw.WriteLine(SlitPar(j).N)
                    For i = 0 To 5
                        If i < 5 Then
                            sw.Write(SlitPar(j).B(i))
                            sw.Write(",")
                        Else
                            sw.WriteLine(SlitPar(j).B(i))
                        End If
                    Next i
                    For i = 0 To 5
                        If i < 5 Then
                            sw.Write(SlitPar(j).Kankaku(i))
                            sw.Write(",")
                        Else
                            sw.WriteLine(SlitPar(j).Kankaku(i))
                        End If
                    Next i
                Next j

                sw.WriteLine(Sisuiban.W)        '支圧板　重量
                sw.WriteLine(Sisuiban.G.X)      '支圧板　重心X
                sw.WriteLine(Sisuiban.G.Y)      '支圧板　重心Y
                sw.WriteLine(Sisuiban.G.Z)      '支圧板　重心Z

                sw.WriteLine(FB.UmeTan)     '埋戻し土比重
                sw.WriteLine(FB.BalTan)     '礫材の比重

                ' For each of the eight j values an eight-value UmeFlg line comes before an
                ' eight-value BalAtu line; FileRead reads them in the same alternation.
                For j = 0 To 7
                    For i = 0 To 7
                        If i < 7 Then
                            sw.Write(FB.UmeFlg(j, i))
                            sw.Write(",")
                        Else
                            sw.WriteLine(FB.UmeFlg(j, i))
                        End If
                    Next i
                    For i = 0 To 7
                        If i < 7 Then
                            sw.Write(FB.BalAtu(j, i))
                            sw.Write(",")
                        Else
                            sw.WriteLine(FB.BalAtu(j, i))
                        End If
                    Next i
                Next j

                sw.WriteLine(SB.BalTan)             '礫材の比重
                sw.WriteLine(SB.OsaFlgMain)         '腰掛　押え壁の上下，有無
                sw.WriteLine(SB.OsaAtu)             '腰掛　押え壁の厚さ
                sw.WriteLine(SB.OsaTan)             '腰掛　コンクリート比重

                ' Eight lines of eight values, one line per j.
                For j = 0 To 7
                    For i = 0 To 7
                        If i < 7 Then
                            sw.Write(SB.BalAtu(j, i))
                            sw.Write(",")
                        Else
                            sw.WriteLine(SB.BalAtu(j, i))
                        End If
                    Next i
                Next j

                For i = 0 To 7
                    If i < 7 Then
                        sw.Write(SB.Bal2atu(i))
                        sw.Write(",")
                    Else
                        sw.WriteLine(SB.Bal2atu(i))
                    End If
                Next i

                sw.WriteLine(GCLimit) '重心バランスによる計算の収束条件
                sw.WriteLine(KangenLimit) '復元力による計算の収束条件
                sw.WriteLine(SuetukeLimit) '据付時のバランスによる計算の収束条件

                sw.WriteLine(SuetukeSuisin) '据付時の計算を行わない時の水深 (RCM)

                sw.WriteLine(CalPitch) '計算ピッチ

                'キーストン筋の入力
                sw.WriteLine(SlitCom_K.H)
                sw.WriteLine(SlitCom_K.Katan)
                sw.WriteLine(SlitCom_K.C)
                sw.WriteLine(SlitCom_K.N)
                For i = 0 To 5
                    If i < 5 Then
                        sw.Write(SlitCom_K.B(i))
                        sw.Write(",")
                    Else
                        sw.WriteLine(SlitCom_K.B(i))
                    End If
                Next i
                For i = 0 To 5
                    If i < 5 Then
                        sw.Write(SlitCom_K.Kankaku(i))
                        sw.Write(",")
                    Else
                        sw.WriteLine(SlitCom_K.Kankaku(i))
                    End If
                Next i

                sw.WriteLine(SlitPar_K.N)
                For i = 0 To 5
                    If i < 5 Then
                        sw.Write(SlitPar_K.B(i))
                        sw.Write(",")
                    Else
                        sw.WriteLine(SlitPar_K.B(i))
                    End If
                Next i
                For i = 0 To 5
                    If i < 5 Then
                        sw.Write(SlitPar_K.Kankaku(i))
                        sw.Write(",")
                    Else
                        sw.WriteLine(SlitPar_K.Kankaku(i))
                    End If
                Next i

                ' Five groups of six lines each: flag, name, weight and the three centroid
                ' coordinates.
                For j = 0 To 4
                    sw.WriteLine(EtcK(j).Flg)
                    ' The name is quoted like the titles, so commas inside it survive the read.
                    sw.WriteLine(Chr(34) & EtcK(j).Name & Chr(34))
                    sw.WriteLine(EtcK(j).W)
                    sw.WriteLine(EtcK(j).G.X)
                    sw.WriteLine(EtcK(j).G.Y)
                    sw.WriteLine(EtcK(j).G.Z)
                Next j

                '...<< Version.1.5.1.0 2017/03/08 ADD START >>...
                sw.WriteLine(KyuSyuSw)
                ' FileRead reads KyuSyuSw and KyuSyuValue only when the version is at least -1,
                ' and the final KaisuiBSw only when it is at least 1, and gives older files fixed
                ' defaults instead.
                sw.WriteLine(KyuSyuValue)
                '...<<-------------------------------------------------------------->>...

                '...<< Version.1.75.0 2016/09/09 ADD START >>...
                sw.WriteLine(KaisuiBSw)
                '...<<-------------------------------------------------------------->>...

            End Using

        Catch ex As Exception
            ' The -1 result becomes 1 in File_Save and False in File_SaveAs, and both then leave
            ' the path globals, title and DataFlg as they were.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "保存エラー")
            Return -1
        End Try

        Return 0
    End Function

    '=========================================================================
    '　機能：データファイルを読む（データ入力用関数）
    '　　　　Version  1.0   Nov. 1998
    '
    '　返値：
    '
    '　備考：
    '=========================================================================
    Public Function FileRead(ByVal DataFileName As String) '入力ファイル
        Dim i As Integer
        Dim j As Integer
        Dim FNo As Integer
        Dim VerX As Integer

        ' Checked before opening so that a missing file gives -1 and a message rather than an
        ' exception.
        If File.Exists(DataFileName) = False Then
            MsgBox(DataFileName & "を開けません。移動または削除されている可能性があります", MsgBoxStyle.Critical, "読み込みエラー")
            Return -1
        End If

        ' FreeFile gives an unused file number, and FileOpen here resolves to this module's
        ' FileOpen, which on Mono reads through a UTF-8 copy.
        FNo = FreeFile()
        FileOpen(FNo, DataFileName, OpenMode.Input)
        Try
        ' Larger version numbers mean newer layouts: the checks below read a block only when the
        ' version is at least 0, -4, -3, 1, -2 or -1. For example a file at -2 takes KakuHei from
        ' KakuCok, reads the limits, the keystone block and only EtcK(0), and gets the default
        ' KyuSyu values and KaisuiBSw = 0.
        Input(FNo, VerX)
        If VerX > FileVer Then
            MsgBox("現在のシステムより新しいバージョンのシステムで作成されたデータは読み込めません。" & Chr(13) & _
                    "データの読み込みを中止します。", MsgBoxStyle.Information, "読み込みエラー")
            ' Closed explicitly here because the Catch below runs only on exceptions.
            FileClose(FNo)
            FileRead = -1 'True
            Exit Function
        End If

        Input(FNo, KType)
        ''((ヘッダ部 1))
        Input(FNo, TitleUR(0))
        Input(FNo, TitleUR(1))
        Input(FNo, MaruSw)                          'Verup    2002/08/03
        Input(FNo, RNumA)   ''前面控柱数
        Input(FNo, RNum1)   ''第1控柱数
        Input(FNo, KTakasa) ''控柱天端高さ
        Input(FNo, YTakasa) ''腹起高さ
        'RZSzA,RSz1の入力
        For i = 0 To 7
            Input(FNo, RSzA(i))     ''前面第1～8控柱の寸法
        Next
        For i = 0 To 7
            Input(FNo, RSz1(i))     ''第1～8控柱の寸法
        Next i
        For i = 0 To 7
            Input(FNo, RSz1Y(i))    ''第1～第8控柱の間隔
        Next i
        '腹起の入力
        Input(FNo, Atu.Mae)
        Input(FNo, Atu.Kou)
        Input(FNo, Atu.KouY)
        Input(FNo, Atu.SokuHyou)    'v.1.7      1999/12
        Input(FNo, Atu.SokuIkei)    'v.1.7      1999/12
        Input(FNo, Atu.KakuCok)
        ' Files below version 0 hold no KakuHei value, which then takes the value of KakuCok.
        If VerX >= 0 Then                           'Verup    2001/10/26
            Input(FNo, Atu.KakuHei)                 'v.1.7      1999/12
        Else
            Atu.KakuHei = Atu.KakuCok
        End If
        Input(FNo, Atu.KakuY)
        Input(FNo, Atu.Hanti)
        Input(FNo, Atu.Tei)                         'v.Ver2.23 (2007/07/09) Add
        Input(FNo, Atu.Mat)                         '係船索取付位置及び曲げモーメント腹起の検討       2008/06/24  Add


        '控柱腹起間のたな肩，控え工
        Input(FNo, UFu.Haba)
        Input(FNo, UFu.Sen)
        Input(FNo, UFu.Tuke)
        Input(FNo, UFu.Hanti)
        Input(FNo, RFu.Haba)
        Input(FNo, RFu.Sen)
        Input(FNo, RFu.Tuke)
        Input(FNo, RFu.Hanti)
        '計画状況の入力
        Input(FNo, Keisya.Atu)
        Input(FNo, Keisya.θ)
        Input(FNo, Keisya.VMae)
        Input(FNo, Keisya.VK1)
        Input(FNo, Ikei.Iti)
        Input(FNo, Ikei.θ)
        Input(FNo, Ikei.L1)
        Input(FNo, Ikei.L2)
        Input(FNo, Tan.Tekkon)      '比重　鉄筋コンクリート
        Input(FNo, Tan.Mat)         '比重　捨石・礫材
        Input(FNo, Tan.SeaWater)    '比重　海水

        Input(FNo, SlitCom.H)       '函体形状　スリット（共通項目）
        Input(FNo, SlitCom.Katan)
        Input(FNo, SlitCom.N)
        For i = 0 To 5
            Input(FNo, SlitCom.B(i))
        Next i
        For i = 0 To 5
            Input(FNo, SlitCom.Kankaku(i))
        Next i
        For j = 0 To 7
            Input(FNo, SlitPar(j).N)
            For i = 0 To 5
                Input(FNo, SlitPar(j).B(i))
            Next i
            For i = 0 To 5
                Input(FNo, SlitPar(j).Kankaku(i))
            Next i
        Next j
        Input(FNo, Sisuiban.W)      '支圧板　重量
        Input(FNo, Sisuiban.G.X)    '支圧板　重心X
        Input(FNo, Sisuiban.G.Y)    '支圧板　重心Y
        Input(FNo, Sisuiban.G.Z)    '支圧板　重心Z
        Input(FNo, FB.UmeTan)       '埋戻し土比重
        Input(FNo, FB.BalTan)       '礫材の比重
        For j = 0 To 7
            For i = 0 To 7
                Input(FNo, FB.UmeFlg(j, i))
            Next i
            For i = 0 To 7
                Input(FNo, FB.BalAtu(j, i))
            Next i
        Next j
        Input(FNo, SB.BalTan)               '礫材の比重
        Input(FNo, SB.OsaFlgMain)           '腰掛　押え壁の上下，有無
        Input(FNo, SB.OsaAtu)               '腰掛　押え壁の厚さ
        Input(FNo, SB.OsaTan)               '腰掛　コンクリート比重
        For j = 0 To 7
            For i = 0 To 7
                Input(FNo, SB.BalAtu(j, i))
            Next i
        Next j
        For i = 0 To 7
            Input(FNo, SB.Bal2atu(i))
        Next i


        If VerX >= -4 Then
            Input(FNo, GCLimit)         '重心バランスによる計算の収束条件
            Input(FNo, KangenLimit)     '復元力による計算の収束条件
            Input(FNo, SuetukeLimit)    '据付時のバランスによる計算の収束条件
            Input(FNo, SuetukeSuisin)   '据付時の計算を行わない時の水深 (RCM)
            Input(FNo, CalPitch)        '計算ピッチ
        Else
            ' Fixed defaults for files below version -4, which store no limits.
            GCLimit = 0.005
            KangenLimit = 1.0
            SuetukeLimit = 1.0
            SuetukeSuisin = 0
            CalPitch = 0.01
        End If

        ' Files from version -3 onward hold the keystone blocks; older ones get both blocks reset
        ' by their ini methods.
        If VerX >= -3 Then
            Input(FNo, SlitCom_K.H)     '函体形状（キーストン）　スリット（共通項目）
            Input(FNo, SlitCom_K.Katan)
            Input(FNo, SlitCom_K.C)
            Input(FNo, SlitCom_K.N)
            For i = 0 To 5
                Input(FNo, SlitCom_K.B(i))
            Next i
            For i = 0 To 5
                Input(FNo, SlitCom_K.Kankaku(i))
            Next i
            Input(FNo, SlitPar_K.N)
            For i = 0 To 5
                Input(FNo, SlitPar_K.B(i))
            Next i
            For i = 0 To 5
                Input(FNo, SlitPar_K.Kankaku(i))
            Next i
        Else
            SlitCom_K.ini()
            SlitPar_K.ini()
        End If

        ' Every entry goes through ini first, so entries the file does not supply are left in that
        ' state rather than holding the previous project's values; version 1 and up supplies all
        ' five, versions -2 to 0 only the first.
        For i = 0 To 4
            EtcK(i).ini()
        Next i
        If VerX >= 1 Then
            For i = 0 To 4
                Input(FNo, EtcK(i).Flg)
                Input(FNo, EtcK(i).Name)
                Input(FNo, EtcK(i).W)
                Input(FNo, EtcK(i).G.X)
                Input(FNo, EtcK(i).G.Y)
                Input(FNo, EtcK(i).G.Z)
            Next i
        ElseIf VerX >= -2 Then
            Input(FNo, EtcK(0).Flg)
            Input(FNo, EtcK(0).Name)
            Input(FNo, EtcK(0).W)
            Input(FNo, EtcK(0).G.X)
            Input(FNo, EtcK(0).G.Y)
            Input(FNo, EtcK(0).G.Z)
        End If

        '...<< Version.1.5.1.0 2017/03/08 ADD START >>...
        If VerX >= -1 Then
            Input(FNo, KyuSyuSw)
            Input(FNo, KyuSyuValue)
        Else
            KyuSyuSw = 0
            KyuSyuValue = 0.01
        End If
        '...<<-------------------------------------------------------------->>...

        '...<< Version.1.75.0 2016/09/09 ADD START >>...
        If VerX >= 1 Then
            Input(FNo, KaisuiBSw)
        Else
            KaisuiBSw = 0
        End If
        '...<<-------------------------------------------------------------->>...

        FileClose(FNo)
        Catch ex As Exception
            ' Closes the file number before rethrowing, so the error reaches File_Open's caller
            ' without leaving the number in use; fields read before the error keep their new
            ' values.
            FileClose(FNo)
            Throw
        End Try
        ' Reached only when the whole layout was read and the file closed.
        FileRead = 0

    End Function

    '=========================================================================
    '　機能：複合式データを読む
    '　　　　Version  1.0   Nov. 1998
    '
    '　返値：
    '
    '　備考：
    '=========================================================================
    Public Function KSNRead(ByVal DataFileName As String) '入力ファイル
        Dim i As Integer
        Dim FNo As Integer

        Dim B, H As Double
        ' VerX first holds the marker or version token and then serves as scratch for values read
        ' only to step past them; the value read into it just before Hei is the one used for TT.
        Dim VerX As Object
        Dim Hei, Ste, Blk As Double
        Dim TT As Double
        Dim TanVal, Mo, HouType As Object
        Dim Mo1 As Double
        Dim Haba, Sen As Double

        Dim Hoan As Object

        Dim SType As Integer
        Dim RECLOG As String

        If File.Exists(DataFileName) = False Then
            MsgBox(DataFileName & "を開けません。移動または削除されている可能性があります", MsgBoxStyle.Critical, "読み込みエラー")
            Return -1
        End If

        FNo = FreeFile()

        FileOpen(FNo, DataFileName, OpenMode.Input)

        ' Starts as "#0" and changes only when the first token is the "#1" marker.
        Hoan = "#0"

        Input(FNo, VerX)
        ' Hoan takes the first token only when it is the marker "#1", and otherwise stays "#0".
        ' "#1" means one extra value comes before the version here, and one extra value comes
        ' before the height block below.
        If CStr(VerX) = "#1" Then
            Hoan = VerX
            Input(FNo, VerX)
        End If

        ' A version token of 0 selects layout 1, which skips the next two lines; any other value
        ' selects layout 2, which reads one more value before skipping two lines.
        If VerX = 0 Then
            SType = 1
            RECLOG = LineInput(FNo)
            RECLOG = LineInput(FNo)
        Else
            SType = 2
            Input(FNo, VerX)

            If (Int(VerX) = 0) Then
            End If
            RECLOG = LineInput(FNo)
            RECLOG = LineInput(FNo)
        End If

        ' Layout 1 reads three values here, of which B and H are kept in locals; layout 2 skips
        ' one whole line instead.
        If SType = 1 Then
            Input(FNo, VerX)
            Input(FNo, B)
            Input(FNo, H)
        Else
            'サービス中でないので，空読みしておく
            RECLOG = LineInput(FNo)
        End If
        ' HouType picks which brace assignment below is used for UFu and RFu.
        Input(FNo, HouType)


        Input(FNo, TanVal)
        Input(FNo, Mo)
        Input(FNo, VerX)

        ''控柱寸法諸元
        Input(FNo, Atu.Mae)
        Atu.Kou = Atu.Mae
        Input(FNo, TanVal)

        Input(FNo, VerX)
        Input(FNo, Atu.SokuHyou)
        Input(FNo, Mo)
        ''  Modify 91/08/13 For Ver.1.00
        Atu.KakuCok = System.Math.Max(TanVal, Mo)
        ' After these lines KakuHei holds the value first read into TanVal and KakuCok the value
        ' read into Mo.
        Atu.KakuHei = TanVal
        Atu.KakuCok = Mo

        ''  入力寸法チェック
        If Hoan = "#0" Then
            ' With the "#0" marker four values are read here; "#1" reads one more value first and
            ' keeps it in Mo1. In both cases the value read into VerX just before Hei is added to
            ' Hei to give TT.
            Input(FNo, VerX)
            Input(FNo, Hei)
            Input(FNo, Ste)
            Input(FNo, Blk)
        ElseIf Hoan = "#1" Then
            Input(FNo, TanVal)
            Input(FNo, VerX)
            Input(FNo, Hei)
            Input(FNo, Ste)
            Input(FNo, Blk)
            Mo1 = TanVal
        End If
        ''頂版の下面高さ

        TT = Hei + VerX
        ' TT was built just above, before VerX is reused. KTakasa later becomes TT - Hei, which
        ' equals that VerX value; for example 2.5 and 10 give TT 12.5 and KTakasa 2.5.
        Input(FNo, Haba)
        Input(FNo, Sen)

        '控え方杖の設定

        Input(FNo, Mo)
        ' Type 5 zeroes every UFu value and assigns UFu to RFu. Types 1 and 2 fill UFu and assign
        ' it to RFu, types 3 and 4 fill UFu and reset RFu with Ini, and types 6 and 7 fill UFu,
        ' assign it to RFu and then reset UFu. Any other type leaves both as they were.
        If HouType = 5 Then
            '1.85.0 2021/11/03 改良RGD検討追加 修正
            ' 方杖なし
            UFu.Haba = 0.0
            UFu.Sen = 0.0
            UFu.Tuke = 0.0
            UFu.Hanti = 0.0
            RFu = UFu
        ElseIf HouType = 1 Or HouType = 2 Then '控え方杖
            ' The first type of each pair (1, 3 and 6) sets Tuke equal to Sen and Hanti to Mo; the
            ' second (2, 4 and 7) adds Mo to Sen for Tuke and sets Hanti to 0. For example Sen 1.2
            ' and Mo 0.3 give Tuke 1.2 with type 1 and 1.5 with type 2.
            UFu.Haba = Haba
            If HouType = 1 Then
                UFu.Sen = Sen
                UFu.Tuke = UFu.Sen
                UFu.Hanti = Mo
            ElseIf HouType = 2 Then
                UFu.Sen = Sen
                UFu.Tuke = Sen + Mo
                UFu.Hanti = 0.0
            End If
            RFu = UFu
        ElseIf HouType = 3 Or HouType = 4 Then '頂版前面，控え工
            UFu.Haba = Haba
            If HouType = 1 Or HouType = 3 Or HouType = 6 Then
                UFu.Sen = Sen
                UFu.Tuke = UFu.Sen
                UFu.Hanti = Mo
            Else
                UFu.Sen = Sen
                UFu.Tuke = Sen + Mo
                UFu.Hanti = 0.0
            End If
            RFu.Ini()

        ElseIf HouType = 6 Or HouType = 7 Then
            UFu.Haba = Haba
            If HouType = 1 Or HouType = 3 Or HouType = 6 Then
                UFu.Sen = Sen
                UFu.Tuke = UFu.Sen
                UFu.Hanti = Mo
            Else
                UFu.Sen = Sen
                UFu.Tuke = Sen + Mo
                UFu.Hanti = 0.0
            End If
            RFu = UFu
            UFu.Ini()
        End If

        ' Each count is followed by that many sizes; slots above the count keep the values they
        ' had, and RSz1Y is not read from this file.
        Input(FNo, RNumA)   '前面控柱数
        ' Int drops a fractional part of the count, and a count of 0 reads no sizes.
        For i = 0 To (Int(RNumA) - 1)
            Input(FNo, RSzA(i))
        Next

        Input(FNo, RNum1)   '第1控柱数
        For i = 0 To (Int(RNum1) - 1)
            Input(FNo, RSz1(i))
        Next

        ' The main file is closed before the optional companion file is opened on a new file
        ' number.
        FileClose(FNo)

        ''  入力寸法の再計算

        KTakasa = TT - Hei
        Atu.Tei = Ste
        Atu.Hanti = Blk

        FNo = FreeFile()

        ' The companion file has the same path with the last four characters replaced by ".kfu";
        ' for "C:\d\x.ksn" that is "C:\d\x.kfu". When it is absent, Atu.Mat and Tan.Mat keep their
        ' previous values.
        If System.IO.File.Exists(Left(DataFileName, Len(DataFileName) - 4) & ".kfu") Then
            FileOpen(FNo, Left(DataFileName, Len(DataFileName) - 4) & ".kfu", OpenMode.Input)
            Hoan = 1

            ' The first two values are skipped; the third and fourth are kept.
            Input(FNo, VerX)
            Input(FNo, VerX)
            Input(FNo, Atu.Mat)    '2008/06/24   Add
            Input(FNo, Tan.Mat)
            FileClose(FNo)

        End If

        ' Imported data always sets KType to 0, whatever the previous project held.
        KType = 0
        KSNRead = 0

        Exit Function

    End Function

    '=========================================================================
    '　機能：変更の有無を確認し、保存動作の確認を行う
    '
    '　返値：
    '
    '　備考：
    '=========================================================================
    Function SaveCheck()
        Dim YesNo As Integer

        ' Only a clear flag is refreshed from the form; a flag already set, for example by
        ' KSN_Open, stays set.
        If DataFlg = 0 Then
            DataFlg = frmMain.GetValue(1)
        End If

        ' Returns 2 on Cancel, 1 on No, and 0 when nothing changed. On Yes, a File_Save result of
        ' -1 (written) gives 0, 0 (no file name) gives 1, and 1 (Save As cancelled or the write
        ' failed) gives 2.
        If DataFlg = 1 Then ' 2016/11/22 ADD
            YesNo = MsgBox("データは更新されています。保存しますか？", vbYesNoCancel + vbExclamation, "保存確認")
            If YesNo = vbYes Then
                Select Case File_Save()
                    Case 0
                        SaveCheck = 1
                    Case -1
                        SaveCheck = 0
                    Case Else
                        SaveCheck = 2
                End Select
            ElseIf YesNo = vbNo Then
                SaveCheck = 1
            Else
                SaveCheck = 2
            End If
        Else
            SaveCheck = 0
        End If

    End Function

    '=========================================================================
    '　機能：ファイルパスの取得
    '
    '　返値：
    '
    '　備考：
    '=========================================================================
    Public Sub GetFilePath(ByVal Moji As String, ByRef FPath As String, ByRef FName As String)
        Dim i As Integer

        ' An empty string clears both outputs.
        If Len(Moji) <= 0 Then
            FPath = ""
            FName = ""
            Exit Sub
        End If

        ' Scans back for the last backslash or slash, and the path keeps it, so BRINERIA_DATA_PATH & BRINERIA_FILE
        ' rebuilds the full name. For example, "C:\data\a.kfa" gives "C:\data\" and "a.kfa". With
        ' no separator the loop ends at 0, so the path is empty and the name is the whole string.
        For i = Len(Moji) To 1 Step -1
            If Mid(Moji, i, 1) = "\" Or Mid(Moji, i, 1) = "/" Then
                Exit For
            End If
        Next i

        FPath = Mid(Moji, 1, i)
        FName = Mid(Moji, i + 1)

    End Sub

    '=========================================================================
    '　機能：ファイルを開く（FileOpen の代わり）
    '
    '　備考：Mono の実行時ライブラリは Input で開いたファイルを UTF-8 として読むが、Windows では
    '　　　　システムのコード（Shift-JIS、FileWrite_Stream が書くコード）として読む。Mono では
    '　　　　Shift-JIS を UTF-8 に直した写しを開く（写しは開いた後に消す。開いたままで読める）。
    '=========================================================================
    Public Sub FileOpen(ByVal FileNumber As Integer, ByVal FileName As String, ByVal Mode As OpenMode, Optional ByVal Access As OpenAccess = OpenAccess.Default, Optional ByVal Share As OpenShare = OpenShare.Default, Optional ByVal RecordLength As Integer = -1)
        Dim Copy As String = ""
        ' Only Input mode on Mono is redirected; other modes, and every mode on Windows, open the
        ' given file directly.
        If Mode = OpenMode.Input AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then
            Copy = Path.GetTempFileName()
            ' File.WriteAllText without an encoding argument writes UTF-8, so the copy holds the
            ' same text in the encoding Mono's Input expects.
            File.WriteAllText(Copy, File.ReadAllText(FileName, System.Text.Encoding.GetEncoding("Shift-JIS")))
        End If
        ' Qualified with FileSystem so the call reaches the runtime's FileOpen and not this Sub
        ' again.
        FileSystem.FileOpen(FileNumber, If(Copy = "", FileName, Copy), Mode, Access, Share, RecordLength)
        If Copy <> "" Then File.Delete(Copy)
    End Sub

End Module
