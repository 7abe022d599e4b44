Imports System.Math

Module CreateSection
    ''' <summary>
    ''' The profile grade point picked by the user. Offsets are feet from it (left side mirrored),
    ''' elevations feet relative to it; a point is drawn at x0 ± offset, y0 + vertFactor * elevation.
    ''' </summary>
    Private x0 As Double
    Private y0 As Double

    ''' <summary>One side of the section, with the form's values for that side.</summary>
    Private Class Side
        Public sign As Integer
        Public M, wis, wi, wo, ws, wc, wsw, bench, ex As Double
        Public curbType As String
        Public opp As Boolean
        ' Pavement runs from P0 to E; a widened strip from W to E.
        Public P0, E, W As Double
        ' The median and outside curb outlines, the sidewalk's slope, and the layers' depth so far.
        Public medianCurb, curb As List(Of Double())
        Public slope, depth As Double
        ' The finished grade as (offset, elevation) pairs, outward from the PGP.
        Public grade As New List(Of Double())
    End Class

    Function DEGRAD(ByVal degrees As Double) As Double
        Return degrees * PI / 180.0
    End Function

    Function RADDEG(ByVal radians As Double) As Double
        Return radians * 180.0 / PI
    End Function

    Sub CreateTypicalSection()
        Dim sides(1) As Side
        Dim grade As New List(Of Double())
        Dim pts As Double()
        Dim lnStrID As Long
        Dim i As Integer

        If Not DrawSection.GetLocation(x0, y0) Then Exit Sub

        sides(0) = sideOf(-1)
        sides(1) = sideOf(1)

        ' The finished grade is one line string from the left end to the right end.
        For i = sides(0).grade.Count - 1 To 0 Step -1
            grade.Add(pt(-sides(0).grade(i)(0), sides(0).grade(i)(1)))
        Next i
        For i = 0 To sides(1).grade.Count - 1
            pts = pt(sides(1).grade(i)(0), sides(1).grade(i)(1))
            If pts(0) <> grade(grade.Count - 1)(0) Or pts(1) <> grade(grade.Count - 1)(1) Then grade.Add(pts)
        Next i
        CreateLevel(gConfig.LN_FINISHED_GRADE, "g")
        lnStrID = createLineString(flatten(grade), grade.Count)

        drawLayers(sides)
        For Each sd As Side In sides
            drawCurbs(sd)
        Next

        ' Profile grade line through the PGP.
        createLine(New Double() {x0, y0 - botDim}, New Double() {x0, y0 + topDim}, True, gConfig.DRAFT_LC_CENTER)
        createText(x0, y0 + topDim, 0, "PGL", True, , gConfig.DRAFT_LC_CENTER)

        For Each sd As Side In sides
            placeSlopeTexts(sd)
        Next

        If gUseDimensions Then
            For i = 0 To grade.Count - 2
                If grade(i)(0) <> grade(i + 1)(0) Then PlaceDimensionObject(i, i + 1, topDim, "", lnStrID)
            Next i
        End If

        PlaceCell(grade(0)(0), grade(0)(1), gConfig.TOPSOIL_LEFT_CELL)
        PlaceCell(grade(grade.Count - 1)(0), grade(grade.Count - 1)(1), gConfig.TOPSOIL_RIGHT_CELL)
    End Sub

    ''' <summary>Drawing point of an offset (negative on the left) and an elevation.</summary>
    Private Function pt(ByVal d As Double, ByVal e As Double) As Double()
        Return New Double() {x0 + d, y0 + vertFactor * e}
    End Function

    ''' <summary>Elevation of the crown line at an offset on either side.</summary>
    Private Function crown(ByVal d As Double) As Double
        Return crossSection * Abs(d)
    End Function

    Private Function sideOf(ByVal sign As Integer) As Side
        Dim sd As New Side
        Dim d As Double
        Dim e As Double
        Dim z As Double
        Dim i As Integer

        sd.sign = sign
        If sign < 0 Then
            sd.M = wlm : sd.wis = wlis : sd.wi = wli : sd.wo = wlo : sd.ws = wls
            sd.curbType = ltCurbType : sd.wc = wcl : sd.wsw = wsl : sd.bench = lb : sd.ex = le : sd.opp = bLeftOpp
        Else
            sd.M = wrm : sd.wis = wris : sd.wi = wri : sd.wo = wro : sd.ws = wrs
            sd.curbType = rtCurbType : sd.wc = wcr : sd.wsw = wsr : sd.bench = rb : sd.ex = re : sd.opp = bRightOpp
        End If
        sd.E = sd.M + sd.wis + sd.wi + sd.wo + sd.ws
        sd.W = sd.M + sd.wis + sd.ex

        ' The median.
        If medType = "Barrier" Or medType = "Mountable" Then
            sd.P0 = sd.M
            sd.medianCurb = curbOutline(sd.M, -1, wcm, medCurbType)
            addVertex(sd, 0, sd.medianCurb(3)(1))
            For i = 3 To 0 Step -1
                addVertex(sd, sd.medianCurb(i)(0), sd.medianCurb(i)(1))
            Next i
        ElseIf medType = "Depressed" Then
            sd.P0 = sd.M
            z = Min(wzm, sd.M)
            e = crown(sd.M)
            If zsm > 0 Then e -= z / zsm
            addVertex(sd, 0, e)
            addVertex(sd, sd.M - z, e)
            addVertex(sd, sd.M, crown(sd.M))
        Else
            sd.P0 = 0
            addVertex(sd, 0, 0)
            addVertex(sd, sd.M, crown(sd.M))
        End If

        ' The pavement, on the crown line.
        d = sd.M + sd.wis
        addVertex(sd, d, crown(d))
        d += sd.wi
        addVertex(sd, d, crown(d))
        d += sd.wo
        addVertex(sd, d, crown(d))
        addVertex(sd, sd.E, crown(sd.E))

        ' Curb and gutter, then the sidewalk and the bench.
        If sd.curbType <> "None" Then
            sd.curb = curbOutline(sd.E, 1, sd.wc, sd.curbType)
            For i = 0 To 3
                addVertex(sd, sd.curb(i)(0), sd.curb(i)(1))
            Next i
            sd.slope = swslope
            If Not sd.opp Then sd.slope = -swslope
            d = sd.E + sd.wc + sd.wsw
            addVertex(sd, d, sd.curb(3)(1) + sd.slope * sd.wsw)
            d += sd.bench
            addVertex(sd, d, sd.curb(3)(1) + sd.slope * (sd.wsw + sd.bench))
        End If

        ' The z-slope.
        If wzo > 0 Then
            d = sd.grade(sd.grade.Count - 1)(0)
            e = sd.grade(sd.grade.Count - 1)(1)
            addVertex(sd, d + wzo, e - wzo / zso)
        End If
        Return sd
    End Function

    ''' <summary>A vertex with the same offset and elevation as the one before is left out.</summary>
    Private Sub addVertex(ByVal sd As Side, ByVal d As Double, ByVal e As Double)
        Dim last As Double()
        If sd.grade.Count > 0 Then
            last = sd.grade(sd.grade.Count - 1)
            If last(0) = d And last(1) = e Then Exit Sub
        End If
        sd.grade.Add(New Double() {d, e})
    End Sub

    ''' <summary>
    ''' Curb from the pavement edge, dir 1 outward or -1 toward the PGP: the gutter on the crown
    ''' line, the face rising 0.5 ft over a run of 0 (barrier) or 0.3333 (mountable), a 0.5 ft top.
    ''' </summary>
    Private Function curbOutline(ByVal edge As Double, ByVal dir As Integer, ByVal wc As Double, ByVal curbType As String) As List(Of Double())
        Dim outline As New List(Of Double())
        Dim f As Double = 0.0
        Dim g As Double
        Dim eTop As Double

        If curbType = "Mountable" Then f = 0.3333
        g = wc - 0.5 - f
        eTop = crown(edge + dir * g) + 0.5
        outline.Add(New Double() {edge, crown(edge)})
        outline.Add(New Double() {edge + dir * g, crown(edge + dir * g)})
        outline.Add(New Double() {edge + dir * (g + f), eTop})
        outline.Add(New Double() {edge + dir * wc, eTop})
        Return outline
    End Function

    ''' <summary>
    ''' Pavement layers under each side, top to bottom, with one callout a layer. Widening draws its
    ''' layers only in the widened strip, beside a hatched shape for the existing pavement.
    ''' </summary>
    Private Sub drawLayers(ByVal sides() As Side)
        Dim thick As Double()
        Dim names As String()
        Dim levels As String()
        Dim totalDepth As Double
        Dim k As Integer
        Dim n As Integer = 0
        Dim callout As Side
        Dim dIn As Double
        Dim dTip As Double
        Dim pTip As Double()
        Dim pTxt(1) As Double
        Dim pvmtLevel As String = gConfig.LEVEL_ASPHALT

        If pvmt = "Concrete" Then
            pvmtLevel = gConfig.LEVEL_CONCRETE
            thick = New Double() {t4, a1, s1}
            names = New String() {"Concrete", "ABC", "Subbase"}
            levels = New String() {pvmtLevel, gConfig.DES_SURFACE_2, gConfig.DES_SURFACE_3}
        ElseIf pvmt = "Overlay" Then
            thick = New Double() {t4, t3, t2}
            names = New String() {"Top Lift", "Middle Lift", "Bottom Lift"}
            levels = New String() {pvmtLevel, pvmtLevel, pvmtLevel}
        ElseIf pvmt = "Widening" Then
            thick = New Double() {t4, t3, t2, a1, s1}
            names = New String() {"Widen Top Lift", "Widen Middle Lift", "Widen Bottom Lift", "ABC", "Subbase"}
            levels = New String() {pvmtLevel, pvmtLevel, pvmtLevel, gConfig.DES_SURFACE_2, gConfig.DES_SURFACE_3}
        Else
            thick = New Double() {t4, t3, t2, t1, a1, s1}
            names = New String() {"Top Lift", "Lift 3", "Lift 2", "Bottom Lift", "ABC", "Subbase"}
            levels = New String() {pvmtLevel, pvmtLevel, pvmtLevel, pvmtLevel, gConfig.DES_SURFACE_2, gConfig.DES_SURFACE_3}
        End If
        For k = 0 To thick.Length - 1
            totalDepth += thick(k) / 12.0
        Next k

        ' Callouts go to the right side unless it has no strip to draw in.
        callout = sides(1)
        If layerStart(callout) >= callout.E Then callout = sides(0)

        For k = 0 To thick.Length - 1
            If thick(k) <= 0 Then Continue For
            For Each sd As Side In sides
                sd.depth = drawLayer(sd, sd.depth, thick(k), levels(k), levels(k) = pvmtLevel)
            Next
            dIn = layerStart(callout)
            dTip = dIn + (callout.E - dIn) / 2
            pTip = pt(callout.sign * dTip, crown(dTip) - callout.depth + thick(k) / 24.0)
            n += 1
            pTxt(0) = x0 + callout.sign * (dTip + l_dist)
            pTxt(1) = y0 + vertFactor * (crown(callout.E) - totalDepth) - n * l_vert
            PlaceLeaderDimension(pTip, pTxt, Format(thick(k), "0.00") & " " & pvmtsym & " " & names(k))
        Next k

        For Each sd As Side In sides
            If pvmt = "Overlay" Then
                ' The existing surface under the overlay.
                createLine(pt(sd.sign * sd.P0, crown(sd.P0) - totalDepth), pt(sd.sign * sd.E, crown(sd.E) - totalDepth), True, gConfig.DES_EXISTING_GROUND)
            ElseIf pvmt = "Widening" Then
                ' The existing pavement, as deep as the three lifts.
                CreateLevel(gConfig.DES_EXISTING_GROUND, "g")
                createShape(shapePoints(sd, sd.P0, sd.W, 0, (t4 + t3 + t2) / 12.0, False), 5, "CrossHatch", 45)
            End If
        Next
    End Sub

    ''' <summary>Where a side's layers start: at P0, or for widening at the existing pavement edge.</summary>
    Private Function layerStart(ByVal sd As Side) As Double
        If pvmt = "Widening" Then Return sd.W
        Return sd.P0
    End Function

    ''' <summary>
    ''' One layer of t inches under a side, from depth feet below the grade; returns its bottom
    ''' depth. The safety edge tapers the asphalt or concrete at 30 degrees on a side without curb.
    ''' </summary>
    Private Function drawLayer(ByVal sd As Side, ByVal depth As Double, ByVal t As Double, ByVal level As String, ByVal bPavement As Boolean) As Double
        Dim bottom As Double = depth + t / 12.0
        Dim bTaper As Boolean = bSafetyEdge And bPavement And sd.curbType = "None"

        If layerStart(sd) < sd.E Then
            CreateLevel(level, "g")
            createShape(shapePoints(sd, layerStart(sd), sd.E, depth, bottom, bTaper), 5)
        End If
        Return bottom
    End Function

    ''' <summary>A closed shape between two offsets, from depth top to depth bottom below the grade.</summary>
    Private Function shapePoints(ByVal sd As Side, ByVal dIn As Double, ByVal dOut As Double, ByVal top As Double, ByVal bottom As Double, ByVal bTaper As Boolean) As Double()
        Dim runTop As Double = 0.0
        Dim runBottom As Double = 0.0
        Dim corners As New List(Of Double())

        If bTaper Then
            runTop = top / Tan(DEGRAD(30))
            runBottom = bottom / Tan(DEGRAD(30))
        End If
        corners.Add(pt(sd.sign * dIn, crown(dIn) - top))
        corners.Add(pt(sd.sign * (dOut + runTop), crown(dOut) - top))
        corners.Add(pt(sd.sign * (dOut + runBottom), crown(dOut) - bottom))
        corners.Add(pt(sd.sign * dIn, crown(dIn) - bottom))
        corners.Add(corners(0))
        Return flatten(corners)
    End Function

    Private Function flatten(ByVal corners As List(Of Double())) As Double()
        Dim pts(2 * corners.Count - 1) As Double
        Dim i As Integer
        For i = 0 To corners.Count - 1
            pts(2 * i) = corners(i)(0)
            pts(2 * i + 1) = corners(i)(1)
        Next i
        Return pts
    End Function

    ''' <summary>Median and outside curbs on LN_FINISHED_CURB, and the sidewalk on LEVEL_CONCRETE.</summary>
    Private Sub drawCurbs(ByVal sd As Side)
        Dim a As Double()
        Dim b As Double()

        If sd.medianCurb IsNot Nothing Then drawCurb(sd, sd.medianCurb)
        If sd.curb Is Nothing Then Exit Sub
        drawCurb(sd, sd.curb)
        If sd.wsw <= 0 Then Exit Sub
        a = sd.curb(3)
        b = New Double() {a(0) + sd.wsw, a(1) + sd.slope * sd.wsw}
        CreateLevel(gConfig.LEVEL_CONCRETE, "g")
        createShape(flatten(New List(Of Double()) From {
            pt(sd.sign * a(0), a(1)), pt(sd.sign * b(0), b(1)),
            pt(sd.sign * b(0), b(1) - swthick), pt(sd.sign * a(0), a(1) - swthick), pt(sd.sign * a(0), a(1))}), 5)
    End Sub

    ''' <summary>The curb outline on top and a level bottom 0.5 ft below the gutter's edge.</summary>
    Private Sub drawCurb(ByVal sd As Side, ByVal outline As List(Of Double()))
        Dim corners As New List(Of Double())
        Dim eBottom As Double = outline(0)(1) - 0.5
        For Each v As Double() In outline
            corners.Add(pt(sd.sign * v(0), v(1)))
        Next
        corners.Add(pt(sd.sign * outline(3)(0), eBottom))
        corners.Add(pt(sd.sign * outline(0)(0), eBottom))
        corners.Add(corners(0))
        CreateLevel(gConfig.LN_FINISHED_CURB, "r")
        createShape(flatten(corners), corners.Count)
    End Sub

    ''' <summary>The cross slope over the travel lanes and the ratio over each z-slope.</summary>
    Private Sub placeSlopeTexts(ByVal sd As Side)
        Dim d As Double = sd.M + sd.wis
        Dim z As Double
        Dim e As Double

        If sd.wi + sd.wo > 0 Then
            slopeText(sd, d, crown(d), d + sd.wi + sd.wo, crown(d + sd.wi + sd.wo), Format(Abs(crossSection) * 100, "0.00") & "%")
        End If
        If medType = "Depressed" And wzm > 0 Then
            z = Min(wzm, sd.M)
            slopeText(sd, sd.M - z, crown(sd.M) - z / zsm, sd.M, crown(sd.M), zsm & ":1")
        End If
        If wzo > 0 Then
            d = sd.grade(sd.grade.Count - 1)(0)
            e = sd.grade(sd.grade.Count - 1)(1)
            slopeText(sd, d - wzo, e + wzo / zso, d, e, zso & ":1")
        End If
    End Sub

    ''' <summary>A text over the middle of a segment, turned to its slope as drawn.</summary>
    Private Sub slopeText(ByVal sd As Side, ByVal d1 As Double, ByVal e1 As Double, ByVal d2 As Double, ByVal e2 As Double, ByVal txt As String)
        Dim p1 As Double() = pt(sd.sign * d1, e1)
        Dim p2 As Double() = pt(sd.sign * d2, e2)
        Dim angle As Double

        If sd.sign < 0 Then
            angle = getAngle(p2, p1)
        Else
            angle = getAngle(p1, p2)
        End If
        createText((p1(0) + p2(0)) / 2, (p1(1) + p2(1)) / 2 + textHeight, angle, txt, True)
    End Sub
End Module
