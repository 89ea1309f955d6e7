' Seeds a new setup's default rows in the WebSiteInfo and TreeHeads tables, and a version row in
' GenInfo, through the module's shared cnnFamily connection, which must already be open. Each
' insert shows any failure in a message box and returns without rethrowing. EncodeDate packs a
' date and its qualifier into a nine-character year-month-day-precision key whose text order
' follows date order, and DecodeDate reverses it. Main creates a per-run log file in the TEMP
' folder, runs the evaluation check for unregistered copies, then shows the album form modally
' until it closes. Option Compare Text makes the qualifier comparisons in EncodeDate
' case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Imports Scripting
Imports System.Data.OleDb
Imports System.Data
Imports System.Collections.Generic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Reflection

Partial Module modGlobs

#Region "Enumerations"

#End Region

#Region "Constants"
#End Region

#Region "Variables"
#End Region

#Region "Delegate declarations"
#End Region

#Region "Events declarations"
#End Region

#Region "WithEvents declarations"
#End Region

#Region "Subs"
#End Region

#Region "Functions"
#End Region

#Region "Properties"
#End Region

#Region "Init"

    ''' <summary>
    ''' Inserts one WebSiteInfo row for strSetupName, using fixed defaults and the module's init
    ''' values, and stores the emblem picture as bytes read from disk. If the image file is missing
    ''' or the insert fails, the exception ends in the message box and no row is written.
    ''' </summary>
    Public Sub InitWebSiteInfo(ByVal strSetupName As String)
        Try
            Dim strSQL As String

            Dim cmdInsert As OleDbCommand
            ' The emblem image path below is built relative to this folder, one level up.
            Dim objAppFolder As Object = Path.GetDirectoryName( _
                    Assembly.GetExecutingAssembly().Location)

            'All data will be defaulted, so, create empty record at first
            strSQL = "INSERT INTO WebSiteInfo " & _
                                      "(SetupName, " & _
                                      "SiteTitle, " & _
                                      "SiteTitleChanged, " & _
                                      "TitleStory, " & _
                                      "TitleStoryChanged, " & _
                                      "StartYourTour, " & _
                                      "StartYourTourChanged, " & _
                                      "HomePageName, " & _
                                      "Standalone, " & _
                                      "MaxGenOnPage, " & _
                                      "MaxTotalGens, " & _
                                      "MaxPrivacyAge, " & _
                                      "HideLiving, " & _
                                      "ShowNotes, " & _
                                      "PersPages, " & _
                                      "PageStyle, " & _
                                      "CellFg, " & _
                                      "CellBg, " & _
                                      "Pictures4ThisTreeOnly, " & _
                                      "PreventRightClick, " & _
                                      "PreventRightClickText, " & _
                                      "HideIndisNotInTrees, " & _
                                      "ShowSources, " & _
                                      "WebPageFolder, " & _
                                      "Tongue, " & _
                                      "FontFamily, " & _
                                      "FontSize, " & _
                                      "IndexByFirstLetters, " & _
                                      "EmblemFiletype, " & _
                                      "EmblemCaption, " & _
                                      "EmblemPicture) " & _
               "VALUES (@SetupName, " & _
                    "@SiteTitle, " & _
                    "@SiteTitleChanged, " & _
                    "@TitleStory, " & _
                    "@TitleStoryChanged, " & _
                    "@StartYourTour, " & _
                    "@StartYourTourChanged, " & _
                    "@HomePageName, " & _
                    "@Standalone, " & _
                    "@MaxGenOnPage, " & _
                    "@MaxTotalGens, " & _
                    "@MaxPrivacyAge, " & _
                    "@HideLiving, " & _
                    "@ShowNotes, " & _
                    "@PersPages, " & _
                    "@PageStyle, " & _
                    "@CellFg, " & _
                    "@CellBg, " & _
                    "@Pictures4ThisTreeOnly, " & _
                    "@PreventRightClick, " & _
                    "@PreventRightClickText, " & _
                    "@HideIndisNotInTrees, " & _
                    "@ShowSources, " & _
                    "@WebPageFolder, " & _
                    "@Tongue, " & _
                    "@FontFamily, " & _
                    "@FontSize, " & _
                    "@IndexByFirstLetters, " & _
                    "@EmblemFiletype, " & _
                    "@EmblemCaption, " & _
                    "@EmblemPicture)"

            ' OleDbCommand binds parameters by position, not by name, so the Add calls below must
            ' follow the INSERT column order exactly.
            cmdInsert = New OleDbCommand(strSQL, cnnFamily)
            With cmdInsert.Parameters
                ' Add with a name and a value lets the provider infer the type from the value,
                ' while the Boolean, Integer and text parameters below set an explicit OleDbType.
                .Add("@SetupName", strSetupName)
                .Add("@SiteTitle", "")
                .Add("@SiteTitleChanged", OleDbType.Boolean).Value = (False)

                .Add("@TitleStory", "")
                .Add("@TitleStoryChanged", OleDbType.Boolean).Value = (False)

                .Add("@StartYourTour", "")
                .Add("@StartYourTourChanged", OleDbType.Boolean).Value = (False)

                .Add("@HomePageName", initHomeName)
                .Add("@Standalone", OleDbType.Boolean).Value = (True)
                ' These three columns get fixed numbers, unlike HideLiving, PersPages and CellBg,
                ' which take module-level init values.
                .Add("@MaxGenOnPage", OleDbType.Integer).Value = CType(4, Int32)
                .Add("@MaxTotalGens", OleDbType.Integer).Value = CType(99, Int32)
                .Add("@MaxPrivacyAge", OleDbType.Integer).Value = CType(90, Int32)

                .Add("@HideLiving", OleDbType.Integer).Value = CType(initHideLiving, Int32)
                .Add("@ShowNotes", OleDbType.Integer).Value = CType(0, Int32)
                .Add("@PersPages", OleDbType.Integer).Value = CType(initPersPages, Int32)

                .Add("@PageStyle", OleDbType.Integer).Value = CType(0, Int32)
                .Add("@CellFg", OleDbType.Integer).Value = CType(0, Int32)
                .Add("@CellBg", OleDbType.Integer).Value = CType(initCellBg, Int32)

                .Add("@Pictures4ThisTreeOnly", OleDbType.Boolean).Value = initPictures4ThisTreeOnly
                .Add("@PreventRightClick", OleDbType.Boolean).Value = initPreventRightClick
                .Add("@PreventRightClickText", initPreventRightClickText)
                .Add("@HideIndisNotInTrees", OleDbType.Boolean).Value = initHideIndisNotInTrees
                .Add("@ShowSources", OleDbType.Boolean).Value = CType(True, Boolean)

                ' Gives each setup its own subfolder under fampages, beside the family file. A
                ' family file in folder F yields F\fampages\ followed by the setup name.
                Dim objWebPageFolder As Object = Path.GetDirectoryName(strFamFilePathName) & "\fampages\" & strSetupName
                .Add("@WebPageFolder", objWebPageFolder)

                .Add("@Tongue", OleDbType.VarWChar).Value = (initTongue)
                .Add("@FontFamily", OleDbType.VarWChar).Value = (initFontFamily)
                .Add("@FontSize", OleDbType.Integer).Value = CType(3, Int32)
                .Add("@IndexByFirstLetters", OleDbType.Boolean).Value = CType(True, Boolean)
                .Add("@EmblemFiletype", OleDbType.VarWChar).Value = ("gif")
                .Add("@EmblemCaption", OleDbType.VarWChar).Value = ("")

                ' Resolves to tree.gif in a graphics folder beside the application folder.
                ' Image.FromFile throws if the file is absent, which aborts the whole insert.
                Dim strImagePath As String = Path.Combine(objAppFolder, "..", "graphics", "tree.gif")
                Dim Bitmap1 As System.Drawing.Image = System.Drawing.Image.FromFile(strImagePath)
                Dim mStream As New System.IO.MemoryStream()
                ' Re-encodes the picture as GIF bytes to match the "gif" emblem file type stored
                ' above.
                Bitmap1.Save(mStream, System.Drawing.Imaging.ImageFormat.Gif)

                Dim arrImage() As Byte = mStream.ToArray()

                ' Sizing the binary parameter to the byte count sends the whole encoded picture.
                .Add("@EmblemPicture", OleDbType.Binary, arrImage.Length)
                .Item("@EmblemPicture").Value = arrImage

            End With

            ' Uses cnnFamily as it stands, because nothing here opens or closes the connection.
            cmdInsert.ExecuteNonQuery()

        Catch ex As Exception
            ' The error is only shown to the user, and the caller gets no signal that the row is
            ' missing.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the TreeHeads row for a setup with the module's default display type and icon number
    ''' 10. It binds by position like the WebSiteInfo insert.
    ''' </summary>
    Public Sub InitTreeHeads(ByVal strSetupName As String)
        Try
            Dim strSQL As String
            Dim cmdInsert As OleDbCommand

            strSQL = "INSERT INTO TreeHeads " & _
                                     "(SetupName, " & _
                                      "GenDisplayType, " & _
                                      "IconNo) " & _
               "VALUES (@SetupName, " & _
                     "@GenDisplayType, " & _
                     "@IconNo)"

            cmdInsert = New OleDbCommand(strSQL, cnnFamily)
            With cmdInsert.Parameters
                .Add("@SetupName", strSetupName)
                .Add("@GenDisplayType", initGenDisplayType)
                .Add("@IconNo", CInt(10))
            End With

            cmdInsert.CommandType = CommandType.Text
            cmdInsert.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Records the running program's file version in a new GenInfo row.
    ''' </summary>
    Public Sub InitGenInfo()
        Dim cmdInsert As OleDbCommand
        Dim strSQL As String
        Dim strFamiliaVersion As Object

        Try
            strFamiliaVersion = FileVersionInfo.GetVersionInfo( _
                 Assembly.GetExecutingAssembly.Location).FileMajorPart _
                 & "." & _
                 FileVersionInfo.GetVersionInfo( _
                 Assembly.GetExecutingAssembly.Location).FileMinorPart _
                 & "." & _
                 FileVersionInfo.GetVersionInfo( _
                 Assembly.GetExecutingAssembly.Location).FileBuildPart _
                 & "." & _
                 FileVersionInfo.GetVersionInfo( _
                 Assembly.GetExecutingAssembly.Location).FilePrivatePart

            strSQL = "INSERT INTO GenInfo " & _
                                    " (FamiliaVersion) " & _
               "VALUES (@FamiliaVersion)"

            cmdInsert = New OleDbCommand(strSQL, cnnFamily)
            With cmdInsert.Parameters
                .Add("@FamiliaVersion", strFamiliaVersion)
            End With
            cmdInsert.CommandType = CommandType.Text
            cmdInsert.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

#End Region

#Region "Dates"
    ''' <summary>
    ''' Produces a nine-character key: a four-digit year, a two-digit month, a two-digit day, then a
    ''' precision digit. The parameters are ByRef, so a year, month or day below 1 is also reset to
    ''' 0 in the caller's variable.
    ''' </summary>
    Public Function EncodeDate( _
         ByRef strPrecision As String, _
         ByRef intYear As Integer, _
         ByRef intMonth As Integer, _
         ByRef intDay As Integer _
        ) As String

        Dim strEncodedDate As String
        Dim strEncodedDay As String
        Dim strEncodedMonth As String
        Dim strEncodedYear As String
        Dim strEncodedPrecision As String

        ' Zero marks an unknown part, and the clamps keep Format from emitting a minus sign.
        If intYear < 1 Then
            intYear = 0
        End If

        If intMonth < 1 Then
            intMonth = 0
        End If

        If intDay < 1 Then
            intDay = 0
        End If

        ' Zero padding gives fixed widths, so plain string order of keys matches date order.
        strEncodedYear = VB6.Format(intYear, "0000")
        strEncodedMonth = VB6.Format(intMonth, "00")
        strEncodedDay = VB6.Format(intDay, "00")

        ' The precision digit orders qualified dates within one day: Bef. is 0, exact is 1, Abt.
        ' is 2 and Aft. is 9. So 7 March 1950 encodes as 195003070 with Bef., 195003071 exact and
        ' 195003072 with Abt. A Bef. date keeps 00 for an unknown day and sorts ahead of that
        ' month's days.
        If strPrecision = "Aft." Then
            ' With Aft., an unknown day or month becomes 99, so the key sorts after every known
            ' date in that period. Aft. 1950 with no month or day gives 195099999.
            If intDay = 0 Then strEncodedDay = "99"
            If intMonth = 0 Then strEncodedMonth = "99"
            strEncodedPrecision = "9"
        ElseIf strPrecision = "Bef." Then
            strEncodedPrecision = "0"
        ElseIf strPrecision = "Abt." Then
            strEncodedPrecision = "2"
        Else
            ' An unqualified date with no parts at all becomes 999999999, which sorts after every
            ' other key.
            If (intDay = 0 And intMonth = 0 And intYear = 0) Then
                strEncodedPrecision = "9"
                strEncodedDay = "99"
                strEncodedMonth = "99"
                strEncodedYear = "9999"
            Else
                strEncodedPrecision = "1"
            End If
        End If

        strEncodedDate = strEncodedYear _
                       & strEncodedMonth _
                       & strEncodedDay _
                       & strEncodedPrecision

        EncodeDate = strEncodedDate

    End Function


    ''' <summary>
    ''' Splits a key made by EncodeDate back into parts by fixed positions and maps the last digit
    ''' to intPrecision: 9 gives 3, 0 gives 2, 2 gives 1 and 1 gives 0. Because strEncodedDate is
    ''' ByRef and trimmed in place, the caller's string is left holding only year and month.
    ''' </summary>
    Public Sub DecodeDate(ByRef strEncodedDate As String, ByRef intPrecision As Integer, _
                            ByRef intYear As Integer, ByRef intMonth As Integer, ByRef intDay As Integer)

        Dim strEncodedPrecision As String

        strEncodedPrecision = Right(strEncodedDate, 1)

        ' Example: 195099999 becomes 19509999, giving day 99, then 195099, giving month 99 and
        ' year 1950.
        strEncodedDate = Left(strEncodedDate, 8)   'Remove pecision character
        ' CInt throws on non-digit text, and this routine has no handler for it.
        intDay = CInt(Right(strEncodedDate, 2))

        strEncodedDate = Left(strEncodedDate, 6)   'Remove day
        intMonth = CInt(Right(strEncodedDate, 2))

        intYear = CInt(Left(strEncodedDate, 4))

        ' The 99 placeholders from an Aft. key revert to 0, so Aft. 1950 returns year 1950, month
        ' 0, day 0. The all-unknown key 999999999 also lands here and returns precision 3 with
        ' year 9999.
        If strEncodedPrecision = "9" Then 'after
            intPrecision = 3
            If intDay = 99 Then intDay = 0
            If intMonth = 99 Then intMonth = 0
        ElseIf strEncodedPrecision = "0" Then 'before
            intPrecision = 2
        ElseIf strEncodedPrecision = "2" Then  'about
            intPrecision = 1
        ElseIf strEncodedPrecision = "1" Then
            intPrecision = 0
        Else
            ' For an unknown digit, the date parts are already set, but intPrecision keeps
            ' whatever value the caller passed in.
            MsgBox("Internal Error: Bad last character in the date string")
        End If

    End Sub
#End Region

#Region "Main"
    ''' <summary>
    ''' STAThread is required for the Windows Forms dialogs shown below.
    ''' </summary>
    <STAThread()> _
        Public Sub Main()
        fsoFileSys = New FileSystemObject
        ' Replaces colons, slashes and whitespace in the current time with underscores so the
        ' timestamp forms one valid file name. CreateTextFile's True and False arguments overwrite
        ' an existing file and write ANSI rather than Unicode text.
        tsoLogFile = fsoFileSys.CreateTextFile _
        ( _
          String.Concat _
          ( _
            Environ("TEMP"), _
            "\", _
            System.Text.RegularExpressions.Regex.Replace(Now.ToString, "[\:\/\s]", "_"), _
            "_familiabuilder5.log" _
          ), _
          True, _
          False _
        )
        strDisclaimer = "Created by Jan and Eva Novak." & vbCrLf & vbCrLf & _
                "Copyright " & Chr(169) & " 1999-" & CStr(Year(Now)) & " CalriRen Software." & vbCrLf & _
                "All rights reserved."

        ' Any value other than Yes for Registered in the Registration section, under the
        ' assembly's name, counts as unregistered and runs the evaluation check.
        If GetSetting(Assembly.GetExecutingAssembly.GetName.Name, "Registration", "Registered", "") <> "Yes" Then

            Dim first_usage_date_str As String = GetSetting(Assembly.GetExecutingAssembly.GetName.Name, "Registration", "1stUsage", "")
            Dim first_usage As Double
            Dim days_of_use As Integer

            ' With no stored date, this run counts as day 1 and saves the current time as text in
            ' the current culture's format, which CDate later parses back.
            If first_usage_date_str = "" Then
                days_of_use = 1
                SaveSetting(Assembly.GetExecutingAssembly.GetName.Name, "Registration", "1stUsage", CStr(Now))
            Else
                first_usage = CDate(first_usage_date_str).ToOADate
                Dim today_date As Double
                today_date = Now.ToOADate
                ' OLE Automation dates count days as whole units, so the difference is elapsed
                ' days. CInt rounds it and the +1 makes the first day number 1: a stored time
                ' 10.25 days earlier gives CInt(10.25) + 1 = 11.
                days_of_use = CInt(today_date - first_usage) + 1
            End If
            frmUnregistered.DefInstance.lblThisIsDay.Text = "This is day " & CStr(days_of_use) & " of " & CStr(30) & "-day evaluation period"
            ' Past day 30 the label turns red, otherwise blue, and the dialog is shown either way.
            If days_of_use > 30 Then
                frmUnregistered.DefInstance.lblThisIsDay.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0)) 'Red
            Else
                frmUnregistered.DefInstance.lblThisIsDay.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 255)) 'Blue
            End If
            frmUnregistered.DefInstance.ShowDialog()
            ' Startup goes on only if blnHeIsOK is true when the dialog closes.
            If Not blnHeIsOK Then
                Exit Sub
            End If
        End If

        ' The wait cursor shows while the album form loads. ShowDialog blocks, so Main, and with
        ' it the program, ends when that form closes.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        frmAlbumInst = New frmAlbum
        frmAlbumInst.ShowDialog()

    End Sub
#End Region

End Module
