' A Windows Forms dialog that collects the inputs for a roadway typical section: pavement type and
' lift thicknesses, median type and widths, lane, shoulder, curb and slope widths. Load attaches
' to the running MicroStation session through its interop Application object, registers the form's
' controls by name, and then sets the defaults. The radio-button handlers enable, disable and zero
' groups of inputs through EnableFields and DisableFields, which look controls up in that name
' table, and they set the curb and median globals. btnApply_Click copies every input into shared
' module-level variables, validates them, and then calls CreateSection.CreateTypicalSection.
' Settings persist as a text file with one value per line; saveFile writes it and loadFile reads
' it back in the same order.
Imports System.Drawing
Imports System.Windows.Forms

Public Class frmMain

    ''' <summary>
    ''' These private widths are set from the text boxes in btnApply_Click, and each is mirrored
    ''' into the module-level variable with the same name plus a w prefix (ls into wls, lm into wlm,
    ''' and so on). In ramp mode they are reassigned so that the median inputs become the travel
    ''' lanes.
    ''' </summary>
    Private lm As Double
    Private rm As Double
    Private ls As Double
    Private lo As Double
    Private li As Double
    Private ro As Double
    Private ri As Double
    Private rs As Double
    ''' <summary>
    ''' Maps a control's Name to the control. EnableFields and DisableFields find the text box, its
    ''' label and its units label only through this table, so a control that is not registered here
    ''' cannot be switched by them.
    ''' </summary>
    Dim m_ht As Hashtable

    Public Sub New()
        ' Visual styles are turned on before InitializeComponent creates the controls, because
        ' controls created earlier keep the classic look.
        Application.EnableVisualStyles()
        Application.DoEvents()
        InitializeComponent()
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ctl, objItem As Control
        ' If the host application is not running, the form closes before anything else happens, so
        ' no interop object is created and m_ht stays Nothing.
        If Not ustnInterface.isAppRunning("OpenRoadsDesigner") Then
            ' Mono's Windows Forms sets the menu on the window after Load, when a closed one has no handle.
            Me.Menu = Nothing
            Me.Close()
            Return
        Else
            ' The host session is configured before any controls are touched, with annotation
            ' scale and dimension association on and the model scale at 1.
            ustnInterface.uStnApp = New Bentley.Interop.MicroStationDGN.Application
            ustnInterface.AnnotationScaleON()
            ustnInterface.DimensionAssociationON()
            ustnInterface.SetModelScale(1)    'here I set scale to 1 because the AnnotationScale is set to 48, and annotation scale has been checked
            ustnInterface.SetActiveTextStyle(gConfig.DRAFT_TEXT_STYLE)
            'stor ctl name in hashtable
            m_ht = New Hashtable
            ' Registers only the form's direct controls and the direct children of group boxes;
            ' anything nested deeper is missing from the table. GetType.ToString gives the full
            ' type name, such as System.Windows.Forms.GroupBox, so IndexOf returns a position
            ' greater than 0 for a group box and -1 for anything else. Hashtable.Add throws on a
            ' repeated Name, so every registered control needs a unique name.
            For Each ctl In Controls
                m_ht.Add(ctl.Name, ctl)
                If ctl.GetType.ToString.IndexOf("GroupBox") > 0 Then
                    For Each objItem In ctl.Controls
                        m_ht.Add(objItem.Name, objItem)
                    Next
                End If
            Next

            ' Initial layer captions. rbnPaveType_CheckedChanged replaces them through
            ' EnableFields each time the pavement type changes.
            lblT4.Text = "Top:"
            lblT3.Text = "Layer 3:"
            lblT2.Text = "Layer 2:"
            lblT1.Text = "Bottom:"
            lblA1.Text = "ABC:"

            'Defaults for z-slopes
            txtZOutside.Text = "12"
            txtZSOutside.Text = "6"
            txtZMedian.Text = "12"
            txtZSMedian.Text = "6"

            ' Setting Checked raises the CheckedChanged handlers, and those call EnableFields and
            ' DisableFields, so m_ht has to be built before these lines.
            rbnMedNone.Checked = True
            rbnAsphalt.Checked = True
            rbnLtCNone.Checked = True
            rbnRtCNone.Checked = True

            ' Runs after the radio handlers, so its defaults overwrite any values those handlers
            ' wrote into the text boxes and the globals.
            DisplayUnits()

            'Start Form
            mnuOptionsOnTop.Checked = False
            ' The menu item is cleared and the handler, which toggles the item, is then called
            ' directly. The item therefore ends up checked and the window ends up always on top.
            mnuOptionsOnTop_Click(Nothing, Nothing)

            ' Writelock starts on, and the menu check mark is kept in step with
            ' DrawSection.writelock.
            mnuOptionsWritelock.Checked = True
            DrawSection.writelock = True
            gUseDimensions = True

            gConfig = New UserSettings
            gConfig.Load()
        End If
    End Sub

    ''' <summary>
    ''' Shared by all six median radio buttons. A radio change raises CheckedChanged on both the
    ''' button being cleared and the button being set, so this runs twice per change. Because it
    ''' rebuilds everything from whichever button is checked now, both runs give the same result.
    ''' </summary>
    Private Sub rbnMedNone_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnMedNone.CheckedChanged, rbnMedPaved.CheckedChanged,
                                          rbnMedDepressed.CheckedChanged, rbnMedBarrier.CheckedChanged, rbnMedMountable.CheckedChanged, rbnMedRamp.CheckedChanged
        ' Resets to a baseline first: both side groups on, median widths on, inside shoulder
        ' widths off and zeroed, the captions restored, no median curb, and the median z-slope
        ' inputs off. Each branch below then changes only what differs from that baseline.
        gbxLeftSide.Enabled = True                     'apply changes to after rbnMed...CheckedChanged event
        gbxRightSide.Enabled = True
        EnableFields("LM", "")
        EnableFields("RM", "")
        DisableFields("LIS")
        DisableFields("RIS")
        gbxMedian.Text = "Median"
        lblLM.Left = 72
        lblRM.Left = 144
        lblLM.Text = "Left     Median"
        lblRM.Text = "Right    Median"
        medCurbType = "None"
        wcm = 0.0

        lblZMedian.Enabled = False
        txtZMedian.Enabled = False
        txtZSMedian.Enabled = False
        lblZUnitsM.Enabled = False
        lblZSLabelM.Enabled = False
        lblLM.ForeColor = System.Drawing.Color.Red
        lblRM.ForeColor = System.Drawing.Color.Red

        ' None also zeroes both median widths through DisableFields, so switching back to None
        ' discards them.
        If rbnMedNone.Checked Then
            DisableFields("LM")
            DisableFields("RM")
            medType = "None"
        ElseIf rbnMedPaved.Checked Then
            medType = "Paved"
        ElseIf rbnMedDepressed.Checked Then
            ' A depressed median turns on the inside shoulder widths and the median z-slope
            ' inputs. Under Overlay, the existing-pavement widths are turned off and zeroed as
            ' well.
            EnableFields("LIS", "")
            EnableFields("RIS", "")
            If rbnOverlay.Checked Then
                DisableFields("LE")
                DisableFields("RE")
            End If

            lblZMedian.Enabled = False
            lblZMedian.Enabled = True
            txtZMedian.Enabled = True
            txtZSMedian.Enabled = True
            lblZUnitsM.Enabled = True
            lblZSLabelM.Enabled = True
            medType = "Depressed"
        ElseIf rbnMedBarrier.Checked Then
            ' wcm is the median curb width value that goes with the median curb type; it stays 0
            ' for None, Paved, Depressed and Ramp.
            medType = "Barrier"
            medCurbType = "Barrier"
            wcm = 1.5
        ElseIf rbnMedMountable.Checked Then
            medType = "Mountable"
            medCurbType = "Mountable"
            wcm = 1.8333
        ElseIf rbnMedRamp.Checked Then
            ' Ramp turns off both side group boxes and relabels the two median widths as the left
            ' and right travel lanes. btnApply_Click later moves these values, and the inside
            ' shoulder widths, into the lane and shoulder variables.
            gbxLeftSide.Enabled = False                   'disable gbxLeftSide and gbxRightSide
            gbxRightSide.Enabled = False
            gbxMedian.Enabled = True
            EnableFields("LIS", "")
            EnableFields("RIS", "")

            gbxMedian.Text = "Single Lane / Ramp"
            lblLM.Left = 66
            lblRM.Left = 140
            lblLM.Text = "Left     Travel Lane"
            lblRM.Text = "Right    Travel Lane"
            lblRM.ForeColor = System.Drawing.SystemColors.ControlText
            medType = "Ramp"
        End If

    End Sub

    ''' <summary>
    ''' Puts every shared geometry variable and every input box back to its starting value, in feet.
    ''' Several values are written twice, once to the text box and once to the global, so the
    ''' drawing variables agree with the form before Apply is first pressed.
    ''' </summary>
    Private Sub DisplayUnits()

        pvmt = "Asphalt"
        ' Stored as a fraction, while txtCS holds a percent; btnApply_Click divides by 100, so the
        ' -2 entered below becomes -0.02 again.
        crossSection = -0.02
        vertFactor = 2

        wsl = 0.0
        wcl = 0.0
        ltCurbType = "None"
        lm = 0.0
        wlm = 0.0
        medType = "None"
        medCurbType = "None"
        rm = 0.0
        wrm = 0.0
        wcr = 0.0
        rtCurbType = "None"
        wsr = 0.0
        wlis = 0.0
        wris = 0.0
        swslope = 0.02
        unitsym = "'"
        pvmtsym = "Inches"
        unitprec = 0

        ' Lift thicknesses default to 1.5 each, so their sum is 4.5. That is below the 5 inch
        ' total the safety edge check in btnApply_Click requires, until
        ' chkSafetyEdge_CheckedChanged raises them.
        txtT4.Value = 1.5
        txtT3.Value = 1.5
        txtT2.Value = 1.5
        txtT1.Value = 1.5
        txtA1.Value = 12.0

        txtS1.Value = 12.0

        txtCS.Value = -2
        txtVF.Value = 2

        lblWSLUnits.Text = "ft"
        lblWSRUnits.Text = "ft"

        txtZOutside.Value = 12.0
        lblZUnitsO.Text = "ft"
        wzo = 12.0
        txtZMedian.Value = 12.0
        lblZUnitsM.Text = "ft"
        wzm = 12.0
        txtZSOutside.Value = 6.0
        zso = 6.0
        txtZSMedian.Value = 6.0
        zsm = 6.0

        txtLS.Value = 10.0
        lblLSUnits.Text = "ft"
        ls = 10.0
        wls = 10.0
        txtLO.Value = 0.0
        lblLOUnits.Text = "ft"
        lo = 0.0
        wlo = 0.0
        txtLI.Value = 12.0
        lblLIUnits.Text = "ft"
        li = 12.0
        wli = 12.0
        txtLM.Value = 0.0
        lblLMUnits.Text = "ft"
        lm = 0.0
        wlm = 0.0
        txtRM.Value = 0.0
        lblRMUnits.Text = "ft"
        rm = 0.0
        wrm = 0.0
        lblRISUnits.Text = "ft"
        lblLISUnits.Text = "ft"
        txtRI.Value = 12.0
        lblRIUnits.Text = "ft"
        ri = 12.0
        wri = 12.0
        txtRO.Value = 0.0
        lblROUnits.Text = "ft"
        ro = 0.0
        wro = 0.0
        txtRS.Value = 10.0
        lblRSUnits.Text = "ft"
        rs = 10.0
        wrs = 10.0

        lblLEUnits.Text = "ft"
        lblREUnits.Text = "ft"
        swthick = 0.3333
        textHeight = 0.7
        crbDim = 4.0
        medDim = 6.0
        botDim = 10.0
        topDim = 15.0
        exdimline = -12
        xth = 1.0
        l_vert = 3.0
        l_dist = 11.0
        leaoff = 3.0
        hatchscale = 0.1
    End Sub

    ''' <summary>
    ''' field is a key suffix: "LM" looks up txtLM, lblLM and lblLMUnits. The text box is set to 0
    ''' as well as being disabled, so a disabled input always holds 0 when btnApply_Click reads it.
    ''' </summary>
    Private Sub DisableFields(ByVal field As String)
        Dim objtxt As ctlDistance
        Dim objlbl As Label
        Dim objUnits As Label
        ' Does nothing until Load has built m_ht; a handler that fires earlier changes nothing
        ' here.
        If Not m_ht Is Nothing Then
            objtxt = m_ht("txt" & field)
            objlbl = m_ht("lbl" & field)
            objUnits = m_ht("lbl" & field & "Units")
            objtxt.Enabled = False
            objtxt.Value = 0.0
            objlbl.Enabled = False
            objUnits.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Uses the same key scheme as DisableFields but has no check for a missing table, so it needs
    ''' m_ht to be built and all three controls to be registered. Re-enabling does not restore the
    ''' value that DisableFields zeroed.
    ''' </summary>
    Private Sub EnableFields(ByVal field As String, ByVal newLabel As String)
        Dim objtxt As ctlDistance
        Dim objlbl As Label
        Dim objUnits As Label
        objtxt = m_ht("txt" & field)
        objlbl = m_ht("lbl" & field)
        objUnits = m_ht("lbl" & field & "Units")

        objtxt.Enabled = True
        objlbl.Enabled = True
        objUnits.Enabled = True
        ' An empty newLabel keeps the current caption, which is how the curb and median handlers
        ' turn inputs on without renaming them.
        If newLabel <> "" Then
            objlbl.Text = newLabel
        End If
    End Sub

    ''' <summary>
    ''' The left curb type controls the WSL and LB inputs and the opposite-side check box. wcl is 0
    ''' with no curb, 2.5 for a barrier curb and 2.8333 for a mountable curb.
    ''' </summary>
    Private Sub rbnLtC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnLtCNone.CheckedChanged, rbnLtCBarrier.CheckedChanged, rbnLtCMountable.CheckedChanged
        If rbnLtCNone.Checked Then
            ' Turning the curb off zeroes both dependent widths, so choosing None and then a curb
            ' again leaves them at 0.
            DisableFields("WSL")
            DisableFields("LB")
            chkLeftOpposite.Enabled = False
            ltCurbType = "None"
            wcl = 0.0
        ElseIf rbnLtCBarrier.Checked Then
            EnableFields("WSL", "")
            EnableFields("LB", "")
            chkLeftOpposite.Enabled = True
            ltCurbType = "Barrier"
            wcl = 2.5
        ElseIf rbnLtCMountable.Checked Then
            EnableFields("WSL", "")
            EnableFields("LB", "")
            chkLeftOpposite.Enabled = True
            ltCurbType = "Mountable"
            wcl = 2.8333
        End If
    End Sub

    ''' <summary>
    ''' Mirrors rbnLtC_CheckedChanged for the right side, using WSR, RB, chkRightOpposite,
    ''' rtCurbType and wcr with the same values.
    ''' </summary>
    Private Sub rbnRtC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnRtCNone.CheckedChanged, rbnRtCBarrier.CheckedChanged, rbnRtCMountable.CheckedChanged
        If rbnRtCNone.Checked Then
            DisableFields("WSR")
            DisableFields("RB")
            chkRightOpposite.Enabled = False
            rtCurbType = "None"
            wcr = 0.0
        ElseIf rbnRtCBarrier.Checked Then
            EnableFields("WSR", "")
            EnableFields("RB", "")
            chkRightOpposite.Enabled = True
            rtCurbType = "Barrier"
            wcr = 2.5
        ElseIf rbnRtCMountable.Checked Then
            EnableFields("WSR", "")
            EnableFields("RB", "")
            chkRightOpposite.Enabled = True
            rtCurbType = "Mountable"
            wcr = 2.8333
        End If
    End Sub

    ''' <summary>
    ''' Handles all four pavement radio buttons. Each branch relabels the lift inputs through
    ''' EnableFields and zeroes the unused ones through DisableFields, which also zeroes any values
    ''' typed under the previous type.
    ''' </summary>
    Private Sub rbnPaveType_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnAsphalt.CheckedChanged, rbnOverlay.CheckedChanged, _
                                           rbnWidening.CheckedChanged, rbnConcrete.CheckedChanged

        ' Restores what only the Widening branch changes (the red Lift 2 caption and the disabled
        ' median choices), so leaving Widening undoes it.
        lblT2.ForeColor = System.Drawing.SystemColors.ControlText
        rbnMedBarrier.Enabled = True
        rbnMedDepressed.Enabled = True
        rbnMedMountable.Enabled = True
        rbnMedPaved.Enabled = True
        If rbnAsphalt.Checked Then
            pvmt = "Asphalt"
            EnableFields("T4", "Top Lift:")
            EnableFields("T3", "Lift 3:")
            EnableFields("T2", "Lift 2:")
            EnableFields("T1", "Bottom Lift:")
            EnableFields("A1", "ABC:")
            EnableFields("S1", "Subbase")
            DisableFields("LE")
            DisableFields("RE")
            chkSafetyEdge.Enabled = True

        ElseIf rbnOverlay.Checked Then
            ' Overlay keeps three lifts and drops the bottom lift, ABC and subbase, blanking their
            ' captions. The safety edge box is disabled, and btnApply_Click then forces
            ' bSafetyEdge to False.
            pvmt = "Overlay"
            EnableFields("T4", "Top Lift:")
            EnableFields("T3", "Middle Lift:")
            EnableFields("T2", "Bottom Lift:")
            DisableFields("T1")
            DisableFields("A1")
            DisableFields("S1")
            DisableFields("LE")
            DisableFields("RE")
            lblT1.Text = ""
            lblA1.Text = ""
            lblS1.Text = ""
            chkSafetyEdge.Enabled = False
        ElseIf rbnWidening.Checked Then

            ' Widening drops only the bottom lift and turns on both existing-pavement widths,
            ' which btnApply_Click compares with the proposed widths.
            pvmt = "Widening"

            EnableFields("T4", "Widen Top Lift:")
            EnableFields("T3", " Widen Middle Lift:")
            EnableFields("T2", "Widen Bottom Lift:")
            DisableFields("T1")
            EnableFields("A1", "ABC:")
            EnableFields("S1", "Subbase")
            EnableFields("LE", "")
            EnableFields("RE", "")
            lblT2.ForeColor = System.Drawing.Color.Red
            ' Widening allows only none, paved, depressed or ramp medians. A checked barrier or
            ' mountable median is switched to none, which fires the median handler.
            rbnMedBarrier.Enabled = False
            rbnMedMountable.Enabled = False
            If rbnMedBarrier.Checked Or rbnMedMountable.Checked Then
                rbnMedNone.Checked = True
            End If
            chkSafetyEdge.Enabled = True
        ElseIf rbnConcrete.Checked Then
            pvmt = "Concrete"

            ' Concrete uses T4 alone as the slab thickness and blanks the other lift captions; ABC
            ' and subbase stay on.
            EnableFields("T4", "Thickness:")
            DisableFields("T3")
            DisableFields("T2")
            DisableFields("T1")
            DisableFields("LE")
            DisableFields("RE")

            lblT3.Text = ""
            lblT2.Text = ""
            lblT1.Text = ""
            EnableFields("A1", "ABC:")
            EnableFields("S1", "Subbase")
            chkSafetyEdge.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Copies every input into the shared variables first and validates afterwards. Each check that
    ''' fails shows a message and leaves with Exit Sub, so the drawing call at the end is reached
    ''' only when all checks pass.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click

        vertFactor = txtVF.Value
        ' Percent to fraction: -2 becomes -0.02.
        crossSection = txtCS.Value / 100.0
        wzo = Math.Abs(txtZOutside.Value)
        zso = txtZSOutside.Value
        wzm = Math.Abs(txtZMedian.Value)
        zsm = txtZSMedian.Value

        ' A z-slope needs both a width and a slope. If either is 0, both are zeroed, so 12 ft with
        ' slope 0 becomes 0 and 0.
        If wzo = 0 Or zso = 0 Then
            wzo = 0.0
            zso = 0.0
        End If
        If wzm = 0 Or zsm = 0 Then
            wzm = 0.0
            zsm = 0.0
        End If

        ' The lane and shoulder widths go to both the private fields and their w-prefixed globals.
        ' The median and inside shoulder widths go to the globals directly.
        ls = txtLS.Value
        wls = ls
        lo = txtLO.Value
        wlo = lo
        li = txtLI.Value
        wli = li
        wlm = txtLM.Value
        lm = wlm
        wrm = txtRM.Value
        rm = wrm
        wlis = txtLIS.Value
        wris = txtRIS.Value
        ri = txtRI.Value
        wri = ri
        ro = txtRO.Value
        wro = ro
        rs = txtRS.Value
        wrs = rs

        t4 = txtT4.Value
        t3 = txtT3.Value
        t2 = txtT2.Value
        t1 = txtT1.Value
        a1 = txtA1.Value
        s1 = txtS1.Value
        ' The check box state counts only while it is enabled, so Overlay always gives False here.
        If chkSafetyEdge.Enabled Then
            bSafetyEdge = chkSafetyEdge.Checked
        Else
            bSafetyEdge = False
        End If
        wsl = txtWSL.Value
        wsr = txtWSR.Value
        le = txtLE.Value
        re = txtRE.Value
        lb = txtLB.Value
        rb = txtRB.Value

        ' The opposite flags are the inverse of their check boxes: checked gives False.
        bLeftOpp = Not chkLeftOpposite.Checked
        bRightOpp = Not chkRightOpposite.Checked

        'check for a minimum of 0 for VF
        If vertFactor <= 0 Then
            ' The globals above have already been overwritten when these checks run, so a rejected
            ' Apply still leaves the new values in them.
            MsgBoxOnTop("You must enter a Vertical Factor value greater than zero.", MessageBoxButtons.OK, "Error", MessageBoxIcon.Exclamation, Nothing)
            Exit Sub
        End If

        'make sure a thickness has been entered
        If t4 <= 0 Then
            If rbnConcrete.Checked Then
                MsgBoxOnTop("You must enter a value for the Thickness of the Concrete.", MessageBoxButtons.OK, "Error", MessageBoxIcon.Exclamation, Nothing)
            Else
                MsgBoxOnTop("You must enter a value for the Top Thickness.", MessageBoxButtons.OK, "Error", MessageBoxIcon.Exclamation, Nothing)
            End If
            Exit Sub
        End If

        ' If safety edge is turned on, make sure there is a top lift of at least 5 inches. 
        If chkSafetyEdge.Enabled And chkSafetyEdge.Checked Then
            ' Concrete needs T4 of at least 5. Asphalt and Widening need T2 + T3 + T4 of at least
            ' 5, so the defaults 1.5 + 1.5 + 1.5 = 4.5 are rejected.
            If rbnConcrete.Checked Then
                If t4 < 5 Then
                    MsgBoxOnTop("You must enter a value of at least 5 inches for the Thickness of the Concrete when using the a Safety Edge.", MessageBoxButtons.OK, "Error", MessageBoxIcon.Exclamation, Nothing)
                    Exit Sub
                End If
            ElseIf rbnAsphalt.Checked Then
                If (t3 + t4 + t2) < 5 Then
                    MsgBoxOnTop("The Top Lift, Lift 2, and Lift 3 must add up to 5 inches of Thickenss when using a Safety Edge.", MessageBoxButtons.OK, "Error", MessageBoxIcon.Exclamation, Nothing)
                    Exit Sub
                End If
            ElseIf rbnWidening.Checked Then
                If (t3 + t4 + t2) < 5 Then
                    MsgBoxOnTop("The Top Lift, Middle Lift, and Bottom Lift must add up to 5 inches of Thickenss when using a Safety Edge.", MessageBoxButtons.OK, "Error", MessageBoxIcon.Exclamation, Nothing)
                    Exit Sub
                End If
            End If
        End If


        'Do not allow user to enter Existing Pavement is any is actual pave is greater (45, etc)
        If rbnWidening.Checked Then
            ' Widening needs a nonzero widening lift in T2 and at least one side whose proposed
            ' width is larger than its existing width.
            If t2 <= 0 Then
                MsgBoxOnTop("You must enter a value for the Widening Top Thickness.", MessageBoxButtons.OK, "Error", MessageBoxIcon.Exclamation, Nothing)
                Exit Sub
            End If
            Dim widen_left As Boolean
            Dim widen_right As Boolean

            ' Proposed width is inside lane plus outside lane plus shoulder. Left 12 + 0 + 10 = 22
            ' against an existing 22 means no widening on that side; an existing 23 is rejected;
            ' an existing 20 marks the side as widened.
            If (txtLI.Value + txtLO.Value + txtLS.Value) < txtLE.Value Then
                MsgBoxOnTop("The existing left pavement width must be less than the total width of the left proposed pavement width", MessageBoxButtons.OK, "Error", MessageBoxIcon.Information, Nothing)
                Exit Sub
            ElseIf (txtLI.Value + txtLO.Value + txtLS.Value) = txtLE.Value Then
                widen_left = False
            Else
                widen_left = True
            End If
            If (txtRI.Value + txtRO.Value + txtRS.Value) < txtRE.Value Then
                MsgBoxOnTop("The existing right pavement width must be less than the total width of the right proposed pavement width", MessageBoxButtons.OK, "Error", MessageBoxIcon.Information, Nothing)
                Exit Sub
            ElseIf (txtRI.Value + txtRO.Value + txtRS.Value) = txtRE.Value Then
                widen_right = False
            Else
                widen_right = True
            End If

            ' Two sides that each exactly match their existing width are rejected.
            If Not widen_left And Not widen_right Then
                MsgBoxOnTop("You must either widen the right of the left side of the pavement", MessageBoxButtons.OK, "Error", MessageBoxIcon.Information, Nothing)
                Exit Sub
            End If
        End If

        'make sure median is at least 4'
        If medType = "Barrier" Then
            ' The minimum median totals are checked on the sum of the two text boxes: 4 for
            ' Barrier, 24 for Depressed (except under Overlay), 4.66 for Mountable, and more than
            ' 0 for Paved. Ramp has no total check.
            If (txtLM.Value + txtRM.Value) < 4 Then
                MsgBoxOnTop("A barrier median must total at least 4 feet.", MessageBoxButtons.OK, "Error", MessageBoxIcon.Exclamation, Nothing)
                Exit Sub
            End If
        End If
        'Depressed median has to be at least 24ft wide
        If medType = "Depressed" And pvmt <> "Overlay" Then
            If (txtLM.Value + txtRM.Value) < 24 Then
                MsgBoxOnTop("A depressed median must total at least 24 feet.", MessageBoxButtons.OK, "Error", MessageBoxIcon.Exclamation, Nothing)
                Exit Sub
            End If
        End If

        If medType = "Mountable" Then
            If (txtLM.Value + txtRM.Value) < 4.66 Then
                MsgBoxOnTop("A mountable median must total at least 4.66 feet.", MessageBoxButtons.OK, "Error", MessageBoxIcon.Exclamation, Nothing)
                Exit Sub
            End If
        End If

        If medType = "Paved" Then
            If (txtLM.Value + txtRM.Value) <= 0 Then
                MsgBoxOnTop("A paved median must total more than 0 feet.", MessageBoxButtons.OK, "Error", MessageBoxIcon.Exclamation, Nothing)
                Exit Sub
            End If
        End If
        ' Ramp converts the single-lane inputs into the normal layout. Each inside shoulder width
        ' becomes the shoulder, each median width becomes the inside lane, and the outer lanes,
        ' median widths and inside shoulders become 0. For example, LM 12 and LIS 4 give li = 12
        ' and ls = 4.
        If rbnMedRamp.Checked Then
            ls = wlis
            wls = ls
            lo = 0.0
            wlo = lo
            li = lm
            wli = li
            wlis = 0.0
            wlm = 0.0
            lm = 0.0
            rs = wris
            wrs = rs
            ro = 0.0
            wro = ro
            ri = rm
            wri = ri
            wris = 0.0
            wrm = 0.0
            rm = 0.0
        Else
            ' Inside lanes must be positive except under Overlay. These checks are skipped for
            ' Ramp because there the lanes come from the median widths.
            If li <= 0 And Not rbnOverlay.Checked Then
                MsgBoxOnTop("You must enter a width for the Left Inside Lane.", MessageBoxButtons.OK, "Error", MessageBoxIcon.Exclamation, Nothing)
                Exit Sub
            End If

            If ri <= 0 And Not rbnOverlay.Checked Then
                MsgBoxOnTop("You must enter a width for the Right Inside Lane.", MessageBoxButtons.OK, "Error", MessageBoxIcon.Exclamation, Nothing)
                Exit Sub
            End If
            If rbnWidening.Checked Then
                If le <= 0 Then
                    MsgBoxOnTop("You must enter a width for the Left Existing Pavement.", MessageBoxButtons.OK, "Error", MessageBoxIcon.Exclamation, Nothing)
                    Exit Sub
                End If
                If re <= 0 Then
                    MsgBoxOnTop("You must enter a width for the Right Existing Pavement.", MessageBoxButtons.OK, "Error", MessageBoxIcon.Exclamation, Nothing)
                    Exit Sub
                End If
            End If
        End If
        Try
            ' The form is minimized during CreateTypicalSection and restored afterwards on both
            ' the success path and the failure path.
            Me.WindowState = FormWindowState.Minimized
            gGraphicGroup = ustnInterface.CurrentGraphicGroup()
            CreateSection.CreateTypicalSection()

            Me.WindowState = FormWindowState.Normal
        Catch ex As Exception
            ' Any exception from the drawing step lands here. The global levelMessage flag picks
            ' the missing-level or the missing-cell wording, and both report levelName.
            If levelMessage = True Then
                MsgBoxOnTop("Level " & levelName & " is not available; please contact the CAD Manager to attach the missing level library.", MessageBoxButtons.OK, "Typical Section Error", MessageBoxIcon.Exclamation, Nothing)
            Else
                MsgBoxOnTop("Cell " & levelName & " is not available; please contact the CAD Manager to attach the missing cell library.", MessageBoxButtons.OK, "Typical Section Error", MessageBoxIcon.Exclamation, Nothing)
            End If
            Me.WindowState = FormWindowState.Normal
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' End follows Close and stops the whole process at once, not just this form.
        Me.Close()
        End
    End Sub

    ''' <summary>
    ''' Reads the layout that saveFile writes, one value per line. Each radio line is applied before
    ''' the values it gates, so the handlers zero the disabled fields first and the file's values
    ''' are written afterwards. A type string that matches nothing leaves its radio group unchanged.
    ''' </summary>
    Private Sub loadFile(ByVal fileName As String)
        Dim version As Double = 1.0
        ' An empty name, such as from a cancelled dialog, returns without opening anything.
        If Len(fileName) = 0 Then Exit Sub

        Dim strm As IO.StreamReader = Nothing
        Try
            strm = IO.File.OpenText(fileName)
            Dim aStr As String = Trim(strm.ReadLine())

            ' The optional first line "Version 2.0" splits on the space to give 2.0. Without that
            ' line the version stays 1.0 and the first line is read as the pavement type.
            If aStr.StartsWith("Version") Then
                Dim inputs = aStr.Split(" "c)
                version = CDbl(inputs(1))
                aStr = Trim(strm.ReadLine())
            End If

            If aStr = "Asphalt" Then rbnAsphalt.Checked = True
            If aStr = "Concrete" Then rbnConcrete.Checked = True
            If aStr = "Overlay" Then rbnOverlay.Checked = True
            If aStr = "Widening" Then rbnWidening.Checked = True

            txtT4.Value = strm.ReadLine()
            txtT3.Value = strm.ReadLine()
            txtT2.Value = strm.ReadLine()
            txtT1.Value = strm.ReadLine()
            txtA1.Value = strm.ReadLine()
            txtS1.Value = strm.ReadLine()

            aStr = Trim(strm.ReadLine())
            If aStr = "None" Then rbnMedNone.Checked = True
            If aStr = "Paved" Then rbnMedPaved.Checked = True
            If aStr = "Depressed" Then rbnMedDepressed.Checked = True
            If aStr = "Barrier" Then rbnMedBarrier.Checked = True
            If aStr = "Mountable" Then rbnMedMountable.Checked = True
            If aStr = "Ramp" Then rbnMedRamp.Checked = True
            txtVF.Value = strm.ReadLine()
            txtCS.Value = strm.ReadLine()
            txtZOutside.Value = strm.ReadLine()
            txtZSOutside.Value = strm.ReadLine()
            ' Only files with a version above 1 carry the two median z-slope lines; version 1
            ' files skip them and keep the current median values.
            If version > 1 Then
                txtZMedian.Value = strm.ReadLine()
                txtZSMedian.Value = strm.ReadLine()
            End If
            txtLS.Value = strm.ReadLine()
            txtLO.Value = strm.ReadLine()
            txtLI.Value = strm.ReadLine()
            txtLIS.Value = strm.ReadLine()
            txtLM.Value = strm.ReadLine()
            txtRM.Value = strm.ReadLine()
            txtRIS.Value = strm.ReadLine()
            txtRI.Value = strm.ReadLine()
            txtRO.Value = strm.ReadLine()
            txtRS.Value = strm.ReadLine()

            aStr = Trim(strm.ReadLine())
            If aStr = "None" Then rbnLtCNone.Checked = True
            If aStr = "Barrier" Then rbnLtCBarrier.Checked = True
            If aStr = "Mountable" Then rbnLtCMountable.Checked = True
            txtWSL.Value = strm.ReadLine()
            txtLE.Value = strm.ReadLine()
            txtRE.Value = strm.ReadLine()
            txtLB.Value = strm.ReadLine()
            txtRB.Value = strm.ReadLine()
            aStr = Trim(strm.ReadLine())
            If aStr = "None" Then rbnRtCNone.Checked = True
            If aStr = "Barrier" Then rbnRtCBarrier.Checked = True
            If aStr = "Mountable" Then rbnRtCMountable.Checked = True

            txtWSR.Value = strm.ReadLine()
            strm.Close()
        Catch
            ' Any failure, whether a missing file, a short file or a line that cannot be
            ' converted, gives this one message, and the fields read before the failure keep their
            ' new values.
            MsgBoxOnTop("Error reading file", MessageBoxButtons.OK, Nothing, MessageBoxIcon.Information, Nothing)
        Finally
            If strm IsNot Nothing Then strm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the fields in exactly the order loadFile reads them. Any change to the order or to
    ''' the set of lines has to be made in both methods, along with the version check.
    ''' </summary>
    Private Sub saveFile(ByVal fileName As String)
        If Len(fileName) = 0 Then Exit Sub
        Try
            Dim strm As IO.StreamWriter = IO.File.CreateText(fileName)
            ' Always writes version 2.0, so saved files always include the median z-slope lines.
            strm.WriteLine("Version 2.0")

            ' Only one button per radio group is checked, so each group writes a single line.
            If rbnAsphalt.Checked Then strm.WriteLine("Asphalt")
            If rbnConcrete.Checked Then strm.WriteLine("Concrete")
            If rbnOverlay.Checked Then strm.WriteLine("Overlay")
            If rbnWidening.Checked Then strm.WriteLine("Widening")

            strm.WriteLine(txtT4.Value)
            strm.WriteLine(txtT3.Value)
            strm.WriteLine(txtT2.Value)
            strm.WriteLine(txtT1.Value)
            strm.WriteLine(txtA1.Value)
            strm.WriteLine(txtS1.Value)

            If rbnMedNone.Checked Then strm.WriteLine("None")
            If rbnMedPaved.Checked Then strm.WriteLine("Paved")
            If rbnMedDepressed.Checked Then strm.WriteLine("Depressed")
            If rbnMedBarrier.Checked Then strm.WriteLine("Barrier")
            If rbnMedMountable.Checked Then strm.WriteLine("Mountable")
            If rbnMedRamp.Checked Then strm.WriteLine("Ramp")
            strm.WriteLine(txtVF.Value)
            strm.WriteLine(txtCS.Value)
            strm.WriteLine(txtZOutside.Value)
            strm.WriteLine(txtZSOutside.Value)

            strm.WriteLine(txtZMedian.Value)
            strm.WriteLine(txtZSMedian.Value)
            strm.WriteLine(txtLS.Value)
            strm.WriteLine(txtLO.Value)
            strm.WriteLine(txtLI.Value)
            strm.WriteLine(txtLIS.Value)
            strm.WriteLine(txtLM.Value)
            strm.WriteLine(txtRM.Value)
            strm.WriteLine(txtRIS.Value)
            strm.WriteLine(txtRI.Value)
            strm.WriteLine(txtRO.Value)
            strm.WriteLine(txtRS.Value)
            If rbnLtCNone.Checked Then strm.WriteLine("None")
            If rbnLtCBarrier.Checked Then strm.WriteLine("Barrier")
            If rbnLtCMountable.Checked Then strm.WriteLine("Mountable")
            strm.WriteLine(txtWSL.Value)
            strm.WriteLine(txtLE.Value)
            strm.WriteLine(txtRE.Value)
            strm.WriteLine(txtLB.Value)
            strm.WriteLine(txtRB.Value)
            If rbnRtCNone.Checked Then strm.WriteLine("None")
            If rbnRtCBarrier.Checked Then strm.WriteLine("Barrier")
            If rbnRtCMountable.Checked Then strm.WriteLine("Mountable")
            strm.WriteLine(txtWSR.Value)


            'close 
            strm.Close()
        Catch
            MsgBoxOnTop("Error writing file", MessageBoxButtons.OK, Nothing, MessageBoxIcon.Information, Nothing)
        End Try
    End Sub

    Private Sub mnuFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpen.Click
        Dim button As Integer = MsgBoxResult.Cancel
        Dim fileName As String
        With openFileDlg
            .Title = "Load Settings"
            .Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
            .InitialDirectory = AppDomain.CurrentDomain.BaseDirectory
            button = .ShowDialog()
            fileName = .FileName
        End With

        ' ShowDialog returns a DialogResult, and DialogResult.Cancel and MsgBoxResult.Cancel share
        ' the value 2, so this comparison detects a cancelled dialog.
        If Not button = MsgBoxResult.Cancel Then loadFile(fileName)
    End Sub

    Private Sub mnuFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSave.Click
        Dim button As Integer = MsgBoxResult.Cancel
        With saveFileDlg
            .Title = "Save Settings"
            .Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
            .InitialDirectory = "C:\Projects\"
            button = .ShowDialog()
            Dim fileName As String = .FileName


            ' Save runs only when the dialog was not cancelled, and saveFile also ignores an empty
            ' name.
            If Not button = MsgBoxResult.Cancel Then saveFile(fileName)
        End With
    End Sub

    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        ' Like btnClose_Click, End terminates the process after the form closes.
        Me.Close()
        End
    End Sub

    ''' <summary>
    ''' Toggles the check mark and hands the window handle, as an Int32, to WindowPos to set or
    ''' clear always-on-top. WindowPos.AlwaysOnTop records the final state, which mnuHelpAbout_Click
    ''' reads.
    ''' </summary>
    Private Sub mnuOptionsOnTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsOnTop.Click
        Dim iWin As Integer
        If mnuOptionsOnTop.Checked Then
            mnuOptionsOnTop.Checked = False
            iWin = Me.Handle.ToInt32
            WindowPos.ClearWindowOnTop(iWin)
        Else
            mnuOptionsOnTop.Checked = True
            iWin = Me.Handle.ToInt32
            WindowPos.SetWindowOnTop(iWin)
        End If

        WindowPos.AlwaysOnTop = mnuOptionsOnTop.Checked
    End Sub


    Private Sub mnuOptionsWritelock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsWritelock.Click
        ' Keeps the menu check mark and DrawSection.writelock equal; each click flips both.
        If mnuOptionsWritelock.Checked Then
            mnuOptionsWritelock.Checked = False
            DrawSection.writelock = False
        Else
            mnuOptionsWritelock.Checked = True
            DrawSection.writelock = True
        End If
    End Sub

    Private Sub mnuOptionsDimensions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsDimensions.Click

    End Sub

    Private Sub mnuHelpCAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpCAD.Click
        ' Each help menu item opens its page by handing the address to explorer.exe through Shell.
        Shell("explorer.exe ""https://www.cadd-portal.example/business/designsupport/cadd""")
    End Sub

    Private Sub mnuHelpManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpManual.Click
        Shell("explorer.exe ""http://www.cadd-portal.example/content/business/designsupport/CADDmanual/CADD_Manual.htm""")
    End Sub

    Private Sub mnuHelpRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpRequest.Click
        Shell("explorer.exe ""http://cadd-intranet.example/cadd/Support/Support.cfm""")
    End Sub

    Private Sub mnuHelpWorkflow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpWorkflow.Click
        Shell("explorer.exe ""https://www.cadd-portal.example/business/designsupport/cadd/ord""")
    End Sub
    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        ' TopMost is cleared while the modal About box is shown 20 pixels down and right of this
        ' form, then restored only if always-on-top is selected.
        TopMost = False
        Dim frmAbout As New frmAbout
        frmAbout.topPos = Top + 20
        frmAbout.leftPos = Left + 20
        frmAbout.ShowDialog()
        frmAbout.Dispose()
        frmAbout = Nothing
        WindowPos.TopForm = Me
        If WindowPos.AlwaysOnTop = True Then TopMost = True
    End Sub

    Private Sub pbxHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxHelp.Click
        Dim helpFilePath As String
        ' The help PDF lives under the application's base directory. The path is wrapped in quotes
        ' because it contains spaces.
        helpFilePath = System.AppDomain.CurrentDomain.BaseDirectory & "TypicalSections_Help\BRINODEX Typical Section Program Help.pdf"

        Shell("explorer.exe " & """" & helpFilePath & """")

    End Sub

    ''' <summary>
    ''' Checking the box raises thin lifts to a safety-edge minimum; unchecking it changes nothing.
    ''' </summary>
    Private Sub chkSafetyEdge_CheckedChanged(sender As Object, e As EventArgs) Handles chkSafetyEdge.CheckedChanged
        If chkSafetyEdge.Checked Then
            If rbnConcrete.Checked Then
                If txtT4.Value < 5 Then
                    txtT4.Value = 5
                End If
            ElseIf rbnAsphalt.Checked Then
                ' With the Asphalt defaults, T4 1.5 + T3 1.5 = 3 is below 5, so they become 3 and
                ' 2. Apply's check then sees 3 + 2 + 1.5 = 6.5.
                If (txtT4.Value + txtT3.Value) < 5 Then
                    txtT4.Value = 3
                    txtT3.Value = 2
                End If
            ElseIf rbnWidening.Checked Then
                If (txtT4.Value + txtT2.Value) < 5 Then
                    txtT4.Value = 3
                    txtT2.Value = 2
                End If
            End If
        End If

    End Sub


End Class
