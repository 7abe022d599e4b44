''' <summary>
''' Places the form at topPos and leftPos when it loads, and keeps it topmost while open if
''' WindowPos.AlwaysOnTop is set.
''' </summary>
Public Class frmAbout
    ''' <summary>
    ''' Load reads topPos and leftPos only once, so set both before showing the form.
    ''' </summary>
    Public topPos As Integer
    Public leftPos As Integer
    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If WindowPos.AlwaysOnTop Then
            Me.TopMost = True
        End If
        Me.Top = topPos
        Me.Left = leftPos
    End Sub

    Private Sub frmAbout_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        If WindowPos.AlwaysOnTop Then
            Me.TopMost = False
        End If
    End Sub
End Class
