' Stand-in for the outside DoxBoxes control library: a text box that holds a UInt16.
Namespace Global.DoxBoxes
    Public Class Uint16Box
        Inherits TextBox

        ''' <summary>
        ''' When False, an empty box is set to MinValue on leaving it.
        ''' </summary>
        Property AllowNull As Boolean
        Property MinValue As UInt16 = UInt16.MinValue
        Property MaxValue As UInt16 = UInt16.MaxValue

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            If (Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar)) Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub

        ''' <summary>
        ''' A value out of MinValue..MaxValue is set to the nearest bound.
        ''' </summary>
        Protected Overrides Sub OnLeave(e As EventArgs)
            If (Text = "") Then
                If (Not AllowNull) Then Text = CStr(MinValue)
            ElseIf (Val(Text) < MinValue) Then
                Text = CStr(MinValue)
            ElseIf (Val(Text) > MaxValue) Then
                Text = CStr(MaxValue)
            End If
            MyBase.OnLeave(e)
        End Sub
    End Class
End Namespace
