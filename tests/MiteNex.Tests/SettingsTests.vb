Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Settings kept in loader.ini, folders opened in Explorer (the stand-in on PATH), and the tray
Public Class SettingsTests
    Inherits Ui

    ' Clicks a button cell of the rooms grid, as the mouse does
    Private Shared Sub ClickCell(f As Form1, column As String, row As Integer)
        Dim args As New DataGridViewCellEventArgs(f.DGO.Columns(column).Index, row)
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f.DGO, {args})
    End Sub

    ' Posts a click that opens the folder dialog, then presses its OK on the folder it was opened on
    Private Shared Sub ChangeFolder(click As Action)
        Post(click)
        WaitFor(Function() Application.OpenForms.Cast(Of Form).Any(Function(w) Not TypeOf w Is Form1))
        Run(Sub()
                Dim dialog As Form = Application.OpenForms.Cast(Of Form).First(Function(w) Not TypeOf w Is Form1)
                dialog.AcceptButton.PerformClick()
            End Sub)
        WaitFor(Function() Application.OpenForms.Cast(Of Form).All(Function(w) TypeOf w Is Form1))
    End Sub

    <Fact>
    Public Sub SettingsAreKeptForTheNextStart()
        Dim rooms As String = Directory.CreateDirectory(Path.Combine(Folder, "stars")).FullName
        Dim archives As String = Directory.CreateDirectory(Path.Combine(Folder, "zips")).FullName
        Dim f As Form1 = Start()
        Run(Sub()
                f.TextBox1.Text = "player@example.dot"
                f.TextBox2.Text = "secret"
                f.cunzong.Checked = False
                f.DGO.Rows(3).Cells("tbpath").Value = rooms
            End Sub)
        ChangeFolder(Sub() ClickCell(f, "btchange", 3))
        Run(Sub() f.tboldarh.Text = archives)
        ChangeFolder(Sub() f.Button35.PerformClick())
        Run(Sub() f.delong.Checked = True)
        Close(f)

        f = Start()
        Assert.Equal({"player@example.dot", "secret", rooms, archives},
                     Run(Function() {f.TextBox1.Text, f.TextBox2.Text, f.DGO.Rows(3).Cells("tbpath").Value, f.tboldarh.Text}))
        Assert.False(Run(Function() f.cunzong.Checked))
        Assert.True(Run(Function() f.delong.Checked))
        Assert.False(Run(Function() f.RadioButton2.Checked))
    End Sub

    ' The command lines of the running Explorer stand-ins, by process id
    Private Shared Function Explorers() As Dictionary(Of Integer, String)
        Dim found As New Dictionary(Of Integer, String)
        For Each dir As String In Directory.GetDirectories("/proc")
            Dim id As Integer
            If Not Integer.TryParse(Path.GetFileName(dir), id) Then Continue For
            Try
                Dim line As String = File.ReadAllText(Path.Combine(dir, "cmdline")).Replace(ChrW(0), " ")
                If line.Contains("explorer.exe") Then found(id) = line
            Catch ex As IOException
            End Try
        Next
        Return found
    End Function

    <Fact>
    Public Sub OpenStartsExplorerOnTheFolder()
        Environment.SetEnvironmentVariable("PATH", Path.Combine(Root, "stubs") & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim f As Form1 = Start()
        Run(Sub() ClickCell(f, "btopen", 2))
        Run(Sub() f.Button34.PerformClick())
        For Each opened As String In {Path.Combine(Folder, "Handhistories", "888"), Path.Combine(Folder, "Old_archives")}
            WaitFor(Function() Explorers().Values.Any(Function(line) line.EndsWith("explorer.exe " & opened & " ")))
        Next
        For Each id As Integer In Explorers().Keys
            Diagnostics.Process.GetProcessById(id).Kill()
        Next
    End Sub

    ' What xdotool prints
    Private Shared Function Xdotool(arguments As String) As String
        Dim start As New Diagnostics.ProcessStartInfo("xdotool", arguments)
        start.UseShellExecute = False
        start.RedirectStandardOutput = True
        Using run As Diagnostics.Process = Diagnostics.Process.Start(start)
            Dim printed As String = run.StandardOutput.ReadToEnd()
            run.WaitForExit()
            Return printed.Trim()
        End Using
    End Function

    ' The program itself, minimised by the window manager (fluxbox) as its button does, then brought back by a
    ' double-click on its icon in fluxbox's tray, the bottom right corner. The tray menu's Show runs the same lines.
    <Fact>
    Public Sub MinimisingHidesToTheTray_DoubleClickRestoresIt()
        Dim start As New Diagnostics.ProcessStartInfo("mono", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MiteNex.exe"))
        start.UseShellExecute = False
        start.WorkingDirectory = Folder
        Dim program As Diagnostics.Process = Diagnostics.Process.Start(start)
        Try
            Dim window As String = "search --onlyvisible --name ""^MiteNex v1.2$"""
            Xdotool("search --sync --onlyvisible --name ""^MiteNex v1.2$"" windowminimize")
            WaitFor(Function() Xdotool(window) = "" AndAlso File.Exists(Path.Combine(Folder, "loader.ini")))
            Threading.Thread.Sleep(3000) ' the time a user takes to reach the tray
            Dim screen As String() = Xdotool("getdisplaygeometry").Split(" "c)
            Xdotool("mousemove " & (CInt(screen(0)) - 10) & " " & (CInt(screen(1)) - 10) & " click --repeat 2 --delay 80 1")
            WaitFor(Function() Xdotool(window) <> "")
        Finally
            program.Kill()
        End Try
    End Sub
End Class
