' Holds the program-wide state and helpers shared by the rest of the application: file-type
' filters, folders beside the executable, flags, the open family-file connection with its data
' sets and adapters, cached form instances, numeric codes, and default values for new setups.
' OpenDB and CreateDB both leave the Jet family file open in cnnFamily, and the schema builders
' and upgrade steps they call run their commands against it, so one of the two must succeed before
' any table code runs. OpenDB reads the stored version, offers a backup, applies each pending
' upgrade step in ascending version order and then stamps the executable's version. CreateDB makes
' an empty database through the ADOX catalog and builds the tables one after another, some of them
' seeding a first row. Option Compare Text makes every string comparison in the module
' case-insensitive, including the version checks and the late-bound comparisons in Min and Max.
Option Compare Text
Option Explicit On 

Imports System.IO
Imports System.Reflection
Imports System.Reflection.Assembly
Imports System.Text
Imports System.Data.OleDb
Imports System.Runtime.Serialization.Formatters.Binary
Imports ADOX
Imports Scripting
Imports ADODB
Partial Module modGlobs
#Region "Classes"
#End Region
#Region "Win32 API Calls, Structures, and other Declarations"
  ''' <summary>
  ''' Semicolon-separated wildcard lists, in the form a file dialog filter pattern takes; some
  ''' extensions such as aif and aiff appear in more than one list.
  ''' </summary>
  Public Const strStillImageFileTypes As String = "*.jpg;*.jpeg;*.gif;*.png;*.bmp"
  Public Const strWindowsMediaPlayerFileTypes As String = _
   "*.cda;*.aif;*.aifc;*.aiff;*.asf;*.asx;*.wax;*.wm;*.wma;*.wmd;*.wmp;*.wmv;*.wmx;*.wpl;*.wvx;*.avi;*.wav;*.mpg;*.mpeg;*.m1v;*.mp2;*.mpa;*.mpe;*.mpv2;*.mid;*.midi;*.rmi;*.au;*.snd;*.mp3;*.m3u;*.vob;*.swf;"
  Public Const strQTFileTypes As String = _
   "*.sdp;*.mov;*.qt;*.mqv;*.dv;*.dif;*.aiff;*.aif;*.aifc;*.cdda;*.sd2;*.gsm;*.aac;*.adts;*.caf;*.3gp;*.3gpp;*.3g2;*.3gp2;*.amc;*.mp4;*.pntg;*.pnt;*.mac;*.pict;*.pic;*.pct;*.qtif;*.qti"
  Public Const strAcrobatFileType As String = "*.pdf"
#End Region
#Region "Globals"
  ''' <summary>
  ''' Each folder is a sibling of the folder holding the executable, resolved once when the module
  ''' initializes; for an executable in C:\App\bin this gives C:\App\bin\..\graphics, which Windows
  ''' resolves to C:\App\graphics. The ".." is left in the string and is not normalized.
  ''' </summary>
  Public strGraphicsDir As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\..\graphics"
  Public strHtmlDir As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\..\html"
  Public strBgStylesDir As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\..\BgStyles"
  Public strBgDemoDir As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\..\BgDemo"
  Public strHelpDir As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\..\help"
  Public strTonguesDir As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\..\tongues"
  ''' <summary>
  ''' Every entry is also a column name in the Indi table built by CreateIndiTable, so code can loop
  ''' over these names to read or write each name part.
  ''' </summary>
  Public NamePartNames() As String = {"Title", "GivenName", "SurnPrefix", "Surname", "Suffix", "Alias"}

  Public dtLanguage2Code As DataTable
  Public blnHeIsOK As Boolean
  Public blnAlbumOpen As Boolean
  Public blnDBUpgraded As Boolean
  Public blnDBUpgradeOn As Boolean
  Public blnDBIsNew As Boolean = False
  Public blnIndi2NoteCreatedIn5_0 As Boolean = False
  Public blnHiddenIndisCreatedIn5_0 As Boolean = False
  Public blnCancelProcess As Boolean = False
  Public blnCancelExport As Boolean
  Public blnNoPictures As Boolean
  Public blnIndexLoadInProgress As Boolean
  Public blnIndiPrivacyApplies As Boolean
  Public strWizardCaller As String
  Public strBgColor As String
  Public strCellBg As String
  Public strCellFg As String
  Public intGensOnpage As Integer
  Public intMaxTotalGens As Integer
  Public intMaxPrivacyAge As Integer
  Public intHideLiving As Integer
  Public intNameMatchingResult As Integer
  Public intSelectedIndiId As Integer
  Public lngTreeHeadId As Integer
  Public strFamFilePathName As String
  Public strDisclaimer As String
  Public strPicListFName As String
  Public strSelectedIndiName As String
  Public strTitleImage As String
  Public strTreeIconFile As String
  Public intTreeNumber As Integer
  Public imgPicture As Image
  Public dicEffectivelyHidden As clsStringDictionary
  Public dicUniqueIds As clsDictionary
  Public dicCaptions As clsDictionary


#Region "Family File Schema"
  ''' <summary>
  ''' Shared connection to the open family file, assigned by OpenDB or CreateDB and left open for
  ''' the table builders, upgrade steps and data adapters to use.
  ''' </summary>
  Public cnnFamily As OleDbConnection
  ''' <summary>
  ''' ADOX catalog used by CreateDB to create the empty database file before any table exists.
  ''' </summary>
  Public catFamily As New Catalog
  Public colSetupItems As New Collection
  Public dsIndex As DataSet
  Public dtIndex As DataTable
  Public dsWebSiteInfo As DataSet
  Public dtWebSiteInfo As DataTable
  Public dvWebSiteInfo As DataView
  Public drvWebSiteInfo As DataRowView
  Public daWebSiteInfo As OleDbDataAdapter
  Public cbWebSiteInfo As OleDbCommandBuilder
  Public dsTreeHeads As DataSet
  Public dtTreeHeads As DataTable
  Public dvTreeHeads As DataView
  Public daTreeHeads As OleDbDataAdapter
  Public dsSelectedItems As DataSet
  Public dtSelectedItems As DataTable
  Public daSelectedItems As OleDbDataAdapter
  Public dsHiddenIndis As DataSet
  Public dtHiddenIndis As DataTable
  Public daHiddenIndis As OleDbDataAdapter
  Public dsIndi2Page As DataSet
  Public dtIndi2Page As DataTable
  Public daIndi2Page As OleDbDataAdapter
  Public cbIndi2Page As OleDbCommandBuilder
  Public dsPicListQuery As DataSet
  Public dtPicListQuery As DataTable
  Public dvPicListQuery As DataView
  Public drvPicListQuery As DataRowView
  Public daPicListQuery As OleDbDataAdapter
  Public cbPicListQuery As OleDbCommandBuilder

#End Region
#Region "GEDCOM Schema"
  Public colPageOwnerIds As New Collection
  Public colPageOwnerNames As New Collection
#End Region
#Region "Module-Level Forms"
  Public frmProgressInst As frmProgress
  Public frmItems2IncludeInst As frmItems2Include
  Public frmQueriesInst As frmQueries
  Public frmSetupsInst As frmSetups
  Public frmAlbumInst As frmAlbum
  Public frmCategoriesInst As frmCategories
#End Region
#Region "New AlbumTOC Columns"
  Public colEncodings As Collection
#End Region
#Region "Charset Handling"
  Public strCodepage As String
#End Region
#Region "Global Objects"
  Public fsoFileSys As FileSystemObject
  Public tsoNameIndex As TextStream
  Public tsoLogFile As Scripting.TextStream
#End Region
#End Region
#Region "Classes"
#End Region
#Region "Enumerations"
#Region "Family Line Types"
  ''' <summary>
  ''' Line-type codes; the values jump from 4 to 10, so code must test them by their exact values
  ''' and not as a continuous range.
  ''' </summary>
  Public Const lyIndi As Integer = 1
  Public Const lyHusband As Integer = 2
  Public Const lyWife As Integer = 3
  Public Const lyDuplicate As Integer = 4
  ''' <summary>
  ''' lyLinkOnly and lyDuplicate share the value 4, so any test for one also matches the other.
  ''' </summary>
  Public Const lyLinkOnly As Integer = 4
  Public Const lyVertLine As Integer = 10
  Public Const lyHorLine As Integer = 11
  Public Const lyCross As Integer = 12
  Public Const lyTeeLeft As Integer = 13
  Public Const lyTeeRight As Integer = 14
  Public Const lyTeeUp As Integer = 15
  Public Const lyTeeDown As Integer = 16
  Public Const lyGamma As Integer = 17
  Public Const lyEll As Integer = 18
  Public Const lyNun As Integer = 19
#End Region
#Region "Private Enumerations"
#End Region
#End Region
#Region "Messages"
  ''' <summary>
  ''' Status codes; mkBad is set apart at 99 from the small consecutive codes 0 to 5.
  ''' </summary>
  Public Const mkOK As Integer = 0
  Public Const mkNoFamContinue As Integer = 1
  Public Const mkNoFamAbort As Integer = 2
  Public Const mkNoFamRec As Integer = 3
  Public Const mkCantWriteName As Integer = 4
  Public Const mkInterrupt As Integer = 5
  Public Const mkBad As Integer = 99
#End Region
#Region "Constants"
  Public Const DEFPICWIDTH As Integer = 2820
  Public Const DEFPICHEIGHT As Integer = 2550
  Public Const intMaxThumbSize As Integer = 80
  Public Const intThumbCellSize As Integer = 90
#Region "Database connects"
  ''' <summary>
  ''' Every connection string in this module is this provider prefix followed by "Data Source=" and
  ''' the file path.
  ''' </summary>
  Public Const DBPROVIDER As String = "Provider=Microsoft.Jet.OLEDB.4.0;"
#End Region
#Region "PicListQueries Constants"
  Public Const pqNoSort As Integer = 0
  Public Const pqSortAsc As Integer = 1
  Public Const pqSortDesc As Integer = 2
#End Region
#Region "Family Tree Types"
  Public Const treeOutline As Integer = 0
  Public Const treeDescTree As Integer = 1
  Public Const treeCTree As Integer = 2
  Public Const treeAncTree As Integer = 3
#End Region
#Region "DB Design values"
  ''' <summary>
  ''' MAXSUFFIXLEN and MAXPHONELEN match the Suffix CHAR(30) and Phone CHAR(120) columns that
  ''' CreateIndiTable defines.
  ''' </summary>
  Public Const MAXINDIFACTS As Integer = 50
  Public Const MAXFAMFACTS As Integer = 10
  Public Const MAXPLACLEN As Integer = 255
  Public Const MAXDATELEN As Integer = 255
  Public Const MAXSUFFIXLEN As Integer = 30
  Public Const MAXPHONELEN As Integer = 120
  Public Const WARNPICSIZE As Integer = 120
  Public Const MAXPICSIZE As Integer = 200
#End Region
#Region "HideIndiNote Values"
  Public Const noteHide4Living As Integer = 0
  Public Const noteAlwaysShow As Integer = 1
  Public Const noteAlwaysHide As Integer = 2
#End Region
#Region "Initial WebSiteInfo Values"
  ''' <summary>
  ''' Defaults written into a new setup row; initGenDisplayType stores the display type as text,
  ''' while the tree-type codes above are integers.
  ''' </summary>
  Public Const initEmblem As String = "\graphics\tree.gif"
  Public Const initWebPageFolder As String = "fampages"
  Public Const initSiteTitle As String = ""
  Public Const initSiteTitleChanged As Boolean = False
  Public Const initTitleStory As String = ""
  Public Const initTitleStoryChanged As Boolean = False
  Public Const initStartYourTour As String = ""
  Public Const initStartYourTourChanged As Boolean = False
  Public Const initHomeName As String = "../index.html"
  Public Const initStandalone As Boolean = True
  Public Const initMaxGenOnPage As Integer = 4
  Public Const initMaxTotalGens As Integer = 99
  Public Const initMaxPrivacyAge As Integer = 90
  Public Const initShowNotes As Integer = 0
  Public Const initShowCategories As Integer = 0
  Public Const initGenDisplayType As String = "Outline"
  Public Const initPageStyle As Integer = 0
  Public Const initCellFg As Integer = 0
  Public Const initCellBg As Integer = 12632256
  Public Const initIconNo As Integer = 10
  Public Const initTongue As String = "en"
  Public Const initEmblemCaption As String = ""
  Public Const initFontFamily As String = "Arial"
  Public Const initFontSize As Integer = 3
  Public Const initShowSources As Boolean = True
  Public Const initIndexByFirstLetters As Boolean = True
  ''' <summary>
  ''' From here on these defaults are plain variables rather than constants, so other code can
  ''' change them at run time before a new setup is created.
  ''' </summary>
  Public initHideLiving As Integer = 0
  Public initPersPages As Integer = 0
  Public initPictures4ThisTreeOnly As Integer = 1
  Public initPreventRightClick As Boolean = False
  Public initPreventRightClickText As String = "If you want a copy of this picture, please e-mail this site's owner."
  Public initHideIndisNotInTrees As Integer = 1
#End Region
#Region "Registration"
  Public Const tstTestDB As String = "felinity.fff"
  Public Const regEvaluationPeriod As Integer = 30
  Public Const regPrice As String = "US$ 33"
  Public Const regOrderingURL As String = "http://www.vendor.example/builder/home/order.html"
#End Region
#End Region
#Region "Functions and Subs"
  ''' <summary>
  ''' The comparison is late bound on Object, and the result is converted to Integer, so a
  ''' fractional winner is rounded: IMin(2.5, 7) returns 2 under the round-half-to-even rule. When
  ''' both values are equal, Arg1 is returned.
  ''' </summary>
  Public Function IMin(ByRef Arg1 As Object, ByRef Arg2 As Object) As Integer
    If Arg1 > Arg2 Then Return Arg2 Else Return Arg1
  End Function
  ''' <summary>
  ''' As with IMin, the result is converted to Integer and Arg1 wins a tie.
  ''' </summary>
  Public Function IMax(ByRef Arg1 As Object, ByRef Arg2 As Object) As Integer
    If Arg1 < Arg2 Then Return Arg2 Else Return Arg1
  End Function
  ''' <summary>
  ''' Unlike IMin, the winning value is returned unconverted; on a tie X is returned. Strings
  ''' compare case-insensitively under Option Compare Text.
  ''' </summary>
  Public Function Min(ByRef X As Object, ByRef Y As Object) As Object
    If X > Y Then Return Y Else Return X
  End Function
  ''' <summary>
  ''' On a tie the X &gt; Y test is false, so Y is returned, which is the reverse of Min's tie rule.
  ''' </summary>
  Public Function Max(ByRef X As Object, ByRef Y As Object) As Object
    If X > Y Then Return X Else Return Y
  End Function
  Public Sub ParseFileName(ByRef strFileSpec As String, ByRef strFileStem As String, _
                           ByRef strFileType As String)
    ' Parses the argument file name into file stem (without the extension)
    ' and filetype (just extension, without the separator dot)
    Dim intDotPos As Integer

    ' Peels off one segment per dot, so the type ends as the text after the last dot and the stem
    ' holds everything before it: "a.b.jpg" gives stem "a.b" and type "jpg". A name with no dot
    ' gives an empty stem and the whole name as the type.
    strFileType = strFileSpec
    strFileStem = ""
    intDotPos = InStr(strFileType, ".")
    Do While intDotPos <> 0
      ' A separator is only added once the stem is non-empty, so an empty leading segment is
      ' dropped: ".a.b" yields stem "a" rather than ".a".
      If strFileStem <> "" Then strFileStem = strFileStem & "."
      strFileStem = strFileStem & Left(strFileType, intDotPos - 1)
      strFileType = Mid(strFileType, intDotPos + 1)
      intDotPos = InStr(strFileType, ".")
    Loop
  End Sub
  ''' <summary>
  ''' Splits at the last backslash. The directory keeps its trailing backslash, so "C:\x\y.jpg"
  ''' gives "C:\x\" and "y.jpg", and a path with no backslash gives an empty directory. Forward
  ''' slashes are not treated as separators.
  ''' </summary>
  Public Sub ParsePathName(ByRef strPathName As String, ByRef strDirName As String, _
                           ByRef strFileName As String)
    Dim intBackSlashPos As Integer

    strDirName = ""
    strFileName = strPathName
    intBackSlashPos = InStr(strFileName, "\")
    Do While intBackSlashPos <> 0
      strDirName = strDirName + Left(strFileName, intBackSlashPos)
      strFileName = Mid(strFileName, intBackSlashPos + 1)
      intBackSlashPos = InStr(strFileName, "\")
    Loop
  End Sub

  ''' <summary>
  ''' Waits by polling the clock while pumping the message queue, so the UI stays responsive and
  ''' other event handlers can run during the pause. A zero or negative duration returns at once.
  ''' </summary>
  Public Sub Pause(ByVal sngPauseSecs As Single)
    Dim TStart As Date
    If sngPauseSecs <= 0 Then Exit Sub
    TStart = Now()
    Do Until Now() >= TStart.AddSeconds(sngPauseSecs)
      System.Windows.Forms.Application.DoEvents()
    Loop
  End Sub

  ''' <summary>
  ''' Returns True only when the file is open in cnnFamily and brought up to the current schema.
  ''' Every failure shows a message box and returns False. The ByRef argument is never modified.
  ''' </summary>
  Public Function OpenDB(ByRef strDBFile As String) As Boolean
    Dim objConnection As OleDbConnection = New OleDbConnection
    Dim objCommand As OleDb.OleDbCommand = New OleDbCommand
    Dim strSQLStatement As String
    Dim objReader As OleDbDataReader = Nothing
    Dim intMsgResult As Integer
    Dim strFileVersion As String
    Dim strConnectString As String
    Dim strBackupFile As String

    ' A short-lived connection reads the stored version and is closed before any dialog is shown;
    ' the lasting connection is opened later in cnnFamily.
    strConnectString = DBPROVIDER & "Data Source=" & strDBFile
    Try
      objConnection.ConnectionString = strConnectString
      If objConnection.State = ConnectionState.Closed Then objConnection.Open()
      strSQLStatement = "SELECT FamiliaVersion FROM GenInfo"
      objCommand.CommandText = strSQLStatement
      objCommand.Connection = objConnection
      objReader = objCommand.ExecuteReader()
      ' If GenInfo has no row, strFileVersion stays Nothing, which compares as an empty string. An
      ' empty string is below "2.2.9940", so such a file is refused as too old.
      If objReader.Read Then strFileVersion = objReader.GetString(0).Trim
      objReader.Close()
      objConnection.Close()
      ' Versions are compared as text, one character at a time: "2.2.9940" is below "3.1" because
      ' '2' is below '3'.
      If strFileVersion < "2.2.9940" Then
        MessageBox.Show("Your family file was created by version " & strFileVersion & _
        " of FamiliaBuilder, and it can't be upgraded automatically " & _
        " to the current version of the program. Please contact " & _
        " support@vendor.example for assistance.", "File created by an old version", _
        MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
      End If
      ' The backup prompt is shown only when at least the last upgrade step will run; Cancel
      ' aborts before any connection is opened.
      If strFileVersion < "5.3" Then
        intMsgResult = MsgBox("Your family file '" & _
          strDBFile & "' was created with an earlier version of FamiliaBuilder. We are going " & _
          "to upgrade this file to the current version of FamiliaBuilder.  First we are going to " & _
          "back up this file. " & vbCrLf & vbCrLf & _
          "Click Yes to back up, No to skip the backup, Cancel not to open '" & strDBFile & "'", _
          MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Before FamilyFile Upgrade")
        If intMsgResult = MsgBoxResult.Cancel Then Return False
        If intMsgResult = MsgBoxResult.Yes Then
          Cursor.Current = Cursors.WaitCursor
          ' The backup sits beside the file with the same base name and a .ffb extension, so
          ' C:\trees\smith.fff becomes C:\trees\smith.ffb, overwriting any earlier backup. The
          ' copy source is the global strFamFilePathName, not strDBFile, so the backup holds
          ' whatever file that global names.
          strBackupFile = fsoFileSys.GetParentFolderName(strDBFile) & _
            "\" & fsoFileSys.GetBaseName(strDBFile) & ".ffb"
          fsoFileSys.CopyFile(strFamFilePathName, strBackupFile, True)
          Cursor.Current = Cursors.Default
          MsgBox("Your family file was backed up to '" & strBackupFile & "'." & vbCrLf & vbCrLf & _
            "If in the future you will want to use this backup file, you will have to change " & _
            "its extension to " & """.fff""" & ".", MsgBoxStyle.Information, "Creating Backup Family File")
        End If
      End If
      ' The upgrade steps below run on cnnFamily, so it must be open first. blnDBUpgradeOn stays
      ' True while they run.
      Cursor.Current = Cursors.WaitCursor
      cnnFamily = New OleDbConnection
      cnnFamily.ConnectionString = strConnectString
      cnnFamily.Open()
      blnDBUpgraded = False
      blnDBUpgradeOn = True
      ' Each test is independent and runs in ascending order, so an old file passes through every
      ' later step in turn. Under text comparison, a file at "5.0.2775" skips
      ' UpgradeDBto5Dot0Dot2775, because the two strings are equal, and runs every step from
      ' UpgradeDBto5Dot0Dot2807 onward.
      If strFileVersion < "3.1" Then
        UpgradeDBto3Dot1()
        blnDBUpgraded = True
      End If
      If strFileVersion < "5.0" Then
        UpgradeDBto5Dot0()
        blnDBUpgraded = True
      End If
      If strFileVersion < "5.0.2775" Then
        UpgradeDBto5Dot0Dot2775()
        blnDBUpgraded = True
      End If
      If strFileVersion < "5.0.2807" Then
        UpgradeDBto5Dot0Dot2807()
        blnDBUpgraded = True
      End If
      If strFileVersion < "5.1" Then
        UpgradeDBto5Dot1()
        blnDBUpgraded = True
      End If
      If strFileVersion < "5.1.3072" Then
        UpgradeDBto5Dot1Dot3072()
        blnDBUpgraded = True
      End If
      If strFileVersion < "5.1.3228" Then
        UpgradeDBto5Dot1Dot3228()
        blnDBUpgraded = True
      End If
      If strFileVersion < "5.2.3632" Then
        UpgradeDBto5Dot2Dot3632()
        blnDBUpgraded = True
      End If
      If strFileVersion < "5.2.3660" Then
        UpgradeDBto5Dot2Dot3660()
        blnDBUpgraded = True
      End If
      If strFileVersion < "5.2.3668" Then
        UpgradeDBto5Dot2Dot3668()
        blnDBUpgraded = True
      End If
      If strFileVersion < "5.3" Then
        UpgradeDBto5Dot3()
        blnDBUpgraded = True
      End If
      ' Stamps every GenInfo row with the executable's major.minor.build file version, so the next
      ' open skips the steps just applied.
      If blnDBUpgraded Then
        strSQLStatement = "UPDATE GenInfo SET FamiliaVersion = '" & _
            System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMajorPart & "." & _
            System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMinorPart & "." & _
            System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileBuildPart & "'"
        Dim objUpdFamFileVersion As New OleDbCommand _
          (strSQLStatement, cnnFamily)
        objUpdFamFileVersion.CommandType = CommandType.Text
        objUpdFamFileVersion.ExecuteNonQuery()
      End If
      blnDBUpgradeOn = False
      Cursor.Current = Cursors.Default
      Return True
    Catch Exc As Exception
      ' Only the temporary connection is closed here; cnnFamily is left in whatever state the
      ' failing step reached.
      If objReader IsNot Nothing Then objReader.Close()
      objConnection.Close()
      MessageBox.Show(Exc.Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return False
    End Try
  End Function
  ''' <summary>
  ''' Returns False after showing the error if the file or connection cannot be created. The table
  ''' builders in this module trap and report their own errors, so a failed table does not stop the
  ''' later ones, and CreateDB still returns True.
  ''' </summary>
  Public Function CreateDB(ByVal strDBFile As String) As Boolean
    Dim strConnectString As String

    Try
      strConnectString = DBPROVIDER & "Data Source=" & strDBFile
      ' The catalog creates the empty Jet file; the following connection is the one every
      ' Create*Table routine uses.
      catFamily.Create(strConnectString)
      cnnFamily = New OleDbConnection
      cnnFamily.ConnectionString = strConnectString
      cnnFamily.Open()
      ' GenInfo is built first; its seeding routine InitGenInfo runs inside CreateGenInfoTable.
      CreateGenInfoTable()
      CreateIndiTable()
      CreateFamTable()
      CreateAlbumTable()
      CreatePicListQueriesTable()
      CreateSchemaIndiTable()
      CreateSchemaFamTable()
      CreateIndiEventsTable()
      CreateFamEventsTable()
      CreateFam2ChildTable()
      CreateSpouse2FamTable()
      CreatePic2PersonTable()
      CreateWebAddrTable()
      CreateWebSiteInfoTable()
      CreateSelectedItemsTable()
      CreateTreeHeadsTable()
      CreateIndi2PageTable()
      CreateUniqueIdsTable()
      CreateNotesTable()
      CreateIndi2NoteTable()
      CreateFam2NoteTable()
      CreateHiddenIndisTable()
      CreateEffectivelyHiddenTable()
      CreateSourceTable()
      CreateRepoTable()
      CreateSourcitationTable()
      CreateCategoriesTable()
      ' Set only when every call above returned without raising, so other code can tell a fresh
      ' file from one opened by OpenDB.
      blnDBIsNew = True
      Return True
    Catch Exc As Exception
      MsgBox(Exc.Message)
      Return False
    End Try
  End Function
  ''' <summary>
  ''' Each query field has a Show, a Filter and, for most fields, a Sort and SortOrder column, so
  ''' one row stores a whole saved picture-list query.
  ''' </summary>
  Public Sub CreatePicListQueriesTable()
    Dim strSQLStatement As String
    Dim objAddTable As OleDbCommand

    Try
      ' Create table of saved picture list queries
      strSQLStatement = _
        "CREATE TABLE PicListQueries " & _
        "(DbId COUNTER CONSTRAINT PrimInd PRIMARY KEY, " & _
         "QueryName CHAR, " & _
         "IdShow BIT, IdFilter BIT, IdFrom INTEGER, IdTo INTEGER, IdSort INTEGER, IdSortOrder INTEGER, " & _
         "TypeShow BIT, TypeFilter BIT, Type CHAR(20), TypeSort INTEGER, TypeSortOrder INTEGER, " & _
         "PicDateShow BIT, PicDateFilter BIT, PicDateFrom CHAR, PicDateTo CHAR, PicDateSort INTEGER, PicDateSortOrder INTEGER, " & _
         "PlaceShow BIT, PlaceFilter BIT, Place CHAR, PlaceSort INTEGER, PlaceSortOrder INTEGER, " & _
         "TitleShow BIT, TitleFilter BIT, TitleContains CHAR, TitleSort INTEGER, TitleSortOrder INTEGER, " & _
         "FilenameShow BIT, FilenameFilter BIT, FilenameContains CHAR, FilenameSort INTEGER, FilenameSortOrder INTEGER, " & _
         "CategoryShow BIT, CategoryFilter BIT, CategoryId INTEGER, " & _
         "ModifDateShow BIT, ModifDateFilter BIT, ModifDateFrom DATETIME, ModifDateTo DATETIME, ModifDateSort INTEGER, ModifDateSortOrder INTEGER, " & _
         "NamesLeftShow BIT, NamesLeftFilter BIT, NamesLeft BIT, NamesLeftSort INTEGER, NamesLeftSortOrder INTEGER, " & _
         "RectangleShow BIT, RectangleFilter BIT, Rectangle BIT, RectangleSort INTEGER, RectangleSortOrder INTEGER, " & _
         "IndiFilter BIT, IndiId INTEGER, WithAncs BIT, WithDescs BIT)"
      objAddTable = New OleDbCommand(strSQLStatement, cnnFamily)
      objAddTable.ExecuteNonQuery()
    Catch Exc As Exception
      MsgBox(Exc.Message)
    End Try
    ' These two steps are outside the Try, so they run even if CREATE TABLE failed, and an
    ' exception from them reaches CreateDB's handler. The query named "Initial" is created and
    ' recorded in the application's registry settings as the default.
    InitPicListQuery("Initial")
    SaveSetting(System.Reflection.Assembly.GetExecutingAssembly.GetName.Name, "PicListQueries", "DefaultPicListQuery", "Initial")
  End Sub
  ''' <summary>
  ''' Builds one row per website setup, keyed by the auto-numbered SetupId.
  ''' </summary>
  Public Sub CreateWebSiteInfoTable()
    Dim strSQLStatement As String
    Dim objAddTable As OleDbCommand
    Try
      strSQLStatement = _
        "CREATE TABLE WebSiteInfo " & _
        "(SetupId COUNTER CONSTRAINT PrimInd PRIMARY KEY, " & _
         "SetupName CHAR, " & _
         "SiteTitle CHAR, " & _
         "SiteTitleChanged BIT, " & _
         "TitleStory TEXT, " & _
         "TitleStoryChanged BIT, " & _
         "StartYourTour TEXT, " & _
         "StartYourTourChanged BIT, " & _
         "HomePageName CHAR, " & _
         "Standalone BIT, " & _
         "PersPages INTEGER, " & _
         "PageStyle INTEGER, " & _
         "CellFg INTEGER, " & _
         "CellBg INTEGER, " & _
         "MaxGenOnPage INTEGER, " & _
         "MaxTotalGens INTEGER, " & _
         "MaxPrivacyAge INTEGER, " & _
         "HideLiving INTEGER, " & _
         "WebPageFolder CHAR, " & _
         "EmblemFiletype CHAR(5), " & _
         "EmblemPicture IMAGE, " & _
         "EmblemCaption CHAR(80), " & _
        "Pictures4ThisTreeOnly BIT, " & _
        "PreventRightClick BIT, " & _
        "PreventRightClickText CHAR(128), " & _
        "ShowNotes INTEGER, " & _
        "Tongue CHAR(3), " & _
        "HideIndisNotInTrees BIT, " & _
        "ShowSources BIT, " & _
        "FontFamily CHAR(30), " & _
        "FontSize INTEGER, " & _
         "IndexByFirstLetters BIT)"
      objAddTable = New OleDbCommand(strSQLStatement, cnnFamily)
      objAddTable.ExecuteNonQuery()
      ' Seeds the setup named "Default" only when the table was created, since this call sits
      ' inside the Try.
      InitWebSiteInfo("Default")
    Catch Exc As Exception
      MsgBox(Exc.Message)
    End Try
  End Sub
  ''' <summary>
  ''' InitGenInfo seeds the single row that OpenDB later reads the FamiliaVersion column from.
  ''' </summary>
  Public Sub CreateGenInfoTable()
    Dim strSQLStatement As String
    Dim objAddTable As OleDbCommand

    Try
      ' Create one-record table to hold non-individual/family-speciifc information
      strSQLStatement = _
        "CREATE TABLE GenInfo " & _
        "(DbId COUNTER CONSTRAINT PrimInd PRIMARY KEY, " & _
         "FamiliaVersion CHAR, " & _
         "GEDCOMFile CHAR, " & _
         "ImportDate DATETIME)"
      objAddTable = New OleDbCommand(strSQLStatement, cnnFamily)
      objAddTable.ExecuteNonQuery()
      InitGenInfo()
    Catch Exc As Exception
      MsgBox(Exc.Message)
    End Try
  End Sub
  ''' <summary>
  ''' Id is a plain INTEGER key rather than a COUNTER, so the caller must supply each id and keep
  ''' them unique.
  ''' </summary>
  Public Sub CreateUniqueIdsTable()
    Dim strSQLStatement As String
    Dim objAddTable As OleDbCommand

    Try
      strSQLStatement = _
        "CREATE TABLE UniqueIds " & _
        "(Id INTEGER CONSTRAINT PrimInd PRIMARY KEY, " & _
        "DuplicatesAlreadyFound INTEGER, " & _
        "AppearsAsIndi BIT)"

      objAddTable = New OleDbCommand(strSQLStatement, cnnFamily)
      objAddTable.ExecuteNonQuery()
      InitGenInfo()
    Catch Exc As Exception
      MsgBox(Exc.Message)
    End Try
  End Sub
  ''' <summary>
  ''' Id is supplied by the caller, as in UniqueIds.
  ''' </summary>
  Public Sub CreateWebAddrTable()
    Dim strSQLStatement As String
    Dim objAddTable As OleDbCommand

    ' Create table with web addresses of GEDCOM submitter
    Try
      strSQLStatement = _
        "CREATE TABLE WebAddr " & _
        "(Id INTEGER CONSTRAINT PrimInd PRIMARY KEY, " & _
         "Email1 CHAR, " & _
         "Email2 CHAR, " & _
         "WebPage CHAR)"
      objAddTable = New OleDbCommand(strSQLStatement, cnnFamily)
      objAddTable.ExecuteNonQuery()
    Catch Exc As Exception
      MsgBox(Exc.Message)
    End Try
  End Sub
  ''' <summary>
  ''' PicId is auto-numbered. The picture and its thumbnail are stored as IMAGE columns next to the
  ''' descriptive text.
  ''' </summary>
  Public Sub CreateAlbumTable()
    Dim strSQLStatement As String
    Dim objAddTable As OleDbCommand

    Try
      ' Create table of pictures and their descriptions
      strSQLStatement = _
        "CREATE TABLE AlbumTOC " & _
        "(PicId COUNTER CONSTRAINT PrimInd PRIMARY KEY, " & _
         "CategoryId INTEGER, " & _
         "PictureDate CHAR(50), " & _
         "Place CHAR, " & _
         "Title CHAR, " & _
         "ModificationDate DATETIME, " & _
         "EncodPicDate CHAR(20), " & _
         "PicDescr TEXT, " & _
         "NamesLeft BIT, " & _
         "Rectangle BIT, " & _
         "PicType CHAR(10), " & _
         "PicFilename CHAR, " & _
         "Picture IMAGE, " & _
         "Thumb IMAGE, " & _
         "PicWidth INTEGER, " & _
         "PicHeight INTEGER, " & _
         "FileSize INTEGER)"
      objAddTable = New OleDbCommand(strSQLStatement, cnnFamily)
      objAddTable.ExecuteNonQuery()
    Catch Exc As Exception
      MsgBox(Exc.Message)
    End Try
  End Sub
  ''' <summary>
  ''' Id is supplied by the caller rather than auto-numbered. The column sizes limit how long each
  ''' name part can be.
  ''' </summary>
  Public Sub CreateIndiTable()
    Dim strSQLStatement As String
    Dim objAddTable As OleDbCommand

    Try
      ' Create individual name index
      strSQLStatement = _
        "CREATE TABLE Indi " & _
        "(Id INTEGER CONSTRAINT PrimInd PRIMARY KEY, " & _
         "SurnPrefix CHAR(30), " & _
         "Surname CHAR(120), " & _
         "GivenName CHAR(255), " & _
         "Suffix CHAR(30), " & _
         "Sex CHAR(7), " & _
         "Alias CHAR(255), " & _
         "Title CHAR(30), " & _
         "Address TEXT, " & _
         "Phone CHAR(120), " & _
         "FAMC INTEGER)"
      objAddTable = New OleDbCommand(strSQLStatement, cnnFamily)
      objAddTable.ExecuteNonQuery()
    Catch Exc As Exception
      MsgBox(Exc.Message)
    End Try
  End Sub
#End Region
End Module
