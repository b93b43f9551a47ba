Namespace webbrowser
''' <summary>
''' Main window. It steps through a fixed list of submission pages, and each time a page finishes
''' loading it tries, field by field, a known list of element ids for the link, e-mail and backlink
''' inputs.
''' </summary>
Public Class Form1
    'DIM's
    Dim catcount As Integer = 1
    ''' <summary>
    ''' 1-based position shared by the four text-field chains. Each fill method sets it to 1 before
    ''' falling back into its chain.
    ''' </summary>
    Dim intcount As Integer = 0
    ''' <summary>
    ''' Holds whichever element was looked up last. After a chain runs off its end it may be
    ''' Nothing.
    ''' </summary>
    Dim returnValue As HtmlElement
    ''' <summary>
    ''' Written into the link fields. It is the first value in details.txt.
    ''' </summary>
    Public surl As String = ""
    ''' <summary>
    ''' Written into the e-mail fields. It is the second value in details.txt.
    ''' </summary>
    Public semail As String = ""
    ''' <summary>
    ''' Written into the affiliate and product id fields, not into a password field. It is the
    ''' fourth value in details.txt.
    ''' </summary>
    Public spwd As String = ""
    ''' <summary>
    ''' Written into the backlink fields. It is the third value in details.txt.
    ''' </summary>
    Public suser As String = ""
    Public backlinkname As String = ""
    Dim firsttime As Boolean = True
    ''' <summary>
    ''' The upper bound is 1000, so slots 0 to 1000 exist. Form1_Load fills only 1 to 459, and every
    ''' other slot stays Nothing.
    ''' </summary>
    Dim pages(1000) As String
    ''' <summary>
    ''' 1-based position in pages, shown to the user as "n of 459".
    ''' </summary>
    Dim count As Integer = 1
    ''' <summary>
    ''' Runs on DocumentCompleted, not Navigated, so fields are filled only once the page has
    ''' loaded. The WebBrowser control can raise this more than once for a page with frames, and
    ''' each time the fields are filled again.
    ''' </summary>
    Private Sub browser_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles browser.DocumentCompleted
        ' The details are read and the window sized only on the first completed document. That
        ' first one comes from the start address set on the browser in the designer.
        If firsttime = True Then
            Dim fn As String = "details.txt"
            ' File number 1 is closed first so that FileOpen does not fail if that number was left
            ' open.
            FileClose(1)
            ' details.txt is opened relative to the working directory. If it is absent, nothing is
            ' read and the link stays empty.
            If IO.File.Exists(fn) Then
                FileOpen(1, fn, OpenMode.Input)
                ' The reads must stay in the order the file was written: link, e-mail, backlink
                ' value, affiliate value. Swapping them puts each value into the wrong set of page
                ' fields.
                Input(1, surl)
                Input(1, semail)
                Input(1, suser)
                Input(1, spwd)
                FileClose(1)
            End If
            ' An empty link means no details have been saved yet, so the details dialog is shown.
            ' The values are not read again from details.txt in this handler after the dialog
            ' closes.
            If surl = "" Then
                ' The Try covers both the dialog and the navigation, and its Catch is empty. A
                ' failure in either is dropped without a message, and the handler goes on to size
                ' the window and fill the fields of the page that just loaded.
                Try
                    ' ShowDialog blocks this handler until the dialog is closed. Everything after
                    ' it in this pass, including the three fills at the end, runs only once the
                    ' user has dismissed the dialog.
                    frmdetails.ShowDialog()
                    ' The address box is set first because the Navigate call below takes its
                    ' target from txtlocation.Text. Navigate returns before the new page loads, so
                    ' later in this same pass the address box is overwritten with the current
                    ' page's address, and the new one appears only on the next completed document.
                    txtlocation.Text = "http://submitsite.example/submit.php"
                    ' This navigation raises DocumentCompleted again. firsttime is cleared below,
                    ' so that second pass does not reopen the file or the dialog.
                    browser.Navigate(txtlocation.Text)
                Catch ex As Exception

                End Try
            End If
            ' The width and height come from the full bounds of the primary screen, taskbar area
            ' included. Because this runs only on the first pass, a size the user sets later is
            ' kept as they move from page to page.
            Me.Width = Screen.PrimaryScreen.Bounds.Width
            Me.Height = Screen.PrimaryScreen.Bounds.Height

        End If
        ' This is cleared outside the If block so it holds even when the dialog path navigates
        ' away.
        firsttime = False
        ' This is called after every completed page, so Back and Forward follow the history
        ' whether the page came from a typed address, a redirect or one of the step buttons.
        updatebuttons()
        ' The address box shows the URL the browser actually ended on, which may differ from the
        ' one requested after a redirect.
        txtlocation.Text = browser.Url.ToString
        ' Resets the label, because ProgressChanged may have left partial figures from this page's
        ' load.
        progresslabel.Text = "Progress: 0 of 0 bytes"
        ' The title is assigned before the counter is appended, so the caption is rebuilt on each
        ' pass and the counter suffix does not pile up across pages. browser.Document must exist
        ' at this point, because its Title is read directly.
        Me.Text = browser.Document.Title
        ' Str puts a leading space before positive numbers. With a title of "Submit" and position
        ' 12, the caption reads "Submit -  12 of 459".
        Me.Text = Me.Text & " - " & buttoncount.Text
        ' The fill order does not matter to the fields themselves, but each fill resets intcount
        ' before using it. Any new fill method that uses a chain must reset intcount the same way.
        filllocation()
        ' fillemail tries "email_log" first and only then the list in returnValueOF2. Like
        ' filllocation, it writes the value into at most one element, the first one that accepts
        ' it.
        fillemail()
        filluser()
    End Sub
    'PAGERANKCODE'
    Private Sub pagerankcode()
        ' Passes the current address to an external script through files. It writes url.txt,
        ' starts pagerank.pyw, and then reads a single value back from ranknumber.txt, using file
        ' numbers 2 and 3 so they stay apart from number 1, which details.txt uses.
        Dim fn As String = "url.txt"
        Dim ran As String
        Dim brotlink As String
        ' The address is taken from the address box. DocumentCompleted keeps that box equal to the
        ' page the browser ended on, unless the user has typed in it since.
        brotlink = txtlocation.Text
        ' OpenMode.Output creates url.txt or truncates it if it exists, so the file only ever
        ' holds the latest address and never a list.
        FileOpen(2, fn, OpenMode.Output)
        ' Write wraps the string in double quotes. Whatever reads url.txt sees a quoted field, not
        ' bare text.
        Write(2, brotlink)
        FileClose(2)
        ' A .pyw file started by name is opened through the shell's file association, which
        ' chooses the program that runs it. Process.Start returns once the process is launched and
        ' does not wait for it to finish.
        System.Diagnostics.Process.Start("pagerank.pyw")
        fn = "ranknumber.txt"
        ' Opening for input throws if ranknumber.txt does not exist in the working directory, and
        ' this method has no Try to catch that.
        FileOpen(3, fn, OpenMode.Input)
        ran = ""
        Input(3, ran)
        FileClose(3)
    End Sub
    ''' <summary>
    ''' Enables or disables Back and Forward so they match the browser's history. It is called
    ''' again after each completed page.
    ''' </summary>
    Private Sub updatebuttons()
        ' cmdnext drives GoForward and cmdprevious drives GoBack. Each one is enabled exactly when
        ' the browser reports history in its direction, so its click handler is only reachable
        ' when there is a page to go to.
        If browser.CanGoForward = True Then
            cmdnext.Enabled = True
        Else
            cmdnext.Enabled = False
        End If
        If browser.CanGoBack = True Then
            cmdprevious.Enabled = True
        Else : cmdprevious.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Keeps the status and byte-count labels current while a page loads. The event fires many
    ''' times per page, and each call overwrites both labels with the latest figures.
    ''' </summary>
    Private Sub browser_ProgressChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserProgressChangedEventArgs) Handles browser.ProgressChanged
        ' No total is known yet, so the label is left as it was rather than showing a zero total.
        If e.MaximumProgress = 0 Then Exit Sub
        ' StatusText is the control's own status message. It is refreshed on the same calls as the
        ' byte counts below.
        statuslabel.Text = "Status: " & browser.StatusText
        ' Str pads positives with a space. 512 of 2048 shows as "Progress:  512    of  2048
        ' bytes".
        progresslabel.Text = "Progress: " & Str(e.CurrentProgress) & "    of " & Str(e.MaximumProgress) & " bytes"
    End Sub
    ''' <summary>
    ''' Navigates to whatever is typed in the address box. The fields of the resulting page are then
    ''' filled by browser_DocumentCompleted, just like pages reached through the step buttons.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Try
            ' The buttons are refreshed before navigating, so at this point they reflect the page
            ' being left. The completed handler refreshes them again for the new page.
            updatebuttons()
            If txtlocation.Text.StartsWith("http://") Then

                ' Navigate starts the load and returns at once. Any exception it raises is
                ' discarded by the empty Catch below, and the browser then stays where it was.
                browser.Navigate(txtlocation.Text)
            Else
                browser.Navigate(txtlocation.Text)
            End If

        Catch ex As Exception

        End Try
    End Sub
    Private Sub cmdprevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdprevious.Click
        ' cmdprevious is enabled only when CanGoBack is True, so this call always has a page to
        ' return to.
        browser.GoBack()
    End Sub
    Private Sub cmdnext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdnext.Click
        browser.GoForward()
    End Sub
    Private Sub cmdstop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdstop.Click
        ' Stop cancels the navigation in progress along with any pending downloads for the current
        ' page.
        browser.Stop()
    End Sub
    Private Sub cmdrefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdrefresh.Click
        browser.Refresh()
    End Sub
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Close raises the closing events first, and Dispose then releases the form and its
        ' browser control.
        Me.Close()
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Fallback chain for the link field, tried after "padurl" fails in filllocation. Any
    ''' exception, usually the NullReferenceException from setting the value of a Nothing lookup,
    ''' moves intcount on by one and recurses into the next case. When intcount - 1 passes the last
    ''' case, no case matches and nothing throws, so the recursion ends and the whole stack unwinds
    ''' quietly. That caps the depth at one frame per case plus one.
    ''' </summary>
    Private Sub returnValueOF1()
        ' The Try wraps the whole Select, so two different failures end up in the same Catch and
        ' both move on to the next id: a lookup that returns Nothing, and an element that is found
        ' but refuses the value.
        Try
            ' intcount is 1-based here. filllocation sets it to 1, so the first fallback is Case
            ' 0, and after three misses intcount is 4 and Case 3 is tried. The first id that
            ' exists wins. Short ids such as "p", "q", "file" or "subject" should stay late in the
            ' list so they do not take over a page that also has a more specific field.
            Select Case intcount - 1
                Case 0
                    ' Example: a page whose only link input has the id "url". filllocation misses
                    ' "padurl" and calls here with intcount 1. Case 0 finds no "notes" and throws,
                    ' intcount becomes 2, and the nested call tries Case 1, which sets the value
                    ' and returns.
                    returnValue = browser.Document.GetElementById("notes")
                    ' SetAttribute writes the element's "value" attribute. When the lookup above
                    ' returned Nothing, this call is the step that throws.
                    returnValue.SetAttribute("value", surl)
                Case 1
                    returnValue = browser.Document.GetElementById("url")
                    returnValue.SetAttribute("value", surl)
                Case 2
                    returnValue = browser.Document.GetElementById("sURL")
                    returnValue.SetAttribute("value", surl)
                Case 3
                    returnValue = browser.Document.GetElementById("XMLURL")
                    returnValue.SetAttribute("value", surl)
                Case 4
                    returnValue = browser.Document.GetElementById("edt_pad_location")
                    returnValue.SetAttribute("value", surl)
                Case 5
                    returnValue = browser.Document.GetElementById("pad_url")
                    returnValue.SetAttribute("value", surl)
                Case 6
                    returnValue = browser.Document.GetElementById("edt_posting_pad_url")
                    returnValue.SetAttribute("value", surl)
                Case 7
                    returnValue = browser.Document.GetElementById("padfile")
                    returnValue.SetAttribute("value", surl)

                Case 8
                    ' GetElementById matches the id as a literal string, with no selector parsing.
                    ' Characters such as "$" and ":" are therefore part of the id and need no
                    ' escaping.
                    returnValue = browser.Document.GetElementById("ctl00$DefaultContent$_PadUrlTextBox")
                    returnValue.SetAttribute("value", surl)
                Case 9
                    returnValue = browser.Document.GetElementById("input_url")
                    returnValue.SetAttribute("value", surl)
                Case 10
                    returnValue = browser.Document.GetElementById("module_catalog_form_submit_software_pad_1_pad_url")
                    returnValue.SetAttribute("value", surl)
                Case 11
                    returnValue = browser.Document.GetElementById("SubmitContent1:tbPad")
                    returnValue.SetAttribute("value", surl)
                Case 12
                    returnValue = browser.Document.GetElementById("txtPadURL")
                    returnValue.SetAttribute("value", surl)
                Case 13
                    returnValue = browser.Document.GetElementById("pad")
                    returnValue.SetAttribute("value", surl)
                Case 14
                    returnValue = browser.Document.GetElementById("template$m_PADURL")
                    returnValue.SetAttribute("value", surl)
                Case 15
                    returnValue = browser.Document.GetElementById("wpcf_msg")
                    returnValue.SetAttribute("value", surl)
                Case 16
                    returnValue = browser.Document.GetElementById("submit$txtPadUrl")
                    returnValue.SetAttribute("value", surl)
                Case 17
                    returnValue = browser.Document.GetElementById("ctl00$MainContentPlaceHolder$PADSubmitFormView$PADUrlTextBox")
                    returnValue.SetAttribute("value", surl)
                Case 18
                    returnValue = browser.Document.GetElementById("pf_nobot")
                    returnValue.SetAttribute("value", surl)
                Case 19
                    returnValue = browser.Document.GetElementById("p")
                    returnValue.SetAttribute("value", surl)
                Case 20
                    returnValue = browser.Document.GetElementById("urlpad")
                    returnValue.SetAttribute("value", surl)
                Case 21
                    returnValue = browser.Document.GetElementById("txtUrlPadFile")
                    returnValue.SetAttribute("value", surl)
                Case 22
                    returnValue = browser.Document.GetElementById("xml")
                    returnValue.SetAttribute("value", surl)
                Case 23
                    returnValue = browser.Document.GetElementById("pad_location")
                    returnValue.SetAttribute("value", surl)
                Case 24
                    returnValue = browser.Document.GetElementById("path")
                    returnValue.SetAttribute("value", surl)
                Case 25
                    returnValue = browser.Document.GetElementById("xmlpath")
                    returnValue.SetAttribute("value", surl)
                Case 26
                    returnValue = browser.Document.GetElementById("PAD_File_URL")
                    returnValue.SetAttribute("value", surl)
                Case 27
                    returnValue = browser.Document.GetElementById("url_pad")
                    returnValue.SetAttribute("value", surl)
                Case 28
                    returnValue = browser.Document.GetElementById("txt_PadUrl")
                    returnValue.SetAttribute("value", surl)
                Case 29
                    returnValue = browser.Document.GetElementById("purl")
                    returnValue.SetAttribute("value", surl)
                Case 30
                    returnValue = browser.Document.GetElementById("mypad")
                    returnValue.SetAttribute("value", surl)
                Case 31
                    returnValue = browser.Document.GetElementById("txtPadFileURL")
                    returnValue.SetAttribute("value", surl)
                Case 32
                    returnValue = browser.Document.GetElementById("ctl00$ctl00$PageBody$Left$TextBox1")
                    returnValue.SetAttribute("value", surl)
                Case 33
                    returnValue = browser.Document.GetElementById("pname")
                    returnValue.SetAttribute("value", surl)
                Case 34
                    returnValue = browser.Document.GetElementById("so")
                    returnValue.SetAttribute("value", surl)
                Case 35
                    returnValue = browser.Document.GetElementById("PADXML")
                    returnValue.SetAttribute("value", surl)
                Case 36
                    returnValue = browser.Document.GetElementById("mf_padfile")
                    returnValue.SetAttribute("value", surl)
                Case 37
                    returnValue = browser.Document.GetElementById("ctl00$MainContentPlaceHolder$tbPADFile")
                    returnValue.SetAttribute("value", surl)
                Case 38
                    returnValue = browser.Document.GetElementById("urlpad2")
                    returnValue.SetAttribute("value", surl)
                Case 39
                    ' The square brackets are part of the literal id being matched, in the same
                    ' way.
                    returnValue = browser.Document.GetElementById("nfo[pad_url]")
                    returnValue.SetAttribute("value", surl)
                Case 40
                    returnValue = browser.Document.GetElementById("subject")
                    returnValue.SetAttribute("value", surl)
                Case 41
                    returnValue = browser.Document.GetElementById("ss_padurl")
                    returnValue.SetAttribute("value", surl)
                Case 42
                    returnValue = browser.Document.GetElementById("ctl0$Main$tbxPadUrl")
                    returnValue.SetAttribute("value", surl)
                Case 43
                    returnValue = browser.Document.GetElementById("ctl00$ctl00$ContentPlaceHolder1$ContentPlaceHolder1$txtUrl")
                    returnValue.SetAttribute("value", surl)
                Case 44
                    returnValue = browser.Document.GetElementById("txtURL")
                    returnValue.SetAttribute("value", surl)
                Case 45
                    returnValue = browser.Document.GetElementById("notes")
                    returnValue.SetAttribute("value", surl)
                Case 46
                    returnValue = browser.Document.GetElementById("ctl00$MainContent$PADURLBox")
                    returnValue.SetAttribute("value", surl)
                Case 47
                    returnValue = browser.Document.GetElementById("ValidateURL")
                    returnValue.SetAttribute("value", surl)
                Case 48
                    returnValue = browser.Document.GetElementById("TextBox1")
                    returnValue.SetAttribute("value", surl)
                Case 49
                    returnValue = browser.Document.GetElementById("padFileUrl")
                    returnValue.SetAttribute("value", surl)
                Case 50
                    returnValue = browser.Document.GetElementById("q")
                    returnValue.SetAttribute("value", surl)
                Case 51
                    returnValue = browser.Document.GetElementById("padurl8652")
                    returnValue.SetAttribute("value", surl)
                Case 52
                    returnValue = browser.Document.GetElementById("f_pad_url")
                    returnValue.SetAttribute("value", surl)
                Case 53
                    returnValue = browser.Document.GetElementById("data[pad_url]")
                    returnValue.SetAttribute("value", surl)
                Case 54
                    returnValue = browser.Document.GetElementById("edt_posting_pad_url")
                    returnValue.SetAttribute("value", surl)
                Case 55
                    returnValue = browser.Document.GetElementById("module_custom_form_submit_software_pad_1_pad_url")
                    returnValue.SetAttribute("value", surl)
                Case 56
                    returnValue = browser.Document.GetElementById("cale_pad")
                    returnValue.SetAttribute("value", surl)
                Case 57
                    returnValue = browser.Document.GetElementById("ctl00$ContentPlaceHolder2$tbPADUrl")
                    returnValue.SetAttribute("value", surl)
                Case 58
                    returnValue = browser.Document.GetElementById("pad_link")
                    returnValue.SetAttribute("value", surl)
                Case 59
                    returnValue = browser.Document.GetElementById("file")
                    returnValue.SetAttribute("value", surl)
                Case 60
                    returnValue = browser.Document.GetElementById("ctl00$ctl00$body$body$txtPADLocation")
                    returnValue.SetAttribute("value", surl)
                Case 61
                    returnValue = browser.Document.GetElementById("urlfile")
                    returnValue.SetAttribute("value", surl)
                Case 62
                    returnValue = browser.Document.GetElementById("pads")
                    returnValue.SetAttribute("value", surl)
                Case 63
                    returnValue = browser.Document.GetElementById("xml_pad")
                    returnValue.SetAttribute("value", surl)
                Case 64
                    returnValue = browser.Document.GetElementById("sPadURL")
                    returnValue.SetAttribute("value", surl)
                Case 65
                    returnValue = browser.Document.GetElementById("eform[pad_url:*]")
                    returnValue.SetAttribute("value", surl)
                Case 66
                    returnValue = browser.Document.GetElementById("ctl00$cphMaster$txtPADURL")
                    returnValue.SetAttribute("value", surl)
                Case 67
                    returnValue = browser.Document.GetElementById("manyurls")
                    returnValue.SetAttribute("value", surl)
                Case 68
                    returnValue = browser.Document.GetElementById("padfilename")
                    returnValue.SetAttribute("value", surl)
                Case 69
                    returnValue = browser.Document.GetElementById("TextBoxURL")
                    returnValue.SetAttribute("value", surl)
                Case 70
                    returnValue = browser.Document.GetElementById("url_pad_file")
                    returnValue.SetAttribute("value", surl)
                Case 71
                    returnValue = browser.Document.GetElementById("padlocation")
                    returnValue.SetAttribute("value", surl)
                Case 72
                    returnValue = browser.Document.GetElementById("padurls")
                    returnValue.SetAttribute("value", surl)
                Case 73
                    ' This is the last case, tried when intcount is 74. A failure here raises
                    ' intcount to 75. The call that follows has intcount - 1 equal to 74, which
                    ' matches no case, so it returns normally and every level above it unwinds.
                    returnValue = browser.Document.GetElementById("module_catalog_form_submit_software_pad_1_pad_url")
                    returnValue.SetAttribute("value", surl)
            End Select
        Catch ex As Exception
            ' The counter is advanced before the recursive call, so each nested level tries the
            ' next id. Every level sits inside its own Catch, so an exception in a deeper call is
            ' handled at that depth and never reaches this frame.
            intcount += 1
            returnValueOF1()
        End Try
    End Sub
    ''' <summary>
    ''' Same fallback chain as returnValueOF1, for the contact e-mail. It ends without error once
    ''' intcount - 1 passes the last case. It shares intcount with the other chains, so fillemail
    ''' must reset it to 1 first.
    ''' </summary>
    Private Sub returnValueOF2()
        Try
            ' Twelve ids, Case 0 to 11, are tried here. The chain gives up once intcount reaches
            ' 13, after at most thirteen nested calls: one for each id, plus the final call that
            ' matches nothing.
            Select Case intcount - 1
                Case 0
                    ' Example: a page whose only e-mail input has the id "mail". fillemail misses
                    ' "email_log", Cases 0 to 6 each throw, and intcount climbs to 8. At that
                    ' point Case 7 sets the address and the recursion unwinds.
                    returnValue = browser.Document.GetElementById("Femail")
                    returnValue.SetAttribute("value", semail)
                Case 1
                    returnValue = browser.Document.GetElementById("EMAIL")
                    returnValue.SetAttribute("value", semail)
                Case 2
                    returnValue = browser.Document.GetElementById("txtEmail")
                    returnValue.SetAttribute("value", semail)
                Case 3
                    returnValue = browser.Document.GetElementById("contact_mail")
                    returnValue.SetAttribute("value", semail)
                Case 4
                    returnValue = browser.Document.GetElementById("pademail")
                    returnValue.SetAttribute("value", semail)
                Case 5
                    returnValue = browser.Document.GetElementById("mf_email")
                    returnValue.SetAttribute("value", semail)
                Case 6
                    returnValue = browser.Document.GetElementById("edt_posting_email")
                    returnValue.SetAttribute("value", semail)
                Case 7
                    returnValue = browser.Document.GetElementById("mail")
                    returnValue.SetAttribute("value", semail)
                Case 8
                    returnValue = browser.Document.GetElementById("AccountEmail")
                    returnValue.SetAttribute("value", semail)
                Case 9
                    returnValue = browser.Document.GetElementById("contact_email")
                    returnValue.SetAttribute("value", semail)
                Case 10
                    returnValue = browser.Document.GetElementById("email_add")
                    returnValue.SetAttribute("value", semail)
                Case 11
                    returnValue = browser.Document.GetElementById("SEmail")
                    returnValue.SetAttribute("value", semail)
            End Select
        Catch ex As Exception
            intcount += 1
            returnValueOF2()
        End Try
    End Sub
    ''' <summary>
    ''' Same fallback chain, writing spwd into affiliate and product id fields. spwd is the fourth
    ''' value read from details.txt. It stops quietly once intcount - 1 passes the last case.
    ''' </summary>
    Private Sub returnValueOF3()
        Try
            ' Twenty ids, Case 0 to 19, are tried here. After the last miss, intcount is 21, and
            ' the call made with that value matches nothing and returns.
            Select Case intcount - 1
                Case 0
                    returnValue = browser.Document.GetElementById("affiliateid")
                    ' spwd is written exactly as it was read from details.txt, with no trimming or
                    ' reformatting. It must already be in the form these fields accept.
                    returnValue.SetAttribute("value", spwd)
                Case 1
                    returnValue = browser.Document.GetElementById("regnow")
                    returnValue.SetAttribute("value", spwd)
                Case 2
                    returnValue = browser.Document.GetElementById("module_catalog_form_submit_software_pad_1_regnow_id")
                    returnValue.SetAttribute("value", spwd)
                Case 3
                    returnValue = browser.Document.GetElementById("regnowId")
                    returnValue.SetAttribute("value", spwd)
                Case 4
                    returnValue = browser.Document.GetElementById("product_id")
                    returnValue.SetAttribute("value", spwd)
                Case 5
                    returnValue = browser.Document.GetElementById("regnow_id")
                    returnValue.SetAttribute("value", spwd)
                Case 6
                    returnValue = browser.Document.GetElementById("regid")
                    returnValue.SetAttribute("value", spwd)
                Case 7
                    returnValue = browser.Document.GetElementById("affRN")
                    returnValue.SetAttribute("value", spwd)
                Case 8
                    returnValue = browser.Document.GetElementById("id_regnow")
                    returnValue.SetAttribute("value", spwd)
                Case 9
                    returnValue = browser.Document.GetElementById("module_custom_form_submit_software_pad_1_regnow_id")
                    returnValue.SetAttribute("value", spwd)
                Case 10
                    returnValue = browser.Document.GetElementById("RegNowPR_ID")
                    returnValue.SetAttribute("value", spwd)
                Case 11
                    returnValue = browser.Document.GetElementById("nid")
                    returnValue.SetAttribute("value", spwd)
                Case 12
                    returnValue = browser.Document.GetElementById("regnow_product_id")
                    returnValue.SetAttribute("value", spwd)
                Case 13
                    returnValue = browser.Document.GetElementById("prodid")
                    returnValue.SetAttribute("value", spwd)
                Case 14
                    returnValue = browser.Document.GetElementById("submit$txtRegnow")
                    returnValue.SetAttribute("value", spwd)
                Case 15
                    returnValue = browser.Document.GetElementById("regnowprod")
                    returnValue.SetAttribute("value", spwd)
                Case 16
                    returnValue = browser.Document.GetElementById("regnowpid")
                    returnValue.SetAttribute("value", spwd)
                Case 17
                    returnValue = browser.Document.GetElementById("reg")
                    returnValue.SetAttribute("value", spwd)
                Case 18
                    returnValue = browser.Document.GetElementById("regnowapplid")
                    returnValue.SetAttribute("value", spwd)
                Case 19
                    returnValue = browser.Document.GetElementById("eform[regnow_product_id:]")
                    returnValue.SetAttribute("value", spwd)
            End Select
        Catch ex As Exception
            ' Each miss costs one caught exception and one nested frame. A page with none of these
            ' ids therefore goes 21 calls deep before the stack unwinds.
            intcount += 1
            returnValueOF3()
        End Try
    End Sub
    ''' <summary>
    ''' Same fallback chain, writing suser into backlink fields. suser is the third value read from
    ''' details.txt, and filluser falls into this list. It ends without error past the last case.
    ''' </summary>
    Private Sub returnValueOF4()
        Try
            ' Sixteen ids, Case 0 to 15, are tried here. The chain stops quietly once intcount
            ' reaches 17.
            Select Case intcount - 1
                Case 0
                    ' Example: a page with a "linkto" input and none of the earlier ids. filluser
                    ' misses its login id, Cases 0 to 2 each throw, and at intcount 4 Case 3
                    ' writes suser into that field.
                    returnValue = browser.Document.GetElementById("backlink")
                    returnValue.SetAttribute("value", suser)
                Case 1
                    returnValue = browser.Document.GetElementById("linkbackurl")
                    returnValue.SetAttribute("value", suser)
                Case 2
                    returnValue = browser.Document.GetElementById("linkurl")
                    returnValue.SetAttribute("value", suser)
                Case 3
                    returnValue = browser.Document.GetElementById("linkto")
                    returnValue.SetAttribute("value", suser)
                Case 4
                    returnValue = browser.Document.GetElementById("lback")
                    returnValue.SetAttribute("value", suser)
                Case 5
                    returnValue = browser.Document.GetElementById("pageLink")
                    returnValue.SetAttribute("value", suser)
                Case 6
                    returnValue = browser.Document.GetElementById("ctl00$ContentPlaceHolder2$tbReciprical")
                    returnValue.SetAttribute("value", suser)
                Case 7
                    returnValue = browser.Document.GetElementById("link")
                    returnValue.SetAttribute("value", suser)
                Case 8
                    returnValue = browser.Document.GetElementById("PADUrl2")
                    returnValue.SetAttribute("value", suser)
                Case 9
                    returnValue = browser.Document.GetElementById("back_link")
                    returnValue.SetAttribute("value", suser)
                Case 10
                    returnValue = browser.Document.GetElementById("pad_backlink")
                    returnValue.SetAttribute("value", suser)
                Case 11
                    returnValue = browser.Document.GetElementById("reclinkurl")
                    returnValue.SetAttribute("value", suser)
                Case 12
                    ' Generic ids such as "site" and "link" are in this list. On a page that has
                    ' one of them but none of the ids checked before it, suser goes into that
                    ' element whatever the element is actually for.
                    returnValue = browser.Document.GetElementById("site")
                    returnValue.SetAttribute("value", suser)
                Case 13
                    returnValue = browser.Document.GetElementById("lburl")
                    returnValue.SetAttribute("value", suser)
                Case 14
                    returnValue = browser.Document.GetElementById("linkback")
                    returnValue.SetAttribute("value", suser)
                Case 15
                    returnValue = browser.Document.GetElementById("backurl")
                    returnValue.SetAttribute("value", suser)
            End Select
        Catch ex As Exception
            ' The recursion works as in the other chains. An element that exists but rejects the
            ' value also moves the search on to the next id.
            intcount += 1
            returnValueOF4()
        End Try
    End Sub
    ''' <summary>
    ''' Category chain. It uses its own counter, catcount, so resetting intcount does not affect it.
    ''' Like the other chains it sets the "value" attribute, and each value is the literal the
    ''' matching site expects for its own field.
    ''' </summary>
    Private Sub returnValueOF5()
        Try
            ' Seven ids, Case 0 to 6, are tried here against catcount. Once catcount reaches 8, a
            ' call matches nothing and returns without changing the page.
            Select Case catcount - 1
                Case 0
                    returnValue = browser.Document.GetElementById("cat")
                    ' Each case writes a fixed literal rather than a value from details.txt, so
                    ' the category is the same on every page that has one of these ids.
                    returnValue.SetAttribute("value", "32168")
                Case 1
                    returnValue = browser.Document.GetElementById("edt_posting_directory_id()")
                    returnValue.SetAttribute("value", "Business")
                Case 2
                    returnValue = browser.Document.GetElementById("category")
                    returnValue.SetAttribute("value", "2")
                Case 3
                    returnValue = browser.Document.GetElementById("module_catalog_form_submit_software_pad_1_category_id")
                    returnValue.SetAttribute("value", "907504")
                Case 4
                    returnValue = browser.Document.GetElementById("cid")
                    returnValue.SetAttribute("value", "2")
                Case 5
                    returnValue = browser.Document.GetElementById("padcat")
                    ' The literal is written exactly as it stands, percent signs included.
                    ' SetAttribute does not decode it.
                    returnValue.SetAttribute("value", "Business%3A%3ACalculators%20%26%20Converters")
                Case 6
                    returnValue = browser.Document.GetElementById("catid")
                    returnValue.SetAttribute("value", "11")
            End Select
        Catch ex As Exception
            ' The depth here is at most eight nested calls: one per id, plus the final empty call.
            catcount += 1
            returnValueOF5()
        End Try
    End Sub
    ''' <summary>
    ''' Tries the most common id first. Only when that lookup or assignment throws does it fall back
    ''' to the longer list in returnValueOF1.
    ''' </summary>
    Private Sub filllocation()
        Try
            ' intcount is shared by all four chains and is left at its last position by whichever
            ' chain ran before. It must be reset to 1 before the Try, or the fallback would start
            ' partway down its list.
            intcount = 1
            ' If browser.Document is Nothing, this line throws too. Every case in the fallback
            ' then throws in turn, so the chain runs to its end without filling anything.
            returnValue = browser.Document.GetElementById("padurl")
            returnValue.SetAttribute("value", surl)
        Catch ex As Exception
            returnValueOF1()
        End Try
    End Sub
    ''' <summary>
    ''' Fills the contact e-mail. It tries one primary id first and then the list in returnValueOF2.
    ''' </summary>
    Private Sub fillemail()
        Try
            intcount = 1
            ' Because this id is tried first, a page that has both "email_log" and, for example,
            ' "EMAIL" receives the address only in "email_log".
            returnValue = browser.Document.GetElementById("email_log")
            returnValue.SetAttribute("value", semail)
        Catch ex As Exception
            returnValueOF2()
        End Try
    End Sub
    ''' <summary>
    ''' Writes spwd into "pass_log" if that element exists, and otherwise into the first affiliate
    ''' or product id field in returnValueOF3 that accepts it. It resets intcount because it shares
    ''' that counter with the other fills.
    ''' </summary>
    Private Sub fillpassword()
        Try
            intcount = 1
            returnValue = browser.Document.GetElementById("pass_log")
            returnValue.SetAttribute("value", spwd)
        Catch ex As Exception
            returnValueOF3()
        End Try
    End Sub
    ''' <summary>
    ''' Writes suser, the third value from details.txt, into a login-name input first. Only when
    ''' that fails does it fall back to the backlink fields of returnValueOF4.
    ''' </summary>
    Private Sub filluser()
        Try
            intcount = 1
            ' A page that has this login-name input gets suser there and nowhere else, even if it
            ' also has one of the backlink ids.
            returnValue = browser.Document.GetElementById("form_input_login_username")
            returnValue.SetAttribute("value", suser)
        Catch ex As Exception
            returnValueOF4()
        End Try
    End Sub
    ''' <summary>
    ''' Tries "cat" with one fixed category literal, then the seven-case list in returnValueOF5.
    ''' None of the values written here depend on details.txt.
    ''' </summary>
    Private Sub fillcat()
        Try
            ' catcount is reset for the same reason, so returnValueOF5 starts at its Case 0.
            catcount = 1
            returnValue = browser.Document.GetElementById("cat")
            returnValue.SetAttribute("value", "Business:Applications")
        Catch ex As Exception
            returnValueOF5()
        End Try
    End Sub
    ''' <summary>
    ''' Lets the user edit the saved details. The page is reloaded afterward so its fields are reset
    ''' before they are filled again.
    ''' </summary>
    Private Sub PadFileToUseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PadFileToUseToolStripMenuItem.Click
        ' The details dialog is modal, so the refresh below waits until the user has closed it.
        frmdetails.ShowDialog()
        browser.Refresh()
    End Sub
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        frmabout.ShowDialog()
    End Sub
    ''' <summary>
    ''' Jumps to an entry whose number the user types. count and the counter label are kept in step,
    ''' so the next Next click continues from the chosen entry.
    ''' </summary>
    Private Sub GOTOToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GOTOToolStripMenuItem.Click
        ' Holds the raw text from the prompt. It is converted to a number by Int for the range
        ' check and for count, and converted again, implicitly, when it is used as the index into
        ' pages.
        Dim printdata As String = ""
        Try
            ' Cancel or an empty entry returns "". Int then throws before count changes, and the
            ' Catch only rewrites the label with the old position.
            printdata = InputBox("Enter the #", "GOTO a specific shareware site")
            ' A number outside 1 to 459 is refused in the same way.
            If Int(printdata) < 1 Or Int(printdata) > 459 Then Throw New ArgumentOutOfRangeException("printdata")
            ' Int drops any fraction. Entries of 12 and 12.0 therefore both set count to 12.
            count = Int(printdata)
            ' The total 459 also appears in the check above, btnnextpad_Click, buttoncount_Click,
            ' the Catch below and the designer label. All of them must change together with the
            ' pages list.
            buttoncount.Text = Str(count) & " of 459"
            ' pages is indexed with the string itself, which Visual Basic converts to an Integer
            ' at run time. The label was already updated above, before this navigation starts.
            browser.Navigate(pages(printdata))
        Catch ex As Exception
            buttoncount.Text = Str(count) & " of 459"
        End Try
    End Sub
    Private Sub ToolStripLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Process.Start with an address hands it to the system's default handler, not to the
        ' embedded browser. No fields are filled on that page.
        System.Diagnostics.Process.Start("http://feeds.example/NewReleases?format=xml")
    End Sub
    ''' <summary>
    ''' Clicking the counter label jumps back to the first entry.
    ''' </summary>
    Private Sub buttoncount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttoncount.Click
        ' Resetting count keeps the Next button in step with the counter: the first Next click
        ' after this moves to entry 2.
        count = 1
        browser.Navigate(pages(count))
        ' This label is written as a literal without Str, so it reads "1 of 459" with no leading
        ' space. The other updates produce " 1 of 459".
        buttoncount.Text = "1 of 459"
    End Sub
    ''' <summary>
    ''' Fills the site list from index 1, and slot 0 is left empty. The largest index filled here,
    ''' 459, is the total the counters and wrap-around rely on. Some addresses appear at more than
    ''' one index, so stepping through visits them more than once.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' count already starts at 1, so the first Next click moves to entry 2, not to this one.
        ' This entry is reached by wrapping past 459, by GOTO, or by clicking the counter label.
        pages(1) = "http://www.submitsite.example/submit.php"
        pages(2) = "http://upload.cnet.com/3974-21_5-0.html"
        pages(3) = "http://www.softpedia.com/user/submit.shtml"
        pages(4) = "http://www.fileguru.com/application.html"
        pages(5) = "http://ptf.com/submit.php"
        pages(6) = "http://www.sharewareconnection.com/submit.php"
        pages(7) = "http://www.softportal.com/devlogin.html"
        pages(8) = "http://www.downloadatoz.com/submit/"
        pages(9) = "http://www.filebuzz.com/submit_software.html"
        pages(10) = "https://author.tucows.com/"
        pages(11) = "http://www.soft32.com/sw.html"
        pages(12) = "http://www.supershareware.com/submit.html"
        pages(13) = "http://download.html.it/page/submit_pad/"
        pages(14) = "http://www.2000shareware.com/submitsoftware/"
        pages(15) = "http://www.easyfreeware.com/submit-freeware.html"
        pages(16) = "http://www.softwaregeek.com/submitpad/"
        pages(17) = "http://www.winload.de/pad_meldung.php"
        pages(18) = "http://www.findmysoft.com/submit_software.php"
        pages(19) = "http://lisisoft.com/submit.php"
        pages(20) = "http://www.download32.com/submit.html"
        pages(21) = "http://www.downloadplex.com/User-Panel.html"
        pages(22) = "http://www.smartcode.com/submit/pad/"
        pages(23) = "http://www.winsite.com/submitupdate/"
        pages(24) = "http://shareme.com/submit.html"
        pages(25) = "http://www.filetransit.com/index.php?action=submit"
        pages(26) = "http://www.dodownload.com/submit/"
        pages(27) = "http://www.filecluster.com/submit-software.html"
        pages(28) = "http://www.softlist.net/submit.html"
        pages(29) = "http://pcwin.com/submit"
        pages(30) = "http://www.fiberdownload.com/submit-software.htm"
        pages(31) = "http://www.xentrik.net/software/submit_pad.php"
        pages(32) = "http://www.downv.com/author.php?soft_type=wc"
        pages(33) = "http://www.ab-archive.net/action.html?t=submitpadxml"
        pages(34) = "http://www.sofotex.com/suggest.php?action=addlink"
        pages(35) = "http://www.downloadthat.com/submit"
        pages(36) = "http://www.all-freeware.com/submit.html"
        pages(37) = "http://www.filesland.com/submit.html"
        pages(38) = "http://www.macshareware.com/submitpad/"
        pages(39) = "http://downloads.asp-shareware.org/submit.php"
        pages(40) = "http://www.asp-shareware.org/pad/repository/user/submit.php"
        pages(41) = "http://games.softpedia.com/user/submit.shtml"
        pages(42) = "http://www.soft82.com/admin/"
        ' Entry 43 is the first of six entries with the same address. The others are entries 311,
        ' 342, 381, 387 and 399, so that page is loaded and filled six times in one full pass.
        pages(43) = "http://www.softpicks.com/dev/dev"
        pages(44) = "http://www.fileflash.com/submit/"
        pages(45) = "http://user.downloadatlas.com/"
        pages(46) = "http://www.rocketdownload.com/submit.php"
        pages(47) = "http://www.3d2f.com/add_program/"
        pages(48) = "http://downloadpipe.com/author/padfile.html"
        pages(49) = "http://www.sharewarejunction.com/submit.html"
        pages(50) = "http://www.soft32download.com/add-new-software.php"
        pages(51) = "http://www.downloadroute.com/submit/"
        pages(52) = "https://developer.softonic.com/software-new"
        pages(53) = "http://www.bestshareware.net/submit.htm"
        pages(54) = "http://www.freedownloadsplace.com/submit-file.htm"
        pages(55) = "http://www.canadiancontent.net/tech/submit.php"
        pages(56) = "http://www.bluechillies.com/my.html"
        pages(57) = "http://www.geardownload.com/submit.php"
        pages(58) = "http://www.afreego.com/AuthorCenter/"
        pages(59) = "http://www.fileheap.com/submitpad.html"
        pages(60) = "http://www.yankeedownload.com/pad_submit.php"
        pages(61) = "http://www.hotlib.com/submit.php"
        pages(62) = "http://www.newfreedownloads.com/submit.html"
        pages(63) = "http://www.download-tipp.de/cgi-bin/add.cgi"
        pages(64) = "http://www.freshdevices.com/submit.php"
        pages(65) = "http://www.downloadcollection.com/submit.php"
        pages(66) = "http://www.freesharewaredepot.com/submit.asp"
        pages(67) = "http://www.place77.com/submit-software.php"
        pages(68) = "http://www.fortedownloads.com/submit/"
        pages(69) = "http://www.top-download.de/suggestion"
        pages(70) = "http://www.sharewareupdate.com/submit/"
        pages(71) = "http://www.findfiles.com/submit.php"
        pages(72) = "http://www.swissliste.ch/pad/submit.php"
        pages(73) = "http://www.softforall.com/Dev/login.php"
        pages(74) = "http://www.lawyerment.com/downloads/submit_software/"
        pages(75) = "http://www.sharewareguide.net/submit.html"
        pages(76) = "http://www.business-spreadsheets.com/solutions.asp?submit=excel"
        pages(77) = "http://www.soft14.com/software_program_000007.htm"
        pages(78) = "http://www.shareware4u.de/"
        pages(79) = "http://www.softrecipe.com/submit.php"
        pages(80) = "http://www.fast-download.info/submit.php"
        pages(81) = "http://www.freefileszone.com/submit.htm"
        pages(82) = "http://soft.necromancers.ru/submit.php"
        pages(83) = "http://www.soft-downloads.com/index.php?a=pad"
        pages(84) = "http://www.softarmy.com/submit.php"
        pages(85) = "http://www.filesweb.com/addpad.html"
        pages(86) = "http://www.padring.com/submit.html"
        pages(87) = "http://softodown.com/submit_pad.php"
        pages(88) = "http://www.cuteapps.com/software_000007.htm"
        pages(89) = "http://www.filedudes.com/submit"
        pages(90) = "http://www.winportal.com/submit"
        pages(91) = "http://www.downloadsarea.com/Submit.html"
        pages(92) = "http://www.download25.com/submit.php"
        pages(93) = "http://www.daolnwod.com/submit-software.html"
        pages(94) = "http://www.filecart.com"
        pages(95) = "http://www.softworld.com/submit-software/"
        pages(96) = "http://padtube.com/submit.php"
        pages(97) = "http://www.tipdownload.com/index.php?a=pad&submit_pad"
        pages(98) = "http://www.apponic.com/developers/submit-software/"
        pages(99) = "http://www.sharewarecentral.com/submit.html"
        ' Same address as entry 44. Stepping through the list loads that page and fills its fields
        ' a second time.
        pages(100) = "http://www.fileflash.com/submit/"
        pages(101) = "http://manage.rbytes.net/"
        pages(102) = "http://www.soft-go.com/submitpad/"
        pages(103) = "http://www.files32.com/submit.asp"
        pages(104) = "http://www.datapicks.com/submit.php"
        pages(105) = "http://www.freevistafiles.com/submit/"
        pages(106) = "http://www.redsofts.com/submit.php"
        pages(107) = "http://www.freshshare.com/dev/index.php"
        pages(108) = "http://www.suggestsoft.com/submit.html"
        pages(109) = "http://www.programsbase.com/submit.php"
        pages(110) = "http://www.freewarepark.com/submit/"
        pages(111) = "http://www.freewarebox.com/padsubmit.html"
        pages(112) = "http://www.downloadsofts.com/submit-new-software.php"
        pages(113) = "http://www.freesharewarecenter.com/submit.html"
        pages(114) = "http://www.handyarchive.com/submit.html"
        pages(115) = "http://www.downloadready.com/submit.php"
        pages(116) = "http://www.softlookup.com/submit.asp"
        pages(117) = "http://www.softalizer.com/submit.php"
        pages(118) = "http://www.annesoft.com/submit.html"
        pages(119) = "http://www.efreedown.com/submit.php"
        pages(120) = "http://downloadmost.com/submit.asp"
        pages(121) = "http://www.sharewareplaza.com/author/submit.aspx"
        pages(122) = "http://www.filerex.com/user/submitpad.html"
        pages(123) = "http://www.softbuzz.net"
        pages(124) = "http://www.perfectdownloads.com/submit.htm"
        pages(125) = "http://www.fwnetwork.com/submitpadxml.html"
        pages(126) = "http://www.fileparade.com/Authors/Submit.aspx"
        pages(127) = "http://www.best-freeware.de/page-submitform.php"
        pages(128) = "http://www.download4you.com/php/add.php"
        pages(129) = "http://www.softforsale.com/submit.php"
        pages(130) = "http://www.soft3k.com/submit.htm"
        pages(131) = "http://www.win7dwnld.com/submit_software.php"
        pages(132) = "http://www.planetsofts.com/submit.html"
        pages(133) = "http://www.downloads2k.com/page/submit.html"
        pages(134) = "http://bluesoftcenter.com/submit.html"
        pages(135) = "http://softjamboree.com/submit.html"
        pages(136) = "http://www.cleansofts.com/submit.php"
        pages(137) = "http://www.lifetimeupgrades.com/user-panel/"
        pages(138) = "http://free-to-try.com/index.php?a=user"
        pages(139) = "http://www.softandco.com/submit.html"
        pages(140) = "http://www.musiciansnetwork.com/software/submit.html"
        pages(141) = "http://www.shareware-box.com/padsubmit.html"
        pages(142) = "http://www.excessdownload.com/submit.php"
        pages(143) = "http://www.freebestdownloads.com/submit.php"
        pages(144) = "http://www.lemonfiles.com/submit.php"
        pages(145) = "http://www.downloadtopc.com/submit.php"
        pages(146) = "http://www.softtester.com/authors.shtml"
        pages(147) = "http://www.allworldsoft.com/add_program/"
        pages(148) = "http://www.coredownload.com/index.php?p=submit_pad"
        pages(149) = "http://www.trialfiles.com/form_submit.html"
        pages(150) = "http://soft93.com/submit.php"
        pages(151) = "http://download2pc.com/developer/"
        pages(152) = "http://www.downloadwasp.com/submit.php"
        pages(153) = "http://www.downloadtube.com/submit-software.php"
        pages(154) = "http://www.softaward.com/?p=submit"
        pages(155) = "http://readerssoft.com/software/submit.php"
        pages(156) = "http://www.filetrial.com/?p=submit"
        pages(157) = "http://www.hotsoft32.com/submit.htm"
        pages(158) = "http://www.softcourier.com/submit.php"
        pages(159) = "http://www.aptrio.com/contact.html#sub"
        pages(160) = "http://www.maxxdownload.com/submit.php"
        pages(161) = "http://urlfile.com/submit-pad-file/"
        pages(162) = "http://www.rusc.ru/index.php?a=pad"
        pages(163) = "http://www.resourcefill.com/submit.php"
        pages(164) = "http://ezesoftware.co.uk/submit.php"
        pages(165) = "http://www.softizer.com/add_software/"
        pages(166) = "http://www.top-shareware.net/submit.php"
        pages(167) = "http://www.softmaximum.com/submit.php"
        ' Repeats entry 130. Both positions count toward the 459 total.
        pages(168) = "http://www.soft3k.com/submit.htm"
        pages(169) = "http://www.softdepia.com/submit.aspx"
        pages(170) = "http://www.gamealbum.com/submit.html"
        pages(171) = "http://www.soft5000.com/submit.php"
        pages(172) = "http://www.afreegogold.com/Members.htm"
        pages(173) = "http://www.softwarecommercials.com/why-signup.php"
        pages(174) = "http://www.todayware.com/submitsoft"
        pages(175) = "http://www.getfreesofts.com/submit.php"
        pages(176) = "http://www.get-software.info/software_000007.htm"
        pages(177) = "http://www.fileoasis.com/submit.php"
        pages(178) = "http://www.programmigratis.com/programma_gratis_000003.htm"
        pages(179) = "http://www.soft321.com/submit.php"
        pages(180) = "http://www.softwarelister.com/submit.php"
        pages(181) = "http://www.net-matrix.com/submit.php"
        pages(182) = "http://www.softwareplaz.com/submit-pad.html"
        pages(183) = "http://www.fileloft.com/submit.php"
        pages(184) = "http://www.softanalyser.com/submit.php"
        pages(185) = "http://www.games14.com/free_game_games_000007.htm"
        pages(186) = "http://www.shareseek.com/authorcenter/authorcenter.html"
        pages(187) = "http://www.freeware-downloads.com/submit.php"
        pages(188) = "http://handypedia.net/info/submit/"
        pages(189) = "http://www.accelerated-ideas.com/SoftwareDirectory/aiSubmitNew.aspx"
        pages(190) = "http://www.freesoft4down.com/User-Panel.html"
        pages(191) = "http://freedownload3.com/Submit_Pad_Software.asp"
        pages(192) = "http://www.downloadaces.com/submit-new-software.php"
        pages(193) = "http://www.aol-soft.com/pad"
        pages(194) = "http://www.do-download.com/submit.php"
        pages(195) = "http://software4pc.ru/submit/"
        pages(196) = "http://freesafesoft.com/submit.php"
        pages(197) = "http://novellshareware.com/submit_pad.html"
        pages(198) = "http://www.sharesoftware24.com/submit-software.asp"
        pages(199) = "http://www.alienpicks.com/submit.php"
        pages(200) = "http://www.blueprograms.com/submit.php"
        pages(201) = "http://gimmecoupon.com/submit.aspx"
        pages(202) = "http://www.softwarereviews.com/submit.php"
        pages(203) = "http://www.softwaredownload.me/submit.php"
        pages(204) = "http://www.downloadarsivi.com/submitprogram.aspx"
        pages(205) = "http://www.webzf.com/padsite/submit-pad/"
        pages(206) = "http://www.litefile.com/submitpad.php"
        pages(207) = "http://www.download.hn/user-panel/"
        pages(208) = "http://reviewsoft.ru/user-panel/"
        pages(209) = "http://www.pcrestore.it/sito/servizi/segnalaPAD.htm"
        pages(210) = "http://www.downloadsun.com/user-panel/"
        pages(211) = "http://ska4ay.ru/?mess=10&action=2addprog"
        pages(212) = "http://www.downloadonlinesoftware.com/submit.php"
        pages(213) = "http://www.opensourcedownload.net/user-panel/"
        pages(214) = "http://www.padsubmit.net/submit.php"
        pages(215) = "http://paddatabase.com/submit-pad.php"
        pages(216) = "http://www.sharewareabc.com/user-panel/"
        pages(217) = "http://www.jordysoft.net/"
        pages(218) = "http://www.softducks.com/submit.html"
        pages(219) = "http://www.softdic.com/submit.php"
        pages(220) = "http://www.hdttp.com/submit.php"
        pages(221) = "http://www.softd.com/submit.php"
        pages(222) = "http://www.downloadery.com/submit.php"
        pages(223) = "http://www.imfreeware.com/submitres"
        pages(224) = "http://free-software-shareware-downloads.com/submit.php"
        pages(225) = "http://www.trialr.com/submitres"
        pages(226) = "http://www.freewaresoftwarelinks.com/submit.php"
        pages(227) = "http://filegets.com/submit.html"
        pages(228) = "http://www.trialme.com/submit.php"
        pages(229) = "http://www.isoftpedia.com/index.php?a=pad&submit_pad"
        pages(230) = "http://qeasoft.com/Submit-software.htm"
        pages(231) = "http://www.download5000.com/AddPAD.aspx"
        pages(232) = "http://kooksoft.com/plus/submit.php"
        pages(233) = "http://www.shareware.my/user-panel/"
        pages(234) = "http://www.file-cart.com/User-Panel.html"
        pages(235) = "http://www.softcatalog.org/User-Panel.html"
        pages(236) = "http://www.dissoft.com/cgi-bin/submit2.cgi"
        pages(237) = "http://soft2download.com/submit-pad-file-url"
        pages(238) = "http://download.ancysoft.com/submit/"
        pages(239) = "http://www.softaspect.com/index.php?a=pad&submit_pad"
        pages(240) = "http://www.share3000.com/submit.htm"
        pages(241) = "http://www.softwareadda.com/submit.html"
        pages(242) = "http://dnka.com/submit.php"
        pages(243) = "http://www.augesoft.com/submit.php"
        pages(244) = "http://www.softcluster.com/User-Panel.html"
        pages(245) = "http://www.downloadfrenzy.com/AddPAD.aspx"
        pages(246) = "http://www.myfreewares.com/submit/index.php"
        pages(247) = "http://www.catalogofsoftware.com/submit.php"
        pages(248) = "http://download.enuffgames.com/submit.php"
        ' Repeats entry 228.
        pages(249) = "http://www.trialme.com/submit.php"
        pages(250) = "http://www.3asd.com/submit.php"
        pages(251) = "http://www.downloads2.com/submit.php"
        pages(252) = "http://www.plentyofsoft.com/submitpad.php"
        pages(253) = "http://www.discoveres.com/submitres"
        pages(254) = "http://www.softak.com/submit/"
        pages(255) = "http://www.downloadhungry.com/submit_your_software.php"
        pages(256) = "http://thesoftdownload.com/submit.php"
        pages(257) = "http://www.free-download-game.com/submit.php"
        pages(258) = "http://www.softwareabyss.com/submit.php"
        pages(259) = "http://www.topdownload24.com/submit/"
        pages(260) = "http://x3m-world.com/laptop-downloads/submit.php"
        pages(261) = "http://www.mapistore.com/submit.html"
        pages(262) = "http://www.shafka.com/Submit.aspx"
        pages(263) = "http://www.laptop-downloads.com/submit.php"
        pages(264) = "http://www.soft20.com/submit.php"
        pages(265) = "http://www.officialsoft.com/submit.php"
        pages(266) = "http://www.bestvideosoft.com/submit.html"
        pages(267) = "http://software-utilities.net/submit/"
        pages(268) = "http://softwarewagon.com/submit-software.php"
        pages(269) = "http://www.hodosoft.com/index.php?a=pad"
        pages(270) = "http://www.games-mac.com/submit.html"
        pages(271) = "http://www.vistadownloadz.com/submit.php"
        pages(272) = "http://www.formacdownload.com/plus/submit.php"
        pages(273) = "http://www.appseeq.com/submitapp.php"
        pages(274) = "http://onesoftwareway.com/login.aspx"
        pages(275) = "http://filedir.com/submit/form/"
        pages(276) = "http://www.softwaremania.net/index.php?a=pad"
        pages(277) = "http://www.downloadmais.com.br/index.php?a=user"
        pages(278) = "http://www.1888softwaredownloads.com/login.html"
        pages(279) = "http://www.tufoxy.com/submit.php"
        pages(280) = "http://www.softdic.com/submit.php"
        pages(281) = "http://downzine.com/submit.php"
        pages(282) = "http://demo.pad-site-scripts.com/submit.php"
        ' Repeats entry 208. Entry 285 below likewise repeats entry 156, and each repeat is
        ' visited and filled as if it were a new site.
        pages(283) = "http://reviewsoft.ru/user-panel/"
        pages(284) = "http://eadachi.com/submit.php"
        pages(285) = "http://www.filetrial.com/?p=submit"
        pages(286) = "http://www.softbegin.net/submit.php"
        pages(287) = "http://www.uuucom.com/submit-software.html"
        pages(288) = "http://www.softwarerising.com/user-panel/"
        pages(289) = "http://www.appseeq.com/submitapp.php"
        pages(290) = "http://www.softwareabyss.com/submit.php"
        pages(291) = "http://www.topmediatools.com/submit.html"
        pages(292) = "http://www.softcluster.com/User-Panel.html"
        pages(293) = "http://www.softwarelister.com/submit.php"
        pages(294) = "http://www.sofotech.com/index.php?action=userlogin"
        pages(295) = "http://www.fatihsoftware.com/winfilez/submit-software.php"
        pages(296) = "http://soft40.com/index.php?action=userlogin"
        pages(297) = "http://www.bestinternetgames.com/Downloads/Submit"
        pages(298) = "http://www.filerex.ro/user/submitpad.html"
        pages(299) = "http://www.tufoxy.com/submit.php"
        pages(300) = "http://www.screensaverfiles.com/submit/"
        pages(301) = "http://soft.freegift.pk/submit.php"
        pages(302) = "http://www.programtr.net/index.php?a=user"
        pages(303) = "http://www.converter-download.com/submitsoft.html"
        pages(304) = "http://videosoftwaredirect.com//submit.php"
        pages(305) = "http://www.sharewareabc.com/user-panel/"
        pages(306) = "http://keydownloads.com/submit.html"
        pages(307) = "http://www.softwaremania.net/index.php?a=pad"
        pages(308) = "http://gtsofts.com/submit-new-software.php"
        pages(309) = "http://www.opensourcedownload.net/user-panel/"
        pages(310) = "http://www.softaspect.com/index.php?a=pad&submit_pad"
        pages(311) = "http://www.softpicks.com/dev/dev"
        pages(312) = "http://www.shareware-freeware-demo.com/download_register.html"
        pages(313) = "http://www.plentyofsoft.com/submitpad.php"
        pages(314) = "http://coolstuff.ws/software/submit/pad/17"
        pages(315) = "http://familydownload.com/submit.html"
        pages(316) = "http://www.esoftfinder.com/user-panel/"
        pages(317) = "http://www.1888softwaredownloads.com/login.html"
        pages(318) = "http://rogdai.info/contact.php?subj=authors"
        pages(319) = "http://www.playgamers.com/submit-games.html"
        pages(320) = "http://www.screensaverfiles.com/submit/"
        pages(321) = "http://www.free-download-game.com/submit.php"
        pages(322) = "http://www.drcreator.com/index.php?id=2"
        pages(323) = "http://www.filecroco.com/contact"
        pages(324) = "http://5awards.com/submit.php"
        pages(325) = "http://onesoftwareway.com/login.aspx"
        pages(326) = "http://softdownloadnow.com/User-Panel.html"
        pages(327) = "http://www.8bitsoft.com/user-panel/"
        pages(328) = "http://www.techwoods.com/submit.php"
        pages(329) = "http://shareware.enterhelp.com/submit.php"
        pages(330) = "http://www.download-completed.com/user-panel/"
        pages(331) = "http://www.butterflyfile.com/submit.php"
        pages(332) = "http://www.mvbbb.com/submit-software.html"
        pages(333) = "http://www.formacdownload.com/plus/submit.php"
        pages(334) = "http://www.file-cart.com/User-Panel.html"
        pages(335) = "http://downloadsea.com/index.php?a=pad&submit_pad"
        pages(336) = "http://softlist.ws/addsoft/"
        pages(337) = "http://www.soft-db.com/addsoft/"
        pages(338) = "http://download-bg.com/index.php?a=pad"
        pages(339) = "http://wareshare.org/submit-software"
        pages(340) = "http://www.appannoyed.com/soft_uploader.php"
        pages(341) = "http://www.01download.net/user-panel/"
        pages(342) = "http://www.softpicks.com/dev/dev"
        pages(343) = "http://downloadfreesoftwareonline.com/submit.php"
        pages(344) = "http://www.mysoftsearch.com/submit/m-pad.html"
        pages(345) = "http://www.null-logics.com/submit.php"
        pages(346) = "http://www.mapistore.com/submit.html"
        pages(347) = "http://www.converter-guide.com/submit.html"
        pages(348) = "http://www.file-software.com/submitpad.html"
        pages(349) = "http://www.fireiso.com/submit.html"
        pages(350) = "http://www.software-file.com/submitsoftware.html"
        pages(351) = "http://leaderdownload.com/index.php?a=pad"
        pages(352) = "http://www.softcrown.com/submit.html"
        pages(353) = "http://www.downloadsun.com/user-panel/"
        pages(354) = "http://www.filesatoz.com/submit-software/"
        pages(355) = "http://www.download3soft.com/submit-new-software.php"
        pages(356) = "http://fundesktop.com/submit.phtml"
        pages(357) = "http://www.winzone.it/index.php?a=pad&submit_pad"
        pages(358) = "http://www.soft72.com/submit.php"
        pages(359) = "http://www.uchappy.com/Submit-Games.html"
        pages(360) = "http://freewaredownloadcentre.com/submit.php"
        pages(361) = "http://www.sharewaredownloads.co.uk/submit.php"
        pages(362) = "http://www.downloadxing.com/index.php?a=pad"
        pages(363) = "http://www.newsoft4you.com/"
        pages(364) = "http://www.mlbsoft.com/submit-software.html"
        pages(365) = "http://www.2haveit.com/listings/index.php"
        pages(366) = "http://www.freegamebox.com/padsubmit.html"
        pages(367) = "http://www.down724.com/index.php?a=user"
        pages(368) = "http://www.discount-softwares.com/submit.htm"
        pages(369) = "http://www.softwaremania.net/user-panel/"
        pages(370) = "http://www.softjie.com/user-panel/"
        pages(371) = "http://sharpmindgames.com/submit.phtml"
        pages(372) = "http://freewareapp.net/info/submit/"
        pages(373) = "http://www.topsoftgo.com/submit.php"
        pages(374) = "http://www.softmegacity.com/submit/m-pad.html"
        pages(375) = "http://afdown.com/submit-software.html"
        pages(376) = "http://softplanet.com/publishers/register"
        pages(377) = "http://www.wheremysoft.com/submit/m-pad.html"
        ' Repeats entry 362.
        pages(378) = "http://www.downloadxing.com/index.php?a=pad"
        pages(379) = "http://www.ready-desktop.com/index.php?a=pad"
        pages(380) = "http://www.softm8.com/index.php?a=pad&submit_pad"
        pages(381) = "http://www.softpicks.com/dev/dev"
        pages(382) = "http://mysoftreview.com/addsoft/"
        pages(383) = "http://www.downloadpromo.com/user-panel/"
        pages(384) = "http://www.download-it-now.net/submit.php"
        pages(385) = "http://swdownload.com/User-Panel.html"
        pages(386) = "http://www.softwaresummary.com/user-panel/"
        pages(387) = "http://www.softpicks.com/dev/dev"
        pages(388) = "http://www.downloadpcsoft.com/index.php?a=pad&submit_pad"
        pages(389) = "http://freewarezs.com/index.php?a=pad&submit_pad"
        pages(390) = "http://www.filesofts.com/index.php?a=pad"
        pages(391) = "http://www.sharewareshuttle.com/"
        pages(392) = "http://www.officeload.com/index.php?a=pad&submit_pad"
        pages(393) = "http://download.any.ge/index.php?a=pad&submit_pad"
        pages(394) = "http://www.webzf.com/padsite/submit-pad/"
        pages(395) = "http://www.how2soft.com/submit.html"
        pages(396) = "http://www.freedownloadplaza.com/User-Panel.html"
        pages(397) = "http://teknocep.org/index.php?a=pad&submit_pad"
        pages(398) = "http://www.todayware.com/submitsoft"
        pages(399) = "http://www.softpicks.com/dev/dev"
        pages(400) = "http://www.softgames88.com/user-panel/"
        pages(401) = "http://www.u7files.com/submit/"
        pages(402) = "http://www.downloadmais.com.br/index.php?a=user"
        pages(403) = "http://thedownloadfree.com/?page_id=7"
        pages(404) = "http://softbox.fr/index.php?a=pad"
        pages(405) = "http://www.softwarenest.com/user-panel/"
        pages(406) = "http://www.paknaz.com/user-panel/"
        pages(407) = "http://thebackplane.co.uk/index.php?a=pad&submit_pad"
        pages(408) = "http://waredaddy.com/promote-software"
        pages(409) = "http://pb.blueheart.org/index.php?a=pad&submit_pad"
        pages(410) = "http://downloadworker.com/submit.php"
        pages(411) = "http://www.sprintdownload.com/submit.php"
        pages(412) = "http://www.click4download.com/index.php?a=pad"
        pages(413) = "http://www.33download.com/index.php?a=pad&submit_pad"
        pages(414) = "http://www.converter-soft.com/padsubmit.html"
        pages(415) = "http://www.software-down.com/submit.html"
        pages(416) = "http://www.epic-lab.com/Submit"
        ' Repeats entry 233.
        pages(417) = "http://www.shareware.my/user-panel/"
        pages(418) = "http://downloadcat.com/index.php?a=pad&submit_pad"
        pages(419) = "http://www.softbroad.com/user-panel/"
        pages(420) = "http://clickdownload.com/user-panel/"
        pages(421) = "http://freewaredownloadonline.com/submit.php"
        pages(422) = "http://www.finaldownload.ru/addsoftware/"
        pages(423) = "http://www.softwaretag.com/Submits.php"
        pages(424) = "http://softtuna.com/submit-software"
        pages(425) = "http://wp-rss-magnet.com/index.php?a=pad&submit_pad"
        pages(426) = "http://down24h.com/index.php?a=pad"
        pages(427) = "http://www.searchsoftwar.com/product/Submit"
        pages(428) = "http://www.downloadorange.com/submit-new-software.php"
        pages(429) = "http://www.soft2download.in/submit-pad/"
        pages(430) = "http://www.greenlandng.com/index.php?a=pad"
        pages(431) = "http://nebulafreeware.com/SubmitPAD.aspx"
        pages(432) = "http://www.filehint.com/index.php?a=pad"
        pages(433) = "http://www.telechargeons.fr/user-panel/"
        pages(434) = "http://www.softsmoz.com/index.php?a=pad"
        pages(435) = "http://www.pcisofts.com/index.php?a=pad&submit_pad"
        pages(436) = "http://download4windows.com/index.php?a=pad"
        pages(437) = "http://www.animatedscreen.com/site/submit.html"
        pages(438) = "http://downloadbunny.com/submit-software"
        pages(439) = "http://www.freeappsoft.com/submit.php"
        pages(440) = "http://www.promo-finder.com/submitpad.php"
        pages(441) = "http://www.softcb.com/submit.html"
        pages(442) = "http://www.5zed.com/submit-software"
        pages(443) = "http://www.versionhunter.com/submit/"
        pages(444) = "http://gamewasp.com/Submit.php"
        ' Repeats entry 302, and the next entry repeats entry 199.
        pages(445) = "http://www.programtr.net/index.php?a=user"
        pages(446) = "http://www.alienpicks.com/submit.php"
        pages(447) = "http://www.directoryofshareware.com/submit/"
        pages(448) = "http://www.download-zone.co/index.php?a=pad"
        pages(449) = "http://www.filesfinder.com/suggest.php?action=addpads"
        pages(450) = "http://getappz.com/index.php?a=pad"
        pages(451) = "http://programo.pl/index.php?a=pad"
        pages(452) = "http://www.freedownload64.com/submit.html"
        pages(453) = "http://download.ug/index.php?a=pad"
        pages(454) = "http://quicklydown.com/login?ref=http://quicklydown.com/submit"
        pages(455) = "http://www.softsilo.net/index.php?a=pad&submit_pad"
        pages(456) = "http://wed.tuttomoney.site88.net/descargas//index.php?a=pad&submit_pad"
        pages(457) = "http://www.soft2s.com/index.php?a=pad"
        pages(458) = "http://downloads.mofikiworldwide.com/index.php?a=pad&submit_pad"
        ' This is the end of the list. Because so many addresses repeat, a full pass from 1 to 459
        ' visits fewer distinct sites than the counter's total suggests.
        pages(459) = "http://www.soft34.ro/index.php?a=pad&submit_pad"

    End Sub

    ''' <summary>
    ''' Moves to the next site and wraps after the last one. For example, 459 becomes 460, which is
    ''' reset to 1.
    ''' </summary>
    Private Sub btnnextpad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnextpad.Click
        Try
            count = count + 1
            If count > 459 Then
                count = 1
            End If
            ' Navigation is started before the label is updated. If Navigate throws, the label
            ' keeps the previous number while count has already advanced.
            browser.Navigate(pages(count))
            ' Str adds a leading space, so position 2 reads " 2 of 459". count is never below 1 at
            ' this point, so this button never navigates to slot 0.
            buttoncount.Text = Str(count) & " of 459"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The hover and leave handlers swap the Next button's image between two files loaded from the
    ''' working directory.
    ''' </summary>
    Private Sub btnnextpad_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnnextpad.MouseEnter
        ' The image is loaded from the working directory on every hover. The Bitmap constructor
        ' throws if the file is missing, and nothing here catches it.
        Dim pic As New Bitmap("nextsubmission3.png")
        ' The old image is kept aside so it can be released once the button holds the new one. The
        ' button must already have an image; otherwise previous is Nothing and the Dispose call
        ' below throws.
        Dim previous As Image = btnnextpad.Image
        ' The new image is assigned before the old one is disposed, so the button never paints an
        ' image that has already been released.
        btnnextpad.Image = pic
        ' A Bitmap built from a file keeps that file open until the bitmap is disposed. Releasing
        ' the previous image also frees its file, and it stops each hover from leaving another
        ' bitmap alive until garbage collection.
        previous.Dispose()
    End Sub

    Private Sub btnnextpad_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnnextpad.MouseLeave
        ' This restores the resting image, loaded from the working directory in the same way as on
        ' hover.
        Dim pic As New Bitmap("nextsubmission2.png")
        Dim previous As Image = btnnextpad.Image
        btnnextpad.Image = pic
        ' This is the same swap as on hover, in reverse. The bitmap that MouseEnter created is the
        ' one disposed here.
        previous.Dispose()
    End Sub
End Class
End Namespace
