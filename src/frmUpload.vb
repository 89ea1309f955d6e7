''' <summary>
''' Web > SmartUpload: sends a built web site to an FTP server.
''' </summary>
Friend Class frmUpload
    Inherits System.Windows.Forms.Form
End Class
