''' <summary>
''' NumericUpDown that validates its text on every change
''' </summary>
''' <remarks></remarks>
Public Class clsSensitiveUpDown
    Inherits NumericUpDown
    Protected Overrides Sub OnTextBoxTextChanged(ByVal source As Object, _
                                                 ByVal e As System.EventArgs)
        MyBase.OnTextBoxTextChanged(source, e)

        ' Commits typed text to Value on every change instead of only when focus leaves.
        ValidateEditText()

    End Sub
End Class
