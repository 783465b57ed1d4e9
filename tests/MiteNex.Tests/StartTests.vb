Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Windows.Forms
Imports Xunit

Public Class StartTests
    Inherits Ui

    <Fact>
    Public Sub FirstStartCreatesRoomFoldersAndIni_NextStartReadsIt()
        ' A MiteNex.old next to the executable is removed after start. WaitFor is used below since
        ' it need not be gone at once.
        Dim old As String = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "MiteNex.old")
        File.WriteAllText(old, "left by an update")
        Dim f As Form1 = Start()
        ' A first start in an empty folder gives twelve room rows and a folder for each room code.
        Assert.Equal(12, Run(Function() f.DGO.Rows.Count))
        For Each room As String In "PTY IPN 888 PS PSZ ONG ONS FTP MCG PSF PSE PSI".Split(" "c)
            Assert.True(Directory.Exists(Path.Combine(Folder, "Handhistories", room)), room)
        Next
        Dim ini As String() = File.ReadAllLines(Path.Combine(Folder, "loader.ini"))
        ' The ini is written with 19 lines, with the PS folder path on the sixth.
        Assert.Equal(19, ini.Length)
        Assert.Equal(Path.Combine(Folder, "Handhistories", "PS"), ini(5))
        WaitFor(Function() Not File.Exists(old))
        Close(f)

        ' The ini's first line is the email, so changing it shows on the next start.
        ini(0) = "player@example.dot"
        File.WriteAllLines(Path.Combine(Folder, "loader.ini"), ini)
        f = Start()
        Assert.Equal("player@example.dot", Run(Function() f.TextBox1.Text))
    End Sub

    <Fact>
    Public Sub IniShorterThan17LinesIsWrittenAnew()
        ' Three lines is under 17, so the ini is written anew with defaults and the form shows its
        ' starting email.
        File.WriteAllLines(Path.Combine(Folder, "loader.ini"), {"player@example.dot", "secret", "/nowhere"})
        Dim f As Form1 = Start()
        Assert.Equal("example@example.dot", Run(Function() f.TextBox1.Text))
        Assert.Equal(19, File.ReadAllLines(Path.Combine(Folder, "loader.ini")).Length)
    End Sub

    <Fact>
    Public Sub NewerVersionShowsBannerAndEnablesUpdate_NoAnswerShowsNone()
        Dim f As Form1 = Start()
        Assert.Contains("New version of MiteNex", Run(Function() f.Lver.Text))
        Assert.True(Run(Function() f.Button9.Enabled))
        Close(f)

        ' Moves the proxy off the test service, so the version check gets no answer and neither
        ' the banner nor the update button shows.
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", 9)
        f = Start()
        Assert.Equal("", Run(Function() f.Lver.Text))
        Assert.False(Run(Function() f.Button9.Enabled))
    End Sub
End Class
