''' <summary>
''' Exercises frmMain against a local HttpListener that serves fixed text, inside a fresh temporary
''' working folder for each test. SetUp starts the server and switches folders, and TearDown
''' disposes the form, closes the server and restores the old folder. Each test first calls Start to
''' create and show the form. Download fills in the address and file name, starts a timer that
''' answers message boxes, and clicks the Download button, returning the captions it saw.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class FrmMainTests
    Private listener As Net.HttpListener
    Private site As String
    Private oldFolder As String
    Private form As frmMain

    <SetUp> Public Sub StartServerInTempFolder()
        ' The current folder is saved here so TearDown can switch back to it after the test.
        oldFolder = Directory.GetCurrentDirectory()
        ' Each test gets its own empty folder as the current directory, so relative paths such as
        ' URL_log.txt and a.txt resolve there and start out absent.
        Dim folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Directory.SetCurrentDirectory(folder)
        ' Binding to port 0 lets the OS pick a free loopback port, and the probe is stopped so
        ' HttpListener can take that port for the site prefix.
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        site = "http://127.0.0.1:" & CType(probe.LocalEndpoint, Net.IPEndPoint).Port & "/"
        probe.Stop()
        listener = New Net.HttpListener()
        listener.Prefixes.Add(site)
        listener.Start()
        listener.BeginGetContext(AddressOf Serve, Nothing)
    End Sub

    ' Serves "content of /name" for /name, and 404 for /missing.
    Private Sub Serve(result As IAsyncResult)
        Dim context As Net.HttpListenerContext
        Try
            context = listener.EndGetContext(result)
            ' The next wait is set up before this request is handled, so later requests are served
            ' too. Once the listener is closed, EndGetContext throws and the Catch ends the chain.
            listener.BeginGetContext(AddressOf Serve, Nothing)
        Catch
            Return
        End Try
        Dim path = context.Request.Url.AbsolutePath
        If path = "/missing" Then
            context.Response.StatusCode = 404
        Else
            ' For site & "a" the path is "/a", so the body is "content of /a".
            Dim body = Text.Encoding.UTF8.GetBytes("content of " & path)
            context.Response.OutputStream.Write(body, 0, body.Length)
        End If
        context.Response.Close()
    End Sub

    <TearDown> Public Sub StopServer()
        If form IsNot Nothing Then form.Dispose()
        form = Nothing
        ' Closing the listener makes the pending BeginGetContext finish, which ends the Serve
        ' chain.
        listener.Close()
        Directory.SetCurrentDirectory(oldFolder)
    End Sub

    Private Function Start() As frmMain
        form = New frmMain()
        form.Show()
        Return form
    End Function

    ' Clicks Download, answering each message box in turn (OK once the answers run out);
    ' returns the captions of the boxes shown.
    Private Function Download(url As String, fileName As String, ParamArray answers() As DialogResult) As List(Of String)
        Dim captions As New List(Of String)
        ' A modal message box runs its own message loop, so this timer still ticks while
        ' PerformClick is blocked, and setting DialogResult closes the box.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms
                    If box IsNot form AndAlso box.Visible Then
                        captions.Add(box.Text)
                        ' The nth box gets answers(n - 1). With answers {Yes}, the second box
                        ' gives Count 2, which is above Length 1, so it gets OK.
                        box.DialogResult = If(captions.Count <= answers.Length, answers(captions.Count - 1), DialogResult.OK)
                        ' Only one box is answered per tick.
                        Exit For
                    End If
                Next
            End Sub
        form.URLs.Text = url
        form.txtFileName.Text = fileName
        timer.Start()
        form.btnDownload.PerformClick()
        timer.Dispose()
        Return captions
    End Function

    <Test> Public Sub StartListsLoggedAddressesNewestFirst()
        ' The addresses are written oldest first, and the form is expected to list them in
        ' reverse.
        File.WriteAllLines("URL_log.txt", {"http://old/1", "http://new/2"})
        Start()
        CollectionAssert.AreEqual({"http://new/2", "http://old/1"}, form.URLs.Items)
        Assert.AreEqual("Meldero Downloads", form.Text)
    End Sub

    <Test> Public Sub DownloadWithOutputShowsFileAndLogsAddressOnce()
        Start().Out.Checked = True
        CollectionAssert.AreEqual({"Done"}, Download(site & "a", "a.txt"))
        Assert.AreEqual("content of /a", File.ReadAllText("a.txt"))
        Assert.AreEqual("content of /a", form.txtOutput.Text)
        Assert.AreEqual(site & "a", form.URLs.Items(0))
        Download(site & "a", "b.txt")
        ' Downloading the same address a second time still leaves one log line and one list item.
        CollectionAssert.AreEqual({site & "a"}, File.ReadAllLines("URL_log.txt"))
        Assert.AreEqual(1, form.URLs.Items.Count)
    End Sub

    <Test> Public Sub DownloadWithoutOutputSaysOutputDisabled()
        Start()
        Download(site & "a", "a.txt")
        Assert.AreEqual("Output Disabled", form.txtOutput.Text)
    End Sub

    <Test> Public Sub ExistingFileIsReplacedOnlyOnYes()
        File.WriteAllText("a.txt", "old")
        Start()
        CollectionAssert.AreEqual({"File Exists"}, Download(site & "a", "a.txt", DialogResult.No))
        Assert.AreEqual("old", File.ReadAllText("a.txt"))
        CollectionAssert.AreEqual({"File Exists", "Done"}, Download(site & "a", "a.txt", DialogResult.Yes))
        Assert.AreEqual("content of /a", File.ReadAllText("a.txt"))
    End Sub

    <Test> Public Sub BadAddressShowsErrorAndIsNotLogged()
        Start()
        CollectionAssert.AreEqual({"Error"}, Download(site & "missing", "a.txt"))
        ' An empty address must also give the Error box.
        CollectionAssert.AreEqual({"Error"}, Download("", "a.txt"))
        Assert.IsFalse(File.Exists("URL_log.txt"))
        Assert.AreEqual(0, form.URLs.Items.Count)
        Assert.AreEqual("Meldero Downloads", form.Text)
    End Sub

    <Test> Public Sub OutputBoxFollowsFormSize()
        Start().Size = New Drawing.Size(700, 300)
        ' With a 700 by 300 form, the box should be 693 wide and 213 high.
        Assert.AreEqual(700 - 7, form.txtOutput.Width)
        Assert.AreEqual(300 - 87, form.txtOutput.Height)
    End Sub
End Class
