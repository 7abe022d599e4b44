''' <summary>
''' Runs the typical-section command through a TestHost and checks the CAD output it records, one
''' text line per element, against coordinates worked out by hand. Each test sets form controls,
''' calls Apply, and picks lines by kind with the helpers below. In the default drawings the PGP
''' lands at (100, 50), a -2% crown puts offset 22 ft at 49.12, and a 12 ft 6:1 z-slope drops 4
''' drawing units, so drawn elevation changes are twice the section's feet. The last tests cover a
''' failed pick, the write lock, a missing level and the input checks, none of which may add
''' elements.
''' </summary>
Public Class ApplyTests
    ''' <summary>
    ''' Single fails the test unless exactly one line string was added; the result keeps its leading
    ''' parenthesis, so it starts "(x, y)".
    ''' </summary>
    Private Shared Function LineString(ByVal host As TestHost, ByVal lines As String()) As String
        Dim line As String = host.Added(lines, "LineString").Single()
        Return line.Substring(line.IndexOf(" (") + 1)
    End Function

    ''' <summary>The quoted text of each element of a kind that was added.</summary>
    Private Shared Function Texts(ByVal host As TestHost, ByVal lines As String(), ByVal kind As String) As IEnumerable(Of String)
        ' Splitting on the double quote leaves the first quoted text at index 1, so only that text
        ' comes back.
        Return host.Added(lines, kind).Select(Function(l) l.Split(""""c)(1))
    End Function

    ''' <summary>The texts of the layer callouts.</summary>
    Private Shared Function Callouts(ByVal host As TestHost, ByVal lines As String()) As IEnumerable(Of String)
        ' Callouts are told from other texts by " Inches ", which sits between each thickness and
        ' its layer name.
        Return Texts(host, lines, "Text").Where(Function(t) t.Contains(" Inches "))
    End Function

    <Fact>
    Public Sub Apply_Defaults_DrawsTheExampleSection()
        Using host As New TestHost()
            Dim lines As String() = host.Apply()
            ' Left to right: the z-slope toe, the outside lane edge at 22 ft, the inside lane edge
            ' at 12 ft, the PGP, then the mirror image; no median or curb adds points.
            Assert.Equal("added LineString level=DES_Mesh-Top gg=1 (66, 45.12) (78, 49.12) (88, 49.52) (100, 50) (112, 49.52) (122, 49.12) (134, 45.12)", host.Added(lines, "LineString").Single())
            ' Twelve is the six asphalt layers drawn once under each side; shapes marked filled
            ' are not counted.
            Assert.Equal(12, host.Added(lines, "Shape").Count(Function(l) l.Contains("level=MOD_TempComp-") And Not l.Contains("filled")))
            ' The top lift of 1.5 in is 0.125 ft, drawn 0.25 below the grade from offset 0 to 22.
            Assert.Contains("added Shape level=MOD_TempComp-Pavement - Asphalt gg=1 (100, 50) (122, 49.12) (122, 48.87) (100, 49.75) (100, 50)", lines)
            Assert.Equal({"1.50 Inches Top Lift", "1.50 Inches Lift 3", "1.50 Inches Lift 2", "1.50 Inches Bottom Lift", "12.00 Inches ABC", "12.00 Inches Subbase"},
                Callouts(host, lines))
            ' Widths are the x steps of the grade: 78 - 66 = 12, 88 - 78 = 10, 100 - 88 = 12, then
            ' the same on the right.
            Assert.Equal({"12", "10", "12", "12", "10", "12"}, Texts(host, lines, "Dimension"))
            Assert.Equal(2, host.Added(lines, "Cell").Length)
            ' The PGL runs 10 units below and 15 above the PGP and carries its text at the top.
            Assert.Contains("added Line level=ALG_Primary-Horiz Alignment gg=1 (100, 40) (100, 65) style=3", lines)
            Assert.Contains("added Text level=ALG_Primary-Horiz Alignment gg=1 (100, 65) ""PGL"" angle=0 height=0.7 CenterBottom", lines)
            ' The left side's texts come before the right's, each the lane slope and then the
            ' outside z-slope ratio.
            Assert.Equal({"2.00%", "6:1", "2.00%", "6:1"}, Texts(host, lines, "Text").Where(Function(t) t.EndsWith("%") Or t.EndsWith(":1")))
        End Using
    End Sub

    <Fact>
    Public Sub Apply_BarrierMedianWithCurbs_DrawsCurbsSidewalksAndBenches()
        Using host As New TestHost()
            With host.Form
                .rbnMedBarrier.Checked = True
                .txtLM.Value = 4
                .txtRM.Value = 4
                .rbnLtCBarrier.Checked = True
                .rbnRtCMountable.Checked = True
                .txtWSL.Value = 5
                .txtWSR.Value = 5
                .txtLB.Value = 2
                .txtRB.Value = 2
                ' Opposite turns the left sidewalk's slope sign, so below the left walk falls
                ' outward while the right one rises.
                .chkLeftOpposite.Checked = True
            End With
            Dim lines As String() = host.Apply()
            ' The right median curb has a 1 ft gutter from offset 4 to 3 and a 0.5 ft top at
            ' crown(3) + 0.5 = 0.44 ft, drawn 50.88, which the grade carries to the PGP; the right
            ' walk starts at 28.8333 and 5 ft out at slope 0.02 sits 0.1 ft, drawn 0.2, higher:
            ' 49.88 to 50.08.
            Assert.Equal("(52.5, 45.6) (64.5, 49.6) (66.5, 49.68) (71.5, 49.88) (72, 49.88) (72, 48.88) (74, 48.96) (84, 49.36) (96, 49.84) (97, 49.88) (97, 50.88) (97.5, 50.88) (100, 50.88) " &
                "(102.5, 50.88) (103, 50.88) (103, 49.88) (104, 49.84) (116, 49.36) (126, 48.96) (128, 48.88) (128.3333, 49.88) (128.8333, 49.88) (133.8333, 50.08) (135.8333, 50.16) (147.8333, 46.16)",
                LineString(host, lines))
            ' The bottom is 0.5 ft below the gutter edge at offset 4: -0.08 - 0.5 = -0.58 ft,
            ' drawn at 48.84.
            Assert.Contains("added Shape level=MOD_TempComp-Curb gg=1 (104, 49.84) (103, 49.88) (103, 50.88) (102.5, 50.88) (102.5, 48.84) (104, 48.84) (104, 49.84)", lines)
            ' A median curb and an outside curb under each side.
            Assert.Equal(4, host.Added(lines, "Shape level=MOD_TempComp-Curb").Length)
            ' The walk goes on the concrete level though the pavement is asphalt; its drawn depth
            ' of 0.6666 is the sidewalk thickness doubled.
            Assert.Contains("added Shape level=MOD_TempComp-Pavement - Concrete gg=1 (71.5, 49.88) (66.5, 49.68) (66.5, 49.0134) (71.5, 49.2134) (71.5, 49.88)", lines)
            ' The grade has 25 points and 24 segments; the three vertical curb faces at 72, 97 and
            ' 103 get no width, leaving 21.
            Assert.Equal(21, host.Added(lines, "Dimension").Length)
        End Using
    End Sub

    <Fact>
    Public Sub Apply_DepressedMedian_DrawsMedianZSlopes()
        Using host As New TestHost()
            With host.Form
                .rbnMedDepressed.Checked = True
                ' The left median's 12 ft z-slope uses up all 12 ft, so its flat bottom shrinks to
                ' nothing and the vertex at offset 0 is dropped as a duplicate.
                .txtLM.Value = 12
                .txtRM.Value = 14
                .txtLIS.Value = 4
            End With
            Dim lines As String() = host.Apply()
            ' The median bottoms differ, -0.24 - 2 against -0.28 - 2 ft, so both points at x 100
            ' stay and the grade steps from 45.52 to 45.44; the right bottom runs 2 ft before its
            ' 6:1 slope climbs 12 ft to the crown at 14.
            Assert.Equal("(50, 44.48) (62, 48.48) (72, 48.88) (84, 49.36) (88, 49.52) (100, 45.52) (100, 45.44) (102, 45.44) (114, 49.44) (126, 48.96) (136, 48.56) (148, 44.56)",
                LineString(host, lines))
            ' Each side draws a median z-slope text and an outside z-slope text.
            Assert.Equal(4, host.Added(lines, "Text").Count(Function(l) l.Contains("""6:1""")))
            ' The right pavement starts at the median edge, offset 14, not at the PGP.
            Assert.Contains("added Shape level=MOD_TempComp-Pavement - Asphalt gg=1 (114, 49.44) (136, 48.56) (136, 48.31) (114, 49.19) (114, 49.44)", lines)
        End Using
    End Sub

    <Fact>
    Public Sub Apply_ConcreteWithSafetyEdge_TapersTheConcrete()
        Using host As New TestHost()
            host.Form.rbnConcrete.Checked = True
            host.Form.txtT4.Value = 8
            host.Form.chkSafetyEdge.Checked = True
            Dim lines As String() = host.Apply()
            ' The 8 in concrete is 0.6667 ft thick, so its tapered bottom reaches 0.6667 / tan 30
            ' = 1.1547 ft past the edge at 22 while the top, at depth 0, gets no run; the bottom
            ' elevation still uses crown(22): 49.12 - 1.3333 = 47.7867.
            Assert.Contains("added Shape level=MOD_TempComp-Pavement - Concrete gg=1 (100, 50) (122, 49.12) (123.1547, 47.7867) (100, 48.6667) (100, 50)", lines)
            ' The aggregate base is not pavement, so it stays square at 122 under the taper.
            Assert.Contains("added Shape level=MOD_TempComp-Base - Aggregate gg=1 (100, 48.6667) (122, 47.7867) (122, 45.7867) (100, 46.6667) (100, 48.6667)", lines)
            Assert.Equal({"8.00 Inches Concrete", "12.00 Inches ABC", "12.00 Inches Subbase"},
                Callouts(host, lines))
        End Using
    End Sub

    <Fact>
    Public Sub Apply_Widening_HatchesTheExistingPavement()
        Using host As New TestHost()
            host.Form.rbnWidening.Checked = True
            host.Form.txtLE.Value = 18
            ' The right existing width of 22 equals the right pavement edge, leaving that side no
            ' widened strip, so all new layers and the callouts fall on the left.
            host.Form.txtRE.Value = 22
            Dim lines As String() = host.Apply()
            ' Existing pavement is hatched from the PGP to the existing edge, 4.5 in of lifts
            ' deep, drawn 0.75.
            Assert.Contains("rewritten Shape level=TOPO_TERRAIN-Element gg=1 (100, 50) (82, 49.28) (82, 48.53) (100, 49.25) (100, 50) pattern=CrossHatch 0.6x0.6", lines)
            Assert.Contains("rewritten Shape level=TOPO_TERRAIN-Element gg=1 (100, 50) (122, 49.12) (122, 48.37) (100, 49.25) (100, 50) pattern=CrossHatch 0.6x0.6", lines)
            ' The left strip runs from the existing edge at 18 ft out to 22 ft.
            Assert.Contains("added Shape level=MOD_TempComp-Pavement - Asphalt gg=1 (82, 49.28) (78, 49.12) (78, 48.87) (82, 49.03) (82, 49.28)", lines)
            ' One shape per layer, on the left side only.
            Assert.Equal(5, lines.Count(Function(l) l.StartsWith("added Shape level=MOD_TempComp-")))
            Assert.Equal({"1.50 Inches Widen Top Lift", "1.50 Inches Widen Middle Lift", "1.50 Inches Widen Bottom Lift", "12.00 Inches ABC", "12.00 Inches Subbase"},
                Callouts(host, lines))
        End Using
    End Sub

    <Fact>
    Public Sub Apply_Overlay_DashesTheExistingSurface()
        Using host As New TestHost()
            host.Form.rbnOverlay.Checked = True
            Dim lines As String() = host.Apply()
            ' Three lifts under each side, with no base or subbase.
            Assert.Equal(6, host.Added(lines, "Shape level=MOD_TempComp-Pavement - Asphalt").Length)
            ' The dashed line sits the three lifts' 4.5 in below the grade, from P0 to E.
            Assert.Contains("added Line level=TOPO_TERRAIN-Element gg=1 (100, 49.25) (78, 48.37) style=3", lines)
            Assert.Contains("added Line level=TOPO_TERRAIN-Element gg=1 (100, 49.25) (122, 48.37) style=3", lines)
            Assert.Equal({"1.50 Inches Top Lift", "1.50 Inches Middle Lift", "1.50 Inches Bottom Lift"},
                Callouts(host, lines))
        End Using
    End Sub

    <Fact>
    Public Sub Apply_Ramp_TakesLanesAndShouldersFromTheMedian()
        Using host As New TestHost()
            With host.Form
                .rbnMedRamp.Checked = True
                .txtLM.Value = 12
                .txtRM.Value = 4
                .txtLIS.Value = 4
                .txtRIS.Value = 6
            End With
            ' Only the median and inside widths make breaks: the left 12 and 4 ft end at offset
            ' 16, its z-slope toe lies 12 ft farther and 4 drawn units lower, and the right ends
            ' at 10 before its slope out to 22.
            Assert.Equal("(72, 45.36) (84, 49.36) (88, 49.52) (100, 50) (104, 49.84) (110, 49.6) (122, 45.6)", LineString(host, host.Apply()))
        End Using
    End Sub

    ''' <summary>The CAD program's input that fails once, as a lost link does, then gives a data point.</summary>
    Private Class InputFailingOnce
        Inherits IO.StringReader

        ''' <summary>
        ''' Set by the first ReadLine, so only that call throws.
        ''' </summary>
        Private failed As Boolean

        Public Sub New()
            MyBase.New("100,50")
        End Sub

        Public Overrides Function ReadLine() As String
            If failed Then Return MyBase.ReadLine()
            failed = True
            Throw New IO.IOException("link lost")
        End Function
    End Class

    <Fact>
    Public Sub Apply_ResetOrFailedInput_DrawsNothing()
        Using host As New TestHost()
            ' Output so far is dropped, so only this click's lines are checked.
            host.TakeOutput()
            host.Form.btnApply.PerformClick()
            Dim lines As String() = host.TakeOutput()
            ' The command is logged, yet the click adds and displays nothing.
            Assert.Contains("command: Typical Section", lines)
            Assert.DoesNotContain(lines, Function(l) l.StartsWith("added ") Or l.StartsWith("displayed "))

            ' The pick fails on the lost link, so nothing may be added.
            Console.SetIn(New InputFailingOnce())
            host.Form.btnApply.PerformClick()
            Assert.DoesNotContain(host.TakeOutput(), Function(l) l.StartsWith("added "))
            Console.SetIn(New InputFailingOnce())
            ' LocatePoint gives 0 when reading the point throws.
            Assert.Equal(0, ustnInterface.LocatePoint("Pick", 0, 0))
        End Using
    End Sub

    <Fact>
    Public Sub Apply_WritelockOff_OnlyDisplays()
        Using host As New TestHost()
            ' The first Apply writes elements; the menu item then turns the write lock off.
            host.Apply()
            host.Form.mnuOptionsWritelock.PerformClick()
            Dim lines As String() = host.Apply()
            Assert.DoesNotContain(lines, Function(l) l.StartsWith("added "))
            ' Displayed elements carry gg=0, where added ones carry gg=1.
            Assert.Contains("displayed LineString level=DES_Mesh-Top gg=0 (66, 45.12) (78, 49.12) (88, 49.52) (100, 50) (112, 49.52) (122, 49.12) (134, 45.12)", lines)

            ' A width dimension on the finished grade written before is only displayed.
            DrawSection.PlaceDimensionObject(0, 1, 3, "", 1)
            lines = host.TakeOutput()
            ' Dimension is displayed at the first two grade points, and the element written
            ' earlier is not rewritten.
            Assert.Contains(lines, Function(l) l.StartsWith("displayed Dimension ") And l.Contains(" (66, 45.12) (78, 49.12) "))
            Assert.DoesNotContain(lines, Function(l) l.StartsWith("rewritten "))
        End Using
    End Sub

    <Fact>
    Public Sub Apply_LevelMissingFromLibrary_IsAddedAfterItsMessage()
        Using host As New TestHost()
            ' A level the library lacks, so the run shows its message once and then creates the
            ' level before the grade uses it.
            gConfig.LN_FINISHED_GRADE = "DES_Mesh-Proposed"
            Dim lines As String() = host.Apply()
            Assert.Equal({"Level: DES_Mesh-Proposed is not defined in the active Roadway Level Library, or the level library is not loaded."}, host.Messages)
            Assert.Contains("level added: DES_Mesh-Proposed", lines)
            Assert.StartsWith("added LineString level=DES_Mesh-Proposed ", host.Added(lines, "LineString").Single())
        End Using
    End Sub

    <Theory>
    <InlineData("vertical factor", "You must enter a Vertical Factor value greater than zero.")>
    <InlineData("top thickness", "You must enter a value for the Top Thickness.")>
    <InlineData("safety edge", "You must enter a value of at least 5 inches for the Thickness of the Concrete when using the a Safety Edge.")>
    <InlineData("widening", "The existing left pavement width must be less than the total width of the left proposed pavement width")>
    <InlineData("barrier median", "A barrier median must total at least 4 feet.")>
    <InlineData("depressed median", "A depressed median must total at least 24 feet.")>
    <InlineData("mountable median", "A mountable median must total at least 4.66 feet.")>
    <InlineData("paved median", "A paved median must total more than 0 feet.")>
    <InlineData("inside lane", "You must enter a width for the Left Inside Lane.")>
    Public Sub Apply_Checks_StopBeforeDrawing(ByVal check As String, ByVal message As String)
        Using host As New TestHost()
            With host.Form
                Select Case check
                    Case "vertical factor" : .txtVF.Value = 0
                    Case "top thickness" : .txtT4.Value = 0
                    Case "safety edge"
                        .rbnConcrete.Checked = True
                        .chkSafetyEdge.Checked = True
                        .txtT4.Value = 4
                    Case "widening"
                        .rbnWidening.Checked = True
                        .txtLE.Value = 24
                    Case "barrier median" : .rbnMedBarrier.Checked = True
                    Case "depressed median" : .rbnMedDepressed.Checked = True
                    Case "mountable median" : .rbnMedMountable.Checked = True
                    Case "paved median" : .rbnMedPaved.Checked = True
                    Case "inside lane" : .txtLI.Value = 0
                End Select
            End With
            Dim lines As String() = host.Apply()
            Assert.Equal({message}, host.Messages)
            ' Each case breaks one input; only its message appears and the command is never
            ' logged, so checks run before any drawing.
            Assert.DoesNotContain("command: Typical Section", lines)
        End Using
    End Sub
End Class
