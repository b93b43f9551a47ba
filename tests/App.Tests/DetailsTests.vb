Imports System.IO

<Collection("App")>
Public Class DetailsTests

    ''' <summary>
    ''' Types the four values into the pad URL, email, username and password boxes in that order,
    ''' then clicks OK. All of it runs through app.UI, because the dialog's controls belong to the
    ''' program's own thread.
    ''' </summary>
    Private Shared Sub Enter(app As AppSession, dialog As Form, values As String())
        app.UI(Sub()
                   AppSession.Part(dialog, "txtPadUrl").Text = values(0)
                   AppSession.Part(dialog, "txtEmail").Text = values(1)
                   AppSession.Part(dialog, "txtUsername").Text = values(2)
                   AppSession.Part(dialog, "txtPassword").Text = values(3)
                   AppSession.Part(dialog, "cmdOK").PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub DetailsAreSavedWholeReadBackByTheStartAndShownAgain()
        ' The username holds a comma and a space. details.txt separates its quoted values with
        ' commas, so this checks that such a value is saved whole.
        Dim values As String() = {"http://a.example/pad.xml", "x@a.example", "http://a.example/links, page 2", "7"}
        Dim saved As String
        Using app As New AppSession()
            app.WaitForPage(AppSession.FirstPage)
            Enter(app, app.OpenDialog("PadFileToUseToolStripMenuItem", "frmdetails"), values)
            ' The file is read only once the dialog has left the open forms, so OK's handling has
            ' finished first.
            app.WaitFor(Function() app.FindForm("frmdetails") Is Nothing)
            saved = File.ReadAllText(Path.Combine(app.Folder, "details.txt"))
        End Using
        ' The second session starts from exactly the text the first one saved, so this checks that
        ' the start reads back what the dialog wrote.
        Using app As New AppSession(saved)
            app.WaitForPage(AppSession.FirstPage)
            ' The main form's surl, semail, suser and spwd members must hold the four values in
            ' the order they were entered.
            Assert.Equal(values, {"surl", "semail", "suser", "spwd"}.Select(Function(name) CStr(AppSession.Part(app.Form, name))))
            Dim dialog As Form = app.OpenDialog("PadFileToUseToolStripMenuItem", "frmdetails")
            Assert.Equal(values, app.UI(Function() {"txtPadUrl", "txtEmail", "txtUsername", "txtPassword"}.Select(Function(name) CStr(AppSession.Part(dialog, name).Text)).ToArray()))
        End Using
    End Sub

    <Fact>
    Public Sub StartWithNoSavedLinkAsksForTheDetailsAndFillsTheirPage()
        ' Starts from the details.txt that is copied beside the tests. As the test's name says, it
        ' gives no saved link, so the program opens frmdetails itself at start.
        Using app As New AppSession(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "details.txt")))
            Enter(app, app.WaitFor(Function() app.FindForm("frmdetails")), {"http://a.example/pad.xml", "x@a.example", "http://a.example/", ""})
            app.WaitForPage("http://submitsite.example/submit.php")
            Assert.Equal("http://a.example/pad.xml", app.Field("padurl"))
            Assert.Equal("x@a.example", app.Field("email_log"))
            Assert.Equal("http://a.example/", app.Field("form_input_login_username"))
        End Using
    End Sub

    <Fact>
    Public Sub StartInAFolderWithoutDetailsAsksForThemWithEmptyFields()
        ' Passing Nothing makes the session write no details.txt, so the folder starts empty apart
        ' from the two images.
        Using app As New AppSession(Nothing)
            Dim dialog As Form = app.WaitFor(Function() app.FindForm("frmdetails"))
            Assert.Equal("", app.UI(Function() AppSession.Part(dialog, "txtPadUrl").Text))
            Enter(app, dialog, {"http://a.example/pad.xml", "x@a.example", "http://a.example/", ""})
            app.WaitForPage("http://submitsite.example/submit.php")
            Assert.Equal("http://a.example/pad.xml", app.Field("padurl"))
            ' After OK, a details.txt now exists where none did before.
            Assert.True(File.Exists(Path.Combine(app.Folder, "details.txt")))
        End Using
    End Sub
End Class
