' Stand-in for the ImageCombo control (an outside owner-drawn ComboBox, not part of Windows Forms):
' a ComboBox that draws each ImageComboItem with its image from the ImageList.
Option Strict On
Imports System.Drawing
Imports System.Windows.Forms

Namespace Global.System.Windows.Forms

    Public Class ImageCombo
        Inherits ComboBox

        Public Property ImageList As ImageList

        Public Sub New()
            DrawMode = DrawMode.OwnerDrawFixed
        End Sub

        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index >= 0 Then
                Dim item As Object = Items(e.Index)
                Dim intLeft As Integer = e.Bounds.Left
                Dim icItem As ImageComboItem = TryCast(item, ImageComboItem)
                If icItem IsNot Nothing AndAlso ImageList IsNot Nothing AndAlso icItem.ImageIndex >= 0 AndAlso icItem.ImageIndex < ImageList.Images.Count Then
                    ImageList.Draw(e.Graphics, intLeft, e.Bounds.Top, icItem.ImageIndex)
                    intLeft += ImageList.ImageSize.Width + 2
                End If
                Using brText As New SolidBrush(e.ForeColor)
                    e.Graphics.DrawString(item.ToString(), e.Font, brText, intLeft, e.Bounds.Top)
                End Using
            End If
            e.DrawFocusRectangle()
        End Sub
    End Class

    Public Class ImageComboItem
        Public ReadOnly Text As String
        Public ReadOnly ImageIndex As Integer

        Public Sub New(ByVal Text As String, ByVal ImageIndex As Integer)
            Me.Text = Text
            Me.ImageIndex = ImageIndex
        End Sub

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

End Namespace
