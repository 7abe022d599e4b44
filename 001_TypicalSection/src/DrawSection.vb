' Draws the parts of a typical section in the active MicroStation model: lines, circles, line
' strings, hatched or filled shapes, text, cells and dimensions. Each drawing routine first calls
' CreateLevel to make a named level active, builds the element through uStnApp, tags it with the
' shared gGraphicGroup and adds it to the active model only when writeOn is True, then redraws it.
' When writeOn is False the elements are only displayed and nothing is stored. The dimension
' routines combine plain lines, filled triangular arrowheads about 0.8 long and 0.2666 wide, and
' createText calls. GetLocation supplies a picked data point for the caller to draw around.
Option Strict Off

Imports Bentley.Interop.MicroStationDGN
Imports System.Math

Module DrawSection
    Private Declare Sub mdlElement_getSymbology Lib "stdmdlbltin.dll" _
        (ByRef color As Long, ByRef weight As Long,
         ByRef style As Long, ByVal el As Long)

    Private Declare Sub mdlElement_setSymbology Lib "stdmdlbltin.dll" _
        (ByVal el As Long, ByRef color As Long,
         ByRef weight As Long, ByRef style As Long)

    Private Declare Function ElmdscrAccessor_getMSElement Lib "stdmdlaccessor.dll" _
        (ByVal ElementDescr As Long) As Long

    Private Const APPROACH = 0
    Private Const DEPART = 1
    Private txtHeight As Double
    Private writeOn As Boolean

    ''' <summary>
    ''' Sets writeOn, the shared switch that every drawing routine checks before it assigns the
    ''' graphic group and adds its element to the model.
    ''' </summary>
    WriteOnly Property writelock() As Boolean
        Set(ByVal value As Boolean)
            writeOn = value
        End Set
    End Property

    ''' <summary>
    ''' Repeats until the input queue returns an event. An error from GetInput ends the wait as a
    ''' reset does: False with x and y set to 0.
    ''' </summary>
    Function GetLocation(ByRef x As Double, ByRef y As Double) As Boolean
        uStnApp.ShowCommand("Typical Section")
        uStnApp.ShowError("Locate the Profile Grade point for the section")
        Dim evt As CadInputMessage = Nothing

        ' Get the DataPoint.

        While evt Is Nothing
            Try
                evt = uStnApp.CadInputQueue.GetInput(MsdCadInputType.msdCadInputTypeDataPoint, MsdCadInputType.msdCadInputTypeReset)
            Catch
                Exit While
            End Try
        End While

        ' A Nothing event here means GetInput threw, and a reset event fails the type test, so
        ' both fall through to the False branch.
        If evt IsNot Nothing AndAlso evt.InputType = MsdCadInputType.msdCadInputTypeDataPoint Then
            x = evt.Point.X
            y = evt.Point.Y
            Return True
        Else
            x = 0
            y = 0
            Return False
        End If

    End Function

    ''' <summary>
    ''' Draws a single segment between the x and y of two coordinate arrays, with z forced to 0, and
    ''' returns the element's ID64.
    ''' </summary>
    Function createLine(ByVal p1 As Double(), ByVal p2 As Double(), Optional ByVal bDashed As Boolean = False, Optional ByVal level As String = "") As Long
        Dim line As Element
        Dim lnStyle As LineStyle
        Dim pt1 As Point3d
        Dim pt2 As Point3d
        Dim lineID As Long = -1
        pt1.x = p1(0)
        pt1.y = p1(1)
        pt1.z = 0
        pt2.x = p2(0)
        pt2.y = p2(1)
        pt2.z = 0
        ' An empty level string means gConfig.DRAFT_TEXT is used, and CreateLevel makes that level
        ' active before the element is created.
        If level = "" Then level = gConfig.DRAFT_TEXT
        CreateLevel(level, "g")

        line = uStnApp.CreateLineElement2(Nothing, pt1, pt2)

        If bDashed Then
            ' A dashed line takes the line style at index 3 of the active design file's line-style
            ' collection.
            lnStyle = uStnApp.ActiveDesignFile.LineStyles(3)
            line.LineStyle = lnStyle
        End If
        If writeOn Then
            line.GraphicGroup = gGraphicGroup
            uStnApp.ActiveModelReference.AddElement(line)
        End If
        ' The element is redrawn even when it was not added, so with writeOn False it still
        ' appears on screen.
        line.Redraw(MsdDrawingMode.msdDrawingModeNormal)
        lineID = line.ID64
        Return lineID
    End Function

    ''' <summary>
    ''' Draws a full circle as an arc with equal radii that sweeps from 0 to 2*PI about the given
    ''' center.
    ''' </summary>
    Sub createCircle(ByVal center As Double(), ByVal radius As Double, Optional ByVal level As String = "")
        Dim arc As Element
        Dim pt1 As Point3d
        If level = "" Then level = gConfig.DRAFT_TEXT

        CreateLevel(level, "g")

        pt1.x = center(0)
        pt1.y = center(1)
        pt1.z = 0

        arc = uStnApp.CreateArcElement2(Nothing, pt1, radius, radius, uStnApp.Matrix3dIdentity, 0, 2 * PI)
        If writeOn Then
            arc.GraphicGroup = gGraphicGroup
            uStnApp.ActiveModelReference.AddElement(arc)
        End If
        arc.Redraw(MsdDrawingMode.msdDrawingModeNormal)
    End Sub

    ''' <summary>
    ''' pts is a flat x,y array holding nPts pairs. For example, pts = {0,0, 5,1, 10,0} with nPts =
    ''' 3 gives the vertices (0,0), (5,1) and (10,0).
    ''' </summary>
    Function createLineString(ByVal pts As Double(), ByVal nPts As Integer) As Long
        Dim pp(nPts - 1) As Point3d
        Dim lnStr As Element
        Dim i As Integer
        Dim lnStrID As Long = -1

        For i = 0 To nPts - 1
            pp(i).x = pts(2 * i)
            pp(i).y = pts(2 * i + 1)
            pp(i).z = 0
        Next i
        ' No CreateLevel call is made, so the line string lands on whichever level an earlier
        ' routine left active.
        lnStr = uStnApp.CreateLineElement1(Nothing, pp)

        If writeOn Then
            lnStr.GraphicGroup = gGraphicGroup
            uStnApp.ActiveModelReference.AddElement(lnStr)
        End If
        lnStr.Redraw(MsdDrawingMode.msdDrawingModeNormal)

        lnStrID = lnStr.ID64
        Return lnStrID
    End Function

    ''' <summary>
    ''' Builds a closed shape from the same flat x,y pairs as createLineString and can fill it,
    ''' hatch it and mark each vertex. It returns -1 when nPts is 0 and the shape's ID64 otherwise.
    ''' </summary>
    Function createShape(ByVal pts As Double(), ByVal nPts As Integer, Optional ByVal hatchPattern As String = "", Optional ByVal hatchAngle As Double = 0, Optional ByVal bFill As Boolean = False, Optional ByVal showPt As Boolean = False) As Long
        Dim pp(nPts - 1) As Point3d
        Dim hatchMode As MsdFillMode

        Dim shape As Element
        Dim i As Integer
        Dim pt(1) As Double
        Dim shapeID As Long = -1

        If nPts = 0 Then Return shapeID
        For i = 0 To nPts - 1
            pp(i).x = pts(2 * i)
            pp(i).y = pts(2 * i + 1)
            pp(i).z = 0
            pt(0) = pts(2 * i)
            pt(1) = pts(2 * i + 1)
            If showPt Then
                ' With showPt set, each vertex gets an "o" text marker drawn by pp.
                DrawSection.pp(pt)
            End If
        Next i
        hatchMode = MsdFillMode.msdFillModeNotFilled
        If bFill Then hatchMode = MsdFillMode.msdFillModeFilled
        shape = uStnApp.CreateShapeElement1(Nothing, pp, hatchMode)
        If writeOn Then
            shape.GraphicGroup = gGraphicGroup
            uStnApp.ActiveModelReference.AddElement(shape)
        End If

        ' The pattern is applied after the shape is added, so a written shape must be rewritten
        ' for the stored copy to hold the pattern.
        If hatchPattern <> "" Then

            levelMessage = False
            levelName = hatchPattern
            Dim closedEl As ClosedElement
            closedEl = shape

            ' The exact name "CrossHatch" gives a cross hatch with 0.6 spacing in both directions,
            ' with both directions set to hatchAngle. Any other name is passed to
            ' CreateAreaPattern as the pattern name.
            If hatchPattern = "CrossHatch" Then
                Dim pat As CrossHatchPattern
                pat = uStnApp.CreateCrossHatchPattern(0.6, 0.6, DEGRAD(hatchAngle), DEGRAD(hatchAngle))
                closedEl.SetPattern(pat, uStnApp.Matrix3dIdentity())
            Else
                Dim pat As AreaPattern
                pat = uStnApp.CreateAreaPattern(0.001, 0.001, DEGRAD(hatchAngle), hatchPattern, 10)
                closedEl.SetPattern(pat, uStnApp.Matrix3dIdentity())
            End If

            If writeOn Then
                shape.Rewrite()
            End If
            shape.Redraw(MsdDrawingMode.msdDrawingModeNormal)
        Else
            shape.Redraw(MsdDrawingMode.msdDrawingModeNormal)
        End If
        shapeID = shape.ID64
        Return shapeID
    End Function

    ''' <summary>
    ''' Marks a point with a small "o" text. createText centers that text because bCenter is True.
    ''' </summary>
    Sub pp(ByVal pt As Double())
        createText(pt(0), pt(1), 0, "o", True, MsdTextJustification.msdTextJustificationLeftCenter)
    End Sub

    ''' <summary>
    ''' Places a single text at (x, y), rotated angle degrees about that point through DEGRAD.
    ''' Height and width are both set to textHeight. The default level is gConfig.DRAFT_TEXT_3.
    ''' </summary>
    Sub createText(ByRef x As Double, ByRef y As Double, ByRef angle As Double, ByRef txt As String, Optional ByVal bCenter As Boolean = False, Optional ByVal just As Integer = MsdTextJustification.msdTextJustificationLeftCenter, Optional ByVal level As String = "")
        Dim pt As Point3d
        Dim mt As Element
        Dim tx As TextElement

        pt.x = x
        pt.y = y
        pt.z = 0
        If level = "" Then level = gConfig.DRAFT_TEXT_3
        CreateLevel(level, "y")

        Try
            ' If the text element cannot be created, the routine exits without drawing anything.
            mt = uStnApp.CreateTextElement1(Nothing, txt, pt, uStnApp.Matrix3dIdentity)
        Catch
            mt = Nothing
        End Try

        If mt Is Nothing Then Exit Sub

        tx = mt.AsTextElement
        tx.TextStyle.Height = textHeight
        tx.TextStyle.Width = textHeight
        ' bCenter wins over just. Otherwise only a just equal to msdTextJustificationLeftCenter
        ' gives left-center, and every other value gives right-center.
        If bCenter Then
            tx.TextStyle.Justification = MsdTextJustification.msdTextJustificationCenterBottom
        Else
            If just = MsdTextJustification.msdTextJustificationLeftCenter Then
                tx.TextStyle.Justification = MsdTextJustification.msdTextJustificationLeftCenter
            Else
                tx.TextStyle.Justification = MsdTextJustification.msdTextJustificationRightCenter
            End If
        End If
        tx.RotateAboutZ(pt, DEGRAD(angle))

        tx.TextStyle.Height = textHeight
        tx.TextStyle.Width = textHeight

        If writeOn Then
            tx.GraphicGroup = gGraphicGroup
            uStnApp.ActiveModelReference.AddElement(tx)
        End If

        tx.Redraw(MsdDrawingMode.msdDrawingModeNormal)

    End Sub

    ''' <summary>
    ''' Returns RADDEG of the Atan2 direction from p1 to p2. Atan2 gives radians from -PI to PI, so
    ''' p1 = (0,0) and p2 = (0,-2) give -PI/2 before the conversion.
    ''' </summary>
    Function getAngle(ByVal p1 As Double(), ByVal p2 As Double()) As Double
        Dim dX As Double
        Dim dY As Double
        Dim theta As Double

        dX = p2(0) - p1(0)
        dY = p2(1) - p1(1)
        theta = Math.Atan2(dY, dX)
        Return RADDEG(theta)
    End Function

    ''' <summary>
    ''' Draws a horizontal dimension from a line, two filled arrowheads and text. The ends are
    ''' sorted by x, and txtPos records whether dimLeft really was on the left (1) or not (-1).
    ''' </summary>
    Sub PlaceHorizontalDimension(ByVal dimLeft As Double(), ByVal dimRight As Double(), ByVal dimTxt As Double(), ByVal dimStr As String, ByVal txtDist As Double, Optional ByVal level As String = "")
        Dim dimln As Element
        Dim arr As Element
        Dim p1 As Point3d
        Dim p2 As Point3d
        Dim p3 As Point3d
        Dim p(3) As Point3d
        Dim txtX As Double
        Dim txtY As Double
        Dim bCenter As Boolean
        Dim just As Integer
        Dim txtPos As Integer
        Dim bSmall As Boolean
        If level = "" Then level = gConfig.DRAFT_TEXT

        CreateLevel(level, "g")
        ' A span under 3 units in x is too short to hold inward arrows and text. For example, x
        ' values of 10 and 12 give a span of 2, so bSmall is True.
        bSmall = Abs(dimLeft(0) - dimRight(0)) < 3
        'close enough for horizontal dimensions with small separation
        If dimLeft(0) < dimRight(0) Then
            p1.x = dimLeft(0)
            p1.y = dimLeft(1)
            p1.z = 0
            p2.x = dimRight(0)
            p2.y = dimRight(1)
            p2.z = 0
            txtPos = 1
        Else
            p1.x = dimRight(0)
            p1.y = dimRight(1)
            p1.z = 0
            p2.x = dimLeft(0)
            p2.y = dimLeft(1)
            p2.z = 0
            txtPos = -1
        End If
        If Not bSmall Then

            dimln = uStnApp.CreateLineElement2(Nothing, p1, p2)
            If writeOn Then
                dimln.GraphicGroup = gGraphicGroup
                uStnApp.ActiveModelReference.AddElement(dimln)
            End If
            dimln.Redraw(MsdDrawingMode.msdDrawingModeNormal)
        Else
            ' In the small case no line joins the two points. Instead one extension line runs 2
            ' units outward from one end, and the other runs outward by txtDist, or by Len(dimStr)
            ' + 0.5 when txtDist is not positive, on the side where the text will go. For example,
            ' the 4-character "1.5'" gives 4.5.
            If txtPos = 1 Then
                p3.x = p1.x - 2.0#
                p3.y = p1.y
                dimln = uStnApp.CreateLineElement2(Nothing, p3, p1)
                If writeOn Then
                    dimln.GraphicGroup = gGraphicGroup
                    uStnApp.ActiveModelReference.AddElement(dimln)
                End If
                dimln.Redraw(MsdDrawingMode.msdDrawingModeNormal)
                p3.x = p2.x + CDbl(IIf(txtDist > 0, txtDist, Len(dimStr) + 0.5))
                p3.y = p2.y
                dimln = uStnApp.CreateLineElement2(Nothing, p2, p3)
                If writeOn Then
                    dimln.GraphicGroup = gGraphicGroup
                    uStnApp.ActiveModelReference.AddElement(dimln)
                End If
                dimln.Redraw(MsdDrawingMode.msdDrawingModeNormal)
            Else
                p3.x = p1.x - CDbl(IIf(txtDist > 0, txtDist, Len(dimStr) + 0.5))
                p3.y = p1.y
                dimln = uStnApp.CreateLineElement2(Nothing, p3, p1)
                If writeOn Then
                    dimln.GraphicGroup = gGraphicGroup
                    uStnApp.ActiveModelReference.AddElement(dimln)
                End If
                dimln.Redraw(MsdDrawingMode.msdDrawingModeNormal)
                p3.x = p2.x + 2.0#
                p3.y = p2.y
                dimln = uStnApp.CreateLineElement2(Nothing, p2, p3)
                If writeOn Then
                    dimln.GraphicGroup = gGraphicGroup
                    uStnApp.ActiveModelReference.AddElement(dimln)
                End If
                dimln.Redraw(MsdDrawingMode.msdDrawingModeNormal)
            End If
        End If
        ' Each arrowhead is a closed four-point triangle with its tip at p(0) and its base 0.8
        ' away in x, with a half-width of 0.1333. A normal dimension has its tips at the ends
        ' pointing outward. A small dimension swaps the ends, so the arrows sit outside and point
        ' inward.
        If Not bSmall Then
            p(0).x = p1.x
            p(0).y = p1.y
        Else
            p(0).x = p2.x
            p(0).y = p2.y
        End If

        p(1).x = p(0).x + 0.8
        p(1).y = p(0).y - 0.1333
        p(2).x = p(1).x
        p(2).y = p(0).y + 0.1333
        p(3).x = p(0).x
        p(3).y = p(0).y
        arr = uStnApp.CreateShapeElement1(Nothing, p, MsdFillMode.msdFillModeFilled)
        If writeOn Then
            arr.GraphicGroup = gGraphicGroup
            uStnApp.ActiveModelReference.AddElement(arr)
        End If
        arr.Redraw(MsdDrawingMode.msdDrawingModeNormal)
        If Not bSmall Then
            p(0).x = p2.x
            p(0).y = p2.y
        Else
            p(0).x = p1.x
            p(0).y = p1.y
        End If
        p(1).x = p(0).x - 0.8
        p(1).y = p(0).y - 0.1333
        p(2).x = p(1).x
        p(2).y = p(0).y + 0.1333
        p(3).x = p(0).x
        p(3).y = p(0).y
        arr = uStnApp.CreateShapeElement1(Nothing, p, MsdFillMode.msdFillModeFilled)
        If writeOn Then
            arr.GraphicGroup = gGraphicGroup
            uStnApp.ActiveModelReference.AddElement(arr)
        End If
        arr.Redraw(MsdDrawingMode.msdDrawingModeNormal)

        ' Normal dimension text is centered at dimTxt's x. Small dimension text goes beside the
        ' long extension line: 1.0 right of p2 or 0.75 left of p1. In both cases y is dimTxt's y
        ' plus 1.0.
        If Not bSmall Then
            txtX = dimTxt(0)
            bCenter = True
        Else
            If txtPos = 1 Then
                txtX = p2.x + 1.0
                bCenter = False
                just = 1
            Else
                txtX = p1.x - 0.75
                bCenter = False
                just = -1
            End If
        End If
        txtY = dimTxt(1) + 1.0
        createText(txtX, txtY, 0, dimStr, bCenter, just, level)
    End Sub

    ''' <summary>
    ''' Places a native XY dimension between two vertices taken from the elements'
    ''' ConstructVertexList arrays, which are indexed from zero. When elemID2 is -1, both vertices
    ''' come from the first element.
    ''' </summary>
    Sub PlaceDimensionObject(ByVal vert1 As Integer, ByVal vert2 As Integer, ByVal height As Double, ByVal dimStr As String, ByVal elemID1 As Long, Optional ByVal elemID2 As Long = -1, Optional ByVal showVerts As Integer = 3)

        ' An elemID1 below 1 or an elemID2 of 0 ends the routine without drawing.
        If elemID1 < 1 Then Exit Sub
        If elemID2 = 0 Then Exit Sub
        CreateLevel(gConfig.DRAFT_TEXT_3, "r")
        Dim dimElement As DimensionElement
        Dim dimObjEle As Element
        SetActiveDimension(gConfig.DIMENSION_STYLE)
        Dim dimObj As Element = uStnApp.ActiveModelReference.GetElementByID(elemID1)
        Dim p1 As Point3d
        Dim p2 As Point3d
        Dim dimEle As Element
        Dim pVert1 As Point3d() = dimObj.ConstructVertexList
        Dim dimStyle As DimensionStyle

        p1.x = pVert1(vert1).x
        p1.y = pVert1(vert1).y
        p1.z = 0

        If elemID2 <> -1 Then
            dimEle = uStnApp.ActiveModelReference.GetElementByID(elemID2)
            Dim pVert2 As Point3d() = dimEle.ConstructVertexList
            p2.x = pVert2(vert2).x
            p2.y = pVert2(vert2).y
            p2.z = 0
        Else
            p2.x = pVert1(vert2).x
            p2.y = pVert1(vert2).y
            p2.z = 0
        End If

        ' The active dimension style gets textHeight for both text height and width before the
        ' element is created.
        dimStyle = uStnApp.ActiveSettings.DimensionStyle
        dimStyle.TextHeight = textHeight
        dimStyle.TextWidth = textHeight
        dimElement = uStnApp.CreateDimensionElement1(Nothing, uStnApp.Matrix3dIdentity(), MsdDimType.msdDimTypeXYDimension)
        With dimElement
            .InsertReferencePoint(uStnApp.ActiveModelReference, 1, p1)
            .InsertReferencePoint(uStnApp.ActiveModelReference, 2, p2)
        End With
        dimElement.DimHeight = height
        If writeOn Then
            uStnApp.ActiveModelReference.AddElement(dimElement)
            ' After AddElement, the element just added is fetched back from the graphical element
            ' cache so that its graphic group can be set and stored with Rewrite.
            dimObjEle = uStnApp.ActiveModelReference.GraphicalElementCache.GetLastValidElement
            dimObjEle.GraphicGroup = gGraphicGroup
            dimObjEle.Rewrite()
        Else
            dimObjEle = dimElement
        End If
        dimElement = dimObjEle
        ' The element is moved by 0.01 in x and y, rewritten when written, then moved back by
        ' the same amount, so the net displacement is zero and the final position stays on the
        ' two reference points.
        p1.x = 0.01
        p1.y = 0.01
        p1.z = 0
        dimElement.Move(p1)
        If writeOn Then dimObjEle.Rewrite()
        p1.x = -0.01
        p1.y = -0.01
        p1.z = 0
        dimElement.Move(p1)
        ' A non-empty dimStr is written, prefixed with "* ", into the first alternate primary text
        ' field.
        If dimStr <> "" Then
            dimElement.PrimaryText(1, MsdDimTextField.msdDimTextFieldFirstAlt) = "* " & dimStr
        End If
        If writeOn Then dimObjEle.Rewrite() Else dimObjEle.Redraw(MsdDrawingMode.msdDrawingModeNormal)
    End Sub

    ''' <summary>
    ''' Draws a vertical dimension line from dimbot to dimtop with a filled arrowhead at each end.
    ''' The arrow bases sit 0.8 inward in y, so the arrows point outward when dimtop is above
    ''' dimbot.
    ''' </summary>
    Sub PlaceVerticalDimension(ByVal dimtop As Double(), ByVal dimbot As Double(), ByVal dimTxt As Double(), ByVal dimstr As String, Optional ByVal level As String = "")
        Dim fill As Element
        Dim dimln As Element
        Dim p1 As Point3d
        Dim p2 As Point3d
        Dim p(3) As Point3d

        If level = "" Then level = gConfig.DRAFT_TEXT
        CreateLevel(level, "g")
        p1.x = dimbot(0)
        p1.y = dimbot(1)
        p1.z = 0
        p2.x = dimtop(0)
        p2.y = dimtop(1)
        p2.z = 0
        dimln = uStnApp.CreateLineElement2(Nothing, p1, p2)

        If writeOn Then
            dimln.GraphicGroup = gGraphicGroup
            uStnApp.ActiveModelReference.AddElement(dimln)
        End If
        dimln.Redraw(MsdDrawingMode.msdDrawingModeNormal)
        'arrow at bottom
        p(0).x = dimbot(0)
        p(0).y = dimbot(1)
        p(1).x = p(0).x - 0.1333
        p(1).y = p(0).y + 0.8
        p(2).x = p(0).x + 0.1333
        p(2).y = p(1).y
        p(3).x = p(0).x
        p(3).y = p(0).y
        fill = uStnApp.CreateShapeElement1(Nothing, p, MsdFillMode.msdFillModeFilled)
        If writeOn Then
            fill.GraphicGroup = gGraphicGroup
            uStnApp.ActiveModelReference.AddElement(fill)
        End If
        fill.Redraw(MsdDrawingMode.msdDrawingModeNormal)
        'arrow at top
        p(0).x = dimtop(0)
        p(0).y = dimtop(1)
        p(1).x = p(0).x - 0.1333
        p(1).y = p(0).y - 0.8
        p(2).x = p(0).x + 0.1333
        p(2).y = p(1).y
        p(3).x = p(0).x
        p(3).y = p(0).y
        fill = uStnApp.CreateShapeElement1(Nothing, p, MsdFillMode.msdFillModeFilled)
        If writeOn Then
            fill.GraphicGroup = gGraphicGroup
            uStnApp.ActiveModelReference.AddElement(fill)
        End If
        fill.Redraw(MsdDrawingMode.msdDrawingModeNormal)
        ' The text is placed at dimTxt without a level, so createText puts it on its default level
        ' and left-center justifies it.
        createText(dimTxt(0), dimTxt(1), 0, dimstr)
    End Sub

    ''' <summary>
    ''' Draws a leader from p1 to p2, with a filled arrowhead and an optional 0.3-radius circle at
    ''' p1, and text at p2. A justification of 0 is chosen from direction: 1 when the leader runs
    ''' rightward or straight up or down, -1 when it runs leftward.
    ''' </summary>
    Sub PlaceLeaderDimension(ByVal p1 As Double(), ByVal p2 As Double(), ByVal dimStr As String, Optional ByVal bPlaceCircle As Boolean = False, Optional ByVal level As String = "", Optional justification As Integer = 0)
        Dim arr As Element
        Dim dimln As Element
        Dim pp1 As Point3d
        Dim pp2 As Point3d
        Dim p(3) As Point3d
        Dim angle1 As Double
        Dim angle2 As Double
        Dim txtX As Double
        Dim ljust As Integer

        If level = "" Then level = gConfig.DRAFT_TEXT
        CreateLevel(level, "g")
        pp1.x = p1(0)
        pp1.y = p1(1)
        pp1.z = 0
        pp2.x = p2(0)
        pp2.y = p2(1)
        pp2.z = 0
        dimln = uStnApp.CreateLineElement2(Nothing, pp1, pp2)
        If writeOn Then
            dimln.GraphicGroup = gGraphicGroup
            uStnApp.ActiveModelReference.AddElement(dimln)
        End If
        dimln.Redraw(MsdDrawingMode.msdDrawingModeNormal)
        ljust = justification
        If ljust = 0 Then
            If p1(0) <= p2(0) Then
                ljust = 1
            Else
                ljust = -1
            End If
        End If
        angle1 = Math.Atan2(p2(1) - p1(1), p2(0) - p1(0))
        ' angle1 becomes the leader direction turned by -90 degrees, and the arrow's second point
        ' lies 0.811 along the tilted angle2. For a leader along +x this gives about (0.800,
        ' 0.1333), and stepping 0.2666 along angle1 gives (0.800, -0.1333), the same size as the
        ' other arrowheads.
        angle2 = angle1 + DEGRAD(9.46) '9.46 degree slope = 6:1
        angle1 = angle1 - DEGRAD(90)
        'arrowhead
        p(0).x = p1(0)
        p(0).y = p1(1)
        p(1).x = p(0).x + 0.811 * Cos(angle2)
        p(1).y = p(0).y + 0.811 * Sin(angle2)
        p(2).x = p(1).x + 0.2666 * Cos(angle1)
        p(2).y = p(1).y + 0.2666 * Sin(angle1)
        p(3).x = p(0).x
        p(3).y = p(0).y
        If bPlaceCircle Then
            createCircle(p1, 0.3, level)
        End If
        arr = uStnApp.CreateShapeElement1(Nothing, p, MsdFillMode.msdFillModeFilled)
        If writeOn Then
            arr.GraphicGroup = gGraphicGroup
            uStnApp.ActiveModelReference.AddElement(arr)
        End If
        arr.Redraw(MsdDrawingMode.msdDrawingModeNormal)
        ' Left-justified text starts 0.5 right of p2. For -1, the text is shifted left by 0.6 per
        ' character, so "EXIST" moves 3.0 left. ljust is then passed on as createText's just.
        If ljust = -1 Then
            txtX = 0.6 * ljust * Len(dimStr)
        Else
            txtX = 0.5 * ljust
        End If

        createText(p2(0) + txtX, p2(1), 0, dimStr, , ljust)

    End Sub

    ''' <summary>
    ''' Places a named cell at (xLoc, yLoc). If creation fails, the routine attaches the cell
    ''' library named below and tries once more. If that also fails, it exits silently.
    ''' </summary>
    Sub PlaceCell(ByVal xLoc As Double, ByVal yLoc As Double, ByVal cellName As String)
        Dim c As Element
        Dim newCell As CellElement = Nothing
        Dim pt As Point3d

        CreateLevel(gConfig.DRAFT_TEXT_3, "y")
        pt = New Point3d()
        pt.x = xLoc
        pt.y = yLoc
        pt.z = 0
        levelMessage = False
        levelName = cellName
        Try
            newCell = uStnApp.CreateCellElement3(cellName, pt, True)
        Catch
            newCell = Nothing
        End Try
        If newCell Is Nothing Then
            Try
                uStnApp.AttachCellLibrary("Roadway_Design.cel", MsdConversionMode.msdConversionModeAlways)
                newCell = uStnApp.CreateCellElement3(cellName, pt, True)
            Catch
                newCell = Nothing
            End Try
        End If
        If newCell Is Nothing Then Exit Sub
        c = newCell
        If writeOn Then
            c.GraphicGroup = gGraphicGroup
            uStnApp.ActiveModelReference.AddElement(c)
        End If

        newCell.Redraw(MsdDrawingMode.msdDrawingModeNormal)
    End Sub

    ''' <summary>
    ''' Makes levelName the active level. If the design file has no such level, it warns, adds the
    ''' level and gives it an element color chosen by the one-letter code. A letter that is not
    ''' listed leaves the new level's default color.
    ''' </summary>
    Sub CreateLevel(ByVal levelName As String, ByVal clr As String)
        Dim dgnFile As DesignFile
        Dim lvl As Level

        dgnFile = uStnApp.ActiveDesignFile
        levelMessage = False

        Try
            ' A lookup that throws is treated the same as a missing level.
            lvl = dgnFile.Levels(levelName)
        Catch
            lvl = Nothing
        End Try

        If lvl Is Nothing Then
            MsgBoxOnTop("Level: " & levelName & " is not defined in the active Roadway Level Library, or the level library is not loaded.", MessageBoxButtons.OK, Nothing, MessageBoxIcon.Asterisk, Nothing)
            dgnFile.AddNewLevel(levelName)
            lvl = dgnFile.Levels(levelName)
            If clr = "g" Then
                lvl.ElementColor = 2
            ElseIf clr = "r" Then
                lvl.ElementColor = 3
            ElseIf clr = "y" Then
                lvl.ElementColor = 4
            ElseIf clr = "p" Then
                lvl.ElementColor = 5
            ElseIf clr = "b" Then
                lvl.ElementColor = 7
            End If
        End If

        ' The active color is then set to -1. Every routine that calls CreateLevel relies on this
        ' active level for the elements it creates next.
        uStnApp.ActiveSettings().Level = lvl
        uStnApp.ActiveSettings.Color = -1

    End Sub
End Module
