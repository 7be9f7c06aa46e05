' Keeps a fallback licence record in NetKey.DAT in the current directory. The record is one
' shift_jis line, wrapped by g_WebLicense.ProtectedString and read back with UnProtectedString. It
' holds six fields joined by a full-width asterisk: program number, NIC list, limit seconds,
' last-update seconds, an ON/OFF flag and LMDate. NetKey_Create writes a fresh record with OFF,
' and NetKey_On switches the flag to ON. NetKey_LCheck and NetKey_Check test the record against
' the clock, the 30-day window and the machine's NICs. They rewrite it with a new timestamp when
' it passes and mostly delete it when it fails. All times are seconds from 1970/1/1 measured with
' DateDiff against Now.
Imports System.IO
Imports System.Text

Module basNetKey

    '---- 認証回避
    Public g_Avoid As Boolean
    ''' <summary>
    ''' A record that decrypts is rewritten with field 4 set to ON and the other fields unchanged;
    ''' one that decrypts to empty is deleted. The returned value is -1 on every path.
    ''' </summary>
    Public Function NetKey_On() As Integer
        Dim ret As Integer = -1

        If My.Computer.FileSystem.FileExists("NetKey.DAT") Then
            '--- NetKeyファイルが存在した場合　--------------------------------
            Dim sr As StreamReader = My.Computer.FileSystem.OpenTextFileReader("NetKey.DAT", System.Text.Encoding.GetEncoding("shift_jis"))
            Dim fstr As String = sr.ReadLine
            sr.Close()
            fstr = g_WebLicense.UnProtectedString(fstr)
            If fstr = "" Then
                My.Computer.FileSystem.DeleteFile("NetKey.DAT")
            Else
                Dim sa() As String
                ' The record must have at least six fields, or the sa(5) reference throws.
                sa = Split(fstr, "＊")
                fstr = sa(0) & "＊" & sa(1) & "＊" & sa(2) & "＊" & sa(3) & "＊" & "ON" & "＊" & sa(5)
                fstr = g_WebLicense.ProtectedString(fstr)
                'ファイルに出力する
                Dim sw As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter("NetKey.DAT", False, System.Text.Encoding.GetEncoding("shift_jis"))
                sw.WriteLine(fstr)
                sw.Close()
            End If
        End If
        Return ret
    End Function

    '-------------------------------------
    ''' <summary>認証期限の取得</summary>
    ''' 
    Public Function NetKey_Limit(ByRef rval As Boolean) As String
        Dim retval As String
        '--- NetKeyファイルの読み込み --------------------------------------------------
        Dim sr As StreamReader = My.Computer.FileSystem.OpenTextFileReader("NetKey.DAT", System.Text.Encoding.GetEncoding("shift_jis"))
        Dim fstr As String = sr.ReadLine
        sr.Close()
        fstr = g_WebLicense.UnProtectedString(fstr)
        If fstr = "" Then
            My.Computer.FileSystem.DeleteFile("NetKey.DAT")
            retval = "0"
            rval = False
        Else
            Dim sa() As String
            sa = Split(fstr, "＊")
            retval = sa(2)
            LMDate = sa(5)
            rval = True
        End If
        Return retval
    End Function

    '---- 認証情報の有無,使用期限のチェック
    Public Function NetKey_LCheck() As Integer
        Dim retval As Integer

        If My.Computer.FileSystem.FileExists("NetKey.DAT") = False Then
            retval = -1
            MsgBox("認証を回避する情報がありません。", 0 + 48, "ステータス")
            Return retval
        End If

        '--- NetKeyファイルの読み込み --------------------------------------------------
        Dim sr As StreamReader = My.Computer.FileSystem.OpenTextFileReader("NetKey.DAT", System.Text.Encoding.GetEncoding("shift_jis"))
        Dim fstr As String = sr.ReadLine
        sr.Close()
        fstr = g_WebLicense.UnProtectedString(fstr)
        If fstr = "" Then
            My.Computer.FileSystem.DeleteFile("NetKey.DAT")
            retval = -1
            Return retval
        End If

        Dim sa() As String
        Dim sl As Long
        Dim ll As Long
        sa = Split(fstr, "＊")
        ' Assigning the string fields to Long converts them, so non-numeric text throws here.
        sl = sa(2)
        ll = sa(3)

        '使用期限のチェック
        If DateDiff("s", "1970/1/1 0:0:0", Now) > sl Then
            My.Computer.FileSystem.DeleteFile("NetKey.DAT")
            retval = -1
            MsgBox("利用期限を超過しました。計算処理を中止します。", 0 + 16, "認証エラー")
            Return retval
        End If
        If ll > DateDiff("s", "1970/1/1 0:0:0", Now) Then
            My.Computer.FileSystem.DeleteFile("NetKey.DAT")
            retval = -1
            MsgBox("登録情報に異常があるか利用期限を超過しました。計算処理を中止します。", 0 + 16, "認証エラー")
            Return retval
        End If

        '回避期間は30日
        If (DateDiff("s", "1970/1/1 0:0:0", Now) - ll) > (30 * 24 * 60 * 60) Then
            My.Computer.FileSystem.DeleteFile("NetKey.DAT")
            retval = -1
            MsgBox("認証回避の期限を超過しました。計算処理を中止します。", 0 + 16, "認証エラー")
            Return retval
        End If

        'NetKeyファイルの更新 (通信成功を確認)
        fstr = sa(0) & "＊" & sa(1) & "＊" & sa(2) & "＊" & DateDiff("s", "1970/1/1 0:0:0", Now) & "＊" & "ON" & "＊" & sa(5)
        fstr = g_WebLicense.ProtectedString(fstr)
        Dim sw As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter("NetKey.DAT", False, System.Text.Encoding.GetEncoding("shift_jis"))
        sw.WriteLine(fstr)
        sw.Close()

        retval = 1
        Return retval
    End Function

    '-------------------------------------
    ''' <summary>NetKeyの作成</summary>
    ''' 
    Public Function NetKey_Create(ByVal LMT As String) As Integer
        Dim retval As Integer
        Dim st As String
        Dim NetIP As String = ""
        Dim NetNic As String = ""

        '---- LICMT
        g_WebLicense.Get_Nic(NetIP, NetNic)
        st = ProgramNum & "＊" & NetNic & "＊" & LMT & "＊" & DateDiff("s", "1970/1/1 0:0:0", Now) & "＊" & "OFF" & "＊" & LMDate
        st = g_WebLicense.ProtectedString(st)
        Dim sw As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter("NetKey.DAT", False, System.Text.Encoding.GetEncoding("shift_jis"))
        sw.WriteLine(st)
        sw.Close()
        Return retval
    End Function


    '---- Build認証のNetkey更新・情報取得
    Public Function NetKey_Check(ByRef Avoid As Boolean) As Integer
        '--- NetKeyファイルの読み込み --------------------------------------------------
        Dim sr As StreamReader = My.Computer.FileSystem.OpenTextFileReader("NetKey.DAT", System.Text.Encoding.GetEncoding("shift_jis"))
        ' The file must exist. A record that decrypts to empty leaves SP_MODE unchanged and
        ' returns it.
        Dim fstr As String = sr.ReadLine
        sr.Close()
        fstr = g_WebLicense.UnProtectedString(fstr)
        If fstr = "" Then
            Return SP_MODE
        End If

        Dim sa() As String
        Dim retval As Integer
        Dim sl As Long
        Dim ll As Long
        Dim snic As String
        Dim st As String
        sa = Split(fstr, "＊")
        ' Field 0 holds the program number, which is compared with 216 further down.
        retval = sa(0)
        snic = sa(1)
        sl = sa(2)
        ll = sa(3)
        LMDate = sa(5)
        ' If field 4 is neither ON nor OFF, Avoid keeps the value the caller passed in.
        If sa(4) = "ON" Then Avoid = True
        If sa(4) = "OFF" Then Avoid = False

        If Avoid = False Then
            MsgBox("通信回線は正常です。認証回避の処理は停止しました。", 0 + 48, "ステータス")
            Return SP_MODE
        End If

        '使用期限がない場合は１日を加算
        If sl = 0 Then
            ' A zero limit becomes now plus 86,400 seconds (one day), capped at 23:59:59 on
            ' LMDate, so LMDate must parse as a date.
            sl = DateDiff("s", "1970/1/1 0:0:0", Now) + 86400
            '使用上限がローカルの登録上限を越える時は上限とする
            If sl > DateDiff("s", "1970/1/1 0:0:0", LMDate & " 23:59:59") Then sl = DateDiff("s", "1970/1/1 0:0:0", LMDate & " 23:59:59")
        End If

        ' SP_MODE starts at 1 and each failed test lowers it to -2. It becomes -3 only when no NIC
        ' matches and Get_Nic also reported failure, and a later date failure turns that -3 back
        ' into -2.
        SP_MODE = 1

        '回避期間は30日
        If (DateDiff("s", "1970/1/1 0:0:0", Now) - ll) > (30 * 24 * 60 * 60) Then
            SP_MODE = -2
        End If

        '製品識別
        If retval <> 216 Then SP_MODE = -2

        'NICのチェック
        Dim FoundFlg As Integer = 0
        Dim tn As Integer
        Dim nic As String
        Dim netresult As Integer
        nic = ""
        st = ""
        netresult = g_WebLicense.Get_Nic(st, nic)
        Dim sb() As String = Split(nic, ":")
        FoundFlg = 0
        For tn = 0 To UBound(sb)
            ' A match needs just one current NIC string to appear anywhere inside the stored list.
            If InStr(1, snic, sb(tn)) Then
                FoundFlg = 1
                Exit For
            End If
        Next
        If FoundFlg = 0 Then SP_MODE = -2
        If FoundFlg = 0 And netresult < 0 Then SP_MODE = -3

        'NetKeyファイルの登録日をチェック
        If ll > DateDiff("s", "1970/1/1 0:0:0", Now) Then SP_MODE = -2

        'NetKeyファイルの登録期限をチェック
        If sl < DateDiff("s", "1970/1/1 0:0:0", Now) Then SP_MODE = -2

        'NetKeyファイルに記録
        If SP_MODE = 1 Then
            ' A passing record is rewritten with the recomputed limit and a fresh timestamp, and
            ' NetMode is set to 99.
            st = ProgramNum & "＊" & snic & "＊" & sl & "＊" & DateDiff("s", "1970/1/1 0:0:0", Now) & "＊" & "ON" & "＊" & sa(5)
            st = g_WebLicense.ProtectedString(st)
            Dim sw As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter("NetKey.DAT", False, System.Text.Encoding.GetEncoding("shift_jis"))
            sw.WriteLine(st)
            sw.Close()
            NetMode = 99
            MsgBox("認証サーバーに障害があるとして認証を回避しました。", 0 + 48, "認証回避")
        Else
            ' A network failure keeps the file; every other failure deletes it. Both cases end
            ' with SP_MODE at -1, which is returned.
            If SP_MODE = -3 Then
                SP_MODE = -1
                MsgBox("ネットワークが有効ではありません。回避処理を中止します。", 0 + 16, "認証エラー")
            Else
                Kill("NetKey.DAT")
                SP_MODE = -1
                MsgBox("登録情報に異常があるか利用期限を超過しました。回避処理を中止します。", 0 + 16, "認証エラー")
            End If
        End If
        retval = SP_MODE
        Return retval
    End Function

    '-------------------------------------
    ''' <summary>Netkey認証回避の有効性を確認する</summary>
    ''' 
    Public Function NetKey_Avoid() As Boolean
        Dim retval As Boolean  ' True or false 
        '--- NetKeyファイルの読み込み --------------------------------------------------
        If My.Computer.FileSystem.FileExists("NetKey.DAT") = False Then
            retval = False
            Return retval
        End If

        Dim sr As StreamReader = My.Computer.FileSystem.OpenTextFileReader("NetKey.DAT", System.Text.Encoding.GetEncoding("shift_jis"))
        Dim fstr As String = sr.ReadLine
        sr.Close()
        fstr = g_WebLicense.UnProtectedString(fstr)
        If fstr = "" Then
            retval = False
            Return retval
        End If

        Dim sa() As String
        Dim sl As Long
        sa = Split(fstr, "＊")

        sl = sa(2)
        If sl = 0 Then
            retval = False
        Else
            retval = True
        End If

        Return retval
    End Function


End Module
