Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives pctv20.Form1 through its controls in xUnit facts; each fact shows a fresh form via
''' ShowForm, and Dispose closes it. Feed text is written to one shared temp file. A ChannelFeed
''' server, started once on a background thread, rereads that file for each request. The form
''' reaches it because WebRequest.DefaultWebProxy points at that loopback port. An unreachable feed
''' is a proxy on a port that was just free. Parallel runs are disabled because these statics are
''' shared.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private Const BbcNews As String = "http://www.tvoffer.example/tvoffer/asx/bbcnews.asx?tid=0"
    Private Shared ReadOnly feedFile As String = Path.GetTempFileName()
    Private Shared feedPort As Integer
    Private form As pctv20.Form1

    ''' <summary>
    ''' Port 0 lets the OS pick an unused port, and stopping the listener frees it for the caller.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        FreePort = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
    End Function

    ' Shows Form1 with its feed served by the ChannelFeed stand-in, or unreachable when feed is Nothing.
    Private Sub ShowForm(Optional feed As String = Nothing)
        Dim port As Integer
        If feed Is Nothing Then
            port = FreePort()
        Else
            File.WriteAllText(feedFile, feed)
            ' feedPort stays 0 until the first feed test, so the server starts only once; later
            ' tests just overwrite feedFile.
            If feedPort = 0 Then
                feedPort = FreePort()
                Dim server As New Thread(Sub() ChannelFeed.Program.Main({feedPort.ToString(), feedFile}))
                server.IsBackground = True
                server.Start()
                Thread.Sleep(1000)
            End If
            port = feedPort
        End If
        ' Must be set before the form is built, since the facts read ListBox1 right after Show
        ' without waiting.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & port)
        form = New pctv20.Form1()
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    Private Function Rows() As String()
        Return form.ListBox1.Items.Cast(Of String)().ToArray()
    End Function

    ''' <summary>
    ''' Pumps messages so the player's timer and the form's handlers run on this thread; after ten
    ''' seconds it returns and the asserts that follow report the failure.
    ''' </summary>
    Private Shared Sub WaitFor(done As Func(Of Boolean))
        Dim deadline As Date = Now.AddSeconds(10)
        Do Until done() OrElse Now > deadline
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    <Fact>
    Public Sub StartKeepsBuiltInListWhenFeedIsUnreachable()
        ShowForm()
        Assert.Equal(12, Rows().Length)
        Assert.Equal("*** Select Channel ***", Rows()(0))
        Assert.Equal("*** 3,000 More Channels ***", Rows()(11))
        Assert.Equal("How About 3,000 More Channels?", form.LinkLabel1.Text)
    End Sub

    <Fact>
    Public Sub SelectedChannelShowsLoadingUntilPlaying()
        ShowForm()
        form.ListBox1.SelectedIndex = 2
        Assert.Equal(BbcNews, form.AxWindowsMediaPlayer1.URL)
        Assert.True(form.PictureBox1.Visible And form.Label1.Visible)
        Assert.False(form.Button1.Enabled)

        ' The player moves from "Connecting..." to "Playing" on a 500 ms timer tick, which fires
        ' only while WaitFor pumps messages.
        WaitFor(Function() form.AxWindowsMediaPlayer1.status = "Playing")
        Assert.False(form.PictureBox1.Visible Or form.Label1.Visible)
        Assert.True(form.Button1.Enabled)

        ' Neither the header row nor the last row may change the URL already playing.
        form.ListBox1.SelectedIndex = 0
        form.ListBox1.SelectedIndex = 11
        Assert.Equal(BbcNews, form.AxWindowsMediaPlayer1.URL)
    End Sub

    <Fact>
    Public Sub FullScreenShowsMessageThenGoesFullScreen()
        ShowForm()
        form.ListBox1.SelectedIndex = 2
        WaitFor(Function() form.Button1.Enabled)
        ' PerformClick returns only once Button1's handler ends; this timer ticks meanwhile,
        ' closes any other open form and records that one appeared.
        Dim closer As New Windows.Forms.Timer With {.Interval = 200}
        Dim shown As Boolean = False
        AddHandler closer.Tick, Sub()
                                    For Each open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                        If open IsNot form Then shown = True : open.Close()
                                    Next
                                End Sub
        closer.Start()
        form.Button1.PerformClick()
        closer.Stop()
        Assert.True(shown)
        Assert.True(form.AxWindowsMediaPlayer1.fullScreen)
    End Sub

    <Fact>
    Public Sub FeedReplacesListAndPromoLink()
        ' Expected rows stop before the [LINK] line, so "Late" is not listed even though it comes
        ' before [EOF].
        ShowForm("*** Pick ***,none" & vbLf & "Alpha,http://feed.example/a.asx" & vbLf & "Beta,http://feed.example/b.asx" & vbLf &
                 "[LINK]Even More,https://feed.example/more" & vbLf & "Late,http://feed.example/late.asx" & vbLf & "[EOF]" & vbLf)
        Assert.Equal({"*** Pick ***", "Alpha", "Beta"}, Rows())
        form.ListBox1.SelectedIndex = 2
        Assert.Equal("http://feed.example/b.asx", form.AxWindowsMediaPlayer1.URL)
        Assert.Equal("Even More", form.LinkLabel1.Text)
        Assert.Equal("https://feed.example/more", form.LinkLabel1.Links(0).LinkData)
    End Sub

    <Fact>
    Public Sub FeedOfManyEntriesReadsLastOneWithoutLineFeed()
        ' Here [EOF] is on the first line, and the last entry has no trailing line feed; 1 header
        ' + 120 channels = 121 rows.
        Dim feed As String = "*** Pick ***,[EOF]"
        For i As Integer = 1 To 120
            feed &= vbLf & "Channel " & i & ",http://feed.example/" & i & ".asx"
        Next
        ShowForm(feed)
        Assert.Equal(121, Rows().Length)
        form.ListBox1.SelectedIndex = 120
        Assert.Equal("http://feed.example/120.asx", form.AxWindowsMediaPlayer1.URL)
    End Sub

    <Fact>
    Public Sub FeedWithoutEofKeepsBuiltInList()
        ' Without an [EOF] marker the feed is ignored, and the twelve built-in rows stay.
        ShowForm("Alpha,http://feed.example/a.asx" & vbLf)
        Assert.Equal(12, Rows().Length)
    End Sub

    <Fact>
    Public Sub ClickInPromoTextHitsPromoLink()
        ShowForm()
        Dim pointInLink As MethodInfo = GetType(LinkLabel).GetMethod("PointInLink", BindingFlags.Instance Or BindingFlags.NonPublic)
        ' x = 5 at half the height lands at the start of the label text.
        Dim link As LinkLabel.Link = CType(pointInLink.Invoke(form.LinkLabel1, {5, form.LinkLabel1.Height \ 2}), LinkLabel.Link)
        Assert.Equal("http://www.tvoffer.example/pctv.html", link?.LinkData)
    End Sub

    <Fact>
    Public Sub NonWebLinkStopsPlayerAndLaunchesNothing()
        ShowForm()
        form.ListBox1.SelectedIndex = 2
        Dim onLinkClicked As MethodInfo = GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic)
        ' Calling the non-public OnLinkClicked raises LinkClicked as a real click would.
        onLinkClicked.Invoke(form.LinkLabel1, {New LinkLabelLinkClickedEventArgs(New LinkLabel.Link(0, 4, "file:///etc/hosts"))})
        Assert.Equal("", form.AxWindowsMediaPlayer1.URL)
    End Sub
End Class
