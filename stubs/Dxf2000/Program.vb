' DXF2000.EXE: a replacement for the maker's PLT-to-DXF converter, which can't be had.
' The program (src/PLT*.vb) writes DXF_CONV.TMP into its working directory, starts "DXF2000.EXE"
' by bare name from there with no arguments, and waits for it to end. DXF_CONV.TMP holds five
' lines: two numbers (written as 0.000000; taken here as an X/Y shift), a font name, the PLT path
' and the DXF path. The PLT has a title line, header lines SC, EM, SZ, LT and LY, and one
' "DL0,layer,-1,-1,-1,x1,y1,x2,y2" line per segment; each DL0 becomes a DXF LINE on its layer.
' Output is an R12 DXF in Shift-JIS ($DWGCODEPAGE ANSI_932, as on Japanese Windows), or ASCII with
' \U+XXXX escapes where that code page is missing. An optional first argument names another
' parameter file. Exit code 0 on success, 1 on failure.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Text

Module Program
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private Sjis As Encoding = Nothing

    Private Class LineType
        Public Name As String = "CONTINUOUS"
        Public Description As String = ""
        Public Pattern As New List(Of Double)
    End Class

    Private Class Layer
        Public Name As String
        Public Color As Integer = 7
        Public LineTypeNo As Integer
    End Class

    Function Main(args As String()) As Integer
        Try
            Sjis = Encoding.GetEncoding(932)
        Catch ex As Exception
        End Try
        Try
            Dim tmp = If(args.Length > 0, args(0), "DXF_CONV.TMP")
            Dim tmpPath = FindFile(tmp)
            If tmpPath Is Nothing Then tmpPath = FindFile(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, tmp))
            If tmpPath Is Nothing Then Throw New FileNotFoundException("parameter file not found", tmp)
            Dim p = ReadLines(tmpPath)
            If p.Length < 5 Then Throw New InvalidDataException(tmpPath & ": expected 5 lines, found " & p.Length)
            Dim dx = Num(p(0)), dy = Num(p(1))
            Dim pltPath = FindFile(p(3).Trim())
            If pltPath Is Nothing Then Throw New FileNotFoundException("PLT file not found", p(3).Trim())
            Dim dxfPath = OutPath(p(4).Trim())
            Dim n = Convert(pltPath, dxfPath, dx, dy)
            Console.WriteLine("DXF2000: " & pltPath & " -> " & dxfPath & " (" & n & " lines)")
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("DXF2000: " & ex.Message)
            Return 1
        End Try
    End Function

    Private Function Convert(pltPath As String, dxfPath As String, dx As Double, dy As Double) As Integer
        Dim lts As New Dictionary(Of Integer, LineType)
        Dim lys As New Dictionary(Of Integer, Layer)
        Dim ents As New StringBuilder()
        Dim minX = Double.MaxValue, minY = Double.MaxValue, maxX = Double.MinValue, maxY = Double.MinValue
        Dim count = 0
        For Each raw In ReadLines(pltPath)
            Dim s = raw.Trim()
            If s.Length < 2 Then Continue For
            Dim f = s.Substring(2).Split(","c)
            Select Case s.Substring(0, 2)
                Case "LT" ' LTa,b,c,number,NAMEdash - gap
                    If f.Length < 5 Then Continue For
                    Dim spec = String.Join(",", f, 4, f.Length - 4).Trim()
                    Dim k = 0
                    While k < spec.Length AndAlso Not (Char.IsDigit(spec(k)) OrElse spec(k) = "."c)
                        k += 1
                    End While
                    Dim lt As New LineType With {.Name = spec.Substring(0, k).Trim(), .Description = spec}
                    For Each v In spec.Substring(k).Split("-"c)
                        If v.Trim() <> "" Then lt.Pattern.Add(Num(v))
                    Next
                    If lt.Name = "" Then lt.Name = "LT" & f(3).Trim()
                    lts(CInt(Num(f(3)))) = lt
                Case "LY" ' LYcolor,linetype,width,number,name
                    If f.Length < 5 Then Continue For
                    lys(CInt(Num(f(3)))) = New Layer With {.Color = CInt(Num(f(0))), .LineTypeNo = CInt(Num(f(1))),
                                                          .Name = String.Join(",", f, 4, f.Length - 4).Trim()}
                Case "DL" ' DL0,layer,-1,-1,-1,x1,y1,x2,y2
                    If f.Length < 9 OrElse f(0).Trim() <> "0" Then
                        Console.Error.WriteLine("DXF2000: skipped " & s)
                        Continue For
                    End If
                    Dim no = CInt(Num(f(1)))
                    If Not lys.ContainsKey(no) Then lys(no) = New Layer With {.Name = no.ToString(Inv)}
                    Dim x1 = Num(f(5)) + dx, y1 = Num(f(6)) + dy, x2 = Num(f(7)) + dx, y2 = Num(f(8)) + dy
                    Pair(ents, 0, "LINE") : Pair(ents, 8, lys(no).Name)
                    Pair(ents, 10, x1) : Pair(ents, 20, y1) : Pair(ents, 30, 0.0)
                    Pair(ents, 11, x2) : Pair(ents, 21, y2) : Pair(ents, 31, 0.0)
                    minX = Math.Min(minX, Math.Min(x1, x2)) : maxX = Math.Max(maxX, Math.Max(x1, x2))
                    minY = Math.Min(minY, Math.Min(y1, y2)) : maxY = Math.Max(maxY, Math.Max(y1, y2))
                    count += 1
                Case "SC", "EM", "SZ" ' scale and sheet size: nothing to carry into the DXF
                Case Else ' the title line, or a command this converter doesn't know
                    If s(0) < "A"c OrElse s(0) > "Z"c Then Continue For
                    Console.Error.WriteLine("DXF2000: skipped " & s)
            End Select
        Next
        If count = 0 Then minX = 0 : minY = 0 : maxX = 0 : maxY = 0

        Dim sb As New StringBuilder()
        Pair(sb, 0, "SECTION") : Pair(sb, 2, "HEADER")
        Pair(sb, 9, "$ACADVER") : Pair(sb, 1, "AC1009")
        Pair(sb, 9, "$DWGCODEPAGE") : Pair(sb, 3, If(Sjis Is Nothing, "ANSI_1252", "ANSI_932"))
        Pair(sb, 9, "$EXTMIN") : Pair(sb, 10, minX) : Pair(sb, 20, minY) : Pair(sb, 30, 0.0)
        Pair(sb, 9, "$EXTMAX") : Pair(sb, 10, maxX) : Pair(sb, 20, maxY) : Pair(sb, 30, 0.0)
        Pair(sb, 0, "ENDSEC")
        Pair(sb, 0, "SECTION") : Pair(sb, 2, "TABLES")
        Pair(sb, 0, "TABLE") : Pair(sb, 2, "LTYPE") : Pair(sb, 70, lts.Count + 1)
        WriteLType(sb, New LineType With {.Description = "Solid line"})
        For Each lt In lts.Values
            WriteLType(sb, lt)
        Next
        Pair(sb, 0, "ENDTAB")
        Pair(sb, 0, "TABLE") : Pair(sb, 2, "LAYER") : Pair(sb, 70, lys.Count + 1)
        Dim layers As New List(Of Layer) From {New Layer With {.Name = "0"}}
        layers.AddRange(lys.Values)
        For Each ly In layers
            Pair(sb, 0, "LAYER") : Pair(sb, 2, ly.Name) : Pair(sb, 70, 0) : Pair(sb, 62, ly.Color)
            Pair(sb, 6, If(lts.ContainsKey(ly.LineTypeNo), lts(ly.LineTypeNo).Name, "CONTINUOUS"))
        Next
        Pair(sb, 0, "ENDTAB")
        Pair(sb, 0, "ENDSEC")
        Pair(sb, 0, "SECTION") : Pair(sb, 2, "ENTITIES")
        sb.Append(ents)
        Pair(sb, 0, "ENDSEC")
        Pair(sb, 0, "EOF")
        File.WriteAllText(dxfPath, sb.ToString(), If(Sjis, Encoding.ASCII))
        Return count
    End Function

    Private Sub WriteLType(sb As StringBuilder, lt As LineType)
        Pair(sb, 0, "LTYPE") : Pair(sb, 2, lt.Name) : Pair(sb, 70, 0) : Pair(sb, 3, lt.Description)
        Pair(sb, 72, 65) : Pair(sb, 73, lt.Pattern.Count)
        Dim total = 0.0
        For Each v In lt.Pattern
            total += v
        Next
        Pair(sb, 40, total)
        For i = 0 To lt.Pattern.Count - 1 ' dashes are positive, gaps negative
            Pair(sb, 49, If(i Mod 2 = 0, lt.Pattern(i), -lt.Pattern(i)))
        Next
    End Sub

    Private Sub Pair(sb As StringBuilder, code As Integer, value As Object)
        Dim v As String
        If TypeOf value Is Double Then
            v = CDbl(value).ToString("0.0#########", Inv)
        ElseIf TypeOf value Is Integer Then
            v = CInt(value).ToString(Inv)
        Else
            Dim e As New StringBuilder()
            For Each ch In CStr(value)
                If AscW(ch) < 32 OrElse (AscW(ch) > 126 AndAlso Sjis Is Nothing) Then e.Append("\U+" & AscW(ch).ToString("X4")) Else e.Append(ch)
            Next
            v = e.ToString()
        End If
        sb.Append(code.ToString(Inv).PadLeft(3)).Append(vbCrLf).Append(v).Append(vbCrLf)
    End Sub

    Private Function Num(s As String) As Double
        Return Double.Parse(s.Trim(), NumberStyles.Float, Inv)
    End Function

    ' The Windows program writes the Windows ANSI page (Shift-JIS); under Mono it writes UTF-8.
    Private Function ReadLines(p As String) As String()
        Dim bytes = File.ReadAllBytes(p)
        Dim text As String
        Try
            text = New UTF8Encoding(False, True).GetString(bytes)
        Catch ex As DecoderFallbackException
            text = If(Sjis, Encoding.Default).GetString(bytes)
        End Try
        Return text.TrimStart(ChrW(&HFEFF)).Replace(vbCr, "").Split(ChrW(10))
    End Function

    ' Finds an existing file as given, else with "\" read as "/", matching each part of the path
    ' without regard to case (the program writes Test断面図.plt and names it Test断面図.PLT).
    Private Function FindFile(p As String) As String
        If File.Exists(p) Then Return p
        If Path.DirectorySeparatorChar = "\"c Then Return Nothing
        Dim r = Resolve(p.Replace("\"c, "/"c))
        Return If(r IsNot Nothing AndAlso File.Exists(r), r, Nothing)
    End Function

    Private Function OutPath(p As String) As String
        If Path.DirectorySeparatorChar = "\"c Then Return p
        Dim q = p.Replace("\"c, "/"c)
        Dim dir = Path.GetDirectoryName(q)
        If String.IsNullOrEmpty(dir) Then Return q
        Dim found = Resolve(dir)
        If found Is Nothing Then
            Directory.CreateDirectory(dir)
            found = dir
        End If
        Return Path.Combine(found, Path.GetFileName(q))
    End Function

    Private Function Resolve(p As String) As String
        Dim cur = If(p.StartsWith("/"), "/", ".")
        For Each part In p.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim nxt = Path.Combine(cur, part)
            If Not (File.Exists(nxt) OrElse Directory.Exists(nxt)) Then
                If Not Directory.Exists(cur) Then Return Nothing
                nxt = Nothing
                For Each e In Directory.GetFileSystemEntries(cur)
                    If String.Equals(Path.GetFileName(e), part, StringComparison.OrdinalIgnoreCase) Then nxt = e : Exit For
                Next
                If nxt Is Nothing Then Return Nothing
            End If
            cur = nxt
        Next
        Return If(p.StartsWith("/"), cur, Path.GetFullPath(cur))
    End Function
End Module
