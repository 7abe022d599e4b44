Imports System.Reflection

''' <summary>
''' Checks that ctlDistance rounds its text to Precision decimals and filters typed keys by that
''' precision.
''' </summary>
Public Class DistanceTests
    <Theory>
    <InlineData(2, "3.14159", "3.14")>
    <InlineData(2, "abc", "0.00")>
    <InlineData(-1, "2.5", "2")>
    <InlineData(-1, "2.7", "3")>
    <InlineData(-1, "", "0")>
    Public Sub TextStr_IsFormattedToPrecision(ByVal precision As Integer, ByVal text As String, ByVal shown As String)
        ' Precision -1 shows whole numbers, 2.5 giving 2, and text that is not a number becomes
        ' zero.
        Using box As New ctlDistance With {.Precision = precision}
            box.TextStr = text
            Assert.Equal(shown, box.TextStr)
        End Using
    End Sub

    ''' <summary>Whether the box takes a key typed after its text, as KeyPress decides.</summary>
    Private Shared Function Takes(ByVal precision As Integer, ByVal text As String, ByVal key As Char) As Boolean
        Using box As New ctlDistance With {.Precision = precision}
            box.txtDistance.Text = text
            box.txtDistance.SelectionStart = text.Length
            Dim e As New KeyPressEventArgs(key)
            ' OnKeyPress is protected, so reflection raises it on the inner text box as a typed
            ' key would; a handler that sets Handled rejects the key.
            GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box.txtDistance, {e})
            Return Not e.Handled
        End Using
    End Function

    <Fact>
    Public Sub KeyPress_TakesOnlyNumberKeys()
        Assert.True(Takes(2, "12", "7"c))
        Assert.True(Takes(2, "12", ChrW(8)))
        Assert.False(Takes(2, "12", "a"c))
        Assert.True(Takes(2, "12", "."c))
        Assert.False(Takes(2, "1.2", "."c))
        ' One decimal point at most and none at precision -1; a minus sign only on empty text, and
        ' never at precision -2.
        Assert.False(Takes(-1, "12", "."c))
        Assert.True(Takes(2, "", "-"c))
        Assert.False(Takes(2, "12", "-"c))
        Assert.False(Takes(-2, "", "-"c))
    End Sub
End Class
