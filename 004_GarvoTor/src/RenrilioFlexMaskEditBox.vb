''' <summary>
''' Edit box hosted by RENRILIOMaskEditTextBoxColumn. The column marks every key press handled,
''' so the box puts the typed character in itself.
''' </summary>
Public Class RenrilioFlexMaskEditBox
    Inherits TextBox

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        If e.Handled AndAlso Not Char.IsControl(e.KeyChar) AndAlso Not Me.ReadOnly Then
            Me.SelectedText = e.KeyChar
        End If
    End Sub
End Class
