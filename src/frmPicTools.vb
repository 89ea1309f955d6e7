''' <summary>
''' Picture tools of a file record: answers DialogResult.Yes when it changed the picture.
''' </summary>
Friend Class frmPicTools
    Inherits System.Windows.Forms.Form
End Class
