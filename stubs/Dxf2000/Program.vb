' DXF2000.EXE: a replacement for the maker's PLT-to-DXF converter, which can't be had.
' The program (src/PLT*.vb) writes DXF_CONV.TMP into its working directory, starts "DXF2000.EXE"
' by bare name from there and waits for it to end. DXF_CONV.TMP holds five lines: two numbers
' (0.000000; taken here as an X/Y shift), a font name (unused: the PLT has no text), the PLT path
' and the DXF path. The PLT has a title line, the header lines SC (scale), EM (sheet extent),
' SZ (sheet size), LT (line types) and LY (layers), and one "DL0,layer,-1,-1,-1,x1,y1,x2,y2" line
' per segment; each DL0 becomes a LINE on its layer of an R12 DXF in Shift-JIS, as on Japanese
' Windows. Exit code 0 on success, 1 on failure.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Text

Module Program
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Function Main() As Integer
        Try
            Dim p = File.ReadAllLines("DXF_CONV.TMP", Encoding.Default)
            Dim pltPath = LocalPath(p(3)), dxfPath = LocalPath(p(4))
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(dxfPath)))
            Dim n = Convert(File.ReadAllLines(pltPath, Encoding.Default), dxfPath, Num(p(0)), Num(p(1)))
            Console.WriteLine("DXF2000: " & pltPath & " -> " & dxfPath & " (" & n & " lines)")
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("DXF2000: " & ex.Message)
            Return 1
        End Try
    End Function

    Private Function Convert(plt As String(), dxfPath As String, dx As Double, dy As Double) As Integer
        Dim ltypes As New Dictionary(Of Integer, String())   ' number -> name, description, dash, gap
        Dim layers As New Dictionary(Of Integer, String())   ' number -> name, colour, line type number
        Dim ents As New StringBuilder()
        Dim count = 0
        For Each s In plt
            If s.Length < 2 Then Continue For
            Dim f = s.Substring(2).Split(","c)
            Select Case s.Substring(0, 2)
                Case "LT" ' LTa,b,c,number,NAMEdash - gap  (e.g. LT1,1,1,1,DOT10 - 10)
                    Dim k = f(4).IndexOfAny("0123456789".ToCharArray())
                    Dim dg = f(4).Substring(k).Split("-"c)
                    ltypes(CInt(f(3))) = {f(4).Substring(0, k), f(4), dg(0).Trim(), dg(1).Trim()}
                Case "LY" ' LYcolour,line type,width,number,name
                    layers(CInt(f(3))) = {f(4), f(0), f(1)}
                Case "DL" ' DL0,layer,-1,-1,-1,x1,y1,x2,y2
                    Pair(ents, 0, "LINE") : Pair(ents, 8, If(layers.ContainsKey(CInt(f(1))), layers(CInt(f(1)))(0), "0"))
                    Pair(ents, 10, Num(f(5)) + dx) : Pair(ents, 20, Num(f(6)) + dy) : Pair(ents, 30, 0.0)
                    Pair(ents, 11, Num(f(7)) + dx) : Pair(ents, 21, Num(f(8)) + dy) : Pair(ents, 31, 0.0)
                    count += 1
                Case Else ' the title line, SC (scale), EM and SZ (sheet): the DXF keeps the PLT's
                    ' coordinates as given (the program writes the sheet's y negative)
            End Select
        Next

        Dim sb As New StringBuilder()
        Pair(sb, 0, "SECTION") : Pair(sb, 2, "HEADER")
        Pair(sb, 9, "$ACADVER") : Pair(sb, 1, "AC1009")
        Pair(sb, 9, "$DWGCODEPAGE") : Pair(sb, 3, "ANSI_932")
        Pair(sb, 0, "ENDSEC")
        Pair(sb, 0, "SECTION") : Pair(sb, 2, "TABLES")
        Pair(sb, 0, "TABLE") : Pair(sb, 2, "LTYPE") : Pair(sb, 70, ltypes.Count + 1)
        Pair(sb, 0, "LTYPE") : Pair(sb, 2, "CONTINUOUS") : Pair(sb, 70, 0) : Pair(sb, 3, "Solid line")
        Pair(sb, 72, 65) : Pair(sb, 73, 0) : Pair(sb, 40, 0.0)
        For Each lt In ltypes.Values ' dashes positive, gaps negative
            Pair(sb, 0, "LTYPE") : Pair(sb, 2, lt(0)) : Pair(sb, 70, 0) : Pair(sb, 3, lt(1))
            Pair(sb, 72, 65) : Pair(sb, 73, 2) : Pair(sb, 40, Num(lt(2)) + Num(lt(3)))
            Pair(sb, 49, Num(lt(2))) : Pair(sb, 49, -Num(lt(3)))
        Next
        Pair(sb, 0, "ENDTAB")
        Pair(sb, 0, "TABLE") : Pair(sb, 2, "LAYER") : Pair(sb, 70, layers.Count + 1)
        Pair(sb, 0, "LAYER") : Pair(sb, 2, "0") : Pair(sb, 70, 0) : Pair(sb, 62, 7) : Pair(sb, 6, "CONTINUOUS")
        For Each ly In layers.Values
            Pair(sb, 0, "LAYER") : Pair(sb, 2, ly(0)) : Pair(sb, 70, 0) : Pair(sb, 62, CInt(ly(1)))
            Pair(sb, 6, If(ltypes.ContainsKey(CInt(ly(2))), ltypes(CInt(ly(2)))(0), "CONTINUOUS"))
        Next
        Pair(sb, 0, "ENDTAB")
        Pair(sb, 0, "ENDSEC")
        Pair(sb, 0, "SECTION") : Pair(sb, 2, "ENTITIES")
        sb.Append(ents)
        Pair(sb, 0, "ENDSEC")
        Pair(sb, 0, "EOF")
        File.WriteAllText(dxfPath, sb.ToString(), Encoding.GetEncoding(932))
        Return count
    End Function

    ' One DXF group: the code right-aligned in three places, then the value, each on its own line.
    Private Sub Pair(sb As StringBuilder, code As Integer, value As Object)
        Dim v = If(TypeOf value Is Double, CDbl(value).ToString("0.0#########", Inv), System.Convert.ToString(value, Inv))
        sb.Append(code.ToString(Inv).PadLeft(3)).Append(vbCrLf).Append(v).Append(vbCrLf)
    End Sub

    Private Function Num(s As String) As Double
        Return Double.Parse(s.Trim(), NumberStyles.Float, Inv)
    End Function

    ' The program writes Windows paths ("folder\name"); elsewhere "\" is read as the separator.
    Private Function LocalPath(s As String) As String
        Return s.Trim().Replace("\"c, Path.DirectorySeparatorChar)
    End Function
End Module
