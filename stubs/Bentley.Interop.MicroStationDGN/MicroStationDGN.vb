' Stand-in for the CAD program's interop library (Bentley.Interop.MicroStationDGN), not the CAD
' program itself: it holds only the members that TypicalSection calls. Its console plays the
' CAD view and key-in field: every key-in, prompt and element is printed on a line of its own,
' and data points are typed in as "x,y" (an empty line or the end of input is a reset).
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO

Namespace Bentley.Interop.MicroStationDGN

    Public Enum MsdCadInputType
        msdCadInputTypeDataPoint = 1
        msdCadInputTypeReset = 2
        msdCadInputTypeUnassignedCB = 7
    End Enum

    Public Enum MsdDrawingMode
        msdDrawingModeNormal = 0
    End Enum

    Public Enum MsdFillMode
        msdFillModeNotFilled = 0
        msdFillModeFilled = 1
    End Enum

    Public Enum MsdTextJustification
        msdTextJustificationLeftCenter = 1
        msdTextJustificationCenterBottom = 8
        msdTextJustificationRightCenter = 13
    End Enum

    Public Enum MsdDimType
        msdDimTypeXYDimension = 1
    End Enum

    Public Enum MsdDimTextField
        msdDimTextFieldFirstAlt = 1
    End Enum

    Public Enum MsdConversionMode
        msdConversionModeAlways = 1
    End Enum

    Public Structure Point3d
        Public X As Double
        Public Y As Double
        Public Z As Double
    End Structure

    Public Structure Matrix3d
        Public RowX As Point3d
        Public RowY As Point3d
        Public RowZ As Point3d
    End Structure

    Public Class Application
        Public ReadOnly CadInputQueue As New CadInputQueue()
        Public ReadOnly CommandState As New CommandState()
        Private ReadOnly settings As New Settings()
        Public ReadOnly ActiveDesignFile As New DesignFile()
        Public ReadOnly ActiveModelReference As New ModelReference()
        Private ReadOnly cellNames As New List(Of String)
        Private graphicGroup As Integer

        Public ReadOnly Property ActiveSettings As Settings
            Get
                Return settings
            End Get
        End Property

        Public Function UpdateGraphicGroupNumber() As Integer
            graphicGroup += 1
            Return graphicGroup
        End Function

        Public Sub ShowCommand(ByVal text As String)
            Console.WriteLine("command: " & text)
        End Sub

        Public Sub ShowError(ByVal text As String)
            Console.WriteLine("error: " & text)
        End Sub

        Public Function Matrix3dIdentity() As Matrix3d
            Return DesignFile.Identity()
        End Function

        Public Function CreateLineElement1(ByVal template As Element, ByVal vertices() As Point3d) As Element
            ' The template is ignored and the element always takes the active level, which is
            ' Nothing until set, whereas MicroStation copies level and symbology from a template
            ' that is not Nothing.
            Return New Element("LineString", ActiveSettings.Level, vertices)
        End Function

        Public Function CreateLineElement2(ByVal template As Element, ByVal startPoint As Point3d, ByVal endPoint As Point3d) As Element
            Return New Element("Line", ActiveSettings.Level, {startPoint, endPoint})
        End Function

        Public Function CreateArcElement2(ByVal template As Element, ByVal center As Point3d, ByVal primaryRadius As Double, ByVal secondaryRadius As Double, ByVal rotation As Matrix3d, ByVal startAngle As Double, ByVal sweepAngle As Double) As Element
            ' The rotation matrix and start angle are ignored and only the center is kept as a
            ' point, unlike MicroStation, which builds the arc with that orientation and start
            ' angle.
            Dim arc As New Element("Arc", ActiveSettings.Level, {center})
            arc.Detail = " radius=" & Element.Num(primaryRadius) & " sweep=" & Element.Num(sweepAngle * 180 / Math.PI)
            Return arc
        End Function

        Public Function CreateShapeElement1(ByVal template As Element, ByVal vertices() As Point3d, ByVal fillMode As MsdFillMode) As Element
            Dim shape As New ShapeElement(ActiveSettings.Level, vertices)
            If fillMode = MsdFillMode.msdFillModeFilled Then shape.Detail = " filled"
            Return shape
        End Function

        Public Function CreateTextElement1(ByVal template As Element, ByVal text As String, ByVal origin As Point3d, ByVal rotation As Matrix3d) As Element
            ' The rotation matrix is ignored, so the printed angle only reflects later
            ' RotateAboutZ calls, unlike MicroStation, which orients the text by this matrix.
            Return New TextElement(ActiveSettings.Level, text, origin)
        End Function

        Public Function CreateCrossHatchPattern(ByVal space1 As Double, ByVal space2 As Double, ByVal angle1 As Double, ByVal angle2 As Double) As CrossHatchPattern
            Return New CrossHatchPattern("CrossHatch " & Element.Num(space1) & "x" & Element.Num(space2))
        End Function

        Public Function CreateAreaPattern(ByVal rowSpacing As Double, ByVal columnSpacing As Double, ByVal angle As Double, ByVal cellName As String, ByVal scale As Double) As AreaPattern
            Return New AreaPattern(cellName)
        End Function

        ''' <summary>Reads the cell names of a cell library beside this assembly, one a line.</summary>
        Public Sub AttachCellLibrary(ByVal libraryName As String, ByVal mode As MsdConversionMode)
            ' The library is read as a plain text list of cell names and the conversion mode is
            ' ignored, unlike MicroStation, which attaches an actual cell library file.
            cellNames.AddRange(File.ReadAllLines(DesignFile.BesideStub(libraryName)))
            Console.WriteLine("cell library: " & libraryName)
        End Sub

        Public Function CreateCellElement3(ByVal cellName As String, ByVal origin As Point3d, ByVal interactive As Boolean) As CellElement
            If Not cellNames.Contains(cellName) Then Throw New ArgumentException("Cell not found: " & cellName)
            Return New CellElement(ActiveSettings.Level, cellName, origin)
        End Function

        Public Function CreateDimensionElement1(ByVal template As Element, ByVal rotation As Matrix3d, ByVal type As MsdDimType) As DimensionElement
            Dim dimStyle As DimensionStyle = ActiveSettings.DimensionStyle
            Return New DimensionElement(ActiveSettings.Level, dimStyle.TextHeight)
        End Function
    End Class

    Public Class CadInputMessage
        Public InputType As MsdCadInputType
        Public Point As Point3d
    End Class

    Public Class CadInputQueue
        Private ReadOnly queued As New Queue(Of CadInputMessage)

        Public Sub SendCommand(ByVal command As String, Optional ByVal literal As Boolean = False)
            ' The key-in is only printed, unlike MicroStation, which runs it; no command sent here
            ' changes any state of this stub.
            Console.WriteLine("keyin: " & command)
        End Sub

        Public Sub SendKeyin(ByVal keyin As String)
            Console.WriteLine("keyin: " & keyin)
        End Sub

        Public Sub SendDataPoint(ByVal point As Point3d, Optional ByVal view As Integer = 1)
            queued.Enqueue(New CadInputMessage With {.InputType = MsdCadInputType.msdCadInputTypeDataPoint, .Point = point})
        End Sub

        ''' <summary>
        ''' The next queued input, else a line of standard input: "x,y" is a data point, anything
        ''' else (an empty line, the end of input) a reset.
        ''' </summary>
        Public Function GetInput(ParamArray inputTypes() As MsdCadInputType) As CadInputMessage
            ' The requested input types are ignored: a queued message comes first, else a console
            ' line, whereas MicroStation returns only messages of the listed types.
            If queued.Count > 0 Then Return queued.Dequeue()
            Dim message As New CadInputMessage With {.InputType = MsdCadInputType.msdCadInputTypeReset}
            Dim parts() As String = (If(Console.ReadLine(), "")).Split(","c)
            Dim x, y As Double
            If parts.Length = 2 AndAlso Double.TryParse(parts(0), NumberStyles.Float, CultureInfo.InvariantCulture, x) _
                AndAlso Double.TryParse(parts(1), NumberStyles.Float, CultureInfo.InvariantCulture, y) Then
                message.InputType = MsdCadInputType.msdCadInputTypeDataPoint
                message.Point = New Point3d With {.X = x, .Y = y}
            End If
            Return message
        End Function
    End Class

    Public Class CommandState
        Public MessagesEnabled As Boolean = True
        Public ErrorMessagesEnabled As Boolean = True

        ''' <summary>
        ''' Empty in this stub, unlike MicroStation, which starts its default command here.
        ''' </summary>
        Public Sub StartDefaultCommand()
        End Sub
    End Class

    Public Class Settings
        Public Scale As New Point3d With {.X = 1, .Y = 1, .Z = 1}
        Public Angle As Double
        Public GraphicGroupLockEnabled As Boolean
        Public DimensionStyle As New DimensionStyle()
        Public Level As Level
        Public Color As Integer
    End Class

    Public Class DimensionStyle
        Public TextHeight As Double = 1
        Public TextWidth As Double = 1
    End Class

    Public Class Level
        Public ReadOnly Name As String
        Public ElementColor As Integer

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class LineStyle
        Public ReadOnly Name As String

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class View
        Public Rotation As Matrix3d = DesignFile.Identity()
    End Class

    ''' <summary>The active design file starts with the levels of LevelLibrary.txt beside this assembly.</summary>
    Public Class DesignFile
        Private ReadOnly levelTable As New Dictionary(Of String, Level)
        Private ReadOnly view1 As New View()

        Public Sub New()
            For Each name As String In File.ReadAllLines(BesideStub("LevelLibrary.txt"))
                If name.Trim() <> "" Then levelTable(name.Trim()) = New Level(name.Trim())
            Next
        End Sub

        Friend Shared Function BesideStub(ByVal fileName As String) As String
            Return Path.Combine(Path.GetDirectoryName(GetType(DesignFile).Assembly.Location), fileName)
        End Function

        Friend Shared Function Identity() As Matrix3d
            Return New Matrix3d With {.RowX = New Point3d With {.X = 1}, .RowY = New Point3d With {.Y = 1}, .RowZ = New Point3d With {.Z = 1}}
        End Function

        Public ReadOnly Property Levels(ByVal name As String) As Level
            Get
                If Not levelTable.ContainsKey(name) Then Throw New ArgumentException("Level not found: " & name)
                Return levelTable(name)
            End Get
        End Property

        Public Function AddNewLevel(ByVal name As String) As Level
            levelTable(name) = New Level(name)
            Console.WriteLine("level added: " & name)
            Return levelTable(name)
        End Function

        Public ReadOnly Property LineStyles(ByVal index As Integer) As LineStyle
            Get
                Return New LineStyle(index.ToString())
            End Get
        End Property

        Public ReadOnly Property Views(ByVal index As Integer) As View
            Get
                ' Every index gives the same view, unlike MicroStation, where each view number has
                ' its own view and rotation.
                Return view1
            End Get
        End Property
    End Class

    Public Class ElementCache
        Friend ReadOnly Elements As New List(Of Element)

        Public Function GetLastValidElement() As Element
            If Elements.Count = 0 Then Return Nothing
            Return Elements(Elements.Count - 1)
        End Function
    End Class

    Public Class ModelReference
        Public ReadOnly GraphicalElementCache As New ElementCache()
        Private lastID As Long

        Public ReadOnly Property IsActive As Boolean
            Get
                ' Always True in this stub, while MicroStation reports True only for the model
                ' that is active.
                Return True
            End Get
        End Property

        Public Sub AddElement(ByVal element As Element)
            lastID += 1
            element.ID64 = lastID
            GraphicalElementCache.Elements.Add(element)
            element.Print("added")
        End Sub

        Public Function GetElementByID(ByVal id As Long) As Element
            Dim found As Element = GraphicalElementCache.Elements.Find(Function(el) el.ID64 = id)
            If found Is Nothing Then Throw New ArgumentException("No element with ID " & id)
            Return found
        End Function
    End Class

    Public Class Element
        Public ReadOnly Kind As String
        Public ReadOnly Level As Level
        Public GraphicGroup As Integer
        Public LineStyle As LineStyle
        Public ID64 As Long
        Protected Vertices() As Point3d
        Friend Detail As String = ""

        Friend Sub New(ByVal kind As String, ByVal level As Level, ByVal vertices() As Point3d)
            Me.Kind = kind
            Me.Level = level
            Me.Vertices = CType(vertices.Clone(), Point3d())
        End Sub

        Friend Shared Function Num(ByVal value As Double) As String
            Return Math.Round(value, 4).ToString(CultureInfo.InvariantCulture)
        End Function

        ''' <summary>One line: what happened, kind, level, graphic group, points, then what the kind adds.</summary>
        Friend Sub Print(ByVal what As String)
            Dim line As String = what & " " & Kind & " level=" & If(Level Is Nothing, "(none)", Level.Name) & " gg=" & GraphicGroup
            For Each pt As Point3d In Vertices
                line &= " (" & Num(pt.X) & ", " & Num(pt.Y) & ")"
            Next
            If LineStyle IsNot Nothing Then line &= " style=" & LineStyle.Name
            Console.WriteLine(line & Extra())
        End Sub

        Friend Overridable Function Extra() As String
            Return Detail
        End Function

        ''' <summary>Shows an element on screen: only one never added to the model is printed here.</summary>
        Public Sub Redraw(Optional ByVal mode As MsdDrawingMode = MsdDrawingMode.msdDrawingModeNormal)
            If ID64 = 0 Then Print("displayed")
        End Sub

        Public Sub Rewrite()
            Print("rewritten")
        End Sub

        Public Function ConstructVertexList() As Point3d()
            Return CType(Vertices.Clone(), Point3d())
        End Function

        Public Function AsTextElement() As TextElement
            Return CType(Me, TextElement)
        End Function

        Public Sub Move(ByVal offset As Point3d)
            For i As Integer = 0 To Vertices.Length - 1
                Vertices(i).X += offset.X
                Vertices(i).Y += offset.Y
                Vertices(i).Z += offset.Z
            Next
        End Sub
    End Class

    Public MustInherit Class Pattern
        Friend ReadOnly Description As String

        Protected Sub New(ByVal description As String)
            Me.Description = description
        End Sub
    End Class

    Public Class CrossHatchPattern
        Inherits Pattern

        Friend Sub New(ByVal description As String)
            MyBase.New(description)
        End Sub
    End Class

    Public Class AreaPattern
        Inherits Pattern

        Friend Sub New(ByVal cellName As String)
            MyBase.New(cellName)
        End Sub
    End Class

    Public Interface ClosedElement
        Sub SetPattern(ByVal pattern As Pattern, ByVal transform As Matrix3d)
    End Interface

    Public Class ShapeElement
        Inherits Element
        Implements ClosedElement

        Friend Sub New(ByVal level As Level, ByVal vertices() As Point3d)
            MyBase.New("Shape", level, vertices)
        End Sub

        Public Sub SetPattern(ByVal pattern As Pattern, ByVal transform As Matrix3d) Implements ClosedElement.SetPattern
            Detail &= " pattern=" & pattern.Description
        End Sub
    End Class

    Public Class TextStyle
        Public Height As Double = 1
        Public Width As Double = 1
        Public Justification As MsdTextJustification = MsdTextJustification.msdTextJustificationLeftCenter
    End Class

    Public Class TextElement
        Inherits Element

        Public ReadOnly Text As String
        Public ReadOnly TextStyle As New TextStyle()
        Private angle As Double

        Friend Sub New(ByVal level As Level, ByVal text As String, ByVal origin As Point3d)
            MyBase.New("Text", level, {origin})
            Me.Text = text
        End Sub

        Public Sub RotateAboutZ(ByVal pivot As Point3d, ByVal radians As Double)
            Dim dx As Double = Vertices(0).X - pivot.X
            Dim dy As Double = Vertices(0).Y - pivot.Y
            Vertices(0).X = pivot.X + dx * Math.Cos(radians) - dy * Math.Sin(radians)
            Vertices(0).Y = pivot.Y + dx * Math.Sin(radians) + dy * Math.Cos(radians)
            angle += radians
        End Sub

        Friend Overrides Function Extra() As String
            Return " """ & Text & """ angle=" & Num(angle * 180 / Math.PI) & " height=" & Num(TextStyle.Height) & " " & TextStyle.Justification.ToString().Substring(20)
        End Function
    End Class

    Public Class CellElement
        Inherits Element

        Friend Sub New(ByVal level As Level, ByVal cellName As String, ByVal origin As Point3d)
            MyBase.New("Cell", level, {origin})
            Detail = " cell=" & cellName
        End Sub
    End Class

    Public Class DimensionElement
        Inherits Element

        Public DimHeight As Double
        Private ReadOnly textHeight As Double
        Private ReadOnly texts As New Dictionary(Of String, String)

        Friend Sub New(ByVal level As Level, ByVal textHeight As Double)
            MyBase.New("Dimension", level, New Point3d() {})
            Me.textHeight = textHeight
        End Sub

        Public Sub InsertReferencePoint(ByVal model As ModelReference, ByVal index As Integer, ByVal point As Point3d)
            Dim points As New List(Of Point3d)(Vertices)
            points.Insert(Math.Min(index - 1, points.Count), point)
            Vertices = points.ToArray()
        End Sub

        Public WriteOnly Property PrimaryText(ByVal segment As Integer, ByVal field As MsdDimTextField) As String
            Set(ByVal value As String)
                texts(segment & "/" & field) = value
            End Set
        End Property

        ''' <summary>The text is the one set on the dimension, else the measured horizontal length.</summary>
        Friend Overrides Function Extra() As String
            Dim text As String = String.Join(" ", texts.Values)
            If text = "" AndAlso Vertices.Length = 2 Then text = Num(Math.Abs(Vertices(1).X - Vertices(0).X))
            Return " height=" & Num(DimHeight) & " textsize=" & Num(textHeight) & " text=""" & text & """"
        End Function
    End Class

End Namespace
