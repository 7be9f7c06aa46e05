' Stand-in for the maker's web licence client AECLicense2.Class1. Its licence server can't be
' had, so this client always refuses: no login, no lock, and nothing it protects can be read
' back. Only the MD5 hash and the machine's network interfaces are real.
Imports System.Net.NetworkInformation

Public Class Class1

    ''' <summary>The server can't be reached: the login is refused (-1).</summary>
    Public Function login1(ByVal product As Integer, ByVal code As String, ByVal serial As String, ByVal userId As String,
                           ByVal pass As String, ByVal userName As String, ByVal pcNo As String, ByVal mode As Integer) As Integer
        Return -1
    End Function

    Public Function logout(ByVal product As Integer, ByVal code As String, ByVal serial As String, ByVal userId As String,
                           ByVal pass As String, ByVal userName As String) As Integer
        Return -1
    End Function

    ''' <summary>No licence dates are known: both stay as given and the mode flag is 0.</summary>
    Public Sub ymd(ByVal product As Integer, ByVal code As String, ByVal serial As String, ByVal userId As String,
                   ByVal pass As String, ByVal userName As String, ByRef limitDate As String, ByRef toDate As String, ByRef modeFlag As Integer)
        modeFlag = 0
    End Sub

    Public Function lock(ByVal product As Integer, ByVal code As String, ByVal serial As String, ByVal userId As String,
                         ByVal pass As String, ByVal userName As String) As Boolean
        Return False
    End Function

    Public Function hms(ByVal product As Integer, ByVal code As String, ByVal serial As String, ByVal userId As String,
                        ByVal pass As String, ByVal userName As String, ByRef seconds As Long, ByRef answer As String, ByRef modeFlag As Integer) As Boolean
        Return False
    End Function

    Public Sub Avoid(ByVal product As Integer, ByVal code As String, ByVal serial As String, ByVal userId As String,
                     ByVal pass As String, ByVal userName As String)
    End Sub

    ''' <summary>The lower-case hex MD5 of the UTF-8 text.</summary>
    Public Function getMd5Hash(ByVal text As String) As String
        Using md5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
            Return BitConverter.ToString(md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(text))).Replace("-", "").ToLowerInvariant()
        End Using
    End Function

    ''' <summary>Without the server's key nothing can be protected: the result is empty.</summary>
    Public Function ProtectedString(ByVal text As String) As String
        Return ""
    End Function

    ''' <summary>Without the server's key nothing can be read back: always "".</summary>
    Public Function UnProtectedString(ByVal text As String) As String
        Return ""
    End Function

    ''' <summary>
    ''' This machine's network interfaces: ip gets the first IPv4 address, nic the MAC addresses
    ''' joined by ":". Returns the interface count, or -1 when there is none.
    ''' </summary>
    Public Function Get_Nic(ByRef ip As String, ByRef nic As String) As Integer
        Dim macs As New List(Of String)
        ip = ""
        For Each n As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            If n.NetworkInterfaceType = NetworkInterfaceType.Loopback Then Continue For
            Dim mac As String = n.GetPhysicalAddress().ToString()
            If mac <> "" Then macs.Add(mac)
            For Each a In n.GetIPProperties().UnicastAddresses
                If ip = "" AndAlso a.Address.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then ip = a.Address.ToString()
            Next
        Next
        nic = String.Join(":", macs)
        Return If(macs.Count = 0, -1, macs.Count)
    End Function
End Class
