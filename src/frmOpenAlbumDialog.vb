''' <summary>
''' A startup dialog offering three choices: create a new family file, open an existing one, or open
''' a test database holding an imaginary cat family. Each button hands the work to frmAlbumInst.
''' When shown modally, the dialog closes with OK only if that work succeeded: for Cats, when
''' OpenTestDB returns True; for Create and Open, when the shared flag blnAlbumOpen is True
''' afterwards. Otherwise the dialog stays open so the user can choose again.
''' </summary>
Friend Class frmOpenAlbumDialog
#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As frmOpenAlbumDialog
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmOpenAlbumDialog
        Get
            ' A disposed form cannot be shown again, so a fresh instance is built on first use or
            ' after the previous one was closed.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmOpenAlbumDialog()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmOpenAlbumDialog)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region 

    Private Sub cmdCats_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCats.Click

        ' The wait cursor covers the test database open, and it is reset below whatever OpenTestDB
        ' returns.
        Me.Cursor = Cursors.WaitCursor

        If frmAlbumInst.OpenTestDB Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

        Me.Cursor = Cursors.Default


    End Sub

    Private Sub cmdCreate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCreate.Click

        frmAlbumInst.CreateNewFamilyFile()

        ' CreateNewFamilyFile returns nothing, so success is read from the shared flag; if it
        ' stays False the dialog remains open.
        If blnAlbumOpen Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If


    End Sub

    Private Sub cmdOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOpen.Click


        frmAlbumInst.OpenAlbum()

        If blnAlbumOpen Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub

    Private Sub frmOpenAlbumDialog_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.lblWelcome.Text = "Welcome to FamiliaBuilder!" & vbCrLf & vbCrLf & _
                             "To create a new family file, click Create. " & vbCrLf & _
                             "To open an existing family file, click Open. " & vbCrLf & _
                             "To open test file, containing an imaginary cat family, click Cats."

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub
End Class
