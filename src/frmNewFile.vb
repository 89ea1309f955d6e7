' Hosts a ctrFileRecord control as a modal dialog for adding files to an album. The caller sets
' NewAlbumRow, NamesInNewPicture and MultipleFiles before showing the form, because Load copies
' them into the control only once. When the control raises ApplyClicked, the chosen file list and
' title option are stored in fields that the caller reads afterwards. Any other way of closing
' asks for confirmation first.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Public Class frmNewFile
	Inherits System.Windows.Forms.Form

    Private WithEvents frNewFile As ctrFileRecord

    Private drAlbum As DataRow
    Private dtNamesInNewPicture As DataTable
    Private blnMultipleFiles As Boolean = False
    ''' <summary>
    ''' Stays Nothing until ApplyClicked fires, so FileList is only filled after the dialog has
    ''' returned OK.
    ''' </summary>
    Private strFileList() As String
    Private blnUseFileNameAsTitle As Boolean

#Region " Windows Form Designer generated code "
	
	Public Sub New()
		MyBase.New()
		
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		
	End Sub
	
#End Region

    Public Property NewAlbumRow() As DataRow
        Get
            NewAlbumRow = drAlbum
        End Get
        Set(ByVal row As DataRow)
            drAlbum = row
        End Set
    End Property

    Public Property NamesInNewPicture() As DataTable
        Get
            Return dtNamesInNewPicture
        End Get
        Set(ByVal dt As DataTable)
            dtNamesInNewPicture = dt
        End Set
    End Property

    Public Property MultipleFiles() As Boolean
        Get
            Return blnMultipleFiles
        End Get
        Set(ByVal Value As Boolean)
            blnMultipleFiles = Value
        End Set
    End Property

    Public ReadOnly Property FileList() As String()
        Get
            Return strFileList
        End Get
    End Property

    Public ReadOnly Property UseFileNameAsTitle() As Boolean
        Get
            Return blnUseFileNameAsTitle
        End Get
    End Property

    Private Sub frmNewFile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        frNewFile = New ctrFileRecord

        Me.Controls.Add(frNewFile)
        frNewFile.Location = New Point(5, 5)
        ' Fill docking sizes the control to the whole client area, so the Point set above does not
        ' keep its effect.
        frNewFile.Dock = DockStyle.Fill
        frNewFile.BringToFront()

        frNewFile.AlbumRow = drAlbum
        frNewFile.NamesInPicture = dtNamesInNewPicture
        frNewFile.InputEnabled = True
        frNewFile.MultipleFiles = blnMultipleFiles

    End Sub

    Private Sub frNewFile_ApplyClicked() Handles frNewFile.ApplyClicked

        strFileList = frNewFile.FileList
        blnUseFileNameAsTitle = frNewFile.UseFileNameAsTitle
        
        ' Setting DialogResult on a modal form closes it, and the OK value lets the Closing
        ' handler skip its prompt.
        Me.DialogResult = DialogResult.OK

    End Sub

    Private Sub frNewFile_CancelClicked() Handles frNewFile.CancelClicked

        Me.DialogResult = DialogResult.Cancel

    End Sub

    Private Sub frmNewFile_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' Every close other than Apply reaches this prompt, including CancelClicked and the
        ' title-bar close box. No is the default button, and choosing it keeps the form open.
        If Me.DialogResult <> DialogResult.OK Then
            If MessageBox.Show("Close this form and lose all changes?", "Lose all changes?", _
            MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                e.Cancel = True
            End If
        End If

    End Sub

End Class
