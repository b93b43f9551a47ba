' Edits a pad URL, email, username and password kept in details.txt in the working directory.
' Loading fills the text boxes from that file. OK copies the boxes into Form1's fields and writes
' those fields back to the file, while Cancel closes without saving.
Namespace webbrowser
Public Class frmdetails

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Form1's fields must be set first, because SaveDetails writes from them rather than from
        ' the text boxes.
        Form1.surl = txtPadUrl.Text
        Form1.semail = txtEmail.Text
        Form1.suser = txtUsername.Text
        Form1.spwd = txtPassword.Text

        SaveDetails()
        Me.Close()
    End Sub

    Private Sub SaveDetails()
        ' With no arguments this closes every file opened by FileOpen, so number 1 is free to
        ' reuse.
        FileClose()

        Dim sfilenameout As String = "details.txt"
        FileOpen(1, sfilenameout, OpenMode.Output)

        ' The fields are read back by position, so this order must match the Input order in
        ' frmdetails_Load.
        Write(1, Form1.surl)
        Write(1, Form1.semail)
        Write(1, Form1.suser)
        Write(1, Form1.spwd)

        FileClose(1)
    End Sub

    Private Sub frmdetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sfilename As String = "details.txt"
        Dim surl As String = ""
        Dim spwd As String = ""
        Dim semail As String = ""
        Dim suser As String = ""
        FileClose(1)
        ' Before the details are first saved there is no file, and the fields stay empty.
        If IO.File.Exists(sfilename) Then
            FileOpen(1, sfilename, OpenMode.Input)
            Input(1, surl)
            Input(1, semail)
            Input(1, suser)
            Input(1, spwd)
            FileClose(1)
        End If

        txtPadUrl.Text = surl
        txtEmail.Text = semail
        txtUsername.Text = suser
        txtPassword.Text = spwd
    End Sub
End Class
End Namespace
