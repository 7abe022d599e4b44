Module WindowPos

    ' Code for allowing forms to float on top of everything else.
    ' The problem is that the Menu program with the station selector and the
    ' program that operates MicroStation are different programs, and
    ' when you put a form on top of everything else, it covers up the MicroStation
    ' application and causes it to give errors.  This code allows the menu program
    ' to automatically minimize its forms when the cursor goes over to the MicroStation
    ' application so that MicroStation can be used.  However, the forms are covered
    ' up when the Selector tool is NOT being used, which makes it hard to access the
    ' program.

    ' To implement this code, you must have a global variable caled frm, and then
    ' issue the following for your forms

    'frm = Me
    'Call RestoreForm(frm)


    Public AlwaysOnTop As Boolean
    Public TopForm As Form

    Public Declare Function SetWindowPos Lib "user32" (ByVal HWND As Integer, ByVal hWndInsertAfter As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer

    ' Function declarations and constants required to implement 'always-on-top' for the AxHost panel.
    Const conHwndTopmost As Integer = -1
    ''' <summary>
    ''' These are the Win32 SWP_NOMOVE and SWP_NOSIZE flags. With both set, the zero position and
    ''' size arguments are ignored and only the Z order changes.
    ''' </summary>
    Const conSwpNoMove As Integer = 2
    Const conSwpNoSize As Integer = 1
    ''' <summary>
    ''' HWND_NOTOPMOST moves the window behind all topmost windows but leaves it otherwise in place.
    ''' </summary>
    Const conHwndNoTopmost As Integer = -2

    Public Sub ShrinkForm(ByRef frm As Form)
        ' Minimizes only in AlwaysOnTop mode, so MicroStation under the cursor can be used.
        If AlwaysOnTop Then frm.WindowState = FormWindowState.Minimized
    End Sub

    Public Sub RestoreForm(ByRef frm As Form)
        If AlwaysOnTop Then
            frm.WindowState = FormWindowState.Normal
            If Not AlwaysOnTop Then
                SetWindowOnTop(frm.Handle.ToInt32)
                ClearWindowOnTop(frm.Handle.ToInt32)
            End If
        End If
    End Sub

    Public Function MsgBoxOnTop(ByRef message As String, Optional ByRef boxStyle As MessageBoxButtons = MessageBoxButtons.OK, Optional ByRef title As String = Nothing, Optional ByRef iconType As MessageBoxIcon = MessageBoxIcon.Asterisk, Optional ByRef myHandle As IWin32Window = Nothing) As DialogResult
        ' TopForm is made topmost only while the box is open, so a box owned by it shows above
        ' MicroStation. The flag is cleared afterwards.
        If Not AlwaysOnTop Then
            If Not TopForm Is Nothing Then
                SetWindowOnTop(TopForm.Handle.ToInt32)
            End If
        End If
        ' With no TopForm, the box has no owner window.
        If TopForm Is Nothing Then
            MsgBoxOnTop = MessageBox.Show(message, title, boxStyle, iconType)
        Else
            Try
                MsgBoxOnTop = MessageBox.Show(TopForm, message, title, boxStyle, iconType)
            Catch
                ' If showing the box with TopForm as owner fails, an unowned box is shown instead.
                MsgBoxOnTop = MessageBox.Show(message, title, boxStyle, iconType)
            End Try
        End If
        If Not AlwaysOnTop Then
            If Not TopForm Is Nothing Then
                ClearWindowOnTop(TopForm.Handle.ToInt32)
            End If
        End If
    End Function
    Public Sub SetWindowOnTop(ByRef HWND As Integer)
        SetWindowPos(HWND, conHwndTopmost, 0, 0, 0, 0, conSwpNoMove Or conSwpNoSize)
    End Sub

    Public Sub ClearWindowOnTop(ByRef HWND As Integer)
        SetWindowPos(HWND, conHwndNoTopmost, 0, 0, 0, 0, conSwpNoMove Or conSwpNoSize)
    End Sub

End Module
