' Builds a TV viewer form. Loading fills ListBox1 with channel names and stores each stream URL in
' the channels array at the same index. It then tries to replace both from a downloaded list.
' Selecting a row hands that index's URL to the embedded media player, and the player's status
' changes toggle the placeholder picture and the full-screen button. A "[LINK]" entry in the
' downloaded list retargets the link label.
Imports System.Net
Imports System.IO
Public Class Form1
    ''' <summary>
    ''' Index-aligned with the ListBox1 rows; starts with slots 0 through 100 and is grown during
    ''' loading when needed.
    ''' </summary>
    Dim channels(100) As String
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim sbuf As String = ""
        Dim entryName As String = ""
        Dim entryURL As String = ""
        Dim xc As Integer
        Dim xc2 As Integer
        xc = 0
        xc2 = 0
        LinkLabel1.Text = "How About 3,000 More Channels?"
        LinkLabel1.Links.Add(0, LinkLabel1.Text.Length, "http://www.tvoffer.example/pctv.html")
        ListBox1.Items.Add("*** Select Channel ***")
        ' Row 0 is the prompt row, so its slot stays empty and selection ignores index 0.
        channels(xc) = ""

        ListBox1.Items.Add("Baseball channel")
        xc += 1
        channels(xc) = "http://www.tvoffer.example/tvoffer/asx/1424.asx?tid=0"

        ListBox1.Items.Add("BBC News")
        xc += 1
        channels(xc) = "http://www.tvoffer.example/tvoffer/asx/bbcnews.asx?tid=0"

        ListBox1.Items.Add("Bloomberg US")
        xc += 1
        channels(xc) = "http://www.tvoffer.example/tvoffer/asx/1574.asx?tid=0"

        ListBox1.Items.Add("CBS WKYT CH 27")
        xc += 1
        channels(xc) = "http://www.tvoffer.example/tvoffer/asx/cbs27.asx?tid=0"


        ListBox1.Items.Add("ESPN")
        xc += 1
        channels(xc) = "http://www.tvoffer.example/tvoffer/asx/espn.asx?tid=0"

        ListBox1.Items.Add("Fox 8 New Orleans")
        xc += 1
        channels(xc) = "http://www.tvoffer.example/tvoffer/asx/fox8.asx?tid=0"

        ListBox1.Items.Add("MTV Live")
        xc += 1
        channels(xc) = "http://www.tvoffer.example/tvoffer/asx/mtv.asx?tid=0"

        ListBox1.Items.Add("NBC 4 Los Angeles")
        xc += 1
        channels(xc) = "http://www.tvoffer.example/tvoffer/asx/nbc4.asx?tid=0"

        ListBox1.Items.Add("NASA TV")
        xc += 1
        channels(xc) = "http://www.nasa.gov/55644main_NASATV_Windows.asx"

        ListBox1.Items.Add("NBC News Headlines")
        xc += 1
        channels(xc) = "http://msnbc.wmod.llnwd.net/a275/e1/video/100/vh.asf"

        ListBox1.Items.Add("*** 3,000 More Channels ***")
        xc += 1
        channels(xc) = "3000more"


        ' FetchURL returns Nothing on any failure, InStr then gives 0, and the built-in list stays
        ' in place.
        sbuf = FetchURL("http://www.channelfeed.example/channels.txt?tid=1")

        If InStr(sbuf, "[EOF]") = 0 Then
            Exit Sub
        End If

        ' From here rows and slots are rewritten from index 0 through xc2; slots beyond the
        ' downloaded count keep their built-in URLs.
        ListBox1.Items.Clear()
nextchan:

        xc = InStr(sbuf, ",")
        If xc = 0 Then Exit Sub
        entryName = Microsoft.VisualBasic.Left(sbuf, xc - 1)
        sbuf = Mid(sbuf, xc + 1)

        xc = InStr(sbuf, Chr(10))
        ' A final entry without a line feed takes the rest of the buffer, and Mid past the end
        ' leaves sbuf empty.
        If xc = 0 Then xc = Len(sbuf) + 1
        entryURL = Microsoft.VisualBasic.Left(sbuf, xc - 1)
        sbuf = Mid(sbuf, xc + 1)
        ' A [LINK] entry ends parsing, so entries after it are never read.
        If InStr(entryName, "[LINK]") <> 0 Then GoTo newsitelink

        If xc2 > UBound(channels) Then
            ' Grows the array one slot at a time so xc2 stays a valid index.
            ReDim Preserve channels(xc2)
        End If

        ListBox1.Items.Add(Trim(entryName))
        channels(xc2) = Trim(entryURL)

        xc2 += 1
        GoTo nextchan
newsitelink:
        ' Drops the six characters of "[LINK]", which presumes the marker opens the name.
        entryName = Mid(entryName, 7)
        LinkLabel1.Text = entryName
        LinkLabel1.Links.Clear()
        LinkLabel1.Links.Add(0, LinkLabel1.Text.Length, entryURL)

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Clearing the URL stops playback before the link is opened.
        Me.AxWindowsMediaPlayer1.URL = ""
        Dim linkTarget As String = e.Link.LinkData.ToString
        ' Only http and https targets are passed to Process.Start.
        If linkTarget.StartsWith("http://", StringComparison.OrdinalIgnoreCase) OrElse linkTarget.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then
            System.Diagnostics.Process.Start(linkTarget)
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        MsgBox("To Exit Full Screen Mode - Press ALT-ENTER or Right Click on the Picture and Select Exit Full Screen", , "PC-TV Free TV Viewer")
        Try
            ' Any exception the player raises here is swallowed.
            AxWindowsMediaPlayer1.fullScreen = True
        Catch ex As Exception
        End Try
    End Sub
    Private Sub AxWindowsMediaPlayer1_StatusChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxWindowsMediaPlayer1.StatusChange
        Dim playerStatus As String = AxWindowsMediaPlayer1.status


        ' Case-insensitive match: any status text containing "Playing" or "stop" hides the
        ' placeholder and enables full screen, and every other status shows the placeholder.
        If (InStr(playerStatus, "Playing", CompareMethod.Text) <> 0) Or (InStr(playerStatus, "stop", CompareMethod.Text) <> 0) Then
            PictureBox1.Visible = False
            Label1.Visible = False
            Button1.Enabled = True
        Else
            PictureBox1.Visible = True
            Label1.Visible = True
            Button1.Enabled = False
        End If
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim channelIndex As Integer = ListBox1.SelectedIndex
        ' Ignores -1 (no selection) and the prompt row 0.
        If channelIndex <= 0 Then Exit Sub

        ' The "3000more" row has no stream.
        If channels(channelIndex) = "3000more" Then
            Exit Sub
        End If
        AxWindowsMediaPlayer1.URL = channels(channelIndex)
    End Sub

    Public Function FetchURL(ByVal SomeURL As String) As String
        Dim MyHTTPWReq As System.Net.HttpWebRequest
        Dim MyData As String = Nothing

        Try
            MyHTTPWReq = WebRequest.Create(SomeURL) ' Create the request.  
            ' Asks for the connection to close after this single request.
            MyHTTPWReq.KeepAlive = False

            Using theResponse As HttpWebResponse = DirectCast(MyHTTPWReq.GetResponse(), HttpWebResponse)

                Using theReader As New StreamReader(theResponse.GetResponseStream)

                    MyData = theReader.ReadToEnd()
                End Using
            End Using
        Catch ex As Exception
        End Try

        ' Nothing if creating, sending or reading the request threw.
        Return MyData
    End Function

End Class
