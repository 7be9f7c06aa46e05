''' <summary>
''' Runs the registration form and the version dialog in evaluation mode and checks the licence
''' globals, AECPRO.KEY, the registry and the dialog texts in Ui.Seen. Keep sets evaluation-mode
''' globals on the UI thread, runs the test body, then restores the globals and deletes the key
''' file. Register fills in the registration form and clicks OK, so message boxes it raises are
''' closed by Ui's timer and recorded.
''' </summary>
Public Class LicenceTests
    ''' <summary>
    ''' The key file sits beside the assembly holding FrmSrial; Keep deletes it after each test so a
    ''' written key cannot carry into the next.
    ''' </summary>
    Private Shared ReadOnly KeyFile As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(GetType(FrmSrial).Assembly.Location), "AECPRO.KEY")
    Private Const UidKey As String = "Software\AEC Applications\AECLicense2\DRALEZA"

    ''' <summary>
    ''' Runs body on the UI thread as after a start with no AECPRO.KEY (evaluation mode, web
    ''' licence client made), then puts the licence globals back and deletes AECPRO.KEY.
    ''' </summary>
    Private Shared Sub Keep(body As Action)
        ' Snapshot every licence global that a body or a registration may change; the Finally puts
        ' each back even when Ui.Run rethrows the body's exception.
        Dim n = NetMode, sp = SP_MODE, sn = Srial_No, uName = g_UserName, uId = g_UserID, uPass = g_UserPass, pdc = g_PDC, web = g_WebLicense, ver = SystemVer
        Try
            Ui.Run(Sub()
                       g_WebLicense = New AECLicense2.Class1
                       ' ToString(3) keeps major, minor and build, e.g. 1.0.0, the form that the
                       ' version dialog test finds as "Ver.1.0.0".
                       SystemVer = DRALEZA.My.MyProject.Application.Info.Version.ToString(3)
                       NetMode = -1
                       SP_MODE = -1
                       body()
                   End Sub)
        Finally
            NetMode = n : SP_MODE = sp : Srial_No = sn : g_UserName = uName : g_UserID = uId : g_UserPass = uPass
            g_PDC = pdc : g_WebLicense = web : SystemVer = ver
            ' Runs whether or not the body failed, so a key written by a failing test is still
            ' removed.
            System.IO.File.Delete(KeyFile)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the form non-modally, so its controls can be set directly; it returns the form so the
    ''' caller can check whether it stayed visible and then close it.
    ''' </summary>
    Private Shared Function Register(serial As String, name As String) As FrmSrial
        Dim f As New FrmSrial
        f.Show()
        f.TxtSrial.Text = serial
        f.RdoMode3.Checked = True
        f.txtName.Text = name
        f.txtID.Text = "user01"
        f.txtPass.Text = "secret"
        f.OK_Button.PerformClick()
        Return f
    End Function

    <Fact>
    Public Sub WebRegistrationIsRefusedAndItsKeyFileIsReadBackAtStart()
        ' The serial is given in lower case and expected back from the key file as A1B2C3D4E5F6,
        ' so it is upper-cased somewhere between entry and reading back.
        Dim spMode, netModeAfter, readMode As Integer, stayedOpen, written As Boolean, readSerial As String = ""
        Keep(Sub()
                 Dim f = Register("a1b2c3d4e5f6", "利用者")
                 spMode = SP_MODE : netModeAfter = NetMode : stayedOpen = f.Visible
                 f.Close()
                 written = System.IO.File.Exists(KeyFile)
                 ' Re-reads the licence state as at start: it is expected to pick up the serial
                 ' from the key file while NetMode stays -1.
                 GetNetMode()
                 readMode = NetMode : readSerial = Srial_No
             End Sub)
        Assert.Equal(-1, spMode)
        Assert.Equal(-1, netModeAfter)
        Assert.True(stayedOpen)
        Assert.Contains(Ui.Seen, Function(s) s.StartsWith("評価版"))
        Assert.True(written)
        Assert.Equal("A1B2C3D4E5F6", readSerial)
        Assert.Equal(-1, readMode)
        ' The typed user ID must not have been stored under UidKey.
        Assert.NotEqual("user01", GetRegValue(UidKey, "UID"))
    End Sub

    <Fact>
    Public Sub IllFormedSerialOrEmptyUserNameIsTurnedAwayBeforeWriting()
        Dim seen As New List(Of String), written As Boolean
        Keep(Sub()
                 ' Two cases: a 12-character serial with a hyphen in place of a character, and an
                 ' empty user name.
                 For Each c In {({"A1B2C3-4E5F6", "利用者"}), ({"A1B2C3D4E5F6", ""})}
                     ' Cleared per case, so each joined string holds only that case's dialogs;
                     ' having no "|" in it means exactly one dialog was closed.
                     Ui.Seen.Clear()
                     Register(c(0), c(1)).Close()
                     seen.Add(String.Join("|", Ui.Seen))
                     written = written OrElse System.IO.File.Exists(KeyFile)
                 Next
             End Sub)
        Assert.False(written)
        Assert.All(seen, Sub(s) Assert.StartsWith("入力エラー:", s))
        Assert.All(seen, Sub(s) Assert.DoesNotContain("|", s))
    End Sub

    <Fact>
    Public Sub VersionDialogShowsVersionAndOpensRegistration()
        Dim text As String = "", srialShown As Boolean
        Keep(Sub()
                 Ui.Answer = Function(f)
                                 ' Returning False lets CloseDialogs close the registration form
                                 ' with OK; True leaves the version dialog to what the clicked
                                 ' button does.
                                 If TypeOf f Is FrmSrial Then srialShown = True : Return False
                                 text = f.Text & ":" & String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text))
                                 f.Controls.OfType(Of Button).First(Function(b) b.Text = "ユーザー登録").PerformClick()
                                 Return True
                             End Function
                 DRALEZA.My.MyProject.Forms.frmMain.ﾊﾞｰｼﾞｮﾝToolStripMenuItem.PerformClick()
             End Sub)
        Assert.StartsWith("バージョン情報:", text)
        Assert.Contains("Ver.1.0.0", text)
        Assert.Contains("評価版", text)
        Assert.True(srialShown)
    End Sub
End Class
