''' <summary>
''' Handles licence checks: a protection-key login and logout through a native library, decoding of
''' a serial stored in AECPRO.KEY, reading the network mode from that file, looking for a hardware
''' key through oSuperPro, and showing the licence term. funLogin and GetNetMode both fill key_tbl
''' from the same 36-character string. They map each serial character through it, digits 0-9 to
''' indexes 0-9 and letters A-Z to indexes 10-35, to build Srial_No. Module-level state such as
''' key_tbl, Srial_No, NetMode, SP_MODE, LMDate and TDDate is set here and read elsewhere. funLogout
''' passes SP_MODE to the native logout, so that value must already be settled.
''' </summary>
Module basHaspCheck

    ''' <summary>
    ''' Both the native login and the native logout pass this older program number, not ProgramNum.
    ''' </summary>
    Public Const ProgramNum_Old As Integer = 78

    ''' <summary>
    ''' Sp_Pro_Env searches for this number and NetKey records store it. NetKey_Check compares the
    ''' stored value with the literal 216, so changing this constant on its own makes existing
    ''' records fail that check.
    ''' </summary>
    Public Const ProgramNum As Integer = 216    'プロテクトキーのプログラムＩＤを指定します。

    Private Const pass1 As Integer = 4497   'プロテクトキーのパスワード１を指定します。
    Private Const pass2 As Integer = 2795   'プロテクトキーのパスワード２を指定します。
    Private Const SeedCode As Integer = 16220   'プロテクトキーのシードコードを指定します。
    Private Const RetValue1 As Integer = 33517 'プロテクトプログラムから復帰値１を含めたエリア(１ケ所)を指定します。
    Private Const RetValue2 As Integer = 47607 'プロテクトプログラムから復帰値２を含めたエリア(２ケ所)を指定します。
    Private Const RetValue3 As Integer = 51736 'プロテクトプログラムから復帰値３を含めたエリア(３ケ所)を指定します。
    Private Const RetValue4 As Integer = 4100 'プロテクトプログラムから復帰値４を含めたエリア(４ケ所)を指定します。

    ''' <summary>
    ''' Both native entry points take the same seven identification values in the same order; logout
    ''' adds one mode argument.
    ''' </summary>
    Public Declare Function HaspLogIn Lib "AECHSP32.DLL" (ByVal SeedCode As Integer, _
                                                          ByVal ProgramNum As Integer, _
                                                          ByVal pass1 As Integer, _
                                                          ByVal pass2 As Integer, _
                                                          ByVal RetValue1 As Integer, _
                                                          ByVal RetValue2 As Integer, _
                                                          ByVal RetValue3 As Integer, _
                                                          ByVal RetValue4 As Integer) As Integer

    Public Declare Function HaspLogOut Lib "AECHSP32.DLL" (ByVal SeedCode As Integer, _
                                                          ByVal ProgramNum As Integer, _
                                                          ByVal pass1 As Integer, _
                                                          ByVal pass2 As Integer, _
                                                          ByVal RetValue1 As Integer, _
                                                          ByVal RetValue2 As Integer, _
                                                          ByVal RetValue3 As Integer, _
                                                          ByVal RetValue4 As Integer, _
                                                          ByVal LoginMode As Integer) As Integer

    Public Function funLogin()
        Dim i As Integer

        'シリアルキーチェック
        For i = 0 To 35
            ' Fills indexes 0 to 35 one character at a time, so key_tbl must have room for at
            ' least 36 entries.
            key_tbl(i) = Mid("IZDWQEHCR5PKMS3XJ1GOF098TANYVLB4U672", i + 1, 1)
        Next i

        Dim Cpu As Integer = 1  'チェック一旦停止＊＊＊

        ' Cpu is fixed at 1, so the starting result is -1. It is kept unless the serial passes and
        ' the native login replaces it.
        If Cpu = 0 Then
            funLogin = 1
        Else
            funLogin = -1
        End If

        Dim strSerial(12) As String
        Dim fil_nam As String
        Dim tmp_key(12) As String

        For i = 0 To 11
            strSerial(i) = ""
        Next i

        Srial_No = ""

        ' Dir looks the name up relative to the current directory, whereas GetNetMode builds the
        ' path from GetAppPath.
        fil_nam = Dir("AECPRO.KEY")
        If Len(fil_nam) <> 0 Then
            'ファイルがある
            Using sFile As New System.IO.StreamReader("AECPRO.KEY")
                For i = 0 To 11
                    ' The file must hold at least 12 characters: at end of stream Read returns -1,
                    ' which Convert.ToChar does not accept.
                    strSerial(i) = Convert.ToChar(sFile.Read)
                Next
                sFile.Close()
            End Using

            For i = 0 To 11
                ' Example: '0' (code 48) maps to key_tbl(0) and 'A' (code 65) to key_tbl(10). Any
                ' other character leaves tmp_key(i) as Nothing, which adds nothing when joined.
                ' The decoded serial is then shorter and fails funChkSrial.
                If Asc(strSerial(i)) >= Asc("0") And Asc(strSerial(i)) <= Asc("9") Then
                    tmp_key(i) = key_tbl(Asc(strSerial(i)) - 48)
                End If
                If Asc(strSerial(i)) >= Asc("A") And Asc(strSerial(i)) <= Asc("Z") Then
                    tmp_key(i) = key_tbl(Asc(strSerial(i)) - 55)
                End If
                If i = 0 Then
                    Srial_No = tmp_key(i)
                Else
                    Srial_No = Srial_No & tmp_key(i)
                End If

            Next i

            ' Only a serial that passes funChkSrial reaches the native login, whose return
            ' replaces the -1. A failing serial shows funChkSrial's message and the result stays
            ' -1.
            If Not funChkSrial(Srial_No) = False Then
                '参照カウンタ処理
                funLogin = HaspLogIn(SeedCode, ProgramNum_Old, pass1, pass2, RetValue1, RetValue2, RetValue3, RetValue4)

            End If

        End If
    End Function


    Public Function funLogout()

        Dim Cpu As Integer = 1  'チェック一旦停止＊＊＊

        If Cpu = 0 Then
            funLogout = 1
        Else
            funLogout = -1
        End If

        ' The native return overwrites the default set above, so the caller always gets the
        ' library's result.
        funLogout = HaspLogOut(SeedCode, ProgramNum_Old, pass1, pass2, RetValue1, RetValue2, RetValue3, RetValue4, SP_MODE)

    End Function

    ''' <summary>
    ''' Reads AECPRO.KEY in the program's folder as FrmSrial writes it: 12 coded characters, then
    ''' the NetMode line. Srial_No is decoded as funLogin does. No file means evaluation (-1).
    ''' </summary>
    Public Sub GetNetMode()
        Dim fil_nam As String = GetAppPath() & "\AECPRO.KEY"
        Dim i As Integer
        NetMode = -1
        Srial_No = ""
        ' When the file is missing, NetMode stays -1 and Srial_No stays empty.
        If Not System.IO.File.Exists(fil_nam) Then Exit Sub
        For i = 0 To 35
            key_tbl(i) = Mid("IZDWQEHCR5PKMS3XJ1GOF098TANYVLB4U672", i + 1, 1)
        Next i
        Using sFile As New System.IO.StreamReader(fil_nam)
            ' The first line is the coded serial. Characters outside 0-9 and A-Z are skipped
            ' rather than stored.
            Dim strSerial As String = sFile.ReadLine()
            For i = 1 To Len(strSerial)
                Dim c As Integer = Asc(Mid(strSerial, i, 1))
                If c >= Asc("0") And c <= Asc("9") Then Srial_No = Srial_No & key_tbl(c - 48)
                If c >= Asc("A") And c <= Asc("Z") Then Srial_No = Srial_No & key_tbl(c - 55)
            Next i
            ' Val yields 0 when the second line is missing, empty or not numeric.
            NetMode = Val(sFile.ReadLine())
        End Using
    End Sub

    ''' <summary>The serial must be 12 characters of 0-9 and A-Z; a wrong one is reported.</summary>
    Public Function funChkSrial(ByVal Srial As String) As Boolean
        ' Twelve ? marks require exactly 12 characters, and the second pattern rejects any
        ' character outside 0-9 and A-Z. For example, an 11-character input fails the first test
        ' and reaches the message.
        If Srial Like "????????????" AndAlso Not Srial Like "*[!0-9A-Z]*" Then Return True
        MsgBox("シリアル番号が正しくありません。" & vbCrLf & "英数字12桁で入力してください。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "入力エラー")
        Return False
    End Function

    ''' <summary>スーパープロ(ドングル)の確認: 見つからなければ評価版(-1)</summary>
    Public Sub Sp_Pro_Env()
        ' Gives 1 when a key for ProgramNum is found; otherwise -1, which the rest of the code
        ' treats as evaluation mode.
        SP_MODE = If(oSuperPro.FindKey(ProgramNum), 1, -1)
    End Sub

    ''' <summary>Tells of the licence's term when one is in force; evaluation mode says nothing.</summary>
    Public Sub Expiry_Msg(ByVal frm As Form)
        ' The message appears only when the mode is positive and LMDate is not empty; the renewal
        ' line is added only when TDDate is set.
        If SP_MODE > 0 AndAlso LMDate <> "" Then
            MessageBox.Show(frm, "ライセンスの利用期限は " & LMDate & " です。" & If(TDDate <> "", vbCrLf & "更新日: " & TDDate, ""), "利用期限", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

End Module
