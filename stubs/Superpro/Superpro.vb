' Stand-in for the SuperPro protection key (a dongle, a device that can't be had here): it
' finds no key, so the program stays in its evaluation mode.
Public Class Superpro
    ''' <summary>Looks for a key that carries the product; there is none.</summary>
    Public Function FindKey(ByVal product As Integer) As Boolean
        Return False
    End Function
End Class
