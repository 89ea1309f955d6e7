''' <summary>
''' A panel with a transparent back color whose window creation parameters add the extended style
''' bit &amp;H20 to the base ones.
''' </summary>
Public Class TransPanel
    Inherits System.Windows.Forms.Panel
    Sub New()
        Me.BackColor = Color.Transparent
    End Sub
    Protected Overrides ReadOnly Property CreateParams() As _
                        System.Windows.Forms.CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or &H20
            Return cp
        End Get
    End Property

End Class
