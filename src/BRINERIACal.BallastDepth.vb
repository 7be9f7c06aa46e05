' Works out, for one entry of the Men array, the amount BalA_, an upper value BalS_ and a base
' level ZStr_, and then applies one such value to each suitable entry. Get_FSBalAtu picks the case
' from the mode BalSw and the code returned by ChkFB, ChkSB, ChkOsa or ChkUme for that entry's Vno
' and Hno, and builds the values from Atu, FB and SB. SetHantiorBallastZahyouAll walks the Men
' entries of Type 1 or 4 and passes either Atu.Hanti or that entry's BalS_ to
' SetHantiorBallastZahyou1. Men, MenN, Atu, FB, SB, KTakasa and YTakasa are shared state and must
' be filled before either routine runs.
Partial Module BRINERIACal
    '********************************************
    '   FB,SB‚Ì•„‘«”­¶—Ê(ŠeM‚ÉˆË‘¶‚·‚é’l)‚ðŽZo
    '   ’l‚Íatu
    'Return:
    '   0: No FB or SB
    '       BalA_=0
    '       BalS_=0
    '       ‚È‚ç‚Èž‚Ý‚È‚µ
    '        c = Atu.Tei ZStr_
    '   1: Use FB 
    '       BalA_=FB
    '       ‚È‚ç‚Èž‚Ý‚ FB data ‚Ì‚Ý
    '       c = Atu.Tei ZStr_
    '   2: Use only SB
    '       BalA_=SB
    '       ‚È‚ç‚Èž‚Ý‚ SB data ‚Ì‚Ý
    '   3: Use Fb and Sb ( brineria limit)
    '       BalA_=FB+SB min limit bakuhuyu
    '       ‚È‚ç‚Èž‚Ý‚ SB+FB <= Atateikai
    '       ZStrAtu_ = Atu.Tei+FB
    '   4: Use Fb and Sb ( upperdeck limit dome )
    '       BalA_=FB+SB limited by atu.Hanti by SB
    '       ‚È‚ç‚Èž‚Ý‚ SB+FB <= Hanti
    'Menno = Men().vno , Men().hno
    '********************************************
    Function Get_FSBalAtu(ByVal MenNo As Integer, _
                          ByVal BalSw As Integer, _
                          Optional ByRef BalA_ As Double = 0, _
                          Optional ByRef BalS_ As Double = 0, _
                          Optional ByRef ZStr_ As Double = 0 _
                          ) As Double
        ' MenNo is used directly as the index into Men, so it must lie in 0 to MenN-1, the range
        ' that SetHantiorBallastZahyouAll passes.
        Dim MenIdx As Integer
        Dim c As Double
        ' ch takes the case code from whichever check function the mode selects and is also the
        ' function result, so 0 means no case applied.
        Dim ch As Integer


        MenIdx = MenNo
        ch = 0

        ' c is the base level Atu.Tei. Every handled case reports ZStr_ as c, or as c plus FB
        ' and/or SB amounts, except mode 2 with code 0, which reports 0.
        c = Atu.Tei

        ' In mode 0, ChkFB code 0 clears both outputs. Code 1 sets the upper value equal to the FB
        ' amount. Any other code keeps the FB amount but raises the upper value to Atu.Hanti.
        If BalSw = 0 Then
            ch = ChkFB(Men(MenIdx).Vno, Men(MenIdx).Hno)
            If ch = 0 Then
                BalA_ = 0
                BalS_ = 0
            ElseIf ch = 1 Then
                BalA_ = FB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno)
                BalS_ = BalA_
            Else
                BalA_ = FB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno)
                BalS_ = Atu.Hanti
            End If
            ZStr_ = c
        Else

            ' In mode 1, each nonzero ChkSB case takes BalA_ from SB.BalAtu by both indices, or
            ' from SB.Bal2atu by Hno alone when ZoAA is 1. Codes above 5 leave the ByRef outputs
            ' as the caller passed them.
            If BalSw = 1 Then
                ch = ChkSB(Men(MenIdx).Vno, Men(MenIdx).Hno, Men(MenIdx).ZoAA)
                If ch = 0 Then
                    BalA_ = 0
                    BalS_ = 0
                    ZStr_ = c
                ElseIf ch = 1 Then
                    If Men(MenIdx).ZoAA <> 1 Then
                        BalA_ = SB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno)
                    Else
                        BalA_ = SB.Bal2atu(Men(MenIdx).Hno)
                    End If
                    BalS_ = BalA_
                    ZStr_ = c
                ElseIf ch = 2 Then
                    If Men(MenIdx).ZoAA <> 1 Then
                        BalA_ = SB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno)
                    Else
                        BalA_ = SB.Bal2atu(Men(MenIdx).Hno)
                    End If
                    BalS_ = Atu.Hanti
                    ZStr_ = c
                ElseIf ch = 3 Then
                    If Men(MenIdx).ZoAA <> 1 Then
                        BalA_ = SB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno)
                    Else
                        BalA_ = SB.Bal2atu(Men(MenIdx).Hno)
                    End If
                    ' Only code 3 adds the two amounts. For example, FB 0.2, SB 0.3 and c 1.0 give
                    ' BalS_ 0.5 and ZStr_ 1.2. Codes 2, 4 and 5 use Atu.Hanti instead, and codes 3
                    ' to 5 all raise ZStr_ by the FB amount.
                    BalS_ = FB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno) + BalA_
                    ZStr_ = c + FB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno)
                ElseIf ch = 4 Then
                    If Men(MenIdx).ZoAA <> 1 Then
                        BalA_ = SB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno)
                    Else
                        BalA_ = SB.Bal2atu(Men(MenIdx).Hno)
                    End If
                    BalS_ = Atu.Hanti
                    ZStr_ = c + FB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno)
                ElseIf ch = 5 Then
                    If Men(MenIdx).ZoAA <> 1 Then
                        BalA_ = SB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno)
                    Else
                        BalA_ = SB.Bal2atu(Men(MenIdx).Hno)
                    End If
                    BalS_ = Atu.Hanti
                    ZStr_ = c + FB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno)
                End If

            ElseIf BalSw = 2 Then
                ' In mode 2, BalA_ is SB.OsaAtu in every nonzero case, and the FB and/or SB
                ' amounts stack under it. Codes 1, 2 and 3 stack FB, SB and both, then cap their
                ' sum. Codes 4, 5 and 6 raise ZStr_ by FB, SB and both in the same way, but set
                ' BalS_ straight to Atu.Hanti.
                ch = ChkOsa(Men(MenIdx).Vno, Men(MenIdx).Hno, Men(MenIdx).ZoAA)
                If ch = 0 Then
                    BalA_ = 0
                    BalS_ = 0
                    ' Unlike the other empty cases, ZStr_ is set to 0 here rather than to c.
                    ZStr_ = 0
                ElseIf ch = 1 Then  'cfb sko
                    BalA_ = SB.OsaAtu
                    BalS_ = FB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno) + BalA_
                    ' A sum that reaches, exceeds or comes within 0.0001 of Atu.Hanti is snapped
                    ' to Atu.Hanti. For example, Hanti 2.0, FB 1.2 and OsaAtu 0.79995 give
                    ' 1.99995, which is at least 1.9999, so the result becomes 2.0.
                    If BalS_ >= Atu.Hanti - 0.0001 Then
                        BalS_ = Atu.Hanti
                    End If
                    ZStr_ = c + FB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno)
                ElseIf ch = 2 Then  'cfb sko
                    BalA_ = SB.OsaAtu
                    ' As in mode 1, ZoAA equal to 1 switches the SB amount to SB.Bal2atu, keyed by
                    ' Hno only.
                    If Men(MenIdx).ZoAA <> 1 Then
                        BalS_ = SB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno) + BalA_
                        If BalS_ >= Atu.Hanti - 0.0001 Then
                            BalS_ = Atu.Hanti
                        End If
                        ZStr_ = c + SB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno)
                    Else
                        BalS_ = SB.Bal2atu(Men(MenIdx).Hno) + BalA_
                        If BalS_ >= Atu.Hanti - 0.0001 Then
                            BalS_ = Atu.Hanti
                        End If
                        ZStr_ = c + SB.Bal2atu(Men(MenIdx).Hno)
                    End If

                ElseIf ch = 3 Then  'cfb sko
                    BalA_ = SB.OsaAtu
                    If Men(MenIdx).ZoAA <> 1 Then
                        ' The FB amount, the SB amount and BalA_ are summed before the cap, and
                        ' ZStr_ holds the same stack without BalA_.
                        BalS_ = FB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno) + _
                            SB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno) + _
                            BalA_
                        If BalS_ >= Atu.Hanti - 0.0001 Then
                            BalS_ = Atu.Hanti
                        End If
                        ZStr_ = c + FB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno) + _
                            SB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno)
                    Else
                        BalS_ = FB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno) + _
                               SB.Bal2atu(Men(MenIdx).Hno) + _
                                BalA_
                        If BalS_ >= Atu.Hanti - 0.0001 Then
                            BalS_ = Atu.Hanti
                        End If
                        ZStr_ = c + FB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno) + _
                            SB.Bal2atu(Men(MenIdx).Hno)
                    End If
                ElseIf ch = 4 Then  'cfb sko
                    BalA_ = SB.OsaAtu
                    BalS_ = Atu.Hanti
                    ZStr_ = c + FB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno)
                ElseIf ch = 5 Then  'cfb sko
                    BalA_ = SB.OsaAtu
                    BalS_ = Atu.Hanti
                    If Men(MenIdx).ZoAA <> 1 Then
                        ZStr_ = c + SB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno)
                    Else
                        ZStr_ = c + SB.Bal2atu(Men(MenIdx).Hno)
                    End If

                ElseIf ch = 6 Then  'cfb sko
                    BalA_ = SB.OsaAtu
                    BalS_ = Atu.Hanti
                    If Men(MenIdx).ZoAA <> 1 Then
                        ZStr_ = c + FB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno) + _
                            SB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno)
                    Else
                        ZStr_ = c + FB.BalAtu(Men(MenIdx).Vno, Men(MenIdx).Hno) + _
                            SB.Bal2atu(Men(MenIdx).Hno)
                    End If
                End If

            Else
                ' Any other mode uses ChkUme, and only code 1 gives a nonzero amount. That amount
                ' runs from c up to KTakasa, or up to YTakasa when ChkYusui is nonzero. For
                ' example, c 0.5 and KTakasa 3.0 give BalA_ 2.5. ZStr_ is c in both branches.
                ch = ChkUme(Men(MenIdx).Vno, Men(MenIdx).Hno)
                If ch = 1 Then  'cfb sko
                    If ChkYusui(Men(MenIdx).Vno, Men(MenIdx).Hno) = 0 Then
                        BalA_ = KTakasa - c
                    Else
                        BalA_ = YTakasa - c
                    End If
                    BalS_ = Atu.Hanti
                Else
                    BalA_ = 0
                    BalS_ = 0
                End If
                ZStr_ = c
            End If
        End If
        ' The function is declared As Double, so the Integer code is widened on return.
        Return ch
    End Function

    ''' <summary>
    ''' Walks entries 0 to MenN-1 and handles only Type 1 and Type 4. With HBSw 0, every entry gets
    ''' the same Atu.Hanti. Otherwise each entry gets the BalS_ that Get_FSBalAtu reports for it
    ''' under the same BalSw.
    ''' </summary>
    Sub SetHantiorBallastZahyouAll(ByVal HBSw As Integer, _
                                   ByVal BalSw As Integer)

        'Zahyou no discription:
        'Soho = ‘g‚ÌÂ•β‚ÆC. 
        'Zoko( SBall) = ‘gM‚Ì“ŠAC. default
        'Mizu(FBall) = ‘gM‚Ì“à–Ê or ‘è–Ê‚ÆC. 
        'Tei = off. default
        'Zoko( SBall) + Mizu(FBall) =c.It is or parrarel to shell
        'Mizu(FBall) = no AA‚Ì“à–Ê‚ÆC. ZoAA‚Ì‘è–Ê‚ÆC. default
        'No AA and ZoAA are off. invisible

        Dim Menno As Integer
        Dim b As Double
        Dim i As Integer
        ' sb10 receives BalS_, and only it feeds b. Bc and z receive BalA_ and ZStr_.
        Dim sb10 As Double
        Dim Bc As Double, z As Double
        For Menno = 0 To MenN - 1

            If Men(Menno).Type = 1 Or _
                Men(Menno).Type = 4 Then
                ' In modes 1 and 2, Type 1 entries are skipped when ChkAAD() returns 1. Type 4
                ' entries, and all other modes, are not filtered here.
                If Not (BalSw = 1 And ChkAAD() = 1 And Men(Menno).Type = 1) AndAlso _
                   Not (BalSw = 2 And ChkAAD() = 1 And Men(Menno).Type = 1) Then


                    If HBSw = 0 Then ' atu no hanti wo motometehana
                        ' hanti ( motosameten cosp offset wo taskzu) wo tate zo zahyou site kara motomeru
                        b = Atu.Hanti
                    Else
                        '*********************************************
                        'hanti T( ballast draft offset wo tasu) wo kime hanti zahyou kara mizuramm T wo motome ran wokimeru
                        i = Get_FSBalAtu(Menno, BalSw, _
                                         Bc, sb10, z)
                        b = sb10
                    End If

                    ' A tiny threshold instead of zero also drops rounding residue. With HBSw 0
                    ' and an Atu.Hanti that is not positive, no entry is passed on.
                    If b > 0.0000001 Then
                        SetHantiorBallastZahyou1(Menno, b, HBSw, BalSw)
                    End If


                End If 'yattehakenaika

            End If
        Next Menno

    End Sub
End Module
