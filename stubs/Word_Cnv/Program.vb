' Word_Cnv.exe: a stand-in for the maker's Word_Cnv.exe, which can't be had. The program only
' checks that this file is in its working folder and never starts it, so it does nothing.
Module Program
    Function Main(args As String()) As Integer
        Console.WriteLine("Word_Cnv (stand-in for the maker's Word_Cnv.exe): nothing to do.")
        Return 0
    End Function
End Module
