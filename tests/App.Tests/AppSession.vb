Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports System.Threading

''' <summary>
''' The sites stand-in (stubs/sites/serve.py), started once for all the tests, with http_proxy
''' and MONO_BROWSER_ENGINE set as the README's start command sets them.
''' </summary>
Public Class SitesFixture
    Implements IDisposable

    Private ReadOnly server As Process

    Public Sub New()
        Dim script As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "sites", "serve.py"))
        server = Process.Start(New ProcessStartInfo("python3", """" & script & """ 0") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & server.StandardOutput.ReadLine())
        Environment.SetEnvironmentVariable("MONO_BROWSER_ENGINE", "webkit")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
    End Sub
End Class

<CollectionDefinition("App")>
Public Class AppCollection
    Implements ICollectionFixture(Of SitesFixture)
End Class

''' <summary>
''' Starts the program as its own Main does, on a thread of its own, in a fresh working folder
''' holding the given details.txt (none for Nothing), and lets a test work on its main window.
''' </summary>
Public Class AppSession
    Implements IDisposable

    Public Const Saved As String = """http://example.org/pad.xml"",""me@example.org"",""http://example.org/"",""42"","
    Public Const FirstPage As String = "http://www.submitsite.example/submit.php"
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Public Form As Form
    Private ReadOnly dialogs As New List(Of Form)
    Private ReadOnly thread As Thread

    Public Sub New(Optional details As String = Saved)
        Directory.CreateDirectory(Folder)
        For Each name As String In {"nextsubmission2.png", "nextsubmission3.png"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name), Path.Combine(Folder, name))
        Next
        If details IsNot Nothing Then File.WriteAllText(Path.Combine(Folder, "details.txt"), details)
        Environment.CurrentDirectory = Folder
        Dim main As MethodInfo = GetType(webbrowser.Form1).Assembly.EntryPoint
        thread = New Thread(Sub() main.Invoke(Nothing, {New String() {}}))
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        Form = WaitFor(Function() FindForm("Form1"))
    End Sub

    ''' <summary>An open window of the program by its Name or caption, or Nothing.</summary>
    Public Function FindForm(name As String) As Form
        For Each open As Form In Application.OpenForms
            If open.Name <> name AndAlso open.Text <> name Then Continue For
            If Form IsNot Nothing AndAlso Not dialogs.Contains(open) Then dialogs.Add(open)
            Return open
        Next
        Return Nothing
    End Function

    ''' <summary>Polls until the condition gives a value that is not Nothing or False.</summary>
    Public Function WaitFor(Of T)(condition As Func(Of T)) As T
        Dim until As Date = Now.AddSeconds(20)
        Do
            Dim result As T = condition()
            If result IsNot Nothing AndAlso Not result.Equals(False) Then Return result
            If Now > until Then Throw New TimeoutException()
            Thread.Sleep(50)
        Loop
    End Function

    ''' <summary>Runs the function on the program's message loop and returns its result.</summary>
    Public Function UI(Of T)(action As Func(Of T)) As T
        Return CType(Form.Invoke(action), T)
    End Function

    Public Sub UI(action As Action)
        Form.Invoke(action)
    End Sub

    ''' <summary>
    ''' Waits until DocumentCompleted has run for the page at url: the address box is set in that
    ''' handler, the caption after it.
    ''' </summary>
    Public Sub WaitForPage(url As String)
        WaitFor(Function() UI(Function() Part(Form, "txtlocation").Text = url AndAlso Form.Text.EndsWith(" of 459")))
    End Sub

    ''' <summary>Clicks a control or menu item that opens a modal dialog, and waits for that dialog.</summary>
    Public Function OpenDialog(item As String, dialog As String) As Form
        Form.BeginInvoke(New Action(Sub() Raise(Part(Form, item), "OnClick", EventArgs.Empty)))
        Return WaitFor(Function() FindForm(dialog))
    End Function

    ''' <summary>Answers Edit > GOTO's InputBox with the text, and waits until its loop has ended.</summary>
    Public Sub [GoTo](text As String)
        Dim box As Form = OpenDialog("GOTOToolStripMenuItem", "GOTO a specific shareware site")
        UI(Sub()
               For Each control As Control In box.Controls
                   If TypeOf control Is TextBox Then control.Text = text
               Next
               box.AcceptButton.PerformClick()
           End Sub)
        WaitFor(Function() Not box.Modal)
    End Sub

    ''' <summary>Clicks a control of the main window, as the user does.</summary>
    Public Sub Click(name As String)
        UI(Sub() Raise(Part(Form, name), "OnClick", EventArgs.Empty))
    End Sub

    ''' <summary>Clicks a control of the main window and waits for the page it leads to.</summary>
    Public Sub Click(name As String, url As String)
        Click(name)
        WaitForPage(url)
    End Sub

    ''' <summary>A control of the main window, read on its message loop.</summary>
    Public Function Read(Of T)(name As String, value As Func(Of Object, T)) As T
        Return UI(Function() value(Part(Form, name)))
    End Function

    ''' <summary>The value of a Friend or Private member of the program's own classes.</summary>
    Public Shared Function Part(target As Object, name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim member As PropertyInfo = target.GetType().GetProperty(name, flags)
        If member IsNot Nothing Then Return member.GetValue(target)
        Return target.GetType().GetField(name, flags).GetValue(target)
    End Function

    ''' <summary>Calls a Protected method, such as the one that raises a control's event.</summary>
    Public Shared Function Raise(target As Object, name As String, ParamArray args As Object()) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        Return target.GetType().GetMethod(name, flags).Invoke(target, args)
    End Function

    ''' <summary>The value of a field of the page the browser shows.</summary>
    Public Function Field(id As String) As String
        Return UI(Function() Part(Form, "browser").Document.GetElementById(id).GetAttribute("value"))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If thread.IsAlive Then
            For Each dialog As Form In dialogs
                If dialog.Visible Then dialog.BeginInvoke(New Action(AddressOf dialog.Close))
            Next
            ' A close that reaches the main window before a dialog's loop has ended is lost.
            WaitFor(Function() dialogs.All(Function(dialog) Not dialog.Modal))
            Form.BeginInvoke(New Action(AddressOf Form.Close))
            If Not thread.Join(10000) Then Throw New TimeoutException("the program did not close")
        End If
    End Sub
End Class
