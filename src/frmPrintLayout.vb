''' <summary>
''' OK and Cancel set DialogResult; the centered layout is preselected.
''' </summary>
Public Class frmPrintLayout

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

End Class
