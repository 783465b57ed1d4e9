Imports System.Security.Cryptography
Imports System.Text
Imports System.IO
Imports System.Threading

Imports ICSharpCode
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core

Imports System.Net
Imports System.ComponentModel

Public Class Form1
    ''' <summary>
    ''' Not referenced by any code in this class.
    ''' </summary>
    Dim ur As String
    Dim urd As String
    ''' <summary>
    ''' Acts as a gate with two uses. While 0, savini writes nothing, so controls filled during
    ''' startup cannot overwrite loader.ini. It is also 0 while a download runs, so tmdown_Tick
    ''' starts nothing until the completed handler sets it back to 1.
    ''' </summary>
    Dim ready As Integer
    ''' <summary>
    ''' Counts down apl timer ticks between automatic checks. At 0, apl_Tick starts a new check and
    ''' reloads it to 60.
    ''' </summary>
    Dim tmr As Integer
    ''' <summary>
    ''' Working directory captured at load. It is the base for loader.ini, the Handhistories tree
    ''' and the default folder for old archives.
    ''' </summary>
    Dim ptch As String
    Dim usreml As String
    Dim ver As String
    Dim checkResult As String
    ''' <summary>
    ''' Full room names, aligned by index with rsn. Entry j of each array describes the same room,
    ''' so both arrays must keep the same length and order.
    ''' </summary>
    Private rfn As String() = "PartyPoker|Ipoker|888|PokerStars|PS ZOOM|Ongame|Ong. Strobe|FullTilt|MicroGaming|PokerStars.fr|PokerStars.es|PokerStars.it".Split("|")
    ''' <summary>
    ''' Short room codes. They name the default Handhistories subfolders and fill the Room cells.
    ''' Looking a code up here gives the index into rfn for the FullRoom cell.
    ''' </summary>
    Private rsn As String() = "PTY|IPN|888|PS|PSZ|ONG|ONS|FTP|MCG|PSF|PSE|PSI".Split("|")
    ''' <summary>
    ''' Row shared across handlers. Form1_Load uses it while building DGO. tmdown_Tick leaves it on
    ''' the row being downloaded, and the download handlers and unz then read that row's cells, so
    ''' it must not be reassigned while a download is running.
    ''' </summary>
    Dim currw As System.Windows.Forms.DataGridViewRow
    ''' <summary>
    ''' Raises the download completion and progress events handled below. chkupd also calls it
    ''' synchronously to fetch the version text.
    ''' </summary>
    Private WithEvents wc As New System.Net.WebClient

    ''' <summary>
    ''' Rewrites loader.ini in a fixed line order: email, password, one path per DGO row, the
    ''' old-archives folder, then four True/False flags. With 12 DGO rows the file has 19 lines, and
    ''' ldini reads it back in the same order.
    ''' </summary>
    Private Sub savini()
        ' Without this guard, the TextChanged and CheckedChanged events raised while ldini fills
        ' the controls would save a half-loaded file.
        If ready = 0 Then Return 'not save ini when load
        Dim s As String = TextBox1.Text & vbCrLf
        s &= TextBox2.Text & vbCrLf
        For i = 0 To DGO.Rows.Count - 1
            s = s + DGO.Rows(i).Cells("tbpath").Value + vbCrLf
        Next
        s = s + tboldarh.Text & vbCrLf
        s = s + cunzong.Checked.ToString & vbCrLf
        s = s + RadioButton2.Checked.ToString & vbCrLf
        s = s + delong.Checked.ToString & vbCrLf
        s = s + CheckBox2.Checked.ToString & vbCrLf
        File.WriteAllText(ptch & "\loader.ini", s)
        usreml = TextBox1.Text
    End Sub

    ''' <summary>
    ''' Reads loader.ini by position, so DGO must already hold its rows. The loop takes exactly one
    ''' path line per row.
    ''' </summary>
    Private Sub ldini()
        Dim i As Integer
        Dim ff As Integer = 0
        i = 0
        Dim lines As String() = File.ReadAllLines(ptch & "\loader.ini")
        TextBox1.Text = lines(i)
        i = i + 1
        TextBox2.Text = lines(i)
        i = i + 1
        For ff = 0 To DGO.Rows.Count - 1
            DGO.Rows(ff).Cells("tbpath").Value = lines(i)
            i = i + 1
        Next
        ' The old-archives line and the flags are read inside Try. A shorter file, or text that
        ' does not convert to Boolean, leaves the remaining controls at their defaults instead of
        ' failing the load.
        Try
            tboldarh.Text = lines(i)
            i = i + 1
            ' Each flag line is assigned through an implicit String-to-Boolean conversion, so
            ' "True" or "False" as written by savini load back unchanged.
            cunzong.Checked = lines(i)
            i = i + 1
            RadioButton2.Checked = lines(i)
            i = i + 1
            delong.Checked = lines(i)
            i = i + 1
            CheckBox2.Checked = lines(i)
            i = i + 1
        Catch ex As Exception
        End Try

    End Sub

    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        NotifyIcon1.Dispose()
    End Sub

    ''' <summary>
    ''' Runs on a worker thread and retries once per second until the leftover .old executable can
    ''' be deleted. That file can stay locked while the previous instance is still exiting after an
    ''' update.
    ''' </summary>
    Private Sub delold()
        Do
            Dim flpth As String = Path.GetDirectoryName(Application.ExecutablePath) & "\MiteNex.old"
            Try
                ' Deleting a file that no longer exists does not throw, so the loop also ends if
                ' the file disappears on its own.
                File.Delete(flpth)
            Catch ex As Exception
                Thread.Sleep(1000)
                Continue Do
            End Try
            Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' Builds the room grid and settles loader.ini. It loads the file if present, or creates
    ''' folders and writes defaults if not. It then picks the start tab, checks for a new version
    ''' and clears any leftover executable from an update.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rowColor As System.Drawing.Color = Drawing.Color.Silver
        ptch = Directory.GetCurrentDirectory
        Dim j As Short
        For j = 0 To rfn.Length - 1
            ' rowColor starts as Silver and flips before each row is added. Rows 0, 2, 4 end up
            ' Gainsboro and rows 1, 3, 5 Silver.
            If rowColor = Color.Gainsboro Then rowColor = Color.Silver Else rowColor = Color.Gainsboro
            DGO.Rows.Add()
            currw = DGO.Rows(DGO.Rows.Count - 1)
            currw.DefaultCellStyle.BackColor = rowColor
            currw.Cells("tbname").Value = rfn(j)
            ' The default unzip folder for each room is ptch\Handhistories\<code>; for code IPN
            ' that is ptch\Handhistories\IPN.
            currw.Cells("tbpath").Value = ptch & Path.DirectorySeparatorChar & "Handhistories" & Path.DirectorySeparatorChar & rsn(j)
            currw.Cells("btchange").Value = "Change"
            currw.Cells("btopen").Value = "Open"
        Next
        tboldarh.Text = ptch & Path.DirectorySeparatorChar & "Old_archives"
        ver = "1.2"
        urd = "http://www.partner.example/today2.php"
        If File.Exists(ptch & "\loader.ini") Then
            Dim nr As String() = File.ReadAllLines(ptch & "\loader.ini")
            ' An ini shorter than 17 lines is discarded. Seventeen lines cover email, password, 12
            ' paths, the archive folder, and the first two flags, the unzip and move options.
            ' Missing trailing flags are tolerated by ldini's Try block.
            If nr.Length < 17 Then File.Delete(ptch & "\loader.ini")
        End If
        If File.Exists(ptch & "\loader.ini") Then
            ldini()
        Else
            TextBox1.Text = "example@example.dot"
            Try
                For j = 0 To rfn.Length - 1
                    If Not Directory.Exists(ptch & "\Handhistories\" & rsn(j)) Then Directory.CreateDirectory(ptch & "\Handhistories\" & rsn(j))
                Next
            Catch ex As Exception

            End Try
            ' ready must be 1 before this savini call, or the guard would skip writing the new
            ' default file.
            ready = 1
            savini()
        End If
        ' An empty password sends the user to the Options tab first, because checks against the
        ' server need it.
        If TextBox2.Text.Length = 0 Then TabControl1.SelectedTab = Options Else TabControl1.SelectedTab = Main
        ready = 1
        chkupd() 'check new version
        Dim flpth As String = Path.GetDirectoryName(Application.ExecutablePath) & "\MiteNex.old"
        If File.Exists(flpth) Then
            Dim thrd As Object = New Thread(New ThreadStart(AddressOf delold))
            thrd.Start()
        End If
    End Sub

    Private Sub chkupd()
        Lver.BackColor = Color.Silver
        Lver.Text = ""
        Try
            Dim vr As String = wc.DownloadString("http://downloads.example/client/v")
            ' Val turns both strings into numbers, so a published "1.3" is greater than 1.2 and
            ' enables the Update button. Any download failure is swallowed and leaves the label
            ' blank.
            If Val(vr) > Val(ver) Then
                Button9.Enabled = True
                Lver.BackColor = Color.MistyRose
                Lver.Text = "New version of MiteNex availible! For update push button 'Update' on options tab."
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Downloads upd.zip next to the executable and renames the running executable to
    ''' &lt;name&gt;.old, which frees its file name for the extracted copy. After extracting, it
    ''' starts the new executable and exits. On the next start, Form1_Load deletes MiteNex.old
    ''' through delold.
    ''' </summary>
    Private Sub upd()
        Dim pth As String = Path.GetDirectoryName(Application.ExecutablePath)
        Try
            My.Computer.Network.DownloadFile("http://downloads.example/client/upd.zip", pth & "\" & "upd.zip")
        Catch ex As Exception
            Exit Sub
        End Try
        Dim flpath As String = Application.ExecutablePath
        Dim flnm As String = Path.GetFileNameWithoutExtension(Application.ExecutablePath)
        ' RenameFile takes only the new file name, so the file stays in the same folder.
        ' MiteNex.exe becomes MiteNex.old, the name delold looks for.
        My.Computer.FileSystem.RenameFile(flpath, flnm & ".old")
        Try
            Dim fz As Object = New FastZip
            fz.ExtractZip(pth & "\" & "upd.zip", pth, Nothing)
            File.Delete(pth & "\" & "upd.zip")
        Catch ex As Exception
            tblog.Text = tblog.Text + DateTime.Now + vbTab + ex.Message + vbCrLf
            ' If extraction fails, the renamed copy is copied back over the original path so the
            ' program can still start, and the update is abandoned.
            File.Copy(pth & "\" & flnm & ".old", flpath, True)
            Exit Sub
        End Try
        System.Diagnostics.Process.Start(flpath)
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Second source of hands. A GET with the email as id returns semicolon-separated records of
    ''' six fields: limit index, room number, table-size index, game number, file name and date.
    ''' Matching rows are appended to DGV after those chknwhnds added.
    ''' </summary>
    Private Sub dealerchknwhnds()
        ' Maps the numeric limit index sent by the server to a stake label. Indices without an
        ' entry give an empty Stake cell.
        Dim itms(26) As String
        itms(4) = "0.05/0.10"
        itms(5) = "0.10/0.15"
        itms(6) = "0.10/0.20"
        itms(7) = "0.10/0.25"
        itms(8) = "0.25/0.50"
        itms(9) = "0.50/1"
        itms(10) = "1/2"
        itms(11) = "2/4"
        itms(12) = "3/6"
        itms(13) = "5/10"
        itms(14) = "10/20 + 15/30"
        itms(16) = "25/50"
        itms(18) = "50/100"
        itms(15) = "All above 15/30"
        ' Index 0, 1 or 2 from the server's table-size field picks HU, SH or FR.
        Dim size(4) As String
        size(0) = "HU"
        size(1) = "SH"
        size(2) = "FR"
        Dim game(4) As String
        game(1) = "FL"
        game(2) = "NL"
        game(3) = "PL"
        Dim gitms As String = ""
        Try
            Dim wr As HttpWebRequest = CType(WebRequest.Create(urd & "?id=" & System.Web.HttpUtility.UrlEncode(TextBox1.Text)), HttpWebRequest)
            wr.Method = "GET"
            wr.Timeout = 15000
            wr.UserAgent = "Mozilla/4.0 (compatible; MSIE 8.0; Windows NT 5.1; Trident/4.0; MRSPUTNIK 2, 3, 0, 305; .NET CLR 2.0.50727; .NET CLR 3.0.4506.2152; .NET CLR 3.5.30729; AskTbFXTV5/5.9.1.14019)"
            wr.Accept = "image/gif, image/x-xbitmap, image/jpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, */*"
            wr.ContentType = "application/x-www-form-urlencoded"
            wr.Headers.Add("Accept-Encoding", "deflate")
            wr.KeepAlive = True
            Dim rs As HttpWebResponse = CType(wr.GetResponse(), HttpWebResponse)
            Dim read As New System.IO.StreamReader(rs.GetResponseStream, System.Text.Encoding.GetEncoding(1251))
            gitms = read.ReadToEnd
            rs.Close()
        Catch ex As Exception
            tblog.Text = tblog.Text + DateTime.Now + vbTab + ex.Message + vbCrLf
        End Try
        checkResult = "No new hands yet."
        Dim itm As String() = gitms.Split(";")
        ' A reply without a full record, such as an empty one that splits to one element, adds no
        ' rows and leaves checkResult as "No new hands yet."
        If itm.Length > 4 Then
            If Labwarn.Text.Contains("Error: ") Then
                Labwarn.BackColor = Color.Silver
                Labwarn.Text = ""
            End If
            checkResult = "New hands available."
            ' The Step 5 plus the i += 1 at the loop's end gives a stride of 6, one record. With
            ' two records and a trailing ";" there are 13 items: i takes 0 and 6, then 12 exceeds
            ' Length - 2 = 11 and the loop stops.
            For i As Integer = 0 To itm.Length - 2 Step 5
                DGV.Rows.Add()
                currw = DGV.Rows(DGV.Rows.Count - 1)
                ' The link carries the file name in its f= parameter. tmdown_Tick recognises
                ' "dl.php?f=" and derives the local file name from that parameter.
                currw.Cells("link").Value = "http://downloads.example/dl.php?f=" & itm(i + 4) & "&id=" & System.Web.HttpUtility.UrlEncode(TextBox1.Text)
                currw.Cells("downcnt").Value = 0
                checkResult = "New hands available."
                currw.Cells("cdwn").Value = True
                DGV.FirstDisplayedScrollingRowIndex = DGV.RowCount - 1
                currw.Cells("tsze").Value = size(itm(i + 2))
                ' The game field is compared numerically: 5, 2 and 1 give PLO, THNL and THFL.
                ' Other numbers leave the Game cell empty.
                If itm(i + 3) = 5 Then currw.Cells("game").Value = "PLO"
                If itm(i + 3) = 2 Then currw.Cells("game").Value = "THNL"
                If itm(i + 3) = 1 Then currw.Cells("game").Value = "THFL"
                ' Each room number maps to one short code, written to both Room and drom. An
                ' unlisted number leaves Room empty, so the FullRoom lookup below finds nothing.
                If itm(i + 1) = "1" Then currw.Cells("Room").Value = "PTY" : currw.Cells("drom").Value = "PTY"
                If itm(i + 1) = "8192" Then currw.Cells("Room").Value = "888" : currw.Cells("drom").Value = "888"
                If itm(i + 1) = "2" Then currw.Cells("Room").Value = "FTP" : currw.Cells("drom").Value = "FTP"
                If itm(i + 1) = "4" Then currw.Cells("Room").Value = "IPN" : currw.Cells("drom").Value = "IPN"
                If itm(i + 1) = "8" Then currw.Cells("Room").Value = "PS" : currw.Cells("drom").Value = "PS"
                If itm(i + 1) = "256" Then currw.Cells("Room").Value = "PSI" : currw.Cells("drom").Value = "PSI"
                If itm(i + 1) = "512" Then currw.Cells("Room").Value = "PSF" : currw.Cells("drom").Value = "PSF"
                If itm(i + 1) = "4096" Then currw.Cells("Room").Value = "PSE" : currw.Cells("drom").Value = "PSE"
                If itm(i + 1) = "32768" Then currw.Cells("Room").Value = "PSZ" : currw.Cells("drom").Value = "PSZ"
                If itm(i + 1) = "262144" Then currw.Cells("Room").Value = "MCG" : currw.Cells("drom").Value = "MCG"
                If itm(i + 1) = "32" Then currw.Cells("Room").Value = "ONG" : currw.Cells("drom").Value = "ONG"
                If Array.IndexOf(rsn, currw.Cells("Room").Value) >= 0 Then currw.Cells("FullRoom").Value = rfn(Array.IndexOf(rsn, currw.Cells("Room").Value))
                ' The limit and size fields index itms and size through implicit String-to-Integer
                ' conversion.
                currw.Cells("stak").Value = itms(itm(i))
                currw.Cells("dte").Value = CDate(itm(i + 5)).ToShortDateString
                currw.Cells("amh").Value = "n/a"
                currw.Cells("flsze").Value = "n/a"
                currw.Cells("Unzaftr").Value = cunzong.Checked.ToString
                currw.Cells("dlte").Value = delong.Checked.ToString
                i += 1
            Next
            tblog.Text = tblog.Text + DateTime.Now + vbTab + checkResult + vbCrLf
            DGV.FirstDisplayedScrollingRowIndex = DGV.RowCount - 1
        End If
    End Sub

    ''' <summary>
    ''' Main check. It hashes the password, posts it with the email, rebuilds DGV from the reply,
    ''' shows login errors in Labwarn, then appends the rows from dealerchknwhnds. If a download is
    ''' running it does nothing, because tmdown_Tick calls it again once the queue empties.
    ''' </summary>
    Private Sub chknwhnds()
        If wc.IsBusy Then Return 'the running download ends with a check
        Dim pas As String = TextBox2.Text
        Dim md5Hasher As MD5 = MD5.Create()
        ' The password is MD5-hashed and written as 32 lowercase hex characters. That hex string
        ' plus the fixed suffix is hashed the same way again, and the second hex string is what
        ' gets posted.
        Dim byd() As Byte = md5Hasher.ComputeHash(Encoding.Default.GetBytes(pas))
        Dim byd2() As Byte

        Dim sb As New StringBuilder
        For i = 0 To byd.Length - 1
            sb.Append(byd(i).ToString("x2"))
        Next
        pas = sb.ToString
        byd2 = md5Hasher.ComputeHash(Encoding.Default.GetBytes(pas & "SALT_PLACEHOLDER"))

        Dim sb2 As New StringBuilder
        For i = 0 To byd2.Length - 1
            sb2.Append(byd2(i).ToString("x2"))
        Next
        pas = sb2.ToString

        Dim prms As String = "email=" & System.Web.HttpUtility.UrlEncode(TextBox1.Text.Replace(" ", "")) & "&password=" & pas
        Dim gitms As String = ""
        DGV.CurrentCell = Nothing
        ' Removing from the last index down keeps the indices still to be visited valid.
        ' CurrentCell is cleared first so no selected row is being removed.
        For i As Integer = DGV.Rows.Count - 1 To 0 Step -1
            DGV.Rows.Remove(DGV.Rows(i))
        Next
        tblog.Text = tblog.Text & DateTime.Now & vbTab & "Starting check new hands" & vbCrLf
        Try
            Dim wr As HttpWebRequest = CType(WebRequest.Create("http://downloads.example/api/downloader/"), HttpWebRequest)
            wr.Method = "POST"
            wr.Timeout = 15000
            wr.UserAgent = "Mozilla/4.0 (compatible; MSIE 8.0; Windows NT 5.1; Trident/4.0; MRSPUTNIK 2, 3, 0, 305; .NET CLR 2.0.50727; .NET CLR 3.0.4506.2152; .NET CLR 3.5.30729; AskTbFXTV5/5.9.1.14019)"
            wr.Accept = "image/gif, image/x-xbitmap, image/jpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, */*"
            wr.ContentType = "application/x-www-form-urlencoded"
            wr.Headers.Add("Accept-Encoding", " deflate")
            wr.KeepAlive = True
            ' The form body is encoded with code page 1251, and ContentLength must equal that byte
            ' count before the request stream is written.
            Dim byte1251() As Byte = System.Text.Encoding.GetEncoding(1251).GetBytes(prms)
            wr.ContentLength = byte1251.Length
            Using rqs As Stream = wr.GetRequestStream()
                rqs.Write(byte1251, 0, byte1251.Length)
            End Using
            Dim rs As HttpWebResponse = CType(wr.GetResponse(), HttpWebResponse)
            Dim read As New System.IO.StreamReader(rs.GetResponseStream, System.Text.Encoding.GetEncoding(1251))
            gitms = read.ReadToEnd
            rs.Close()
        Catch ex As Exception
            tblog.Text = tblog.Text + DateTime.Now + vbTab + ex.Message + vbCrLf
        End Try
        If gitms.Contains("empty") Then

        End If
        Labwarn.BackColor = Color.Silver
        Labwarn.Text = ""
        If gitms.Contains("Error: Password incorrect") Then
            Labwarn.BackColor = Color.LightSalmon
            Labwarn.Text = "Password incorrect!   Enter correct password"
        End If
        If gitms.Contains("Error: User not found") Then
            Labwarn.BackColor = Color.LightSalmon
            Labwarn.Text = "User not found!   Enter correct your registration email (not email for hands)"
        End If
        ' Bracket escapes become spaces. A key ending in an escaped closing bracket then reads
        ' "name =", which is why the field checks below look for a space before "=". Escaped
        ' slashes are restored so link values keep their paths.
        gitms = gitms.Replace("%5B", " ").Replace("%5D", " ").Replace("%2F", "/")
        Dim itm As String() = gitms.Split("&")
        checkResult = "No new hands yet."
        If itm.Length >= 9 Then
            Lver.BackColor = Color.Silver
            Lver.Text = ""
            tbmsg.Text = ""
            ' Records are 11 "&" fields. Offsets 1 to 4 hold game, room, limit and tables; 6 to 9
            ' hold file size, hand count, day and url; 10 holds the download count. With 22
            ' fields, i takes 0 and 11.
            For i As Integer = 0 To itm.Length - 11 Step 11
                Dim itm2 As String() = itm(i + 10).Split("=")
                ' The download count decides the row: 0 is shown and ticked for download, 1 or 2
                ' is hidden, 3 is hidden, read-only and greyed, and above 3 no row is added.
                If Val(itm2(1)) > 3 Then
                Else
                    DGV.Rows.Add()
                    currw = DGV.Rows(DGV.Rows.Count - 1)
                    currw.Cells("btn").Value = "Mark"
                    currw.Cells("downcnt").Value = itm2(1)  'if 2 mark downloaded - disable downloaded
                    If Val(itm2(1)) > 0 Then
                        currw.Visible = False
                    Else
                        checkResult = "New hands available."
                        currw.Cells("cdwn").Value = True
                        DGV.FirstDisplayedScrollingRowIndex = DGV.RowCount - 1
                    End If
                    If Val(itm2(1)) > 2 Then
                        currw.ReadOnly = True
                        currw.DefaultCellStyle.BackColor = Color.Gainsboro
                    End If
                    If itm(i + 9).Contains("url =") Then
                        currw.Cells("link").Value = System.Web.HttpUtility.UrlDecode(itm(i + 9).Split("=")(1))
                    End If
                    If itm(i + 2).Contains("room_id =") Then 'if need first_Room - change
                        currw.Cells("Room").Value = itm(i + 2).Split("=")(1)
                        'room description
                        currw.Cells("drom").Value = itm(i + 2).Split("=")(1)
                        If Array.IndexOf(rsn, currw.Cells("Room").Value) >= 0 Then currw.Cells("FullRoom").Value = rfn(Array.IndexOf(rsn, currw.Cells("Room").Value))
                    End If
                    If itm(i + 1).Contains("game_id =") Then
                        currw.Cells("game").Value = itm(i + 1).Split("=")(1)
                    End If
                    If itm(i + 4).Contains("tables =") Then
                        currw.Cells("tsze").Value = itm(i + 4).Split("=")(1).Replace("%2C", "")
                    End If
                    If itm(i + 3).Contains("limit_id =") Then
                        currw.Cells("stak").Value = itm(i + 3).Split("=")(1).Replace("%2B", "+")
                    End If
                    Dim unixEpoch As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
                    ' hands_day is seconds since the Unix epoch, so 86400 gives the day after the
                    ' epoch. Val returns 0 for a non-numeric value, so computing it before the
                    ' name check does not throw.
                    Dim hd As DateTime = unixEpoch.AddSeconds(Val(itm(i + 8).Split("=")(1)))
                    If itm(i + 8).Contains("hands_day =") Then
                        currw.Cells("dte").Value = hd.ToShortDateString
                    End If
                    If itm(i + 7).Contains("hands_num =") Then
                        ' The hand count is shown with digit grouping, so 12345 appears as 12,345
                        ' under a culture that groups with commas.
                        currw.Cells("amh").Value = Format(Val(itm(i + 7).Split("=")(1)), "0,0")
                    End If
                    If itm(i + 6).Contains("filesize =") Then
                        currw.Cells("flsze").Value = itm(i + 6).Split("=")(1)
                    End If
                    ' The unzip and delete options are copied onto each row when the list is
                    ' built.
                    currw.Cells("Unzaftr").Value = cunzong.Checked.ToString
                    currw.Cells("dlte").Value = delong.Checked.ToString
                End If
            Next
            tblog.Text = tblog.Text + DateTime.Now + vbTab + checkResult + vbCrLf
        End If
        dealerchknwhnds()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim dialog As FolderBrowserDialog = New FolderBrowserDialog
        dialog.Description = "Select the Folder for Ongame hands"
        Dim result As DialogResult = dialog.ShowDialog()
        If (result = DialogResult.OK) Then
        End If
    End Sub

    Private Sub cunzong_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cunzong.CheckedChanged
        savini()
    End Sub

    Private Sub delong_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles delong.CheckedChanged
        savini()
    End Sub

    Private Sub tonptch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        savini()
    End Sub

    Private Sub cunzipo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        savini()
    End Sub

    Private Sub delipo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        savini()
    End Sub

    Private Sub tipoptch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        savini()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        chknwhnds()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        savini()
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        savini()
    End Sub

    ''' <summary>
    ''' Reveals hidden rows, meaning the ones already downloaded, since every row added by chknwhnds
    ''' has a count below 4. It then scrolls to the last row.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        For Each rw As DataGridViewRow In DGV.Rows
            If Val(rw.Cells("downcnt").Value) < 4 Then rw.Visible = True
        Next
        If DGV.RowCount > 0 Then DGV.FirstDisplayedScrollingRowIndex = DGV.RowCount - 1
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Download starts
        tmdown.Enabled = True
    End Sub

    ''' <summary>
    ''' Extracts currw's downloaded zip into the folder of the DGO row whose name equals the row's
    ''' FullRoom. CheckBox1 adds a subfolder named after the zip, so hands.zip goes into &lt;room
    ''' folder&gt;\hands.
    ''' </summary>
    Private Sub unz()
        Dim zippedFileName As String = currw.Cells("dldfle").Value
        Dim OutputPath As String
        Dim Password As String
        For Each rw As DataGridViewRow In DGO.Rows
            If rw.Cells("tbname").Value = currw.Cells("FullRoom").Value Then OutputPath = rw.Cells("tbpath").Value : Exit For
        Next
        If CheckBox1.Checked Then OutputPath = OutputPath & Path.DirectorySeparatorChar & Path.GetFileNameWithoutExtension(zippedFileName)

        Dim zipstrm As ICSharpCode.SharpZipLib.Zip.ZipFile = Nothing
        Dim opth As String = OutputPath
        Try
            Dim fstrm As FileStream = File.OpenRead(zippedFileName)
            zipstrm = New ICSharpCode.SharpZipLib.Zip.ZipFile(fstrm)
            If Not String.IsNullOrEmpty(Password) Then
                zipstrm.Password = Password
            End If

            For Each zipEntry As ZipEntry In zipstrm
                ' Ignore directories
                If Not zipEntry.IsFile Then
                    Continue For
                End If
                Dim zFileNm As String = zipEntry.Name
                ' Entries with a rooted name or any ".." segment are skipped, so every file is
                ' written somewhere under the chosen output folder.
                If Path.IsPathRooted(zFileNm) OrElse Array.IndexOf(zFileNm.Split("/"c, "\"c), "..") >= 0 Then Continue For

                Dim buffer As Byte() = New Byte(4096 - 1) {}
                ' 4K is optimum
                Dim entryStrm As Stream = zipstrm.GetInputStream(zipEntry)

                ' For room code PS, each entry goes to CAP or nonCAP under the base folder saved
                ' in opth. OutputPath is reassigned per entry, which is why the base had to be
                ' kept separately.
                If currw.Cells("drom").Value.ToString = "PS" Then
                    If zFileNm.Contains("CAP_") Then
                        OutputPath = opth & "\CAP\"
                    Else
                        OutputPath = opth & "\nonCAP\"
                    End If
                End If


                ' Manipulate the output filename here as desired.
                If Not Directory.Exists(OutputPath) Then Directory.CreateDirectory(OutputPath)
                Dim fullOutputPath As String = Path.Combine(OutputPath, zFileNm)

                ' Entry names can contain subfolders, so the full target folder is created before
                ' the file is written.
                Dim directoryName As String = Path.GetDirectoryName(fullOutputPath)
                If directoryName.Length > 0 Then
                    Directory.CreateDirectory(directoryName)
                End If
                Using streamWriter As FileStream = File.Create(fullOutputPath)
                    StreamUtils.Copy(entryStrm, streamWriter, buffer)
                End Using
            Next
            tblog.Text = tblog.Text + DateTime.Now + vbTab + currw.Cells("dldfle").Value + "  Unzip successful" + vbCrLf
            currw.Cells("status").Value = "Unzip OK"
        Catch ex As Exception
            ' No need to rethrow the exception as for our purposes its handled.
            tblog.Text = tblog.Text + DateTime.Now + vbTab + currw.Cells("dldfle").Value + "  Unzip failed" + vbCrLf
            currw.Cells("status").Value = "Unzip F"
        Finally
            If zipstrm IsNot Nothing Then
                ' Setting IsStreamOwner makes Close also close the FileStream opened above,
                ' including after a failure partway through.
                zipstrm.IsStreamOwner = True
                ' Makes close also shut the underlying stream
                zipstrm.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Finishes the download of currw. On error it marks the row "Down F" and frees the queue. On
    ''' success it optionally unzips, then deletes the zip or moves it into the old-archives folder.
    ''' It ends by setting ready to 1 so the next tmdown tick can start the next row.
    ''' </summary>
    Private Sub wc_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles wc.DownloadFileCompleted
        ProgressBar1.Value = 0
        If e.Error IsNot Nothing AndAlso e.Error.Message <> Nothing Then
            tblog.Text = tblog.Text + DateTime.Now + vbTab + e.Error.Message + vbCrLf
            currw.Cells("status").Value = "Down F"
            ready = 1
            Return
        End If
        Label1.Text = "Done"
        tblog.Text = tblog.Text + DateTime.Now + vbTab + currw.Cells("dldfle").Value + "  Downloaded successful" + vbCrLf
        currw.Cells("status").Value = "Down OK"
        'unzip
        If cunzong.Checked Then
            Label1.Text = "Unzip " + currw.Cells("dldfle").Value
            unz()
            Label1.Text = "Done"
            'delete zip archiv
            If delong.Checked Then
                File.Delete(currw.Cells("dldfle").Value)
                tblog.Text = tblog.Text + DateTime.Now + vbTab + currw.Cells("dldfle").Value + "  deleted" + vbCrLf
            End If
            'moving archive
            If RadioButton2.Checked Then
                Try
                    If Not Directory.Exists(tboldarh.Text) Then Directory.CreateDirectory(tboldarh.Text)
                    Dim nm As String = Path.GetFileName(currw.Cells("dldfle").Value.ToString)
                    ' If a zip with the same name is already archived, the new copy is deleted
                    ' instead of moved, so the archived file is kept. Move errors are swallowed.
                    If File.Exists(tboldarh.Text & "\" & nm) Then
                        File.Delete(currw.Cells("dldfle").Value)
                    Else
                        File.Move(currw.Cells("dldfle").Value, tboldarh.Text & "\" & nm)
                    End If
                    tblog.Text = tblog.Text + DateTime.Now + vbTab + currw.Cells("dldfle").Value + "  moved" + vbCrLf
                Catch ex As Exception
                End Try
            End If
        End If
        ready = 1
    End Sub

    ''' <summary>
    ''' filesize from the server is in megabytes. For "2" that is 2,097,152 bytes, so 1,048,576
    ''' bytes received shows 50 percent. With "n/a" the bar stays at 0.
    ''' </summary>
    Private Sub wc_DownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs) Handles wc.DownloadProgressChanged
        'Progress start
        Dim percent As Double = 0.0
        Dim fileBytes As Double = 0.0
        If currw.Cells("flsze").Value = "n/a" = False Then
            fileBytes = Val(currw.Cells("flsze").Value) * 1024 * 1024
            percent = e.BytesReceived * 100 / fileBytes
        End If
        ' The size is approximate, so values over 100 are not pushed to the progress bar.
        If percent <= 100 Then ProgressBar1.Value = percent
        Label1.Text = "Download " + currw.Cells("dldfle").Value.ToString.Replace(currw.Cells("dldir").Value, "") + "        " + Format(e.BytesReceived / 1024, "### ###.0") + " of " + Format(fileBytes / 1024, "### ###.0") + " kb"
    End Sub

    ''' <summary>
    ''' Drives the download queue one file at a time. When no download is running, it starts the
    ''' first ticked row and returns. When no ticked row is left, it stops itself and runs a new
    ''' check.
    ''' </summary>
    Private Sub tmdown_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmdown.Tick
        ' Look for DGV.rows where cdwn = True
        If ready = 1 Then
            ' The loop variable is the shared field currw, so after the Return it still points at
            ' the row being downloaded for the completion and progress handlers.
            For Each currw In DGV.Rows
                currw.Cells("status").Value = ""
                If currw.Cells("cdwn").Value = True Then
                    currw.Cells("dldir").Value = ptch & Path.DirectorySeparatorChar & "Handhistories" & Path.DirectorySeparatorChar
                    Dim tmp As String
                    If currw.Cells("link").Value.ToString.Contains("dl.php?f=") Then
                        ' For dl.php links, the local name comes from the f= value. Given
                        ' a_b_c_d_123.zip, the fifth underscore part "123" is removed and "_."
                        ' collapsed, giving a_b_c_d.zip in the Handhistories folder.
                        tmp = currw.Cells("link").Value.ToString.Split("=")(1).Split("&")(0)
                        tmp = tmp.Replace(tmp.Split("_")(4).Split(".")(0), "")
                        tmp = tmp.Replace("_.", ".")
                        currw.Cells("dldfle").Value = currw.Cells("dldir").Value + tmp
                    Else
                        ' For other links, the part after "=" is unescaped. Given
                        ' p0_p1_p2_p3_p4_p5_x_77.zip, it removes "77" and then "x_", and
                        ' collapsing "_." gives p0_p1_p2_p3_p4_p5.zip. Names with fewer parts are
                        ' kept as they are.
                        tmp = Path.GetFileName(currw.Cells("link").Value.ToString).Split("=")(1).Replace("%2B", "+")
                        Try
                            tmp = tmp.Replace(tmp.Split("_")(7).Split(".")(0), "")
                            tmp = tmp.Replace(tmp.Split("_")(6) + "_", "")
                        Catch ex As Exception
                        End Try
                        tmp = tmp.Replace("_.", ".")
                        currw.Cells("dldfle").Value = currw.Cells("dldir").Value + tmp
                    End If

                    Dim folder As String = Path.GetDirectoryName(currw.Cells("dldfle").Value)
                    currw.Cells("status").Value = "D"
                    If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
                    Try
                        ' ready is cleared before the asynchronous start so later ticks wait. It
                        ' is restored right away if the start throws.
                        ready = 0
                        wc.DownloadFileAsync(New Uri(currw.Cells("link").Value), currw.Cells("dldfle").Value)
                    Catch ex As Exception
                        tblog.Text = tblog.Text + DateTime.Now + vbTab + ex.Message + vbCrLf
                        currw.Cells("status").Value = "Down F"
                        ready = 1
                    End Try
                    'download end
                    currw.Cells("cdwn").Value = False
                    currw.Visible = False
                    Return
                End If
            Next
            tmdown.Enabled = False
            'all file downloaded - search for new hands
            chknwhnds()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the log scrolled to its end. With empty text the selection start would be -1, which
    ''' throws and is ignored.
    ''' </summary>
    Private Sub tblog_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tblog.TextChanged
        Try
            tblog.SelectionStart = tblog.Text.Length - 1
            tblog.ScrollToCaret()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        upd()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        For Each rw As DataGridViewRow In DGV.Rows
            ' Only visible, editable rows are ticked, so hidden or read-only downloaded rows are
            ' not queued again.
            If rw.Visible = True And rw.ReadOnly = False Then rw.Cells("cdwn").Value = True
        Next
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        For Each rw As DataGridViewRow In DGV.Rows
            If rw.Visible = True Then rw.Cells("cdwn").Value = False
        Next
    End Sub

    Private Sub DGV_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellClick

    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        NotifyIcon1.Dispose()
        End
    End Sub

    ''' <summary>
    ''' Raises a download count of 0 to 1 for each ticked row and unticks it, without downloading.
    ''' The rows stay in the list until the next check rebuilds it.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        For Each currw In DGV.Rows
            If currw.Cells("cdwn").Value = True Then
                If currw.Cells("downcnt").Value = 0 Then currw.Cells("downcnt").Value = 1
                currw.Cells("cdwn").Value = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Enables automatic mode: an immediate check, the download queue, and the apl countdown
    ''' starting from 60.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        ' check
        If CheckBox2.Checked = True Then
            chknwhnds()
            tmdown.Enabled = True
            tmr = 60
            apl.Enabled = True
        End If
        If CheckBox2.Checked = False Then
            apl.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' A new check happens when tmr reaches 0, and it is reloaded to 60 and decremented on the same
    ''' tick. The first automatic check therefore comes 61 ticks after enabling, and later ones
    ''' every 60 ticks.
    ''' </summary>
    Private Sub apl_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles apl.Tick
        ' 1 min activ, count down tmr 
        If tmr = 0 Then
            chknwhnds()
            tmdown.Enabled = True
            tmr = 60
        End If
        If tmr > 0 Then tmr = tmr - 1
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        'Download abort
        tmdown.Enabled = False
        wc.CancelAsync()
        ' currw may still be a DGO row from Form1_Load, so the abort is logged only for a DGV row
        ' that has a target file name.
        If currw.DataGridView Is DGV AndAlso currw.Cells("dldfle").Value IsNot Nothing Then
            tblog.Text = tblog.Text + DateTime.Now + vbTab + currw.Cells("dldfle").Value.ToString + " - Download abort by user" + vbCrLf
        End If
    End Sub

    ''' <summary>
    ''' Minimizing hides the window and shows the tray icon. A double-click on the icon or the Shw
    ''' menu item restores it.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If FormWindowState.Minimized = Me.WindowState Then
            NotifyIcon1.Visible = True
            Me.Hide()
        End If
    End Sub

    Private Sub NotifyIcon1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseClick

    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        NotifyIcon1.Visible = False
    End Sub

    Private Sub Show_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Shw.Click
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        NotifyIcon1.Visible = False
    End Sub

    Private Sub Ext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ext.Click
        NotifyIcon1.Visible = False
        NotifyIcon1.Dispose()
        End
    End Sub

    Private Sub TabControl1_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl1.Selecting
        If e.TabPage.Name = "Help" Then
            WebBrowser1.Navigate("http://downloads.example/soft/#1")
        End If
    End Sub

    Private Sub Button35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button35.Click
        Dim dialog As FolderBrowserDialog = New FolderBrowserDialog
        dialog.Description = "Select the folder for old archives"
        dialog.SelectedPath = tboldarh.Text
        Dim result As DialogResult = dialog.ShowDialog()
        If (result = DialogResult.OK) Then
            tboldarh.Text = dialog.SelectedPath
        End If
        ' Saves even when the dialog was cancelled, which rewrites the unchanged settings.
        savini()
    End Sub

    Private Sub Button34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button34.Click
        System.Diagnostics.Process.Start("explorer", tboldarh.Text)
    End Sub

    Private Sub DGO_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGO.CellClick
        ' Header clicks report -1 as the row or column index and are ignored.
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
        If DGO.Columns(e.ColumnIndex).Name = "btchange" Then
            Dim dialog As FolderBrowserDialog = New FolderBrowserDialog
            dialog.Description = "Select the folder for " & DGO.Rows(e.RowIndex).Cells("tbname").Value & " unzipped handhistories"
            dialog.SelectedPath = DGO.Rows(e.RowIndex).Cells("tbpath").Value
            Dim result As DialogResult = dialog.ShowDialog()
            If (result = DialogResult.OK) Then
                DGO.Rows(e.RowIndex).Cells("tbpath").Value = dialog.SelectedPath
            End If
            savini()
        End If
        If DGO.Columns(e.ColumnIndex).Name = "btopen" Then
            ' The folder is created if missing so Explorer always opens an existing path.
            If Not Directory.Exists(DGO.Rows(e.RowIndex).Cells("tbpath").Value) Then Directory.CreateDirectory(DGO.Rows(e.RowIndex).Cells("tbpath").Value)
            System.Diagnostics.Process.Start("explorer", DGO.Rows(e.RowIndex).Cells("tbpath").Value)
        End If
    End Sub

    Private Sub chcknewh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chcknewh.Click
        chknwhnds()
    End Sub

End Class
