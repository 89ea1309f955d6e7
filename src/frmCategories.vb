Imports System
Imports System.Data
Imports System.Data.OleDb

Public Class frmCategories
    Inherits System.Windows.Forms.Form

    Private dvCategories As DataView
    Private dsCategories As DataSet
    Private daCategories As OleDbDataAdapter
    Private dtCategories As DataTable


    ''''''''''''''''''''''''''''''''''''''''''''''
    '   HERE:   INIT STUFF
    ''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub frmCategories_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '  ======== Init labels ======

        ' Tips
        lblTip.Text = "Categories allow you to divide your pictures and other " & _
                        " files into groups. For example, family reunion pictures, " & _
                        " portraits,  documents,  tombstones, etc. " & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                        "Use this form to define, rename or delete categories."

        ' =============== Connect to data through a dataview =========================
        Try

            Dim strSelect As String = "SELECT * FROM Categories ORDER BY Category ASC"
            ' Create a data adapter
            daCategories = New OleDbDataAdapter
            Dim cmdSelect As New OleDbCommand(strSelect, cnnFamily)
            daCategories.SelectCommand = cmdSelect

            ' Fill table with data
            dsCategories = New DataSet
            daCategories.Fill(dsCategories, "Categories")
            ' Extract our table from the dataset. We'll talk directly to the table

            dtCategories = dsCategories.Tables("Categories")
            ' Create dataview based on that table
            dvCategories = dtCategories.DefaultView

            ' Ado will ask for updates and deletes, but not for inserts !!!
            Dim cBuilder As New OleDbCommandBuilder(daCategories)

            ' Init control to use our dataview
            lbxCategories.DataSource = dvCategories
            lbxCategories.DisplayMember = "Category"
            lbxCategories.ValueMember = "DbId"

            ' We display first item in ts list and enable the buttons
            If lbxCategories.Items.Count > 0 Then
                lbxCategories.SelectedIndex = 0
                cmdRename.Enabled = True
                cmdDelete.Enabled = True
            End If

            ' Common errors
        Catch ex As OleDbException

            If ex.ErrorCode = -2147467259 Then
                MessageBox.Show("Your family file is exclusively opened by another program. " & _
                               "Please close that program and try again.", "Family file opened by another program", _
                               MessageBoxButtons.OK, MessageBoxIcon.Error)
                Close()
                Exit Sub
            End If

            ' Error not handled
            MsgBox(ex.ToString)
            Close()
        End Try

    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''
    '   HERE:   Functionality
    ''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click

        ' Get the new category name
        Dim strNewCat As Object = InputBox("Please type the name of the new category:", "New File Category")

        If strNewCat = "" Then
            Exit Sub
        End If

        ' Are we already using it?
        If CatNameInUse(strNewCat) Then
            MessageBox.Show("This category is already defined!", "Name in Use", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' All ok, add the category (defaults are fine this time)
        Dim newRow As DataRow = dvCategories.Table.NewRow()
        newRow("Category") = strNewCat
        dvCategories.Table.Rows.Add(newRow)

        ' Update the table in memory and also the database
        daCategories.Update(dtCategories)

        ' Moment of truth :) We need to get the DbId that was just assigned
        ' to  our  newly added row  by  the  autoincrement field in access.
        Dim cmdGetId As New OleDbCommand("SELECT @@IDENTITY", cnnFamily)
        newRow.Item("DbId") = CInt(cmdGetId.ExecuteScalar)

        ' Moment of complete truth which almost escaped us.
        ' We need to mark all the items (including the one just added
        ' as unchanged, so they'll be inserted and included in updates correctly.
        dtCategories.AcceptChanges()

        ' Move to newly added item (after the update, which refreshes the list)
        lbxCategories.SelectedIndex = dvCategories.Count - 1

        ' Enable btns
        cmdRename.Enabled = True
        cmdDelete.Enabled = True


    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click

        ' Make sure category is not in use
        Dim strCheckCat As String = "SELECT COUNT(*) AS FileCount FROM AlbumTOC WHERE CategoryId = ?"
        Dim cmdCheck As New OleDbCommand(strCheckCat, cnnFamily)
        cmdCheck.Parameters.AddWithValue("@CategoryId", lbxCategories.SelectedItem("DbId"))

        Dim intFcCount As Integer = CInt(cmdCheck.ExecuteScalar)
        If intFcCount > 0 Then
            MessageBox.Show("You cannot delete this category, " & _
                            "because there are files belonging to it. " & _
                            "You must either change those files's category or " & _
                            "to delete those files at all. Only then you will be able " & _
                            "to delete this category.", "Category in Use!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Ask for confirmation
        If MessageBox.Show("Are you sure you want to delete category """ & _
                            lbxCategories.SelectedItem("Category").Trim & """?", "Confirm Category Delete", _
                              MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
            Exit Sub
        End If

        ' Prepare to delete
        dvCategories.Delete(lbxCategories.SelectedIndex)

        ' Delete from database now
        daCategories.Update(dtCategories)

        ' Disable delete and rename
        If lbxCategories.Items.Count = 0 Then
            cmdRename.Enabled = False
            cmdDelete.Enabled = False
        End If

    End Sub

    Private Sub cmdRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRename.Click

        ' Get the new category name
        Dim strNewCat As Object = InputBox("Please enter the new name of the category:", _
                                                "Rename Category", lbxCategories.SelectedItem("Category").Trim)

        If strNewCat = "" Then
            Exit Sub
        End If

        ' Are we already using it?
        If CatNameInUse(strNewCat, lbxCategories.SelectedItem("DbId")) Then
            MessageBox.Show("This category is already defined!", "Name in Use", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' All ok, change the name
        Dim newRow As DataRow = dvCategories.Table.Rows(lbxCategories.SelectedIndex)
        newRow("Category") = strNewCat

        ' Update the table in memory and also the database
        daCategories.Update(dtCategories)


    End Sub

    Private Function CatNameInUse(ByVal strName As String, Optional ByVal intCurrid As Integer = -1) As Boolean
        ' Check if any row with given name exists and is not currently displayed
        ' (This would happen during update mode)
        Dim strCheck As String = "SELECT COUNT(*) FROM Categories WHERE Category = ? " & _
                                    "AND DbId <> ?"

        Dim cmdCheck As New OleDbCommand(strCheck, modGlobs.cnnFamily)
        cmdCheck.Parameters.AddWithValue("@Category", If(strName, String.Empty))
        cmdCheck.Parameters.AddWithValue("@DbId", intCurrid)
        Dim intCount As Integer = CInt(cmdCheck.ExecuteScalar)
        If intCount > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
