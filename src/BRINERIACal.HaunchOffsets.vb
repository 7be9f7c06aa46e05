' Derives offset points around the numbered points P(i) of one Men entry, each set back by HBAtu
' from the two edges that meet at that point. With HBSw = 0 it fills XH, YH and SH from P. Zo
' chooses the formulas, and on slanted edges the angle θ is used so that the set-back stays HBAtu
' measured square to the edge. With any other HBSw it reads those SH points back and, for Type 1
' or Type 4 entries, fills XH_B, YH_B, SH_B and P_B in column BalSw by stepping back outward. The
' second mode depends on the first: SH must already hold the results of an HBSw = 0 call, and with
' the same Zo, HBAtu and θ the Type 1 results land P_B back on P.
Imports System.Math

Partial Module BRINERIACal
    ''' <summary>
    ''' Writes results only into Men(MenNo) and returns nothing. HBAtu is taken ByVal, so the clamp
    ''' below never reaches the caller's variable. HBSw picks the forward pass (0) or the outward
    ''' pass (any other value). BalSw is used only by the outward pass, as the second index of the
    ''' _B arrays, so calls with different BalSw keep separate outward result sets for the same
    ''' entry.
    ''' </summary>
    Public Sub SetHantiorBallastZahyou1(ByVal MenNo As Integer, ByVal HBAtu As Double, ByVal HBSw As Integer, ByVal BalSw As Integer)
        ' θ is read from the main form on every call rather than passed in, so the form must hold
        ' the intended angle when this runs; every slanted formula below uses it.
        Dim θ As Double
        ' dL and dH are reassigned by each Zo branch; branches that handle two slanted corners add
        ' local dL2 and dH2 for the second corner.
        Dim dL, dH As Double
        Dim No As Integer

        θ = frmMain.GetTxtθ()

        ' Only an upper bound is applied: HBAtu 150 with Atu.Hanti 120 becomes 120, while any
        ' smaller value, zero or negative included, passes unchanged. With HBAtu 0 and a θ whose
        ' Sin and Cos are nonzero, every derived point equals its source point.
        If HBAtu > Atu.Hanti Then HBAtu = Atu.Hanti
        No = MenNo

        ' Forward pass: from each P(i) a branch writes XH(i), moved in x by HBAtu or dL along one
        ' edge; YH(i), moved in y by HBAtu, dL or dL2 along the other edge; and SH(i), which
        ' combines both moves. Indices a branch does not write keep whatever they held before.
        If HBSw = 0 Then
            ' Zo = 0: offset signs are +x,+y at P(0), −x,+y at P(1), +x,−y at P(2) and −x,−y at
            ' P(3). For a y-up rectangle with P(0) lower-left, P(1) lower-right, P(2) upper-left
            ' and P(3) upper-right, all twelve points fall inside it.
            If Men(No).Zo = 0 Then
                ' Example: P(0) = (0, 0) and HBAtu = 100 give XH(0) = (100, 0), YH(0) = (0, 100)
                ' and SH(0) = (100, 100).
                Men(No).XH(0).X = Men(No).P(0).X + HBAtu
                Men(No).XH(0).Y = Men(No).P(0).Y
                Men(No).YH(0).X = Men(No).P(0).X
                Men(No).YH(0).Y = Men(No).P(0).Y + HBAtu
                Men(No).SH(0).X = Men(No).P(0).X + HBAtu
                Men(No).SH(0).Y = Men(No).P(0).Y + HBAtu

                ' At P(1) the x step is subtracted, so P(1) = (1000, 0) with HBAtu 100 gives XH(1)
                ' = (900, 0), YH(1) = (1000, 100) and SH(1) = (900, 100).
                Men(No).XH(1).X = Men(No).P(1).X - HBAtu
                Men(No).XH(1).Y = Men(No).P(1).Y
                Men(No).YH(1).X = Men(No).P(1).X
                Men(No).YH(1).Y = Men(No).P(1).Y + HBAtu
                Men(No).SH(1).X = Men(No).P(1).X - HBAtu
                Men(No).SH(1).Y = Men(No).P(1).Y + HBAtu

                ' P(2) and P(3) mirror P(0) and P(1), with y stepped down instead of up.
                Men(No).XH(2).X = Men(No).P(2).X + HBAtu
                Men(No).XH(2).Y = Men(No).P(2).Y
                Men(No).YH(2).X = Men(No).P(2).X
                Men(No).YH(2).Y = Men(No).P(2).Y - HBAtu
                Men(No).SH(2).X = Men(No).P(2).X + HBAtu
                Men(No).SH(2).Y = Men(No).P(2).Y - HBAtu

                Men(No).XH(3).X = Men(No).P(3).X - HBAtu
                Men(No).XH(3).Y = Men(No).P(3).Y
                Men(No).YH(3).X = Men(No).P(3).X
                Men(No).YH(3).Y = Men(No).P(3).Y - HBAtu
                Men(No).SH(3).X = Men(No).P(3).X - HBAtu
                Men(No).SH(3).Y = Men(No).P(3).Y - HBAtu

            ElseIf Men(No).Zo = 1 Then
                ' Zo = 1: the edges at P(1) and P(3) are slanted by θ against the horizontal edge.
                ' To keep the square distance at HBAtu, the horizontal step becomes dL = HBAtu /
                ' sin θ, and climbing HBAtu up the slant shifts x by dH = HBAtu / tan θ. For a 60°
                ' angle and HBAtu 100, dL ≈ 115.5 and dH ≈ 57.7. A θ whose sine is 0 makes these
                ' infinite or NaN, since Double division does not throw.
                dL = HBAtu / Sin(Radians(θ))
                ' Unlike the later branches, these two values are not passed through Abs, so they
                ' keep the signs of sin θ and tan θ. Past 90° dH turns negative, and the dH shifts
                ' at P(1) and P(3) reverse direction in x.
                dH = HBAtu / Math.Tan(Radians(θ))

                ' P(0) and P(2) keep the plain offsets of Zo = 0.
                Men(No).XH(0).X = Men(No).P(0).X + HBAtu
                Men(No).XH(0).Y = Men(No).P(0).Y
                Men(No).YH(0).X = Men(No).P(0).X
                Men(No).YH(0).Y = Men(No).P(0).Y + HBAtu
                Men(No).SH(0).X = Men(No).P(0).X + HBAtu
                Men(No).SH(0).Y = Men(No).P(0).Y + HBAtu

                ' Worked case with P(1) = (1000, 0), 60° and HBAtu 100: XH(1) = (884.5, 0), YH(1)
                ' = (1057.7, 100) on the slant, and SH(1) = (942.3, 100), which lies 100 from both
                ' the bottom edge and the slanted edge.
                Men(No).XH(1).X = Men(No).P(1).X - dL
                Men(No).XH(1).Y = Men(No).P(1).Y
                Men(No).YH(1).X = Men(No).P(1).X + dH
                Men(No).YH(1).Y = Men(No).P(1).Y + HBAtu
                ' SH(1) is YH(1) moved dL to the left, the horizontal step that again equals a
                ' square distance of HBAtu from the slant.
                Men(No).SH(1).X = Men(No).P(1).X + dH - dL
                Men(No).SH(1).Y = Men(No).P(1).Y + HBAtu

                Men(No).XH(2).X = Men(No).P(2).X + HBAtu
                Men(No).XH(2).Y = Men(No).P(2).Y
                Men(No).YH(2).X = Men(No).P(2).X
                Men(No).YH(2).Y = Men(No).P(2).Y - HBAtu
                Men(No).SH(2).X = Men(No).P(2).X + HBAtu
                Men(No).SH(2).Y = Men(No).P(2).Y - HBAtu

                ' At P(3) the slant is followed downward, so x shifts by −dH while y drops HBAtu;
                ' from P(1) going up x grows, and from P(3) going down x shrinks, so both ends
                ' follow the same line direction.
                Men(No).XH(3).X = Men(No).P(3).X - dL
                Men(No).XH(3).Y = Men(No).P(3).Y
                Men(No).YH(3).X = Men(No).P(3).X - dH
                Men(No).YH(3).Y = Men(No).P(3).Y - HBAtu
                Men(No).SH(3).X = Men(No).P(3).X - dH - dL
                Men(No).SH(3).Y = Men(No).P(3).Y - HBAtu

            ElseIf Men(No).Zo = 2 Then
                ' Zo = 2: the edge P(0)–P(1) is the slanted one, rising |tan θ| in y per unit of
                ' x. Moving HBAtu along x on it changes y by dH = |HBAtu·tan θ|, and the vertical
                ' step that sits HBAtu square to it is dL = |HBAtu / cos θ|. For 30° and HBAtu
                ' 100, dH ≈ 57.7 and dL ≈ 115.5. Abs keeps both steps non-negative whatever the
                ' signs of cos θ and tan θ.
                dL = Abs(HBAtu / Cos(Radians(θ)))
                dH = Abs(HBAtu * Math.Tan(Radians(θ)))
                Men(No).XH(0).X = Men(No).P(0).X + HBAtu
                ' XH(0) follows the slant upward, so for P(0) = (0, 0) with the 30° values it
                ' lands at (100, 57.7).
                Men(No).XH(0).Y = Men(No).P(0).Y + dH
                Men(No).YH(0).X = Men(No).P(0).X
                ' In that example YH(0) = (0, 115.5) and SH(0) = (100, 173.2), which is 100 from
                ' the vertical left edge and 100 square to the slanted bottom edge.
                Men(No).YH(0).Y = Men(No).P(0).Y + dL
                Men(No).SH(0).X = Men(No).P(0).X + HBAtu
                Men(No).SH(0).Y = Men(No).P(0).Y + dL + dH

                Men(No).XH(1).X = Men(No).P(1).X - HBAtu
                ' From P(1) the slant is followed leftward, so y drops by dH while the vertical
                ' step still adds dL.
                Men(No).XH(1).Y = Men(No).P(1).Y - dH
                Men(No).YH(1).X = Men(No).P(1).X
                Men(No).YH(1).Y = Men(No).P(1).Y + dL
                Men(No).SH(1).X = Men(No).P(1).X - HBAtu
                Men(No).SH(1).Y = Men(No).P(1).Y - dH + dL

                ' P(2) and P(3) take the plain offsets of Zo = 0.
                Men(No).XH(2).X = Men(No).P(2).X + HBAtu
                Men(No).XH(2).Y = Men(No).P(2).Y
                Men(No).YH(2).X = Men(No).P(2).X
                Men(No).YH(2).Y = Men(No).P(2).Y - HBAtu
                Men(No).SH(2).X = Men(No).P(2).X + HBAtu
                Men(No).SH(2).Y = Men(No).P(2).Y - HBAtu

                Men(No).XH(3).X = Men(No).P(3).X - HBAtu
                Men(No).XH(3).Y = Men(No).P(3).Y
                Men(No).YH(3).X = Men(No).P(3).X
                Men(No).YH(3).Y = Men(No).P(3).Y - HBAtu
                Men(No).SH(3).X = Men(No).P(3).X - HBAtu
                Men(No).SH(3).Y = Men(No).P(3).Y - HBAtu
            ElseIf Men(No).Zo = 3 Then
                ' Zo = 3 moves the Zo = 2 treatment onto the edge P(2)–P(3), with the same dL and
                ' dH; P(0) and P(1) take plain offsets.
                dL = Abs(HBAtu / Cos(Radians(θ)))
                dH = Abs(HBAtu * Math.Tan(Radians(θ)))
                Men(No).XH(0).X = Men(No).P(0).X + HBAtu
                Men(No).XH(0).Y = Men(No).P(0).Y
                Men(No).YH(0).X = Men(No).P(0).X
                Men(No).YH(0).Y = Men(No).P(0).Y + HBAtu
                Men(No).SH(0).X = Men(No).P(0).X + HBAtu
                Men(No).SH(0).Y = Men(No).P(0).Y + HBAtu

                Men(No).XH(1).X = Men(No).P(1).X - HBAtu
                Men(No).XH(1).Y = Men(No).P(1).Y
                Men(No).YH(1).X = Men(No).P(1).X
                Men(No).YH(1).Y = Men(No).P(1).Y + HBAtu
                Men(No).SH(1).X = Men(No).P(1).X - HBAtu
                Men(No).SH(1).Y = Men(No).P(1).Y + HBAtu

                Men(No).XH(2).X = Men(No).P(2).X + HBAtu
                ' Following the top edge rightward from P(2) lowers y by dH, and YH(2) steps down
                ' dL, so SH(2) ends dL + dH below P(2).
                Men(No).XH(2).Y = Men(No).P(2).Y - dH
                Men(No).YH(2).X = Men(No).P(2).X
                Men(No).YH(2).Y = Men(No).P(2).Y - dL
                Men(No).SH(2).X = Men(No).P(2).X + HBAtu
                Men(No).SH(2).Y = Men(No).P(2).Y - dL - dH

                Men(No).XH(3).X = Men(No).P(3).X - HBAtu
                ' From P(3) the top edge is followed leftward, so y rises by dH while the vertical
                ' step still subtracts dL.
                Men(No).XH(3).Y = Men(No).P(3).Y + dH
                Men(No).YH(3).X = Men(No).P(3).X
                Men(No).YH(3).Y = Men(No).P(3).Y - dL
                Men(No).SH(3).X = Men(No).P(3).X - HBAtu
                Men(No).SH(3).Y = Men(No).P(3).Y - dL + dH

            ElseIf Men(No).Zo = 4 Then
                ' Zo = 4 writes only indices 0 to 2. The offsets at P(1) and P(2) follow one slant
                ' running up and left from P(1) toward P(2). dL and dH serve the P(1) end, where
                ' the slant meets the horizontal edge; dL2 and dH2 serve the P(2) end, where it
                ' meets the vertical edge.
                dL = Abs(HBAtu / Sin(Radians(θ)))
                dH = Abs(HBAtu / Math.Tan(Radians(θ)))
                ' For a 60° angle and HBAtu 100: dL ≈ 115.5, dH ≈ 57.7, dL2 = 200 and dH2 ≈ 173.2.
                ' With P(2) = (0, 1000) these give XH(2) = (100, 826.8), YH(2) = (0, 800) and
                ' SH(2) = (100, 626.8), which is 100 square to the slant.
                Dim dL2 As Double = Abs(HBAtu / Cos(Radians(θ)))
                Dim dH2 As Double = Abs(HBAtu * Math.Tan(Radians(θ)))

                Men(No).XH(0).X = Men(No).P(0).X + HBAtu
                Men(No).XH(0).Y = Men(No).P(0).Y
                Men(No).YH(0).X = Men(No).P(0).X
                Men(No).YH(0).Y = Men(No).P(0).Y + HBAtu
                Men(No).SH(0).X = Men(No).P(0).X + HBAtu
                Men(No).SH(0).Y = Men(No).P(0).Y + HBAtu

                Men(No).XH(1).X = Men(No).P(1).X - dL
                Men(No).XH(1).Y = Men(No).P(1).Y
                ' Here dH is subtracted, the opposite of Zo = 1, so going up from P(1) the slant
                ' leans left.
                Men(No).YH(1).X = Men(No).P(1).X - dH
                Men(No).YH(1).Y = Men(No).P(1).Y + HBAtu
                Men(No).SH(1).X = Men(No).P(1).X - dH - dL
                Men(No).SH(1).Y = Men(No).P(1).Y + HBAtu

                Men(No).XH(2).X = Men(No).P(2).X + HBAtu
                Men(No).XH(2).Y = Men(No).P(2).Y - dH2
                Men(No).YH(2).X = Men(No).P(2).X
                Men(No).YH(2).Y = Men(No).P(2).Y - dL2
                Men(No).SH(2).X = Men(No).P(2).X + HBAtu
                Men(No).SH(2).Y = Men(No).P(2).Y - dH2 - dL2

            ElseIf Men(No).Zo = 5 Then
                ' Zo = 5 also writes only indices 0 to 2. P(0) uses dL2 and dH2, moving up as it
                ' moves right; P(1) is a plain corner with +x, −y offsets; P(2) uses dL and dH,
                ' moving left as it moves down. The slant therefore runs between P(2) and P(0).
                dL = Abs(HBAtu / Sin(Radians(θ)))
                dH = Abs(HBAtu / Math.Tan(Radians(θ)))
                Dim dL2 As Double = Abs(HBAtu / Cos(Radians(θ)))
                Dim dH2 As Double = Abs(HBAtu * Math.Tan(Radians(θ)))

                Men(No).XH(0).X = Men(No).P(0).X + HBAtu
                Men(No).XH(0).Y = Men(No).P(0).Y + dH2
                Men(No).YH(0).X = Men(No).P(0).X
                Men(No).YH(0).Y = Men(No).P(0).Y + dL2
                Men(No).SH(0).X = Men(No).P(0).X + HBAtu
                Men(No).SH(0).Y = Men(No).P(0).Y + dL2 + dH2

                ' P(1) is offset +x and −y, the pattern used for P(2) in the four-point cases.
                Men(No).XH(1).X = Men(No).P(1).X + HBAtu
                Men(No).XH(1).Y = Men(No).P(1).Y
                Men(No).YH(1).X = Men(No).P(1).X
                Men(No).YH(1).Y = Men(No).P(1).Y - HBAtu
                Men(No).SH(1).X = Men(No).P(1).X + HBAtu
                Men(No).SH(1).Y = Men(No).P(1).Y - HBAtu

                ' P(2) follows the slant downward toward smaller x, so SH(2) lands at P(2).X − dH
                ' − dL.
                Men(No).XH(2).X = Men(No).P(2).X - dL
                Men(No).XH(2).Y = Men(No).P(2).Y
                Men(No).YH(2).X = Men(No).P(2).X - dH
                Men(No).YH(2).Y = Men(No).P(2).Y - HBAtu
                Men(No).SH(2).X = Men(No).P(2).X - dH - dL
                Men(No).SH(2).Y = Men(No).P(2).Y - HBAtu

            ElseIf Men(No).Zo = 6 Then
                ' Zo = 6 writes five points. P(0) to P(2) take plain offsets. P(3) uses dL and dH
                ' on a slant running down and right toward P(4). P(4) uses dL2 and dH2 where a
                ' vertical edge going down from it meets that slant.
                dL = Abs(HBAtu / Sin(Radians(θ)))
                dH = Abs(HBAtu / Math.Tan(Radians(θ)))
                Dim dL2 As Double = Abs(HBAtu / Cos(Radians(θ)))
                Dim dH2 As Double = Abs(HBAtu * Math.Tan(Radians(θ)))

                Men(No).XH(0).X = Men(No).P(0).X + HBAtu
                Men(No).XH(0).Y = Men(No).P(0).Y
                Men(No).YH(0).X = Men(No).P(0).X
                Men(No).YH(0).Y = Men(No).P(0).Y + HBAtu
                Men(No).SH(0).X = Men(No).P(0).X + HBAtu
                Men(No).SH(0).Y = Men(No).P(0).Y + HBAtu

                Men(No).XH(1).X = Men(No).P(1).X - HBAtu
                Men(No).XH(1).Y = Men(No).P(1).Y
                Men(No).YH(1).X = Men(No).P(1).X
                Men(No).YH(1).Y = Men(No).P(1).Y + HBAtu
                Men(No).SH(1).X = Men(No).P(1).X - HBAtu
                Men(No).SH(1).Y = Men(No).P(1).Y + HBAtu

                Men(No).XH(2).X = Men(No).P(2).X + HBAtu
                Men(No).XH(2).Y = Men(No).P(2).Y
                Men(No).YH(2).X = Men(No).P(2).X
                Men(No).YH(2).Y = Men(No).P(2).Y - HBAtu
                Men(No).SH(2).X = Men(No).P(2).X + HBAtu
                Men(No).SH(2).Y = Men(No).P(2).Y - HBAtu

                Men(No).XH(3).X = Men(No).P(3).X - dL
                Men(No).XH(3).Y = Men(No).P(3).Y
                ' YH(3) steps down the slant, so x grows by dH, and SH(3) sits at P(3).X − dL +
                ' dH.
                Men(No).YH(3).X = Men(No).P(3).X + dH
                Men(No).YH(3).Y = Men(No).P(3).Y - HBAtu
                Men(No).SH(3).X = Men(No).P(3).X - dL + dH
                Men(No).SH(3).Y = Men(No).P(3).Y - HBAtu

                Men(No).XH(4).X = Men(No).P(4).X - HBAtu
                ' From P(4), moving left along the slant raises y by dH2 while the vertical step
                ' drops dL2, giving SH(4).Y = P(4).Y − dL2 + dH2.
                Men(No).XH(4).Y = Men(No).P(4).Y + dH2
                Men(No).YH(4).X = Men(No).P(4).X
                Men(No).YH(4).Y = Men(No).P(4).Y - dL2
                Men(No).SH(4).X = Men(No).P(4).X - HBAtu
                Men(No).SH(4).Y = Men(No).P(4).Y - dL2 + dH2

            Else
                ' Any Zo not matched above, negative values included, lands here and gets five
                ' points: P(1) with the Zo = 1 style slant; P(0), P(2) and P(3) plain; and P(4)
                ' with dL2 and dH2, where a vertical edge going up from it meets a slant that
                ' drops to the left.
                dL = Abs(HBAtu / Sin(Radians(θ)))
                dH = Abs(HBAtu / Math.Tan(Radians(θ)))
                Dim dL2 As Double = Abs(HBAtu / Cos(Radians(θ)))
                Dim dH2 As Double = Abs(HBAtu * Math.Tan(Radians(θ)))

                Men(No).XH(0).X = Men(No).P(0).X + HBAtu
                Men(No).XH(0).Y = Men(No).P(0).Y
                Men(No).YH(0).X = Men(No).P(0).X
                Men(No).YH(0).Y = Men(No).P(0).Y + HBAtu
                Men(No).SH(0).X = Men(No).P(0).X + HBAtu
                Men(No).SH(0).Y = Men(No).P(0).Y + HBAtu

                ' Same P(1) formulas as Zo = 1, except that dL and dH here have passed through
                ' Abs.
                Men(No).XH(1).X = Men(No).P(1).X - dL
                Men(No).XH(1).Y = Men(No).P(1).Y
                Men(No).YH(1).X = Men(No).P(1).X + dH
                Men(No).YH(1).Y = Men(No).P(1).Y + HBAtu
                Men(No).SH(1).X = Men(No).P(1).X + dH - dL
                Men(No).SH(1).Y = Men(No).P(1).Y + HBAtu

                Men(No).XH(2).X = Men(No).P(2).X + HBAtu
                Men(No).XH(2).Y = Men(No).P(2).Y
                Men(No).YH(2).X = Men(No).P(2).X
                Men(No).YH(2).Y = Men(No).P(2).Y - HBAtu
                Men(No).SH(2).X = Men(No).P(2).X + HBAtu
                Men(No).SH(2).Y = Men(No).P(2).Y - HBAtu

                ' P(3) is a plain corner here, unlike in Zo = 1 and Zo = 6.
                Men(No).XH(3).X = Men(No).P(3).X - HBAtu
                Men(No).XH(3).Y = Men(No).P(3).Y
                Men(No).YH(3).X = Men(No).P(3).X
                Men(No).YH(3).Y = Men(No).P(3).Y - HBAtu
                Men(No).SH(3).X = Men(No).P(3).X - HBAtu
                Men(No).SH(3).Y = Men(No).P(3).Y - HBAtu

                Men(No).XH(4).X = Men(No).P(4).X - HBAtu
                ' With 60° and HBAtu 100, SH(4) ends only 26.8 above P(4), because the 200
                ' vertical step is mostly cancelled by the 173.2 drop along the slant.
                Men(No).XH(4).Y = Men(No).P(4).Y - dH2
                Men(No).YH(4).X = Men(No).P(4).X
                Men(No).YH(4).Y = Men(No).P(4).Y + dL2
                Men(No).SH(4).X = Men(No).P(4).X - HBAtu
                Men(No).SH(4).Y = Men(No).P(4).Y + dL2 - dH2
            End If

        Else
            '----側桁及びバラスト軌道
            If Men(No).Type = 1 Then


                ' Type 1 outward pass: each corner starts from SH(i), which this branch only
                ' reads, so an HBSw = 0 call for the same entry must run first. Every forward
                ' offset is applied in reverse, so with the same Zo, HBAtu and θ each index ends
                ' with XH_B = YH, YH_B = XH, SH_B = SH and P_B = P. Example for Zo = 0: SH(0) =
                ' (100, 100) and HBAtu 100 give XH_B(0) = (0, 100), YH_B(0) = (100, 0) and P_B(0)
                ' = (0, 0).
                If Men(No).Zo = 0 Then
                    Men(No).XH_B(0, BalSw).X = Men(No).SH(0).X - HBAtu
                    Men(No).XH_B(0, BalSw).Y = Men(No).SH(0).Y
                    Men(No).YH_B(0, BalSw).X = Men(No).SH(0).X
                    Men(No).YH_B(0, BalSw).Y = Men(No).SH(0).Y - HBAtu
                    ' SH_B(i) takes the same coordinates as SH(i), the fixed corner from which the
                    ' other three outward points are measured.
                    Men(No).SH_B(0, BalSw) = Men(No).SH(0)
                    Men(No).P_B(0, BalSw).X = Men(No).SH(0).X - HBAtu
                    Men(No).P_B(0, BalSw).Y = Men(No).SH(0).Y - HBAtu

                    Men(No).XH_B(1, BalSw).X = Men(No).SH(1).X + HBAtu
                    Men(No).XH_B(1, BalSw).Y = Men(No).SH(1).Y
                    Men(No).YH_B(1, BalSw).X = Men(No).SH(1).X
                    Men(No).YH_B(1, BalSw).Y = Men(No).SH(1).Y - HBAtu
                    Men(No).SH_B(1, BalSw) = Men(No).SH(1)
                    Men(No).P_B(1, BalSw).X = Men(No).SH(1).X + HBAtu
                    Men(No).P_B(1, BalSw).Y = Men(No).SH(1).Y - HBAtu

                    ' At indices 2 and 3 the outward y step is +HBAtu, reversing the −HBAtu of the
                    ' forward pass.
                    Men(No).XH_B(2, BalSw).X = Men(No).SH(2).X - HBAtu
                    Men(No).XH_B(2, BalSw).Y = Men(No).SH(2).Y
                    Men(No).YH_B(2, BalSw).X = Men(No).SH(2).X
                    Men(No).YH_B(2, BalSw).Y = Men(No).SH(2).Y + HBAtu
                    Men(No).SH_B(2, BalSw) = Men(No).SH(2)
                    Men(No).P_B(2, BalSw).X = Men(No).SH(2).X - HBAtu
                    Men(No).P_B(2, BalSw).Y = Men(No).SH(2).Y + HBAtu

                    Men(No).XH_B(3, BalSw).X = Men(No).SH(3).X + HBAtu
                    Men(No).XH_B(3, BalSw).Y = Men(No).SH(3).Y
                    Men(No).YH_B(3, BalSw).X = Men(No).SH(3).X
                    Men(No).YH_B(3, BalSw).Y = Men(No).SH(3).Y + HBAtu
                    Men(No).SH_B(3, BalSw) = Men(No).SH(3)
                    Men(No).P_B(3, BalSw).X = Men(No).SH(3).X + HBAtu
                    Men(No).P_B(3, BalSw).Y = Men(No).SH(3).Y + HBAtu

                ElseIf Men(No).Zo = 1 Then
                    ' dL and dH are recomputed from the current θ without Abs, as in the forward
                    ' Zo = 1 branch. If θ has changed since the forward call, P_B(1) and P_B(3) no
                    ' longer coincide with P(1) and P(3).
                    dL = HBAtu / Sin(Radians(θ))
                    dH = HBAtu / Math.Tan(Radians(θ))

                    Men(No).XH_B(0, BalSw).X = Men(No).SH(0).X - HBAtu
                    Men(No).XH_B(0, BalSw).Y = Men(No).SH(0).Y
                    Men(No).YH_B(0, BalSw).X = Men(No).SH(0).X
                    Men(No).YH_B(0, BalSw).Y = Men(No).SH(0).Y - HBAtu
                    Men(No).SH_B(0, BalSw) = Men(No).SH(0)
                    Men(No).P_B(0, BalSw).X = Men(No).SH(0).X - HBAtu
                    Men(No).P_B(0, BalSw).Y = Men(No).SH(0).Y - HBAtu

                    Men(No).XH_B(1, BalSw).X = Men(No).SH(1).X + dL
                    Men(No).XH_B(1, BalSw).Y = Men(No).SH(1).Y
                    Men(No).YH_B(1, BalSw).X = Men(No).SH(1).X - dH
                    Men(No).YH_B(1, BalSw).Y = Men(No).SH(1).Y - HBAtu
                    Men(No).SH_B(1, BalSw) = Men(No).SH(1)
                    ' Trace with the 60° example: SH(1) = (942.3, 100) gives XH_B(1) = (1057.7,
                    ' 100), YH_B(1) = (884.5, 0) and P_B(1) = (1000, 0), which is the original
                    ' P(1).
                    Men(No).P_B(1, BalSw).X = Men(No).SH(1).X - dH + dL
                    Men(No).P_B(1, BalSw).Y = Men(No).SH(1).Y - HBAtu

                    Men(No).XH_B(2, BalSw).X = Men(No).SH(2).X - HBAtu
                    Men(No).XH_B(2, BalSw).Y = Men(No).SH(2).Y
                    Men(No).YH_B(2, BalSw).X = Men(No).SH(2).X
                    Men(No).YH_B(2, BalSw).Y = Men(No).SH(2).Y + HBAtu
                    Men(No).SH_B(2, BalSw) = Men(No).SH(2)
                    Men(No).P_B(2, BalSw).X = Men(No).SH(2).X - HBAtu
                    Men(No).P_B(2, BalSw).Y = Men(No).SH(2).Y + HBAtu

                    Men(No).XH_B(3, BalSw).X = Men(No).SH(3).X + dL
                    Men(No).XH_B(3, BalSw).Y = Men(No).SH(3).Y
                    Men(No).YH_B(3, BalSw).X = Men(No).SH(3).X + dH
                    Men(No).YH_B(3, BalSw).Y = Men(No).SH(3).Y + HBAtu
                    Men(No).SH_B(3, BalSw) = Men(No).SH(3)
                    ' P_B(3) undoes the forward −dH − dL on x and −HBAtu on y.
                    Men(No).P_B(3, BalSw).X = Men(No).SH(3).X + dH + dL
                    Men(No).P_B(3, BalSw).Y = Men(No).SH(3).Y + HBAtu

                ElseIf Men(No).Zo = 2 Then
                    ' Zo = 2 outward: at indices 0 and 1 the slant steps are undone, dL downward
                    ' and dH along the bottom slant.
                    dL = Abs(HBAtu / Cos(Radians(θ)))
                    dH = Abs(HBAtu * Math.Tan(Radians(θ)))

                    Men(No).XH_B(0, BalSw).X = Men(No).SH(0).X - HBAtu
                    Men(No).XH_B(0, BalSw).Y = Men(No).SH(0).Y - dH
                    Men(No).YH_B(0, BalSw).X = Men(No).SH(0).X
                    Men(No).YH_B(0, BalSw).Y = Men(No).SH(0).Y - dL
                    Men(No).SH_B(0, BalSw) = Men(No).SH(0)
                    Men(No).P_B(0, BalSw).X = Men(No).SH(0).X - HBAtu
                    ' With the 30° example, SH(0) = (100, 173.2) gives P_B(0).Y = 173.2 − 57.7 −
                    ' 115.5 = 0, so P_B(0) = (0, 0).
                    Men(No).P_B(0, BalSw).Y = Men(No).SH(0).Y - dH - dL

                    Men(No).XH_B(1, BalSw).X = Men(No).SH(1).X + HBAtu
                    Men(No).XH_B(1, BalSw).Y = Men(No).SH(1).Y + dH
                    Men(No).YH_B(1, BalSw).X = Men(No).SH(1).X
                    Men(No).YH_B(1, BalSw).Y = Men(No).SH(1).Y - dL
                    Men(No).SH_B(1, BalSw) = Men(No).SH(1)
                    Men(No).P_B(1, BalSw).X = Men(No).SH(1).X + HBAtu
                    Men(No).P_B(1, BalSw).Y = Men(No).SH(1).Y + dH - dL

                    Men(No).XH_B(2, BalSw).X = Men(No).SH(2).X - HBAtu
                    Men(No).XH_B(2, BalSw).Y = Men(No).SH(2).Y
                    Men(No).YH_B(2, BalSw).X = Men(No).SH(2).X
                    Men(No).YH_B(2, BalSw).Y = Men(No).SH(2).Y + HBAtu
                    Men(No).SH_B(2, BalSw) = Men(No).SH(2)
                    Men(No).P_B(2, BalSw).X = Men(No).SH(2).X - HBAtu
                    Men(No).P_B(2, BalSw).Y = Men(No).SH(2).Y + HBAtu

                    Men(No).XH_B(3, BalSw).X = Men(No).SH(3).X + HBAtu
                    Men(No).XH_B(3, BalSw).Y = Men(No).SH(3).Y
                    Men(No).YH_B(3, BalSw).X = Men(No).SH(3).X
                    Men(No).YH_B(3, BalSw).Y = Men(No).SH(3).Y - HBAtu
                    Men(No).SH_B(3, BalSw) = Men(No).SH(3)
                    Men(No).P_B(3, BalSw).X = Men(No).SH(3).X + HBAtu
                    Men(No).P_B(3, BalSw).Y = Men(No).SH(3).Y + HBAtu

                ElseIf Men(No).Zo = 3 Then
                    ' Zo = 3 outward: indices 0 and 1 reverse the plain offsets, while indices 2
                    ' and 3 step back up by dL and across the top slant by dH.
                    dL = Abs(HBAtu / Cos(Radians(θ)))
                    dH = Abs(HBAtu * Math.Tan(Radians(θ)))

                    Men(No).XH_B(0, BalSw).X = Men(No).SH(0).X - HBAtu
                    Men(No).XH_B(0, BalSw).Y = Men(No).SH(0).Y
                    Men(No).YH_B(0, BalSw).X = Men(No).SH(0).X
                    Men(No).YH_B(0, BalSw).Y = Men(No).SH(0).Y - HBAtu
                    Men(No).SH_B(0, BalSw) = Men(No).SH(0)
                    Men(No).P_B(0, BalSw).X = Men(No).SH(0).X - HBAtu
                    Men(No).P_B(0, BalSw).Y = Men(No).SH(0).Y - HBAtu

                    Men(No).XH_B(1, BalSw).X = Men(No).SH(1).X + HBAtu
                    Men(No).XH_B(1, BalSw).Y = Men(No).SH(1).Y
                    Men(No).YH_B(1, BalSw).X = Men(No).SH(1).X
                    Men(No).YH_B(1, BalSw).Y = Men(No).SH(1).Y - HBAtu
                    Men(No).SH_B(1, BalSw) = Men(No).SH(1)
                    Men(No).P_B(1, BalSw).X = Men(No).SH(1).X + HBAtu
                    Men(No).P_B(1, BalSw).Y = Men(No).SH(1).Y - HBAtu

                    Men(No).XH_B(2, BalSw).X = Men(No).SH(2).X - HBAtu
                    Men(No).XH_B(2, BalSw).Y = Men(No).SH(2).Y + dH
                    Men(No).YH_B(2, BalSw).X = Men(No).SH(2).X
                    Men(No).YH_B(2, BalSw).Y = Men(No).SH(2).Y + dL
                    Men(No).SH_B(2, BalSw) = Men(No).SH(2)
                    Men(No).P_B(2, BalSw).X = Men(No).SH(2).X - HBAtu
                    Men(No).P_B(2, BalSw).Y = Men(No).SH(2).Y + dH + dL

                    Men(No).XH_B(3, BalSw).X = Men(No).SH(3).X + HBAtu
                    Men(No).XH_B(3, BalSw).Y = Men(No).SH(3).Y - dH
                    Men(No).YH_B(3, BalSw).X = Men(No).SH(3).X
                    Men(No).YH_B(3, BalSw).Y = Men(No).SH(3).Y + dL
                    Men(No).SH_B(3, BalSw) = Men(No).SH(3)
                    Men(No).P_B(3, BalSw).X = Men(No).SH(3).X + HBAtu
                    Men(No).P_B(3, BalSw).Y = Men(No).SH(3).Y - dH + dL

                ElseIf Men(No).Zo = 4 Then
                    ' Like its forward branch, Zo = 4 writes indices 0 to 2 only; dL and dH serve
                    ' index 1, and dL2 and dH2 serve index 2.
                    dL = Abs(HBAtu / Sin(Radians(θ)))
                    dH = Abs(HBAtu / Math.Tan(Radians(θ)))
                    Dim dL2 As Double = Abs(HBAtu / Cos(Radians(θ)))
                    Dim dH2 As Double = Abs(HBAtu * Math.Tan(Radians(θ)))

                    Men(No).XH_B(0, BalSw).X = Men(No).SH(0).X - HBAtu
                    Men(No).XH_B(0, BalSw).Y = Men(No).SH(0).Y
                    Men(No).YH_B(0, BalSw).X = Men(No).SH(0).X
                    Men(No).YH_B(0, BalSw).Y = Men(No).SH(0).Y - HBAtu
                    Men(No).SH_B(0, BalSw) = Men(No).SH(0)
                    Men(No).P_B(0, BalSw).X = Men(No).SH(0).X - HBAtu
                    Men(No).P_B(0, BalSw).Y = Men(No).SH(0).Y - HBAtu

                    Men(No).XH_B(1, BalSw).X = Men(No).SH(1).X + dL
                    Men(No).XH_B(1, BalSw).Y = Men(No).SH(1).Y
                    Men(No).YH_B(1, BalSw).X = Men(No).SH(1).X + dH
                    Men(No).YH_B(1, BalSw).Y = Men(No).SH(1).Y - HBAtu
                    Men(No).SH_B(1, BalSw) = Men(No).SH(1)
                    Men(No).P_B(1, BalSw).X = Men(No).SH(1).X + dL + dH
                    Men(No).P_B(1, BalSw).Y = Men(No).SH(1).Y - HBAtu

                    Men(No).XH_B(2, BalSw).X = Men(No).SH(2).X - HBAtu
                    Men(No).XH_B(2, BalSw).Y = Men(No).SH(2).Y + dH2
                    Men(No).YH_B(2, BalSw).X = Men(No).SH(2).X
                    Men(No).YH_B(2, BalSw).Y = Men(No).SH(2).Y + dL2
                    Men(No).SH_B(2, BalSw) = Men(No).SH(2)
                    Men(No).P_B(2, BalSw).X = Men(No).SH(2).X - HBAtu
                    ' With the 60° example, SH(2) = (100, 626.8) gives P_B(2) = (0, 1000), back on
                    ' P(2).
                    Men(No).P_B(2, BalSw).Y = Men(No).SH(2).Y + dH2 + dL2

                ElseIf Men(No).Zo = 5 Then
                    ' Zo = 5 outward covers indices 0 to 2: index 0 reverses the dL2/dH2 steps,
                    ' index 1 the plain +x, −y corner, and index 2 the dL/dH steps.
                    dL = Abs(HBAtu / Sin(Radians(θ)))
                    dH = Abs(HBAtu / Math.Tan(Radians(θ)))
                    Dim dL2 As Double = Abs(HBAtu / Cos(Radians(θ)))
                    Dim dH2 As Double = Abs(HBAtu * Math.Tan(Radians(θ)))

                    Men(No).XH_B(0, BalSw).X = Men(No).SH(0).X - HBAtu
                    Men(No).XH_B(0, BalSw).Y = Men(No).SH(0).Y - dH2
                    Men(No).YH_B(0, BalSw).X = Men(No).SH(0).X
                    Men(No).YH_B(0, BalSw).Y = Men(No).SH(0).Y - dL2
                    Men(No).SH_B(0, BalSw) = Men(No).SH(0)
                    Men(No).P_B(0, BalSw).X = Men(No).SH(0).X - HBAtu
                    Men(No).P_B(0, BalSw).Y = Men(No).SH(0).Y - dH2 - dL2

                    Men(No).XH_B(1, BalSw).X = Men(No).SH(1).X - HBAtu
                    Men(No).XH_B(1, BalSw).Y = Men(No).SH(1).Y
                    Men(No).YH_B(1, BalSw).X = Men(No).SH(1).X
                    Men(No).YH_B(1, BalSw).Y = Men(No).SH(1).Y + HBAtu
                    Men(No).SH_B(1, BalSw) = Men(No).SH(1)
                    Men(No).P_B(1, BalSw).X = Men(No).SH(1).X - HBAtu
                    Men(No).P_B(1, BalSw).Y = Men(No).SH(1).Y + HBAtu

                    Men(No).XH_B(2, BalSw).X = Men(No).SH(2).X + dL
                    Men(No).XH_B(2, BalSw).Y = Men(No).SH(2).Y
                    Men(No).YH_B(2, BalSw).X = Men(No).SH(2).X + dH
                    Men(No).YH_B(2, BalSw).Y = Men(No).SH(2).Y + HBAtu
                    Men(No).SH_B(2, BalSw) = Men(No).SH(2)
                    Men(No).P_B(2, BalSw).X = Men(No).SH(2).X + dL + dH
                    Men(No).P_B(2, BalSw).Y = Men(No).SH(2).Y + HBAtu

                ElseIf Men(No).Zo = 6 Then
                    ' Zo = 6 outward covers five indices: 0 to 2 plain, 3 reversing dL and dH, and
                    ' 4 reversing dL2 and dH2.
                    dL = Abs(HBAtu / Sin(Radians(θ)))
                    dH = Abs(HBAtu / Math.Tan(Radians(θ)))
                    Dim dL2 As Double = Abs(HBAtu / Cos(Radians(θ)))
                    Dim dH2 As Double = Abs(HBAtu * Math.Tan(Radians(θ)))

                    Men(No).XH_B(0, BalSw).X = Men(No).SH(0).X - HBAtu
                    Men(No).XH_B(0, BalSw).Y = Men(No).SH(0).Y
                    Men(No).YH_B(0, BalSw).X = Men(No).SH(0).X
                    Men(No).YH_B(0, BalSw).Y = Men(No).SH(0).Y - HBAtu
                    Men(No).SH_B(0, BalSw) = Men(No).SH(0)
                    Men(No).P_B(0, BalSw).X = Men(No).SH(0).X - HBAtu
                    Men(No).P_B(0, BalSw).Y = Men(No).SH(0).Y - HBAtu

                    Men(No).XH_B(1, BalSw).X = Men(No).SH(1).X + HBAtu
                    Men(No).XH_B(1, BalSw).Y = Men(No).SH(1).Y
                    Men(No).YH_B(1, BalSw).X = Men(No).SH(1).X
                    Men(No).YH_B(1, BalSw).Y = Men(No).SH(1).Y - HBAtu
                    Men(No).SH_B(1, BalSw) = Men(No).SH(1)
                    Men(No).P_B(1, BalSw).X = Men(No).SH(1).X + HBAtu
                    Men(No).P_B(1, BalSw).Y = Men(No).SH(1).Y - HBAtu

                    Men(No).XH_B(2, BalSw).X = Men(No).SH(2).X - HBAtu
                    Men(No).XH_B(2, BalSw).Y = Men(No).SH(2).Y
                    Men(No).YH_B(2, BalSw).X = Men(No).SH(2).X
                    Men(No).YH_B(2, BalSw).Y = Men(No).SH(2).Y + HBAtu
                    Men(No).SH_B(2, BalSw) = Men(No).SH(2)
                    Men(No).P_B(2, BalSw).X = Men(No).SH(2).X - HBAtu
                    Men(No).P_B(2, BalSw).Y = Men(No).SH(2).Y + HBAtu

                    Men(No).XH_B(3, BalSw).X = Men(No).SH(3).X + dL
                    Men(No).XH_B(3, BalSw).Y = Men(No).SH(3).Y
                    Men(No).YH_B(3, BalSw).X = Men(No).SH(3).X - dH
                    Men(No).YH_B(3, BalSw).Y = Men(No).SH(3).Y + HBAtu
                    Men(No).SH_B(3, BalSw) = Men(No).SH(3)
                    Men(No).P_B(3, BalSw).X = Men(No).SH(3).X + dL - dH
                    Men(No).P_B(3, BalSw).Y = Men(No).SH(3).Y + HBAtu

                    Men(No).XH_B(4, BalSw).X = Men(No).SH(4).X + HBAtu
                    Men(No).XH_B(4, BalSw).Y = Men(No).SH(4).Y - dH2
                    Men(No).YH_B(4, BalSw).X = Men(No).SH(4).X
                    Men(No).YH_B(4, BalSw).Y = Men(No).SH(4).Y + dL2
                    Men(No).SH_B(4, BalSw) = Men(No).SH(4)
                    Men(No).P_B(4, BalSw).X = Men(No).SH(4).X + HBAtu
                    ' With 60° and HBAtu 100, P_B(4).Y = SH(4).Y + 200 − 173.2, undoing the
                    ' forward −26.8.
                    Men(No).P_B(4, BalSw).Y = Men(No).SH(4).Y + dL2 - dH2

                Else
                    ' Any other Zo gets five outward corners, as in the forward pass: index 1
                    ' reverses the Zo = 1 style slant, and index 4 reverses the dL2/dH2 steps.
                    dL = Abs(HBAtu / Sin(Radians(θ)))
                    dH = Abs(HBAtu / Math.Tan(Radians(θ)))
                    Dim dL2 As Double = Abs(HBAtu / Cos(Radians(θ)))
                    Dim dH2 As Double = Abs(HBAtu * Math.Tan(Radians(θ)))

                    Men(No).XH_B(0, BalSw).X = Men(No).SH(0).X - HBAtu
                    Men(No).XH_B(0, BalSw).Y = Men(No).SH(0).Y
                    Men(No).YH_B(0, BalSw).X = Men(No).SH(0).X
                    Men(No).YH_B(0, BalSw).Y = Men(No).SH(0).Y - HBAtu
                    Men(No).SH_B(0, BalSw) = Men(No).SH(0)
                    Men(No).P_B(0, BalSw).X = Men(No).SH(0).X - HBAtu
                    Men(No).P_B(0, BalSw).Y = Men(No).SH(0).Y - HBAtu

                    Men(No).XH_B(1, BalSw).X = Men(No).SH(1).X + dL
                    Men(No).XH_B(1, BalSw).Y = Men(No).SH(1).Y
                    Men(No).YH_B(1, BalSw).X = Men(No).SH(1).X - dH
                    Men(No).YH_B(1, BalSw).Y = Men(No).SH(1).Y - HBAtu
                    Men(No).SH_B(1, BalSw) = Men(No).SH(1)
                    Men(No).P_B(1, BalSw).X = Men(No).SH(1).X - dH + dL
                    Men(No).P_B(1, BalSw).Y = Men(No).SH(1).Y - HBAtu

                    Men(No).XH_B(2, BalSw).X = Men(No).SH(2).X - HBAtu
                    Men(No).XH_B(2, BalSw).Y = Men(No).SH(2).Y
                    Men(No).YH_B(2, BalSw).X = Men(No).SH(2).X
                    Men(No).YH_B(2, BalSw).Y = Men(No).SH(2).Y + HBAtu
                    Men(No).SH_B(2, BalSw) = Men(No).SH(2)
                    Men(No).P_B(2, BalSw).X = Men(No).SH(2).X - HBAtu
                    Men(No).P_B(2, BalSw).Y = Men(No).SH(2).Y + HBAtu

                    Men(No).XH_B(3, BalSw).X = Men(No).SH(3).X + HBAtu
                    Men(No).XH_B(3, BalSw).Y = Men(No).SH(3).Y
                    Men(No).YH_B(3, BalSw).X = Men(No).SH(3).X
                    Men(No).YH_B(3, BalSw).Y = Men(No).SH(3).Y + HBAtu
                    Men(No).SH_B(3, BalSw) = Men(No).SH(3)
                    Men(No).P_B(3, BalSw).X = Men(No).SH(3).X + HBAtu
                    Men(No).P_B(3, BalSw).Y = Men(No).SH(3).Y + HBAtu

                    Men(No).XH_B(4, BalSw).X = Men(No).SH(4).X + HBAtu
                    Men(No).XH_B(4, BalSw).Y = Men(No).SH(4).Y + dH2
                    Men(No).YH_B(4, BalSw).X = Men(No).SH(4).X
                    Men(No).YH_B(4, BalSw).Y = Men(No).SH(4).Y - dL2
                    Men(No).SH_B(4, BalSw) = Men(No).SH(4)
                    Men(No).P_B(4, BalSw).X = Men(No).SH(4).X + HBAtu
                    ' P_B(4).Y = SH(4).Y − dL2 + dH2 undoes the forward + dL2 − dH2.
                    Men(No).P_B(4, BalSw).Y = Men(No).SH(4).Y - dL2 + dH2
                End If


                '----中桁
            ElseIf Men(No).Type = 4 Then
                ' Type 4 handles only Zo 0 and 1. For any other Zo, and for any Type other than 1
                ' or 4, the outward pass writes nothing and the _B arrays keep their earlier
                ' contents. ZoAA decides which pair of corners gets the full outward offset.
                If Men(No).ZoAA <> 1 Then
                    ' With ZoAA not 1, indices 0 and 1 get only a horizontal step, and indices 2
                    ' and 3 get the full reverse offsets used for Type 1.
                    If Men(No).Zo = 0 Then
                        Men(No).XH_B(0, BalSw).X = Men(No).SH(0).X - HBAtu
                        Men(No).XH_B(0, BalSw).Y = Men(No).SH(0).Y
                        ' YH_B(0) is SH(0) itself, so this corner has no vertical step; its four
                        ' points reduce to two, SH(0) and a point HBAtu to its left.
                        Men(No).YH_B(0, BalSw) = Men(No).SH(0)
                        Men(No).SH_B(0, BalSw) = Men(No).SH(0)
                        ' This copy must follow the XH_B(0) assignments above; placed earlier, it
                        ' would take whatever XH_B(0) held before.
                        Men(No).P_B(0, BalSw) = Men(No).XH_B(0, BalSw)

                        Men(No).XH_B(1, BalSw).X = Men(No).SH(1).X + HBAtu
                        Men(No).XH_B(1, BalSw).Y = Men(No).SH(1).Y
                        Men(No).YH_B(1, BalSw) = Men(No).SH(1)
                        Men(No).SH_B(1, BalSw) = Men(No).SH(1)
                        Men(No).P_B(1, BalSw) = Men(No).XH_B(1, BalSw)

                        ' Indices 2 and 3 take the full outward offsets, the same as Type 1 with
                        ' Zo = 0.
                        Men(No).XH_B(2, BalSw).X = Men(No).SH(2).X - HBAtu
                        Men(No).XH_B(2, BalSw).Y = Men(No).SH(2).Y
                        Men(No).YH_B(2, BalSw).X = Men(No).SH(2).X
                        Men(No).YH_B(2, BalSw).Y = Men(No).SH(2).Y + HBAtu
                        Men(No).SH_B(2, BalSw) = Men(No).SH(2)
                        Men(No).P_B(2, BalSw).X = Men(No).SH(2).X - HBAtu
                        Men(No).P_B(2, BalSw).Y = Men(No).SH(2).Y + HBAtu

                        Men(No).XH_B(3, BalSw).X = Men(No).SH(3).X + HBAtu
                        Men(No).XH_B(3, BalSw).Y = Men(No).SH(3).Y
                        Men(No).YH_B(3, BalSw).X = Men(No).SH(3).X
                        Men(No).YH_B(3, BalSw).Y = Men(No).SH(3).Y + HBAtu
                        Men(No).SH_B(3, BalSw) = Men(No).SH(3)
                        Men(No).P_B(3, BalSw).X = Men(No).SH(3).X + HBAtu
                        Men(No).P_B(3, BalSw).Y = Men(No).SH(3).Y + HBAtu

                    ElseIf Men(No).Zo = 1 Then
                        ' For Zo = 1 the horizontal step at index 1 becomes dL, while index 3 uses
                        ' the full slant reversal as in Type 1.
                        dL = HBAtu / Sin(Radians(θ))
                        dH = HBAtu / Math.Tan(Radians(θ))

                        Men(No).XH_B(0, BalSw).X = Men(No).SH(0).X - HBAtu
                        Men(No).XH_B(0, BalSw).Y = Men(No).SH(0).Y
                        Men(No).YH_B(0, BalSw) = Men(No).SH(0)
                        Men(No).SH_B(0, BalSw) = Men(No).SH(0)
                        Men(No).P_B(0, BalSw) = Men(No).XH_B(0, BalSw)

                        ' With the 60° example, SH(1) = (942.3, 100) gives XH_B(1) = P_B(1) =
                        ' (1057.7, 100), while YH_B(1) stays at SH(1).
                        Men(No).XH_B(1, BalSw).X = Men(No).SH(1).X + dL
                        Men(No).XH_B(1, BalSw).Y = Men(No).SH(1).Y
                        Men(No).YH_B(1, BalSw) = Men(No).SH(1)
                        Men(No).SH_B(1, BalSw) = Men(No).SH(1)
                        Men(No).P_B(1, BalSw) = Men(No).XH_B(1, BalSw)

                        Men(No).XH_B(2, BalSw).X = Men(No).SH(2).X - HBAtu
                        Men(No).XH_B(2, BalSw).Y = Men(No).SH(2).Y
                        Men(No).YH_B(2, BalSw).X = Men(No).SH(2).X
                        Men(No).YH_B(2, BalSw).Y = Men(No).SH(2).Y + HBAtu
                        Men(No).SH_B(2, BalSw) = Men(No).SH(2)
                        Men(No).P_B(2, BalSw).X = Men(No).SH(2).X - HBAtu
                        Men(No).P_B(2, BalSw).Y = Men(No).SH(2).Y + HBAtu

                        Men(No).XH_B(3, BalSw).X = Men(No).SH(3).X + dL
                        Men(No).XH_B(3, BalSw).Y = Men(No).SH(3).Y
                        Men(No).YH_B(3, BalSw).X = Men(No).SH(3).X + dH
                        Men(No).YH_B(3, BalSw).Y = Men(No).SH(3).Y + HBAtu
                        Men(No).SH_B(3, BalSw) = Men(No).SH(3)
                        Men(No).P_B(3, BalSw).X = Men(No).SH(3).X + dH + dL
                        Men(No).P_B(3, BalSw).Y = Men(No).SH(3).Y + HBAtu
                    End If
                Else '中桁AA

                    ' ZoAA = 1 swaps the roles: indices 0 and 1 get the full outward offsets, and
                    ' indices 2 and 3 only the horizontal step, with YH_B = SH and P_B = XH_B.
                    If Men(No).Zo = 0 Then
                        Men(No).XH_B(0, BalSw).X = Men(No).SH(0).X - HBAtu
                        Men(No).XH_B(0, BalSw).Y = Men(No).SH(0).Y
                        Men(No).YH_B(0, BalSw).X = Men(No).SH(0).X
                        Men(No).YH_B(0, BalSw).Y = Men(No).SH(0).Y - HBAtu
                        Men(No).SH_B(0, BalSw) = Men(No).SH(0)
                        Men(No).P_B(0, BalSw).X = Men(No).SH(0).X - HBAtu
                        Men(No).P_B(0, BalSw).Y = Men(No).SH(0).Y - HBAtu

                        Men(No).XH_B(1, BalSw).X = Men(No).SH(1).X + HBAtu
                        Men(No).XH_B(1, BalSw).Y = Men(No).SH(1).Y
                        Men(No).YH_B(1, BalSw).X = Men(No).SH(1).X
                        Men(No).YH_B(1, BalSw).Y = Men(No).SH(1).Y - HBAtu
                        Men(No).SH_B(1, BalSw) = Men(No).SH(1)
                        Men(No).P_B(1, BalSw).X = Men(No).SH(1).X + HBAtu
                        Men(No).P_B(1, BalSw).Y = Men(No).SH(1).Y - HBAtu

                        Men(No).XH_B(2, BalSw).X = Men(No).SH(2).X - HBAtu
                        Men(No).XH_B(2, BalSw).Y = Men(No).SH(2).Y
                        Men(No).YH_B(2, BalSw) = Men(No).SH(2)
                        Men(No).SH_B(2, BalSw) = Men(No).SH(2)
                        Men(No).P_B(2, BalSw) = Men(No).XH_B(2, BalSw)

                        Men(No).XH_B(3, BalSw).X = Men(No).SH(3).X + HBAtu
                        Men(No).XH_B(3, BalSw).Y = Men(No).SH(3).Y
                        Men(No).YH_B(3, BalSw) = Men(No).SH(3)
                        Men(No).SH_B(3, BalSw) = Men(No).SH(3)
                        Men(No).P_B(3, BalSw) = Men(No).XH_B(3, BalSw)

                    ElseIf Men(No).Zo = 1 Then
                        ' Here index 1 gets the full dL/dH reversal, and index 3 only the dL step
                        ' to the right, the reverse of the ZoAA-not-1 case.
                        dL = HBAtu / Sin(Radians(θ))
                        dH = HBAtu / Math.Tan(Radians(θ))

                        Men(No).XH_B(0, BalSw).X = Men(No).SH(0).X - HBAtu
                        Men(No).XH_B(0, BalSw).Y = Men(No).SH(0).Y
                        Men(No).YH_B(0, BalSw).X = Men(No).SH(0).X
                        Men(No).YH_B(0, BalSw).Y = Men(No).SH(0).Y - HBAtu
                        Men(No).SH_B(0, BalSw) = Men(No).SH(0)
                        Men(No).P_B(0, BalSw).X = Men(No).SH(0).X - HBAtu
                        Men(No).P_B(0, BalSw).Y = Men(No).SH(0).Y - HBAtu

                        Men(No).XH_B(1, BalSw).X = Men(No).SH(1).X + dL
                        Men(No).XH_B(1, BalSw).Y = Men(No).SH(1).Y
                        Men(No).YH_B(1, BalSw).X = Men(No).SH(1).X - dH
                        Men(No).YH_B(1, BalSw).Y = Men(No).SH(1).Y - HBAtu
                        Men(No).SH_B(1, BalSw) = Men(No).SH(1)
                        Men(No).P_B(1, BalSw).X = Men(No).SH(1).X - dH + dL
                        Men(No).P_B(1, BalSw).Y = Men(No).SH(1).Y - HBAtu

                        Men(No).XH_B(2, BalSw).X = Men(No).SH(2).X - HBAtu
                        Men(No).XH_B(2, BalSw).Y = Men(No).SH(2).Y
                        Men(No).YH_B(2, BalSw) = Men(No).SH(2)
                        Men(No).SH_B(2, BalSw) = Men(No).SH(2)
                        Men(No).P_B(2, BalSw) = Men(No).XH_B(2, BalSw)

                        ' For a 60° angle and HBAtu 100, XH_B(3) and P_B(3) both sit dL ≈ 115.5 to
                        ' the right of SH(3), and YH_B(3) stays on SH(3).
                        Men(No).XH_B(3, BalSw).X = Men(No).SH(3).X + dL
                        Men(No).XH_B(3, BalSw).Y = Men(No).SH(3).Y
                        Men(No).YH_B(3, BalSw) = Men(No).SH(3)
                        Men(No).SH_B(3, BalSw) = Men(No).SH(3)
                        Men(No).P_B(3, BalSw) = Men(No).XH_B(3, BalSw)
                    End If
                End If
            End If
        End If
    End Sub

End Module
