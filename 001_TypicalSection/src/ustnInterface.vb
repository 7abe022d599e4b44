''' <summary>
''' Wraps the MicroStation COM application held in uStnApp: it sends key-ins and commands through
''' the input queue, reads and sets active settings, and checks that MicroStation is still alive by
''' a stored process id. isAppRunning has to succeed first to record that id; until then
''' isCADStillRunning returns False and shows a warning, and the methods guarded by it do nothing.
''' LocatePoint saves the message and graphic group lock states, waits for one data point or reset,
''' and then restores them. uStnApp must be set before any member that uses it is called.
''' </summary>
Module ustnInterface

    ''' <summary>
    ''' Zero means no process is recorded; isAppRunning sets it and isCADStillRunning clears it once
    ''' the process is gone.
    ''' </summary>
    Private CADProcID As Integer
    Public uStnApp As Bentley.Interop.MicroStationDGN.Application
    ''' <summary>
    ''' These hold one saved copy each, so every Push call overwrites them and must be matched by
    ''' its Pop before the next Push.
    ''' </summary>
    Private oldGGLockState As Boolean
    Private oldMsgState As Boolean
    Private oldErrMsgState As Boolean
    Public Sub StartGraphicGroup()

        'starts a new graphics group

        uStnApp.CadInputQueue.SendCommand("lock ggroup on", False)

    End Sub


    Public Sub StopGraphicGroup()

        'terminates the graphics group

        uStnApp.CadInputQueue.SendCommand("lock ggroup off", False)

    End Sub


    Public Function CurrentGraphicGroup() As Integer

        'returns the current graphic group number
        Try
            ' Any error while reading the number yields 0.
            CurrentGraphicGroup = uStnApp.UpdateGraphicGroupNumber
        Catch
            CurrentGraphicGroup = 0
        End Try

    End Function

    Public Sub AnnotationScaleON()

        'turns annotation scale on

        uStnApp.CadInputQueue.SendCommand("lock useannotationscale on", False)
    End Sub

    Public Sub SetActiveTextStyle(ByVal styleName As String)

        'sets active text style to an entry defined in the station library
        uStnApp.CadInputQueue.SendKeyin("textstyle active " & Chr(34) & styleName & Chr(34))

    End Sub


    Public Sub DimensionAssociationON()

        'turns on lock assoc, so dimensions automatically update forever and ever

        Try
            uStnApp.CadInputQueue.SendCommand("lock association on", False)
            uStnApp.CadInputQueue.SendKeyin("mdl load calculat")
            ' This key-in depends on the calculator application loaded by the line before it, so
            ' the two must stay in this order.
            uStnApp.CadInputQueue.SendKeyin("calculator tcb->assocLockMask=129")
        Catch
            MsgBoxOnTop("Could not set the assoc lock, check for calculat.mdl file")
        End Try

    End Sub

    Public Sub SetActiveDimension(ByVal dimName As String)
        'sets the active dimension style to a defined style name
        Try
            uStnApp.CadInputQueue.SendKeyin("dimstyle active " & Chr(34) & dimName & Chr(34))
        Catch
            MsgBoxOnTop("Could not set active style for " & dimName)
        End Try
    End Sub

    Public Sub SendDataPoint(ByVal point As Bentley.Interop.MicroStationDGN.Point3d)

        'sends a datapoint for use in the macro

        uStnApp.CadInputQueue.SendDataPoint(point, 1)

    End Sub

    Public Sub GetScales(ByRef actScale As Double, ByRef actAngle As Double)

        ' When the check fails, actScale and actAngle keep whatever values the caller passed in.
        If Not isCADStillRunning() Then Exit Sub

        actScale = uStnApp.ActiveSettings.Scale.X
        actAngle = uStnApp.ActiveSettings.Angle

    End Sub

    Public Sub SetAngle(ByVal actAngle As Double)

        If Not isCADStillRunning() Then Exit Sub
        If Not uStnApp.ActiveModelReference.IsActive Then Exit Sub

        uStnApp.ActiveSettings.Angle = actAngle

    End Sub

    Public Function viewAngle() As Double

        ' Exiting without assigning the result returns 0.
        If Not isCADStillRunning() Then Exit Function

        If Not uStnApp.ActiveModelReference.IsActive Then Exit Function

        ' Negated angle of view 1's rotation X row, in radians; for example, a row of (0, 1) gives
        ' Atan2(1, 0) = π/2, which is returned as -π/2.
        viewAngle = -Math.Atan2(uStnApp.ActiveDesignFile.Views(1).Rotation.RowX.Y, uStnApp.ActiveDesignFile.Views(1).Rotation.RowX.X)

    End Function

    Public Sub SetLSScale(ByVal actScale As Double)

        If Not isCADStillRunning() Then Exit Sub

        uStnApp.CadInputQueue.SendCommand("change linestyle scale " & actScale.ToString, False)

    End Sub

    Public Sub SetModelScale(ByVal actScale As Double)

        If Not isCADStillRunning() Then Exit Sub

        uStnApp.CadInputQueue.SendCommand("model set annotationscale " & actScale.ToString, False)

    End Sub


    Public Function isAppRunning(ByVal exName As String) As Boolean

        'returns true or false if Microstation is the active application
        Dim procList() As Process

        isAppRunning = False

        ' If several processes match the name, the id of the first one in the array is stored.
        procList = Process.GetProcessesByName(exName)

        If Not procList Is Nothing Then
            If procList.Length > 0 Then
                CADProcID = procList(0).Id
                isAppRunning = True
            End If
        End If

    End Function


    Public Function isCADStillRunning() As Boolean

        ' The GoTo skips the process lookup but still reaches the warning at exitFunc.
        If CADProcID = 0 Then
            isCADStillRunning = False
            GoTo exitFunc
        End If

        Dim myproc As Process
        Try
            ' GetProcessById throws ArgumentException when no process has this id, so that case
            ' counts as not running and clears the stored id.
            myproc = Process.GetProcessById(CADProcID)
        Catch ex As ArgumentException
            myproc = Nothing
        End Try

        If Not myproc Is Nothing Then
            isCADStillRunning = True
        Else
            isCADStillRunning = False
            CADProcID = 0
        End If

exitFunc:

        If Not isCADStillRunning Then
            ' Every False result shows this message, so each guarded call made after MicroStation
            ' exits shows it again.
            MsgBoxOnTop("MicroStation is no longer running." & vbCrLf & "You must exit the menu application, restart MicroStation, and then restart the menu application.", , "MicroStation Status", MessageBoxIcon.Hand)
        End If
        Exit Function

    End Function

    Public Function LocatePoint(ByRef cmdPrompt As String, ByRef X As Double, ByRef Y As Double) As Integer

        Dim inpMessage As Bentley.Interop.MicroStationDGN.CadInputMessage


        ' Returns 0 if MicroStation is gone or GetInput fails and 1 for a data point with X and Y
        ' set. Returns 2 for a reset or other input, leaving X and Y unchanged.
        If Not isCADStillRunning() Then Exit Function

        PushMessages()
        PushLockState()
        uStnApp.ShowCommand(cmdPrompt)

        ' -1 is always replaced by 0, 1 or 2 below.
        LocatePoint = -1


        inpMessage = Nothing

        ' This blocks until a message arrives. An error from GetInput ends the wait.
        While inpMessage Is Nothing
            Try
                inpMessage = uStnApp.CadInputQueue.GetInput(Bentley.Interop.MicroStationDGN.MsdCadInputType.msdCadInputTypeDataPoint,
                                                            Bentley.Interop.MicroStationDGN.MsdCadInputType.msdCadInputTypeReset,
                                                            Bentley.Interop.MicroStationDGN.MsdCadInputType.msdCadInputTypeUnassignedCB,
                                                            0)

            Catch
                ' Leaving the loop with inpMessage still Nothing makes the result 0.
                Exit While
            End Try
        End While

        If inpMessage Is Nothing Then
            LocatePoint = 0
        ElseIf inpMessage.InputType = Bentley.Interop.MicroStationDGN.MsdCadInputType.msdCadInputTypeDataPoint Then
            X = inpMessage.Point.X
            Y = inpMessage.Point.Y
            LocatePoint = 1
        Else
            LocatePoint = 2
        End If

        ' Returns MicroStation to its default command so that the prompt shown above is not left
        ' active.
        uStnApp.CommandState.StartDefaultCommand()

        ' Restoring the states also blanks the command and error fields that were written during
        ' the wait.
        PopMessages()
        PopLockState()

    End Function

    Private Sub PopLockState()
        uStnApp.ActiveSettings.GraphicGroupLockEnabled = oldGGLockState
    End Sub
    Private Sub PopMessages()
        uStnApp.CommandState.MessagesEnabled = oldMsgState
        uStnApp.CommandState.ErrorMessagesEnabled = oldErrMsgState
        uStnApp.ShowCommand(" ")
        uStnApp.ShowError(" ")
    End Sub

    Private Sub PushLockState()
        oldGGLockState = uStnApp.ActiveSettings.GraphicGroupLockEnabled
        ' The graphic group lock is forced on for as long as the point is awaited, and
        ' PopLockState puts back the saved value afterwards.
        uStnApp.ActiveSettings.GraphicGroupLockEnabled = True
    End Sub

    Private Sub PushMessages()
        uStnApp.CadInputQueue.SendCommand("NULL", False)
        ' Both message flags are saved before being turned off, so that PopMessages can return
        ' them to what the user had.
        oldMsgState = uStnApp.CommandState.MessagesEnabled
        uStnApp.CommandState.MessagesEnabled = False
        oldErrMsgState = uStnApp.CommandState.ErrorMessagesEnabled
        uStnApp.CommandState.ErrorMessagesEnabled = False

    End Sub
End Module
