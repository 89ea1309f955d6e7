Imports FamiliaBuilder

''' <summary>The file list filters: frmQueries, frmNewQuery, frmQueryDef, the toolbar's filter list
''' and the SQL that BuildQuery makes of a filter.</summary>
Public Class FilterTests
    Inherits FormsTest

    ''' <summary>A family of three generations (Adam and Eve, their son Cain with Ada, his son
    ''' Enoch; John apart) and four files: 1 a photo of Adam, 2 a PDF of Cain, 3 a clip of Enoch,
    ''' 4 a text file of John. The filters named are added as new ones.</summary>
    Private Shared Function FilterFamily(strName As String, ParamArray strFilters As String()) As String
        Dim strFile As String = NewFamilyFile(strName)
        ' Each row is Id, surname, given name and FAMC, the number of the family the person is a
        ' child of, with 0 for none: Cain (3) is a child of family 1 and Enoch (5) of family 2.
        ' This makes Adam, Cain and Enoch three generations, and leaves Eve, Ada and John with no
        ' parents.
        For Each strRow As String In {"1,'Smith','Adam',0", "2,'Jones','Eve',0", "3,'Smith','Cain',1",
                                      "4,'Brown','Ada',0", "5,'Smith','Enoch',2", "6,'Doe','John',0"}
            Sql("INSERT INTO Indi (Id, Surname, GivenName, FAMC) VALUES (" & strRow & ")")
        Next
        ' Family 1 is Adam and Eve and family 2 is Cain and Ada. The child and spouse tables below
        ' repeat these links, so each person's family is reached from both sides.
        Sql("INSERT INTO Fam (Id, HusbandId, WifeId) VALUES (1, 1, 2), (2, 3, 4)")
        Sql("INSERT INTO Fam2Child (FamId, ChildId, ChildNo) VALUES (1, 3, 1), (2, 5, 1)")
        Sql("INSERT INTO Spouse2Fam (SpouseId, FamId, SpouseNo) VALUES (1, 1, 1), (2, 1, 1), (3, 2, 1), (4, 2, 1)")
        Sql("INSERT INTO Categories (Category) VALUES ('Portraits'), ('Papers')")
        ' The last three values of each row are CategoryId, NamesLeft and Rectangle. Only file 1
        ' has NamesLeft set, only file 3 has Rectangle set, and file 4 has no category.
        ' EncodPicDate is compared as text, so the range '196000001' to '199000001' takes only
        ' '198003031' (file 2). File 1 sorts below that range, and files 3 and 4 sort above it.
        For Each strRow As String In {"1,'1950','195000001','Boston','Adam at the farm','2020-01-05','jpg','C:\pics\adam.jpg',1,1,0",
                                      "2,'3 Mar 1980','198003031','Springfield','Will of Cain','2021-06-01','pdf','will.pdf',2,0,0",
                                      "3,'1999','199900001','Boston Harbour','Enoch sings','2022-03-10','mp3','enoch.mp3',1,0,1",
                                      "4,'','999999999','Paris','Notes','2023-11-20','txt','notes.txt',NULL,0,0"}
            Sql("INSERT INTO AlbumTOC (PicId, PictureDate, EncodPicDate, Place, Title, ModificationDate, PicType, PicFilename, CategoryId, NamesLeft, Rectangle) VALUES (" & strRow & ")")
        Next
        ' Only files 2 to 4 get a Picture value; file 1's is left unset.
        Sql("UPDATE AlbumTOC SET Picture = ? WHERE PicId > 1", New Byte() {0})
        ' Each file shows exactly one person, so the person filters reach files through these
        ' links: file 1 Adam (1), file 2 Cain (3), file 3 Enoch (5), file 4 John (6).
        Sql("INSERT INTO Pic2Person (PicId, NameNo, PersId, Frame) VALUES (1, 1, 1, -1), (2, 1, 3, -1), (3, 1, 5, -1), (4, 1, 6, -1)")
        ' Each named filter is created by InitPicListQuery with its defaults. As the toolbar case
        ' shows, a default filter lists all four files.
        For Each strFilter As String In strFilters
            modGlobs.InitPicListQuery(strFilter)
        Next
        ' Only the filter named Boston gets a condition. Its place 'Boston' is matched as
        ' contained text, so it lists files 1 and 3 ('Boston' and 'Boston Harbour').
        Sql("UPDATE PicListQueries SET PlaceFilter = TRUE, Place = 'Boston' WHERE QueryName = 'Boston'")
        ' The setup's connection is closed before the file is handed to ShowAlbum.
        modGlobs.cnnFamily.Close()
        Return strFile
    End Function

    ''' <summary>The ids of the files that the main window lists.</summary>
    Private Shared Function Listed(frm As frmAlbum) As String
        ' Joins the PicId of each row in the order the view presents it, for example "1,3" after
        ' the Boston filter.
        Return String.Join(",", frm.dvAlbum.Cast(Of DataRowView)().Select(Function(drv) drv("PicId")))
    End Function

    Private Shared Function Headers(frm As frmAlbum) As String
        ' The header texts of the "album" table style in column order, so a hidden column simply
        ' drops out of the string.
        Return String.Join(",", frm.dtgTOC.TableStyles("album").GridColumnStyles.Cast(Of DataGridColumnStyle)().Select(Function(col) col.HeaderText))
    End Function

    ''' <summary>
    ''' Answers an input prompt by filling its first TextBox and clicking the button captioned OK.
    ''' First throws if the form has neither control.
    ''' </summary>
    Private Shared Sub Answer(frm As Form, strText As String)
        frm.Controls.OfType(Of TextBox)().First().Text = strText
        frm.Controls.OfType(Of Button)().First(Function(btn) btn.Text = "OK").PerformClick()
    End Sub

    <Fact>
    Public Sub FilterListRunsRenamesAndDeletes()
        Dim strFile As String = FilterFamily("filterlist", "Boston", "Paris")
        Dim strNames As String = ""
        ShowAlbum(strFile, Sub(frm, ans)
                               ' The dialogs are given this window through modGlobs.frmAlbumInst,
                               ' so it is set before any menu is used.
                               modGlobs.frmAlbumInst = frm
                               Dim blnRun As Boolean = True
                               ' OnForm is called for each dialog shown. Any form that is not the
                               ' filter list is the rename prompt, which gets "Harbour".
                               ans.OnForm = Function(dlg)
                                                Dim frmList As frmQueries = TryCast(dlg, frmQueries)
                                                If frmList Is Nothing Then
                                                    Answer(dlg, "Harbour")
                                                ElseIf blnRun Then
                                                    ' The list is sorted Boston, Initial, Paris, so
                                                    ' index 0 is Boston and running it lists files 1 and
                                                    ' 3.
                                                    frmList.lbxQueries.SelectedIndex = 0
                                                    ' OnDoubleClick is protected, so it is invoked
                                                    ' through reflection to raise the list box's
                                                    ' DoubleClick just as a user's double-click would.
                                                    GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frmList.lbxQueries, {EventArgs.Empty})
                                                Else
                                                    ' The second pass renames the filter still selected,
                                                    ' Boston, to Harbour. Harbour still sorts before
                                                    ' Initial, so index 2 stays Paris, which is then
                                                    ' deleted with "Yes" queued for the confirmation
                                                    ' box.
                                                    frmList.cmdRename.PerformClick()
                                                    frmList.lbxQueries.SelectedIndex = 2
                                                    ans.Answers.Enqueue("Yes")
                                                    frmList.cmdDelete.PerformClick()
                                                    frmList.cmdClose.PerformClick()
                                                End If
                                                Return True
                                            End Function
                               frm.mnuPicListQueries_Click(Nothing, Nothing)
                               Assert.Equal("1,3", Listed(frm))
                               blnRun = False
                               frm.mnuPicListQueries_Click(Nothing, Nothing)
                               ' Nothing runs on the second pass, so the list is unchanged from
                               ' the first.
                               Assert.Equal("1,3", Listed(frm))
                               ' group_concat takes the names in the sorted order of the subquery.
                               ' Trim is needed because the stored names may be padded.
                               strNames = CStr(Sql("SELECT group_concat(Trim(QueryName)) FROM (SELECT QueryName FROM PicListQueries ORDER BY QueryName)"))
                           End Sub)
        Assert.Equal("Harbour,Initial", strNames)
    End Sub

    <Fact>
    Public Sub NewFilterIsFreshOrACopyOfTheRowSelected()
        ' Austin has no condition and Boston has the place condition, so a copy of Boston can be
        ' told apart from a fresh filter by its listing.
        Dim strFile As String = FilterFamily("newfilter", "Austin", "Boston")
        ShowAlbum(strFile, Sub(frm, ans)
                               modGlobs.frmAlbumInst = frm
                               Dim strName As String = "Fresh"
                               ans.OnForm = Function(dlg)
                                                If TypeOf dlg Is frmQueries Then
                                                    ' The filter list opens frmNewQuery, which then
                                                    ' opens frmQueryDef on the new filter. The three
                                                    ' branches answer that chain in order.
                                                    CType(dlg, frmQueries).cmdNew.PerformClick()
                                                ElseIf TypeOf dlg Is frmNewQuery Then
                                                    Dim frmNew As frmNewQuery = CType(dlg, frmNewQuery)
                                                    frmNew.txtQueryName.Text = strName
                                                    ' Boston is selected in both passes, but the copy
                                                    ' box is checked only on the second pass. The first
                                                    ' pass therefore shows that the selection alone does
                                                    ' not copy anything.
                                                    frmNew.chkClone.Checked = strName = "Copy"
                                                    frmNew.lbxQueries.SelectedIndex = frmNew.lbxQueries.FindStringExact("Boston")
                                                    frmNew.cmdOK.PerformClick()
                                                Else
                                                    CType(dlg, frmQueryDef).cmdOK.PerformClick()
                                                End If
                                                Return True
                                            End Function
                               frm.mnuPicListQueries_Click(Nothing, Nothing)
                               ' The fresh filter lists all four files even though Boston was
                               ' selected.
                               Assert.Equal("1,2,3,4", Listed(frm))
                               strName = "Copy"
                               frm.mnuPicListQueries_Click(Nothing, Nothing)
                               ' Accepting the new filter makes it the one to run, and a copy of
                               ' Boston lists Boston's files, 1 and 3.
                               Assert.Equal("Copy", frm.strQuery2Run)
                               Assert.Equal("1,3", Listed(frm))
                           End Sub)
    End Sub

    ''' <summary>Sets a bound control as the user does: its binding writes the value when the
    ''' control is left.</summary>
    Private Shared Sub SetBound(ctl As Control, objValue As Object)
        ' CallByName sets whatever property the first binding is bound to. WriteValue then pushes
        ' the value into the data source at once instead of waiting for the control to lose focus.
        ' The control must have at least one binding.
        CallByName(ctl, ctl.DataBindings(0).PropertyName, CallType.Set, objValue)
        ctl.DataBindings(0).WriteValue()
    End Sub

    <Fact>
    Public Sub EditorStoresEachKindOfFilterWithSaveAndOK()
        Dim strFile As String = FilterFamily("editor")
        Dim lstStored As New List(Of Object)
        ShowAlbum(strFile, Sub(frm, ans)
                               modGlobs.frmAlbumInst = frm
                               ans.OnForm = Function(dlg)
                                                If TypeOf dlg Is frmQueries Then
                                                    CType(dlg, frmQueries).cmdEdit.PerformClick()
                                                ElseIf TypeOf dlg Is frmDate Then
                                                    ' frmDate is opened by cmdSelPicDateFrom. Year 1990
                                                    ' is stored as PicDateFrom '199000001', as the
                                                    ' stored row checked below shows.
                                                    CType(dlg, frmDate).txtYear.Text = "1990"
                                                    CType(dlg, frmDate).cmdOK.PerformClick()
                                                ElseIf TypeOf dlg Is frmPeople Then
                                                    ' frmPeople is opened by cmdIndex. Choosing Cain
                                                    ' stores IndiId 3.
                                                    CType(dlg, frmPeople).txtName.Text = "Smith, Cain"
                                                    CType(dlg, frmPeople).cmdOK.PerformClick()
                                                Else
                                                    With CType(dlg, frmQueryDef)
                                                        .chkIdFilter.CheckState = CheckState.Checked
                                                        .txtIdFrom.Text = "2"
                                                        .txtIdTo.Text = "3"
                                                        .chkTypeFilter.CheckState = CheckState.Checked
                                                        ' Index 1 of the type list is stored as 'Video/Audio
                                                        ' Clip'.
                                                        .cboType.SelectedIndex = 1
                                                        .chkPicDateFilter.CheckState = CheckState.Checked
                                                        .cmdSelPicDateFrom.PerformClick()
                                                        .chkPlaceFilter.CheckState = CheckState.Checked
                                                        .dcbPlace.Focus()
                                                        .dcbPlace.Text = "Harbour"
                                                        .chkTitleFilter.CheckState = CheckState.Checked
                                                        .txtTitleContains.Text = "sings"
                                                        .chkFilenameFilter.CheckState = CheckState.Checked
                                                        .txtFilenameContains.Text = "mp3"
                                                        ' With the file name hidden, the headers below have
                                                        ' no file name column.
                                                        .chkFilenameShow.CheckState = CheckState.Unchecked
                                                        ' Save stores the first group of settings part way
                                                        ' through. The later settings are stored by OK, and
                                                        ' the single stored row must hold both groups.
                                                        .cmdSave.PerformClick()
                                                        .chkModifDateFilter.CheckState = CheckState.Checked
                                                        .dtpModifDateFrom.Value = #1/1/2022#
                                                        .dtpModifDateTo.Value = #12/31/2022#
                                                        ' The names-left filter is switched on without a
                                                        ' value, so it is stored as 0. File 3 has NamesLeft
                                                        ' 0, so it still passes.
                                                        .chkNamesLeftFilter.CheckState = CheckState.Checked
                                                        .chkRectangleFilter.CheckState = CheckState.Checked
                                                        SetBound(.chkRectangle, True)
                                                        .chkCategoryFilter.CheckState = CheckState.Checked
                                                        SetBound(.cboCategory, 1)
                                                        SetBound(.chkCategoryShow, True)
                                                        ' Tab 2 holds the person filter controls, so it is
                                                        ' selected before they are used.
                                                        .tabPicListQuery.SelectedIndex = 2
                                                        .chkIndiFilter.CheckState = CheckState.Checked
                                                        .cmdIndex.PerformClick()
                                                        SetBound(.chkWithDescs, True)
                                                        .cmdOK.PerformClick()
                                                    End With
                                                End If
                                                Return True
                                            End Function
                               frm.mnuPicListQueries_Click(Nothing, Nothing)
                               ' Only file 3 meets every condition: id 2 to 3, a clip, dated 1990
                               ' or later, 'Harbour' in the place, 'sings' in the title, 'mp3' in
                               ' the name, modified in 2022, category 1, a rectangle, and a person
                               ' among Cain and his descendants (Enoch).
                               Assert.Equal("3", Listed(frm))
                               Assert.Equal("ID,File Type,Date,Place,Title,Category", Headers(frm))
                               lstStored.Add(Sql("SELECT IdFrom & ' ' & IdTo & ' ' & Trim(Type) & ' ' & Trim(PicDateFrom) & ' ' & Trim(Place) & ' ' & Trim(TitleContains) & ' ' & Trim(FilenameContains) & ' ' & ModifDateFrom & ' ' & ModifDateTo & ' ' & CategoryId & ' ' & NamesLeft & ' ' & Rectangle & ' ' & IndiId & ' ' & WithDescs FROM PicListQueries"))
                           End Sub)
        Assert.Equal({"2 3 Video/Audio Clip 199000001 Harbour sings mp3 2022-01-01 00:00:00 2022-12-31 00:00:00 1 0 1 3 1"}, lstStored)
    End Sub

    <Fact>
    Public Sub ToolbarListsTheFiltersAndKeepsTheColumnWidthsOfEach()
        Dim strFile As String = FilterFamily("toolbar", "Boston", "Paris")
        Dim lstWidths As New List(Of Integer)
        ' Both filters start with a saved column count of zero before the window opens, so the
        ' widths checked below are the ones set during this run.
        SaveSetting("FamiliaBuilder", "PicListQueries", "Boston_NumCols", "0")
        SaveSetting("FamiliaBuilder", "PicListQueries", "Paris_NumCols", "0")
        ShowAlbum(strFile, Sub(frm, ans)
                               ' Clicks the given item of the filter button's drop-down menu.
                               ' Items 0 and 2 are Boston and Paris.
                               Dim Choose = Sub(intItem As Integer) frm.tbbFilterName.DropDownMenu.MenuItems(intItem).PerformClick()
                               Dim IdColumn = Function() frm.dtgTOC.TableStyles("album").GridColumnStyles(0)
                               ' The filters come in sorted order, followed by a separator and the
                               ' command that opens the filter list.
                               Assert.Equal({"Boston", "Initial", "Paris", "-", "File &List Filters..."}, frm.tbbFilterName.DropDownMenu.MenuItems.Cast(Of MenuItem)().Select(Function(itm) itm.Text))
                               Choose(0)
                               Assert.Equal("Filter: Boston", frm.tbbFilterName.Text)
                               Assert.Equal("1,3", Listed(frm))
                               IdColumn().Width = 50
                               Choose(2)
                               Assert.Equal("1,2,3,4", Listed(frm))
                               IdColumn().Width = 70
                               ' Switching back to each filter restores the ID width that was set
                               ' while that filter was shown: 50 for Boston and 70 for Paris.
                               Choose(0)
                               lstWidths.Add(IdColumn().Width)
                               Choose(2)
                               lstWidths.Add(IdColumn().Width)
                           End Sub)
        Assert.Equal({50, 70}, lstWidths)
    End Sub

    <Fact>
    Public Sub BuildQueryFiltersByEachKindAloneAndCombinedAndShowsTheChosenColumns()
        Dim strFile As String = FilterFamily("buildquery")
        ' Each case is a SET clause for PicListQueries and the files it should list. Place
        ' 'boston' matching 1,3 shows the place test ignores case. IndiId 3 with ancestors gives
        ' Adam's file 1 and Cain's file 2 (Eve has no file), and with descendants it adds Enoch's
        ' file 3. In the combined title case, 'o' is found in 'Will of Cain' and 'Notes', while
        ' file 3 is dropped by Rectangle = FALSE.
        Dim strCases As String() = {
            "IdFilter = TRUE, IdFrom = 2, IdTo = 3 -> 2,3",
            "TypeFilter = TRUE, Type = 'Video/Audio Clip' -> 3",
            "PicDateFilter = TRUE, PicDateFrom = '196000001', PicDateTo = '199000001' -> 2",
            "PlaceFilter = TRUE, Place = 'boston' -> 1,3",
            "TitleFilter = TRUE, TitleContains = 'will' -> 2",
            "FilenameFilter = TRUE, FilenameContains = '.mp3' -> 3",
            "ModifDateFilter = TRUE, ModifDateFrom = '2021-01-01', ModifDateTo = '2022-12-31' -> 2,3",
            "CategoryFilter = TRUE, CategoryId = 2 -> 2",
            "NamesLeftFilter = TRUE, NamesLeft = TRUE -> 1",
            "RectangleFilter = TRUE, Rectangle = TRUE -> 3",
            "IndiFilter = TRUE, IndiId = 3 -> 2",
            "IndiFilter = TRUE, IndiId = 3, WithAncs = TRUE -> 1,2",
            "IndiFilter = TRUE, IndiId = 3, WithDescs = TRUE -> 2,3",
            "IndiFilter = TRUE, IndiId = 3, WithAncs = TRUE, WithDescs = TRUE -> 1,2,3",
            "TypeFilter = TRUE, Type = 'Still Image', PlaceFilter = TRUE, Place = 'Boston' -> 1",
            "IdFilter = TRUE, IdFrom = 2, IdTo = 4, RectangleFilter = TRUE, Rectangle = FALSE, TitleFilter = TRUE, TitleContains = 'o' -> 2,4",
            "IndiFilter = TRUE, IndiId = 1, WithDescs = TRUE, PlaceFilter = TRUE, Place = 'Boston', ModifDateFilter = TRUE, ModifDateFrom = '2022-01-01', ModifDateTo = '2022-12-31' -> 3",
            "IdShow = FALSE, TypeShow = FALSE, PicDateShow = FALSE, PlaceShow = FALSE, FilenameShow = FALSE, ModifDateShow = TRUE, CategoryShow = TRUE, NamesLeftShow = TRUE, RectangleShow = TRUE -> 1,2,3,4"}
        Dim lstListed As New List(Of String)
        Dim strHeaders As String = ""
        ShowAlbum(strFile, Sub(frm, ans)
                               For intCase As Integer = 0 To strCases.Length - 1
                                   ' Each case gets its own new filter, so the settings of earlier
                                   ' cases cannot carry over.
                                   modGlobs.InitPicListQuery("Case " & intCase)
                                   Sql("UPDATE PicListQueries SET " & Split(strCases(intCase), " -> ")(0) & " WHERE QueryName = ?", "Case " & intCase)
                                   frm.strQuery2Run = "Case " & intCase
                                   ' The filter button is clicked with a Cancel queued for any box
                                   ' it raises, and the listing then reflects strQuery2Run. The
                                   ' queue is cleared so that an unused answer cannot reach the
                                   ' next case.
                                   ans.Answers.Enqueue("Cancel")
                                   ClickToolbar(frm, "FilterName")
                                   ans.Answers.Clear()
                                   ' The case is rebuilt with the actual listing, so the single
                                   ' assert below compares every case and a mismatch shows which
                                   ' one differs.
                                   lstListed.Add(Split(strCases(intCase), " -> ")(0) & " -> " & Listed(frm))
                               Next
                               strHeaders = Headers(frm)
                           End Sub)
        Assert.Equal(strCases, lstListed)
        ' These are the headers of the last case. Title stays shown because that case never clears
        ' TitleShow.
        Assert.Equal("Title,Modified,Category,Names Left of Picture,Rectangle Tool", strHeaders)
    End Sub

End Class
