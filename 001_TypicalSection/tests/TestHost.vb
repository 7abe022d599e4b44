Imports System.IO
Imports System.Reflection
Imports Bentley.Interop.MicroStationDGN

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the menu window as the program does: beside the CAD program's stand-in process, with the
''' stand-in's console captured and every message box closed and recorded.
''' </summary>
Public Class TestHost
    Implements IDisposable

    Public ReadOnly Form As frmMain
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly cad As Process
    Private ReadOnly original As TextWriter = Console.Out
    Private ReadOnly output As New ThreadWriter(original)
    Private ReadOnly closer As New Timer With {.Interval = 50}

    Public Sub New(Optional ByVal withCad As Boolean = True)
        If withCad Then
            cad = Process.Start(New ProcessStartInfo(Path.Combine(Path.GetDirectoryName(GetType(TestHost).Assembly.Location), "OpenRoadsDesigner")) With {
                .UseShellExecute = False, .RedirectStandardOutput = True})
            While Process.GetProcessesByName("OpenRoadsDesigner").Length = 0
                Threading.Thread.Sleep(10)
            End While
        Else
            For Each running As Process In Process.GetProcessesByName("OpenRoadsDesigner")
                running.Kill()
                running.WaitForExit()
            Next
        End If
        Console.SetOut(output)
        Console.SetIn(New StringReader(""))
        AddHandler closer.Tick, AddressOf CloseMessageBoxes
        closer.Start()
        Try
            Form = New frmMain()
            Form.Show()
            System.Windows.Forms.Application.DoEvents()
        Catch
            Dispose()
            Throw
        End Try
    End Sub

    ''' <summary>What the CAD stand-in printed since the last call.</summary>
    Public Function TakeOutput() As String()
        Dim text As String = output.ToString()
        output.GetStringBuilder().Clear()
        Return text.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>The elements that the stand-in printed as added, by kind.</summary>
    Public Function Added(ByVal lines As String(), ByVal kind As String) As String()
        Return lines.Where(Function(l) l.StartsWith("added " & kind & " ")).ToArray()
    End Function

    ''' <summary>Clicks Apply with a data point queued at (x, y).</summary>
    Public Function Apply(Optional ByVal x As Double = 100, Optional ByVal y As Double = 50) As String()
        TakeOutput()
        ustnInterface.SendDataPoint(New Point3d With {.X = x, .Y = y})
        Form.btnApply.PerformClick()
        Return TakeOutput()
    End Function

    Private Sub CloseMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each box As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).ToArray()
            If box.GetType().Name.Contains("MessageBox") Then
                Dim field As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Messages.Add(CStr(field.GetValue(box)))
                box.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        closer.Stop()
        If Form IsNot Nothing AndAlso Not Form.IsDisposed Then Form.Dispose()
        If cad IsNot Nothing Then
            cad.Kill()
            cad.WaitForExit()
        End If
        Console.SetOut(original)
    End Sub

    ''' <summary>
    ''' Keeps what the test's own thread writes, where the form and the CAD stand-in run, and
    ''' passes on what the test runner writes from its other threads.
    ''' </summary>
    Private Class ThreadWriter
        Inherits StringWriter

        Private ReadOnly testThread As Threading.Thread = Threading.Thread.CurrentThread
        Private ReadOnly others As TextWriter

        Public Sub New(ByVal others As TextWriter)
            Me.others = others
        End Sub

        Public Overrides Sub Write(ByVal value As Char)
            If Threading.Thread.CurrentThread Is testThread Then MyBase.Write(value) Else others.Write(value)
        End Sub

        Public Overrides Sub Write(ByVal value As String)
            If Threading.Thread.CurrentThread Is testThread Then MyBase.Write(value) Else others.Write(value)
        End Sub

        Public Overrides Sub Write(ByVal buffer As Char(), ByVal index As Integer, ByVal count As Integer)
            If Threading.Thread.CurrentThread Is testThread Then MyBase.Write(buffer, index, count) Else others.Write(buffer, index, count)
        End Sub
    End Class
End Class
