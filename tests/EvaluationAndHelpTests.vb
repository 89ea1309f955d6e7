Imports FamiliaBuilder

''' <summary>The evaluation dialog with its ordering and registration forms, Help, About and the splash.</summary>
Public Class EvaluationAndHelpTests
    Inherits FormsTest

    ''' <summary>
    ''' Callers take Single() of this list, so exactly one browser form must be open at that moment,
    ''' or the test fails with an InvalidOperationException.
    ''' </summary>
    Private Shared Function Browsers() As List(Of frmWebBrowser)
        Return Application.OpenForms.OfType(Of frmWebBrowser)().ToList()
    End Function

    <Fact>
    Public Sub TheEvaluationDialogOrdersAndRefusesBadCodesAndQuitEndsTheProgram()
        Dim strDir As String = TestFolder("evaluation")
        Dim strLabel As String = Nothing
        Dim strOrderPage As String = Nothing
        Dim intCodesTried As Integer = 0
        ' No answers are queued, so each message box is closed with its first button.
        Using ans As New DialogAnswerer()
            ' The answerer runs this from the message loop. When a click here opens another modal
            ' form, the click returns only after the answerer has handled that form and it has
            ' closed. So the three buttons on the evaluation form run one after another.
            ans.OnForm = Function(frm)
                             If TypeOf frm Is frmUnregistered Then
                                 Dim frmEval As frmUnregistered = CType(frm, frmUnregistered)
                                 strLabel = frmEval.lblThisIsDay.Text
                                 frmEval.cmdHowToOrder.PerformClick()
                                 frmEval.cmdEnterCode.PerformClick()
                                 frmEval.cmdQuit.PerformClick()
                             ElseIf TypeOf frm Is frmOrderingInfo Then
                                 CType(frm, frmOrderingInfo).cmdOrderNow.PerformClick()
                                 ' The URL is read before the browser form is closed, while it is
                                 ' still the only open browser.
                                 strOrderPage = Browsers().Single().webWindow.LocationURL
                                 Browsers().Single().Close()
                             ElseIf TypeOf frm Is frmRegister Then
                                 Dim frmCode As frmRegister = CType(frm, frmRegister)
                                 ' Each OK shows a message box that the answerer records and
                                 ' dismisses, so two attempts leave two identical messages and
                                 ' intCodesTried at 2.
                                 For Each strCode As String In {"", "12345-6789"}
                                     frmCode.mskKey.CtlText = strCode
                                     frmCode.cmdOK.PerformClick()
                                     intCodesTried += 1
                                 Next
                                 frmCode.cmdCancel.PerformClick()
                             Else
                                 ' Returning False keeps a form out of the handled list, so it is
                                 ' offered again on the next tick while it stays visible.
                                 Return False
                             End If
                             Return True
                         End Function
            modGlobs.Main()
            Assert.Equal({"Sorry, bad registration code.", "Sorry, bad registration code."}, ans.Messages)
        End Using
        ' The label must show a whole day number, for example "This is day 3 of 30-day evaluation
        ' period".
        Assert.Matches("^This is day \d+ of 30-day evaluation period$", strLabel)
        Assert.Equal("http://www.vendor.example/builder/home/order.html", strOrderPage)
        Assert.Equal(2, intCodesTried)
        Assert.False(modGlobs.blnHeIsOK)
        ' The empty default makes a missing registry value count as not registered.
        Assert.NotEqual("Yes", GetSetting("FamiliaBuilder", "Registration", "Registered", ""))
        Assert.Single(IO.Directory.GetFiles(strDir, "*_familiabuilder5.log"))
    End Sub

    <Fact>
    Public Sub HelpShowsItsPageAndAboutTheProgramsNameVersionAndDisclaimer()
        TestFolder("help")
        modGlobs.strDisclaimer = "Created by the FamiliaBuilder team."
        Using frm As New frmAlbum, ans As New DialogAnswerer()
            ' The menu handlers are called directly with Nothing for sender and arguments.
            frm.mnuHelpHelp_Click(Nothing, Nothing)
            Dim frmHelp As frmWebBrowser = Browsers().Single()
            Assert.EndsWith("/default.htm", frmHelp.webWindow.LocationURL)
            Assert.Contains("FamiliaBuilder Help", frmHelp.webWindow.Controls(0).Text)
            ' The help text must contain the page title but no raw heading tag, so the page is
            ' shown rendered rather than as markup.
            Assert.DoesNotContain("<h1>", frmHelp.webWindow.Controls(0).Text)
            frmHelp.Close()

            Dim strShown As String = Nothing
            ' The handler casts whatever modal form it gets to frmAbout, so this part of the test
            ' expects the About box to be the only modal form.
            ans.OnForm = Function(dlg)
                             Dim frmShown As frmAbout = CType(dlg, frmAbout)
                             strShown = frmShown.lblTitle.Text & "|" & frmShown.lblVersion.Text & "|" & frmShown.lblDisclaimer.Text
                             frmShown.cmdOK.PerformClick()
                             Return True
                         End Function
            frm.mnuAbout_Click(Nothing, Nothing)
            ' The expected disclaimer is the one set on modGlobs at the start of this test.
            Assert.Equal("FamiliaBuilder|Version 5.3.0.0|Created by the FamiliaBuilder team.", strShown)
        End Using
    End Sub

    <Fact>
    Public Sub TheSplashShowsWhileTheMainWindowLoadsAndThenCloses()
        Dim strFile As String = NewFamilyFile("splash")
        modGlobs.cnnFamily.Close()
        SaveSetting("FamiliaBuilder", "OpenCreateFamFile", "LastFamilyFile", strFile)
        modGlobs.strFamFilePathName = ""
        modGlobs.blnAlbumOpen = False
        ' This starts as True so that the final assertion fails if no modal form ever reaches the
        ' handler.
        Dim blnSplashLeft As Boolean = True
        Using frm As New frmAlbum, ans As New DialogAnswerer()
            ' Each modal form the answerer meets, including the album opened with ShowDialog, is
            ' closed at once. First, the handler records whether a splash is still visible, and
            ' the last such check decides the result.
            ans.OnForm = Function(dlg)
                             blnSplashLeft = Application.OpenForms.OfType(Of frmSplash)().Any(Function(f) f.Visible)
                             dlg.Close()
                             Return True
                         End Function
            frm.ShowDialog()
            ' Seen proves the splash was shown at some tick, even though it must be gone by the
            ' time the album is answered.
            Assert.Contains("frmSplash", ans.Seen)
        End Using
        Assert.False(blnSplashLeft)
    End Sub

End Class
