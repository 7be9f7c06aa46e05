' ViewAEC2007.exe: a stand-in for the maker's report viewer, which can't be had.
' The program starts it from its working folder (BRINERIA_PATH) as "ViewAEC2007.exe /NotEdit /PDTOPEN"
' after writing the report's .pdt files there, and waits for it to end. This stand-in renders
' nothing: it prints the .pdt files it was asked to open (those in its working folder, plus any
' .pdt path given as an argument) and exits 0.
Imports System.IO

Module Program
    Function Main(args As String()) As Integer
        Console.WriteLine("ViewAEC2007 (stand-in) " & String.Join(" ", args))
        Dim files As New List(Of String)
        For Each a In args
            If Not a.StartsWith("/") AndAlso a.EndsWith(".pdt", StringComparison.OrdinalIgnoreCase) Then files.Add(a)
        Next
        If args.Any(Function(a) a.Equals("/PDTOPEN", StringComparison.OrdinalIgnoreCase)) Then
            Dim found = Directory.GetFiles(Directory.GetCurrentDirectory()).
                Where(Function(f) f.EndsWith(".pdt", StringComparison.OrdinalIgnoreCase)).ToList()
            found.Sort(StringComparer.Ordinal)
            files.AddRange(found.Select(Function(f) Path.GetFileName(f)))
        End If
        For Each f In files
            Console.WriteLine(f)
        Next
        Return 0
    End Function
End Module
