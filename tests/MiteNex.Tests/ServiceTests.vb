Imports System.Drawing
Imports System.IO
Imports System.Linq
Imports System.Net
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The jobs that talk to the service, with the stand-in's data: PokerStars and 888 from the API, PartyPoker from the partner feed
Public Class ServiceTests
    Inherits Ui

    ''' <summary>
    ''' Starts the program and fills only the password, then switches to the main tab. The email
    ''' field keeps the one the form starts with, which users.txt knows, so the checks below sign in
    ''' with it.
    ''' </summary>
    Private Function SignedIn(Optional password As String = "secret") As Form1
        Dim f As Form1 = Start()
        Run(Sub()
                f.TextBox2.Text = password
                f.TabControl1.SelectedTab = f.Main
            End Sub)
        Return f
    End Function

    ''' <summary>
    ''' Gives each row as its room name, with "+" added when its download box is ticked. With
    ''' visibleOnly False, hidden rows are listed too, so a row gone from the grid can be told from
    ''' one that is only hidden.
    ''' </summary>
    Private Shared Function Rooms(f As Form1, Optional visibleOnly As Boolean = True) As String()
        Return Run(Function() f.DGV.Rows.Cast(Of DataGridViewRow).
            Where(Function(r) r.Visible OrElse Not visibleOnly).
            Select(Function(r) CStr(r.Cells("FullRoom").Value) & If(CBool(r.Cells("cdwn").Value), "+", "")).ToArray())
    End Function

    ''' <summary>
    ''' Gives a path under the test folder's Handhistories, where the downloaded archives end up.
    ''' </summary>
    Private Function Hh(ParamArray parts As String()) As String
        Return Path.Combine({Folder, "Handhistories"}.Concat(parts).ToArray())
    End Function

    ' Download selected, up to the re-check that ends it
    Private Sub Download(f As Form1, Optional recheck As String = "No new hands yet.")
        Run(Sub() f.Button7.PerformClick())
        ' Waits until the download timer is off and the log's last line is the re-check's result.
        ' That result is passed in because a row left out makes the re-check report new hands
        ' instead.
        WaitFor(Function() Not f.tmdown.Enabled AndAlso f.tblog.Text.EndsWith(recheck & vbCrLf))
    End Sub

    <Fact>
    Public Sub CheckNewHandsListsApiAndFeed_WrongPasswordOrEmailWarns()
        Dim f As Form1 = SignedIn()
        Run(Sub() f.Button6.PerformClick())
        ' Rows come in the API's order, then the feed's. The archive folders are sorted by name,
        ' so the 888 folder comes before the PS one, and every row starts ticked.
        Assert.Equal({"888+", "PokerStars+", "PartyPoker+"}, Rooms(f))
        ' The stake is the archive name's limit field with its dash made a slash, so 0.25-0.50
        ' gives 0.25/0.50.
        Assert.Equal({"0.25/0.50", "1/2"}, Run(Function() {f.DGV.Rows(1).Cells("stak").Value, f.DGV.Rows(2).Cells("stak").Value}))
        Assert.Equal("05", Run(Function() f.DGV.Rows(1).Cells("amh").Value))
        Assert.Equal("", Run(Function() f.Labwarn.Text))

        Run(Sub() f.TextBox2.Text = "wrong")
        ' The service answers Error: Password incorrect, which the program shows as a warning on a
        ' salmon background.
        Run(Sub() f.chcknewh.PerformClick())
        Assert.StartsWith("Password incorrect!", Run(Function() f.Labwarn.Text))
        Assert.Equal(Color.LightSalmon.ToArgb(), Run(Function() f.Labwarn.BackColor.ToArgb()))

        ' An email missing from users.txt gets Error: User not found. Button6 and chcknewh both
        ' run the check.
        Run(Sub() f.TextBox1.Text = "nobody@example.dot")
        Run(Sub() f.Button6.PerformClick())
        Assert.StartsWith("User not found!", Run(Function() f.Labwarn.Text))
    End Sub

    <Fact>
    Public Sub DownloadSelectedUnzipsIntoRoomFoldersAndMovesArchives()
        Dim f As Form1 = SignedIn()
        Run(Sub() f.Button6.PerformClick())
        ' All three rows are ticked, so everything is fetched and the re-check finds nothing new.
        Download(f)
        ' Files unzip into the room's folder. In the PS one, the file whose name starts CAP_ goes
        ' to CAP and the other to nonCAP.
        Assert.True(File.Exists(Hh("PS", "CAP", "CAP_Alpha.txt")))
        Assert.True(File.Exists(Hh("PS", "nonCAP", "Beta.txt")))
        Assert.True(File.Exists(Hh("888", "Gamma.txt")))
        Assert.True(File.Exists(Hh("PTY", "Delta.txt")))
        ' Archives are kept in Old_archives without the date field the served names carry, so
        ' 888_THNL_FR_0.50-1_20261213.zip is saved as 888_THNL_FR_0.50-1.zip.
        Assert.Equal({"888_THNL_FR_0.50-1.zip", "PS_THNL_SH_0.25-0.50.zip", "PTY_THFL_SH_1-2.zip"},
                     Directory.GetFiles(Path.Combine(Folder, "Old_archives")).Select(Function(p) Path.GetFileName(p)).OrderBy(Function(n) n).ToArray())
        ' Nothing is left loose in Handhistories itself, and the downloaded rows no longer show.
        Assert.Empty(Directory.GetFiles(Hh()))
        Assert.Empty(Rooms(f))
        Assert.Contains("Unzip successful", Run(Function() f.tblog.Text))
    End Sub

    <Fact>
    Public Sub DownloadAfterABoxWasClickedListsWhatWasLeftOut()
        Dim f As Form1 = SignedIn()
        Run(Sub()
                f.Button6.PerformClick()
                ' Makes the box's cell current before changing it, as a mouse click on the box
                ' would.
                f.DGV.CurrentCell = f.DGV.Rows(1).Cells("cdwn")
                f.DGV.Rows(1).Cells("cdwn").Value = False
            End Sub)
        ' The PS archive is left out, so the re-check still sees it, reports new hands and lists
        ' its row ticked again.
        Download(f, "New hands available.")
        Assert.Equal({"PokerStars+"}, Rooms(f))
        Assert.True(File.Exists(Hh("888", "Gamma.txt")))
        Assert.True(File.Exists(Hh("PTY", "Delta.txt")))
    End Sub

    <Fact>
    Public Sub DownloadWithDeleteAndFolderPerArchive()
        Dim f As Form1 = SignedIn()
        Run(Sub()
                ' With delong on, each archive is deleted after unzipping, so no Old_archives
                ' folder is made. CheckBox1 gives each archive its own folder, named as the saved
                ' archive, under the room's folder.
                f.delong.Checked = True
                f.CheckBox1.Checked = True
                f.Button6.PerformClick()
            End Sub)
        Download(f)
        Assert.True(File.Exists(Hh("PS", "PS_THNL_SH_0.25-0.50", "CAP", "CAP_Alpha.txt")))
        Assert.True(File.Exists(Hh("888", "888_THNL_FR_0.50-1", "Gamma.txt")))
        Assert.Empty(Directory.GetFiles(Hh()))
        Assert.False(Directory.Exists(Path.Combine(Folder, "Old_archives")))
    End Sub

    ' Check all and Check new hands pressed while the first archive is on its way leave the row it ends on
    <Fact>
    Public Sub CheckingWhileDownloadingKeepsTheDownloadedRow()
        Dim f As Form1 = SignedIn()
        Run(Sub()
                f.Button6.PerformClick()
                ' Fires the download timer's tick once, through the protected OnTick, so the first
                ' archive is on its way when Button3 and chcknewh are pressed in the same call.
                GetType(Timer).GetMethod("OnTick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f.tmdown, {EventArgs.Empty})
                f.Button3.PerformClick()
                f.chcknewh.PerformClick()
            End Sub)
        Download(f)
        Assert.True(File.Exists(Hh("888", "Gamma.txt")))
        ' The later check must not end the running download with a failure.
        Assert.DoesNotContain("failed", Run(Function() f.tblog.Text))
    End Sub

    ' A feed record of a room the program has no folder for is listed, not a crash of the check
    <Fact>
    Public Sub FeedRoomWithNoFolderIsListed()
        ' Builds this test's own data folder. It has an empty archives folder, so the API answers
        ' empty, the copied users and version files, and one feed record.
        Dim data As String = Directory.CreateDirectory(Path.Combine(Folder, "data", "archives")).Parent.FullName
        For Each name As String In {"users.txt", "version.txt"}
            File.Copy(Path.Combine(Root, "stubs", "Server", "data", name), Path.Combine(data, name))
        Next
        ' Field 4 of the record is the file name that the feed checks against the download counts.
        File.WriteAllText(Path.Combine(data, "partner.txt"), "10;16;1;2;ONS_THNL_SH_1-2_20261212.zip;2026-12-12")
        ' Starts a second service on a free port and points the proxy at it, in place of the one
        ' the base class set up.
        Dim feed As New Stubs.Server(0, data, Root)
        feed.Start()
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", feed.Port)
        Dim f As Form1 = SignedIn()
        Run(Sub() f.Button6.PerformClick())
        ' The row has an empty room name but is still listed and ticked.
        Assert.Equal({"+"}, Rooms(f))
        Assert.Equal("1/2", Run(Function() f.DGV.Rows(0).Cells("stak").Value))
    End Sub

    <Fact>
    Public Sub StopAbortsTheDownloads()
        Dim f As Form1 = SignedIn()
        Run(Sub() f.Button5.PerformClick()) ' nothing to stop yet: before a check, then before a download
        Run(Sub() f.Button6.PerformClick())
        Run(Sub() f.Button5.PerformClick())
        Run(Sub() f.Button7.PerformClick())
        ' A status in the first row shows its download has started, so the stop hits it mid-way.
        WaitFor(Function() CStr(f.DGV.Rows(0).Cells("status").Value) <> "")
        Run(Sub() f.Button5.PerformClick())
        Assert.Contains("888_THNL_FR_0.50-1.zip - Download abort by user", Run(Function() f.tblog.Text))
        Assert.False(Run(Function() f.tmdown.Enabled))
        ' Gives any work still under way time to show before the checks. The other two rows must
        ' stay listed and ticked, and nothing of the PS archive may reach disk.
        Threading.Thread.Sleep(2500)
        Assert.Equal({"PokerStars+", "PartyPoker+"}, Rooms(f))
        Assert.False(File.Exists(Hh("PS_THNL_SH_0.25-0.50.zip")))
        Assert.False(Directory.Exists(Hh("PS", "CAP")))
    End Sub

    <Fact>
    Public Sub CheckAllAndUncheckAll()
        Dim f As Form1 = SignedIn()
        Run(Sub() f.Button6.PerformClick())
        ' Button4 clears every box and Button3 ticks them all again.
        Run(Sub() f.Button4.PerformClick())
        Assert.Equal({"888", "PokerStars", "PartyPoker"}, Rooms(f))
        Run(Sub() f.Button3.PerformClick())
        Assert.Equal({"888+", "PokerStars+", "PartyPoker+"}, Rooms(f))
    End Sub

    <Fact>
    Public Sub ShowDownloadedShowsRowsDownloadedFewerThanFourTimes()
        ' Fetches through the default proxy so the service counts them. The 888 archive is fetched
        ' four times and the PS one three times, both for the email the program signs in with.
        Using web As New WebClient
            For i As Integer = 1 To 4
                web.DownloadData("http://downloads.example/dl.php?f=888_THNL_FR_0.50-1_20261213.zip&id=example@example.dot")
                If i < 4 Then web.DownloadData("http://downloads.example/dl.php?f=PS_THNL_SH_0.25-0.50_20261213.zip&id=example@example.dot")
            Next
        End Using
        Dim f As Form1 = SignedIn()
        Run(Sub()
                f.cunzong.Checked = False
                f.Button6.PerformClick()
            End Sub)
        ' Counting hidden rows too, the 888 archive at four downloads is not listed at all. The PS
        ' one at three is listed unticked, and the feed's untouched record stays ticked.
        Assert.Equal({"PokerStars", "PartyPoker+"}, Rooms(f, False))
        Download(f)
        ' With cunzong off, the PTY archive stays zipped in Handhistories.
        Assert.True(File.Exists(Hh("PTY_THFL_SH_1-2.zip")))
        Assert.False(Directory.Exists(Hh("PTY", "Delta.txt")))
        Assert.Empty(Rooms(f))

        ' Button8 brings back the PS row as read-only, and Button3 then leaves it unticked.
        Run(Sub() f.Button8.PerformClick())
        Assert.Equal({"PokerStars"}, Rooms(f))
        Assert.True(Run(Function() f.DGV.Rows(0).ReadOnly))
        Run(Sub() f.Button3.PerformClick())
        Assert.Equal({"PokerStars"}, Rooms(f))
    End Sub

    <Fact>
    Public Sub AutoCheckDownloadsAtOnceAndEveryHour()
        Dim f As Form1 = SignedIn()
        ' Ticking CheckBox2 starts the apl timer, and a check and download follow with no click.
        Run(Sub() f.CheckBox2.Checked = True)
        Assert.True(Run(Function() f.apl.Enabled))
        WaitFor(Function() File.Exists(Hh("PTY", "Delta.txt")) AndAlso Not f.tmdown.Enabled)
        Assert.True(File.Exists(Hh("888", "Gamma.txt")))
        Run(Sub() f.CheckBox2.Checked = False)
        Assert.False(Run(Function() f.apl.Enabled))
    End Sub
End Class
