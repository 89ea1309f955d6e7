Imports System.Reflection

''' <summary>
''' The splash screen that frmAlbum_Load shows while the family file loads, and then closes.
''' </summary>
Friend Class frmSplash
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        ' One label filling the form shows the assembly name, the file version of its file and a
        ' loading line, centred.
        Dim lblTitle As New System.Windows.Forms.Label
        lblTitle.Text = Assembly.GetExecutingAssembly.GetName.Name & vbCrLf & _
            "Version " & FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly.Location).FileVersion & vbCrLf & vbCrLf & _
            "Loading..."
        lblTitle.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Bold)
        lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        lblTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Controls.Add(lblTitle)
        Me.ClientSize = New System.Drawing.Size(360, 180)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        ' With no control box there is no close button, so only code closes the splash.
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    End Sub
End Class
