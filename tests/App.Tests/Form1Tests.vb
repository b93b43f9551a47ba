''' <summary>
''' Drives the main browser window through AppSession against the stub sites. Each test starts a
''' fresh program and waits for the first submission page. It then clicks, answers dialogs or raises
''' events on the program's thread, and checks page fields, captions, the count field and the
''' counter label. The App collection shares one stub server with DetailsTests, and xUnit runs the
''' tests of one collection one after another, so no two programs compete for the open forms or the
''' working folder.
''' </summary>
<Collection("App")>
Public Class Form1Tests

    ''' <summary>
    ''' Expected addresses of the second and third sites; Click(name, url) blocks until each of them
    ''' has loaded.
    ''' </summary>
    Private Const SecondPage As String = "http://upload.cnet.com/3974-21_5-0.html"
    Private Const ThirdPage As String = "http://www.softpedia.com/user/submit.shtml"

    <Fact>
    Public Sub StartFillsTheFirstPageFromTheSavedDetails()
        Using app As New AppSession()
            app.WaitForPage(AppSession.FirstPage)
            Assert.Equal("Submit your software - 1 of 459", app.UI(Function() app.Form.Text))
            Assert.Equal("http://example.org/pad.xml", app.Field("padurl"))
            Assert.Equal("me@example.org", app.Field("email_log"))
            Assert.Equal("http://example.org/", app.Field("form_input_login_username"))
        End Using
    End Sub

    <Fact>
    Public Sub FieldsMissingTheFirstIdAreFilledFromTheChainsAndAPageWithoutAnyIsLeftAlone()
        Using app As New AppSession()
            app.WaitForPage(AppSession.FirstPage)
            ' The second site's fields have other ids than the first's, yet must still get the
            ' same saved details.
            app.Click("btnnextpad", SecondPage)
            Assert.Equal("http://example.org/pad.xml", app.Field("sURL"))
            Assert.Equal("me@example.org", app.Field("txtEmail"))
            Assert.Equal("http://example.org/", app.Field("linkto"))
            app.Click("btnnextpad", ThirdPage)
            ' The caption is the page title, " - ", then the counter label. Here the title is
            ' empty and the label is " 3 of 459", which gives " -  3 of 459".
            Assert.Equal(" -  3 of 459", app.UI(Function() app.Form.Text))
        End Using
    End Sub

    <Fact>
    Public Sub NextSubmissionMovesOnAndWrapsAfterTheLastSite()
        Using app As New AppSession()
            app.WaitForPage(AppSession.FirstPage)
            app.Click("btnnextpad", SecondPage)
            Assert.Equal(" 2 of 459", app.Read("buttoncount", Function(label) label.Text))
            ' GOTO 459 moves to the last site. The next click then has to wrap count back to 1 and
            ' load FirstPage again.
            app.GoTo("459")
            app.Click("btnnextpad", AppSession.FirstPage)
            Assert.Equal(1, AppSession.Part(app.Form, "count"))
            Assert.Equal(" 1 of 459", app.Read("buttoncount", Function(label) label.Text))
        End Using
    End Sub

    <Fact>
    Public Sub GotoNavigatesToANumberAndIgnoresAnythingElse()
        Using app As New AppSession()
            app.WaitForPage(AppSession.FirstPage)
            app.GoTo("3")
            app.WaitForPage(ThirdPage)
            Assert.Equal(" 3 of 459", app.Read("buttoncount", Function(label) label.Text))
            ' Text that is not a number must leave count and the label at 3. GoTo waits for the
            ' InputBox loop to end, so both are read only after it has been handled.
            app.GoTo("three")
            Assert.Equal(3, AppSession.Part(app.Form, "count"))
            Assert.Equal(" 3 of 459", app.Read("buttoncount", Function(label) label.Text))
        End Using
    End Sub

    <Fact>
    Public Sub CounterLabelClickGoesBackToTheFirstSite()
        Using app As New AppSession()
            app.WaitForPage(AppSession.FirstPage)
            app.Click("btnnextpad", SecondPage)
            app.Click("buttoncount", AppSession.FirstPage)
            Assert.Equal(1, AppSession.Part(app.Form, "count"))
            ' Unlike after btnnextpad, the label set by this click has no leading space: "1 of
            ' 459", not " 1 of 459".
            Assert.Equal("1 of 459", app.Read("buttoncount", Function(label) label.Text))
        End Using
    End Sub

    <Fact>
    Public Sub BackAndForwardFollowTheHistory()
        Using app As New AppSession()
            app.WaitForPage(AppSession.FirstPage)
            app.Click("btnnextpad", SecondPage)
            ' After one navigation only Back is enabled; going back then swaps which of the two
            ' buttons is enabled.
            Assert.True(app.Read("cmdprevious", Function(button) button.Enabled))
            Assert.False(app.Read("cmdnext", Function(button) button.Enabled))
            app.Click("cmdprevious", AppSession.FirstPage)
            Assert.True(app.Read("cmdnext", Function(button) button.Enabled))
            Assert.False(app.Read("cmdprevious", Function(button) button.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub ProgressShowsBytesOnlyOnceTheTotalIsKnown()
        Using app As New AppSession()
            app.WaitForPage(AppSession.FirstPage)
            Dim browser As Object = AppSession.Part(app.Form, "browser")
            Dim labels As Func(Of String) = Function() AppSession.Part(app.Form, "progresslabel").Text & "|" & AppSession.Part(app.Form, "statuslabel").Text
            ' Raising OnProgressChanged directly feeds 512 of 2048 bytes without a real download.
            ' The status label must mirror the browser's StatusText.
            app.UI(Sub() AppSession.Raise(browser, "OnProgressChanged", New WebBrowserProgressChangedEventArgs(512, 2048)))
            Assert.Equal("Progress:  512    of  2048 bytes|Status: " & app.UI(Function() browser.StatusText), app.UI(labels))
            ' A total of 0 must leave the progress label at the earlier 512 of 2048.
            app.UI(Sub() AppSession.Raise(browser, "OnProgressChanged", New WebBrowserProgressChangedEventArgs(100, 0)))
            Assert.Equal("Progress:  512    of  2048 bytes|Status: " & app.UI(Function() browser.StatusText), app.UI(labels))
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheProgramAndClosesOnOK()
        Using app As New AppSession()
            Dim about As Form = app.OpenDialog("AboutToolStripMenuItem", "frmabout")
            ' lblTitle comes from My.Application.Info.Title, which the test expects to be "App".
            Assert.Equal("App", app.UI(Function() AppSession.Part(about, "lblTitle").Text))
            Assert.NotNull(app.UI(Function() AppSession.Part(about, "picLogo").Image))
            app.UI(Sub() AppSession.Part(about, "cmdOK").PerformClick())
            ' OK closes the dialog, so waiting for it to leave Application.OpenForms proves the
            ' close happened.
            app.WaitFor(Function() app.FindForm("frmabout") Is Nothing)
        End Using
    End Sub
End Class
