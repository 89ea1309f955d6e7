' Exports the rows of another form's album DataView to a delimited text file chosen by the user.
' On load, the form suggests a file name built from a shared file path's folder and the current
' query name, and the browse button can replace it. The OK handler checks the target folder and
' file, asking before it creates the folder or overwrites the file. It then opens a text stream
' and passes it to ExportTable with the album form's display column count and the chosen
' delimiter. ExportTable writes a header line and one line per row, and returns the row count that
' the handler reports before closing the stream and the form.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.FileIO
Friend Class frmExportTableAsText
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Records itself as the shared default instance when built through DefInstance, or when this
    ''' form's type declares the program entry point. Any reflection failure in that check is
    ''' ignored.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Only the first instance is recorded, so later constructions leave an existing default in
        ' place.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        InitializeComponent()
    End Sub

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As frmExportTableAsText
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Creates a new form lazily when none is stored or the stored one was disposed. The flag
    ''' raised around construction lets the constructor store itself.
    ''' </summary>
    Public Shared Property DefInstance() As frmExportTableAsText
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmExportTableAsText
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmExportTableAsText)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    Private Sub cmdBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowse.Click
        ' Cancelling the dialog leaves the typed file name unchanged.
        Dim dr As DialogResult = dlgFileCreate.ShowDialog

        If dr = Windows.Forms.DialogResult.OK Then
            Me.txtOutputFilename.Text = dlgFileCreate.FileName
        End If

    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Me.Cursor = Cursors.WaitCursor

        Dim strOutputFolder As String
        Dim tsoTextFile As Scripting.TextStream
        Dim strOutputFilename As String
        Dim intNumOutputRows As Integer

        strOutputFilename = txtOutputFilename.Text
        ' Check if folder already exists...
        strOutputFolder = modGlobs.fsoFileSys.GetParentFolderName(strOutputFilename)
        ' A missing folder can be created on request. Cancel or a creation error restores the
        ' cursor and leaves the form open.
        If Not modGlobs.fsoFileSys.FolderExists(strOutputFolder) Then
            ' Folder doesn't exist: ask if should be created
            If MessageBox.Show("The output folder " & strOutputFolder & " does not exist." & vbNewLine & vbNewLine & _
                    "Click OK to create, Cancel to quit.", "No such folder", System.Windows.Forms.MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Cancel Then
                Me.Cursor = Cursors.Default
                Exit Sub
            Else
                Try
                    System.IO.Directory.CreateDirectory(strOutputFolder)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Can't create folder", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End Try
            End If
        Else
            ' Folder exists: if file exists too, prompt
            If modGlobs.fsoFileSys.FileExists(strOutputFilename) Then
                ' Button2 is the default, so pressing Enter chooses Cancel rather than overwrite.
                If MessageBox.Show("The output file " & strOutputFilename & " already exists." & vbNewLine & vbNewLine & _
                        "Click OK to overwrite, Cancel to select another filename.", "File exists", System.Windows.Forms.MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Cancel Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If
        End If

        Try
            ' At this point, file name and output folder have been validated.
            tsoTextFile = modGlobs.fsoFileSys.CreateTextFile(strOutputFilename, True, False)
            ' Call function that processes all rows of the dataview
            intNumOutputRows = ExportTable(tsoTextFile, frmAlbumInst.intNumItems2Display, Me.cboDelimiter.Text)
            ' Zero means the table was empty, and ExportTable has already shown its own warning,
            ' so no success message appears.
            If intNumOutputRows > 0 Then
                MessageBox.Show("The table was successfully exported to file " & strOutputFilename & _
                     ". The number of rows is " & intNumOutputRows & ".", "Export done", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            End If
            tsoTextFile.Close()
            ' The form closes only after a completed export. An exception shows the error and
            ' keeps the form open for another try.
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    Private Sub frmExportTableAsText_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Selects the first delimiter entry, so the combo box must hold at least one item.
        Me.cboDelimiter.SelectedIndex = 0
        Me.lblExplanation.Text = "You are about to export the table created by query '" & frmAlbumInst.strQuery2Run & _
                                 "' to a text file." & vbNewLine & vbNewLine & _
                                 "Each row will be exported as a line in the output file; the columns will be separated by a character of your choice." & _
                                 vbNewLine & vbNewLine & _
                                 "Such text file can be easily imported into a spreadsheet program, such as Microsoft® Excel."

        Dim strInitialDir As String
        ' The suggested file uses the folder of modGlobs.strFamFilePathName and the query name.
        ' For example, C:\Data\x.fam with query Q1 gives C:\Data\Q1.txt.
        strInitialDir = System.IO.Path.GetDirectoryName(modGlobs.strFamFilePathName)
        Me.txtOutputFilename.Text = System.IO.Path.Combine(strInitialDir, frmAlbumInst.strQuery2Run & ".txt")
        Me.dlgFileCreate.InitialDirectory = strInitialDir
    End Sub

#Region "Methods"
    ''' <summary>
    ''' Writes the first intNumFields2Export columns in column order. The count must be between 1
    ''' and the column count, or the column indexing below fails. Header names come from the
    ''' underlying table, while values come from the view's rows by the same index.
    ''' </summary>
    Function ExportTable(ByVal tsoOutFile As Scripting.TextStream, ByVal intNumFields2Export As Integer, ByVal strDelim As String) As Integer
        ' Returns the number of rows exported (0 if none or error)

        Dim strLineOfText As String
        Dim drvCurRow As DataRowView
        Dim i, j As Integer

        ' Check for <tab> string
        If strDelim = "<tab>" Then strDelim = ControlChars.Tab
        Dim dvAlbum As System.Data.DataView = frmAlbumInst.dvAlbum
        ' First, check that table is not empty
        With dvAlbum
            ' With an empty view nothing is written, not even the header line.
            If .Count = 0 Then
                MessageBox.Show("The table is empty, nothing to export", "Empty table!", _
                                System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
                ExportTable = 0
                Exit Function
            End If
            ' Loop through defined columns and output a line of text having all
            ' entries separated by strDelim symbol.
            strLineOfText = ""
            ' First generate the headers from the DataView columns
            For i = 0 To intNumFields2Export - 2
                ' With 3 fields and ";", the loop builds "A;B;" and the last name is then added to
                ' give "A;B;C".
                strLineOfText = strLineOfText & .Table.Columns(i).ColumnName & strDelim
            Next
            ' Treat the last entry differently to avoid adding the delimiter
            strLineOfText = strLineOfText & .Table.Columns(intNumFields2Export - 1).ColumnName
            ' Now, write the titles to the text file
            tsoOutFile.WriteLine(strLineOfText)
            ' Now output all the rows of data into the file
            For j = 0 To .Count - 1
                ' Rows are read in the view's current order, so any sort or filter on the view
                ' carries into the file.
                drvCurRow = .Item(j)
                strLineOfText = ""
                ' Loop to output the first "numfields - 1" fields
                For i = 0 To intNumFields2Export - 2
                    ' Each value is written as its concatenated text, with no quoting added.
                    strLineOfText = strLineOfText & drvCurRow.Item(i) & strDelim
                Next
                ' Treat the last entry differently to avoid adding the delimiter
                strLineOfText = strLineOfText & drvCurRow.Item(intNumFields2Export - 1)
                ' Write the record to the text file
                tsoOutFile.WriteLine(strLineOfText)
            Next j
            ' Finally, return the number of rows exported
            ExportTable = .Count
        End With
    End Function


#End Region

End Class
