''' <summary>
''' A numeric entry box built on a text box that filters keystrokes and rewrites its text as a
''' number formatted by Precision. A negative Precision means whole numbers only and blocks the
''' decimal point, -2 also blocks the minus sign, and zero or more sets the count of decimals.
''' Writing Value or TextStr sets the text and formats it at once, and losing focus formats it
''' again. Gaining focus selects all the text, and Value reads the text back as a Double, with empty
''' text giving zero.
''' </summary>
Public Class ctlDistance
#Region "Properties"
    Private m_precision As Integer
    Public Property Precision() As Integer
        Get
            Return m_precision
        End Get
        Set(ByVal iPrecision As Integer)
            m_precision = iPrecision
        End Set
    End Property

    Public Property Value() As Double
        Get
            If txtDistance.Text = "" Then
                Value = 0
            Else
                ' The text is converted to Double implicitly.
                Value = txtDistance.Text
            End If
        End Get
        Set(ByVal dValue As Double)
            ' Going through TextStr makes the stored number get formatted right away.
            TextStr = dValue
        End Set
    End Property

    Public Property TextStr() As String
        Get
            TextStr = txtDistance.Text
        End Get
        Set(ByVal strVal As String)
            txtDistance.Text = strVal
            formatDistance()
        End Set
    End Property

    Public Property MaxLength() As Integer
        Get
            MaxLength = txtDistance.MaxLength
        End Get
        Set(ByVal iMaxLength As Integer)
            txtDistance.MaxLength = iMaxLength
        End Set
    End Property
#End Region

#Region "Formating"

    Private Sub formatDistance()
        ' make sure txtDistance.Text holds a valid number
        If m_precision < 0 Then
            If txtDistance.Text = "" OrElse Not IsNumeric(txtDistance.Text) Then
                txtDistance.Text = "0"
            Else
                ' CInt rounds to the nearest whole number with ties to even, so "3.7" becomes "4"
                ' and "2.5" becomes "2".
                txtDistance.Text = CInt(txtDistance.Text)
            End If
        Else
            If txtDistance.Text = "" OrElse Not IsNumeric(txtDistance.Text) Then txtDistance.Text = "0"
            ' With Precision 2 the mask is "0.00", so "3.14159" shows as "3.14" and empty text as
            ' "0.00".
            Dim mask As String = "0." & New String("0"c, m_precision)
            txtDistance.Text = CDbl(txtDistance.Text).ToString(mask)
        End If
    End Sub

    Private Sub txtDistance_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDistance.LostFocus
        formatDistance()
    End Sub

    Private Sub txtDistance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDistance.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        Dim blnValidChar As Boolean = False
        ' Backspace and other control keys pass through untouched.
        If KeyAscii < 32 Then ' do not change non printing chars
            blnValidChar = True
        ElseIf KeyAscii >= 48 And KeyAscii <= 57 Then  ' only numbers allowed
            blnValidChar = True
        ElseIf KeyAscii = 46 Then 'decimal place
            ' A point is accepted only when the text has none yet, or when the selection holds the
            ' existing point that typing will replace; otherwise the flag stays False.
            If m_precision < 0 Then
                blnValidChar = False
            ElseIf InStr(txtDistance.Text, Chr(KeyAscii)) = 0 Then
                ' we can only have one decimal point in number
                blnValidChar = True
            ElseIf InStr(txtDistance.SelectedText, Chr(KeyAscii)) <> 0 Then
                ' replacing decmial point so allow it
                blnValidChar = True
            End If
        ElseIf KeyAscii = 45 Then ' negative sign
            ' Precision -2 forbids negative numbers altogether.
            If m_precision = -2 Then
                blnValidChar = False
            ElseIf txtDistance.SelectionStart > 0 And txtDistance.Text <> "" Then
                'only allow negative at first position
                blnValidChar = False  ' not first char so no valid "-" allowed
            ElseIf InStr(txtDistance.Text, Chr(KeyAscii)) = 0 Then
                'only allow one "-", since this is first char
                ' if need another one must select it first
                blnValidChar = True
            ElseIf InStr(txtDistance.SelectedText, Chr(KeyAscii)) <> 0 Then
                ' replacing second "-" so allow it
                blnValidChar = True
            End If
        End If
        If Not blnValidChar Then
            ' Marking the key handled drops the character from the text box.
            e.Handled = True
            Beep()
        End If
    End Sub

    Private Sub txtDistance_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDistance.GotFocus
        ' Selecting everything lets the first keystroke replace the old value.
        txtDistance.SelectionStart = 0
        txtDistance.SelectionLength = Len(txtDistance.Text)
    End Sub
#End Region

End Class
