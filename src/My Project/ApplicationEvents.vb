Namespace My
    Partial Friend Class MyApplication

        ' 起動時の設定: プログラムのフォルダ、データフォルダ、バージョン、最新版チェックの設定
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            BRINERIA_PATH = GetAppPath()
            ' Built from BRINERIA_PATH, so it must follow the line above.
            BRINERIA_DATA_PATH = BRINERIA_PATH & "\DATA"
            SystemVer = Info.Version.ToString(3)
            ' With no stored value, GetSetting returns "False", so the flag stays off.
            g_VerCheckFlag = CBool(GetSetting("DRALEZA", "Settings", "VerCheckFlag", "False"))
        End Sub
    End Class
End Namespace
