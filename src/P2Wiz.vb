''' <summary>
''' Windows Forms window that lets the user pick rows from one of three hard-coded blocklist
''' sources, download the checked ones over HTTP and save them under a Lists folder beside the
''' executable. Window layout, the chosen source and per-source column widths are kept in p2wiz.ini
''' through a Nini IniConfigSource: they are read when the form loads, column widths are staged in
''' memory as columns are resized, and SaveSet writes everything to disk. The three source buttons
''' act as a radio group, and each rebuilds LV with its own rows. That row order is the index
''' contract that bDownload_Click and LV_ItemSelectionChanged depend on. Each checked row becomes
''' one synchronous DDL call, which streams the response into a file while advancing the progress
''' bar.
''' </summary>
Public Class P2Wiz
    ''' <summary>
    ''' All reads and writes go through this one in-memory source, and nothing reaches disk until
    ''' ini.Save runs in SaveSet.
    ''' </summary>
    Dim ini As New Nini.Config.IniConfigSource(Application.StartupPath & "\p2wiz.ini")
    ''' <summary>
    ''' Holds whichever section was fetched last: Load moves it from GUI to NET, and each source
    ''' button points it back at GUI before reading column widths.
    ''' </summary>
    Dim cfg As Nini.Config.IConfig

    ''' <summary>
    ''' Shared scratch reference reused by the row builders and as the loop variable of the
    ''' check-all handlers; it holds no state between calls.
    ''' </summary>
    Dim Item As New ListViewItem
    Dim Run As New Process

    ''' <summary>
    ''' Kept as fields, so each DDL call overwrites the request and response left by the previous
    ''' one.
    ''' </summary>
    Dim URLReq As System.Net.HttpWebRequest
    Dim URLRes As System.Net.HttpWebResponse

    ''' <summary>
    ''' Byte count of the latest Read in DDL; a value of zero ends its copy loop.
    ''' </summary>
    Dim iBytesRead As Integer

    ''' <summary>
    ''' Header values applied to every request, filled from the NET section at load.
    ''' </summary>
    Dim wReferer As String
    Dim wUserAgent As String
    Dim wKeepAlive As Boolean

    ''' <summary>
    ''' When True, DDL sends each request through a WebProxy built from the address, port and
    ''' credential fields below.
    ''' </summary>
    Dim UseProxy As Boolean

    Dim pAddress As String
    Dim pPort As Integer
    Dim pUserName As String
    Dim pPassword As String
    Dim pDomain As String

    ''' <summary>
    ''' Base URLs; bDownload_Click appends a file name to these, while the third source uses full
    ''' URLs written inline.
    ''' </summary>
    Dim pgServer As String = "http://lists.blocklist.org/"
    Dim omServer As String = "http://www.openmedia.info/downloads/"

    ''' <summary>
    ''' Each target folder ends in a backslash so that a bare file name can simply be appended.
    ''' </summary>
    Dim pgPath As String = Application.StartupPath & "\Lists\PeerGuardian\"
    Dim omPath As String = Application.StartupPath & "\Lists\OpenMedia\"
    Dim btPath As String = Application.StartupPath & "\Lists\BlueTack\"

    Private Sub P2Wiz_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            'GUI Settings
            cfg = If(ini.Configs("GUI"), ini.AddConfig("GUI"))

            ' GUI was fetched or created just above, so every later ini.Configs("GUI") call in
            ' SaveSet and the column handler finds it. On first run the defaults 300, 300 and 590
            ' by 280 apply.
            Me.Top = cfg.Get("Top", 300)
            Me.Left = cfg.Get("Left", 300)

            Me.Width = cfg.Get("Width", 590)
            Me.Height = cfg.Get("Height", 280)

            ' Falling back to the designer's value leaves the splitter where it is when nothing
            ' was stored.
            scHoriz.SplitterDistance = cfg.Get("scHoriz", scHoriz.SplitterDistance)

            scHoriz.Panel2Collapsed = cfg.Get("scHorizCol", False)
            scVert.Panel2Collapsed = cfg.Get("scVertCol", False)

            'GUI lists
            If cfg.GetBoolean("PeerGuardian", True) Then
                ' The source is picked by checking keys in order. With an empty file PeerGuardian
                ' defaults to True and wins. If PeerGuardian is stored False and OpenMedia is
                ' missing, OpenMedia's default True picks it. BlueTack is reached only when both
                ' earlier keys are stored False.
                sbPeerGuardian_Click(sender, e)

                ' Widths are applied again after the click because the click rebuilds and sizes
                ' the columns only when its button was not already checked.
                LV.Columns.Item(0).Width = cfg.Get("pgLVc1", 200)
                LV.Columns.Item(1).Width = cfg.Get("pgLVc2", 80)
            ElseIf cfg.GetBoolean("OpenMedia", True) Then
                sbOpenMedia_Click(sender, e)

                LV.Columns.Item(0).Width = cfg.Get("omLVc1", 200)
                LV.Columns.Item(1).Width = cfg.Get("omLVc2", 80)
            ElseIf cfg.GetBoolean("BlueTack", True) Then
                sbBlueTack_Click(sender, e)

                LV.Columns.Item(0).Width = cfg.Get("btLVc1", 200)
                LV.Columns.Item(1).Width = cfg.Get("btLVc2", 80)
            End If

            'Webrequest Settings
            cfg = ini.Configs("NET")

            ' Unlike GUI, NET is read without a fallback. If the section is absent, the first Get
            ' throws and the empty Catch ends loading, so the status never shows Ready.
            wReferer = cfg.Get("Referer")
            wUserAgent = cfg.Get("UserAgent")
            ' Get returns strings, and late conversion turns values such as True or False into
            ' these Boolean fields.
            wKeepAlive = cfg.Get("KeepAlive")

            UseProxy = cfg.Get("UseProxy")

            pAddress = cfg.Get("Address")
            ' Val reads only the leading number: 8080 gives 8080, and a missing or non-numeric
            ' port gives 0.
            pPort = Val(cfg.Get("Port"))
            pUserName = cfg.Get("UserName")
            pPassword = cfg.Get("Password")
            pDomain = cfg.Get("Domain")

            ' The status is set only after every setting has been read without an exception.
            sbStatus.Text = "Ready"
        Catch ex As Exception
        End Try
    End Sub
    Private Sub P2Wiz_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Saving has to come before Dispose because SaveSet reads sizes and control states
            ' from the live form.
            SaveSet()

            ' End then stops the whole process, so no code runs after this handler.
            Me.Dispose(True)
            End
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies the window bounds, the splitter distance and the checked state of each source button
    ''' into GUI, then writes the whole file. That write also persists the column widths staged by
    ''' LV_ColumnWidthChanging. Any failure, such as a file that cannot be written, is swallowed.
    ''' </summary>
    Public Sub SaveSet()
        Try
            'GUI Set
            ini.Configs("GUI").Set("Top", Me.Top)
            ini.Configs("GUI").Set("Left", Me.Left)

            ini.Configs("GUI").Set("Width", Me.Width)
            ini.Configs("GUI").Set("Height", Me.Height)

            ini.Configs("GUI").Set("scHoriz", scHoriz.SplitterDistance)

            ' All three flags are written so that the ordered checks on the next load find the
            ' button that was checked when the file was saved.
            ini.Configs("GUI").Set("PeerGuardian", sbPeerGuardian.Checked)
            ini.Configs("GUI").Set("OpenMedia", sbOpenMedia.Checked)
            ini.Configs("GUI").Set("BlueTack", sbBlueTack.Checked)

            ini.Save()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub pAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pAbout.Click
        MsgBox("P2Wiz v1.1" & vbNewLine _
            & "Programmed by LANSALIX   " & vbNewLine _
            & "WebSite: www.zalnevio.example   ", MsgBoxStyle.Information, "About P2Wiz")
    End Sub

    ''' <summary>
    ''' SaveSet runs here and again in FormClosed, which Close raises; the second write stores the
    ''' same values.
    ''' </summary>
    Private Sub bExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bExit.Click
        SaveSet()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread, so the form stays busy until every checked file is fetched. Only the
    ''' source whose button is checked is used. LV rows map to URLs by position, so these indexes
    ''' must keep the order and count of the rows added by that source's button handler: 24, 4 and
    ''' 16.
    ''' </summary>
    Private Sub bDownload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bDownload.Click
        Try
            If sbPeerGuardian.Checked Then
                ' CreateDirectory does nothing when a folder already exists, so repeated downloads
                ' keep the files already saved.
                If Not System.IO.File.Exists(Application.StartupPath & "\Lists") Then
                    System.IO.Directory.CreateDirectory(Application.StartupPath & "\Lists")
                    System.IO.Directory.CreateDirectory(Application.StartupPath & "\Lists\PeerGuardian")
                End If

                sbStatus.Text = "PeerGuardian"

                ' Each group of three rows is one list in three formats: P2P as .zip, P2Bv2 as
                ' .p2b.gz and P2Bv3 as .7z. For example, row 4 is the second Bogon row (P2Bv2), so
                ' it fetches bogon.p2b.gz and saves bogon.p2bv2_P2Wiz.gz. The result of DDL is
                ' ignored, so a failed file is skipped silently and the next row still runs.
                If LV.Items(0).Checked Then DDL(pgServer & "ads.zip", sbPB.Control, pgPath & "ads.p2p_P2Wiz.zip")
                If LV.Items(1).Checked Then DDL(pgServer & "ads.p2b.gz", sbPB.Control, pgPath & "ads.p2bv2_P2Wiz.gz")
                If LV.Items(2).Checked Then DDL(pgServer & "ads.7z", sbPB.Control, pgPath & "ads.p2bv3_P2Wiz.7z")

                If LV.Items(3).Checked Then DDL(pgServer & "bogon.zip", sbPB.Control, pgPath & "bogon.p2p_P2Wiz.zip")
                If LV.Items(4).Checked Then DDL(pgServer & "bogon.p2b.gz", sbPB.Control, pgPath & "bogon.p2bv2_P2Wiz.gz")
                If LV.Items(5).Checked Then DDL(pgServer & "bogon.7z", sbPB.Control, pgPath & "bogon.p2bv3_P2Wiz.7z")

                If LV.Items(6).Checked Then DDL(pgServer & "edu.zip", sbPB.Control, pgPath & "edu.p2p_P2Wiz.zip")
                If LV.Items(7).Checked Then DDL(pgServer & "edu.p2b.gz", sbPB.Control, pgPath & "edu.p2bv2_P2Wiz.gz")
                If LV.Items(8).Checked Then DDL(pgServer & "edu.7z", sbPB.Control, pgPath & "edu.p2bv3_P2Wiz.7z")

                If LV.Items(9).Checked Then DDL(pgServer & "game-allowed.zip", sbPB.Control, pgPath & "game-allowed.p2p_P2Wiz.zip")
                If LV.Items(10).Checked Then DDL(pgServer & "game-allowed.p2b.gz", sbPB.Control, pgPath & "game-allowed.p2bv2_P2Wiz.gz")
                If LV.Items(11).Checked Then DDL(pgServer & "game-allowed.7z", sbPB.Control, pgPath & "game-allowed.p2bv3_P2Wiz.7z")

                If LV.Items(12).Checked Then DDL(pgServer & "p2p.zip", sbPB.Control, pgPath & "p2p_P2Wiz.zip")
                If LV.Items(13).Checked Then DDL(pgServer & "p2p.p2b.gz", sbPB.Control, pgPath & "p2p.p2bv2_P2Wiz.gz")
                If LV.Items(14).Checked Then DDL(pgServer & "p2p.7z", sbPB.Control, pgPath & "p2p.p2bv3_P2Wiz.7z")

                If LV.Items(15).Checked Then DDL(pgServer & "phishing.zip", sbPB.Control, pgPath & "phishing.p2p_P2Wiz.zip")
                If LV.Items(16).Checked Then DDL(pgServer & "phishing.p2b.gz", sbPB.Control, pgPath & "phishing.p2bv2_P2Wiz.gz")
                If LV.Items(17).Checked Then DDL(pgServer & "phishing.7z", sbPB.Control, pgPath & "phishing.p2bv3_P2Wiz.7z")

                If LV.Items(18).Checked Then DDL(pgServer & "spam.zip", sbPB.Control, pgPath & "spam.p2p_P2Wiz.zip")
                If LV.Items(19).Checked Then DDL(pgServer & "spam.p2b.gz", sbPB.Control, pgPath & "spam.p2bv2_P2Wiz.gz")
                If LV.Items(20).Checked Then DDL(pgServer & "spam.7z", sbPB.Control, pgPath & "spam.p2bv3_P2Wiz.7z")

                If LV.Items(21).Checked Then DDL(pgServer & "spy.zip", sbPB.Control, pgPath & "spy.p2p_P2Wiz.zip")
                If LV.Items(22).Checked Then DDL(pgServer & "spy.p2b.gz", sbPB.Control, pgPath & "spy.p2bv2_P2Wiz.gz")
                If LV.Items(23).Checked Then DDL(pgServer & "spy.7z", sbPB.Control, pgPath & "spy.p2bv3_P2Wiz.7z")

                ' Reached only if every indexed row exists; an exception from LV.Items goes to the
                ' empty Catch, and this text is never shown.
                sbStatus.Text = "PeerGuardian - Done"
            ElseIf sbOpenMedia.Checked Then
                If Not System.IO.File.Exists(Application.StartupPath & "\Lists") Then
                    System.IO.Directory.CreateDirectory(Application.StartupPath & "\Lists")
                    System.IO.Directory.CreateDirectory(Application.StartupPath & "\Lists\OpenMedia")
                End If

                sbStatus.Text = "OpenMedia"

                ' Four single-format rows; the saved name keeps the server's name with _P2Wiz
                ' placed before the .zip extension.
                If LV.Items(0).Checked Then DDL(omServer & "ipfilter.dat.zip", sbPB.Control, omPath & "ipfilter.dat_P2Wiz.zip")
                If LV.Items(1).Checked Then DDL(omServer & "ipfilter_full.dat.zip", sbPB.Control, omPath & "ipfilter.full.dat_P2Wiz.zip")
                If LV.Items(2).Checked Then DDL(omServer & "guarding.p2p.zip", sbPB.Control, omPath & "guarding.p2p_P2Wiz.zip")
                If LV.Items(3).Checked Then DDL(omServer & "guarding_full.p2p.zip", sbPB.Control, omPath & "guarding_full.p2p_P2Wiz.zip")
                sbStatus.Text = "OpenMedia - Done"
            ElseIf sbBlueTack.Checked Then
                If Not System.IO.File.Exists(Application.StartupPath & "\Lists") Then
                    System.IO.Directory.CreateDirectory(Application.StartupPath & "\Lists")
                    System.IO.Directory.CreateDirectory(Application.StartupPath & "\Lists\BlueTack")
                End If

                sbStatus.Text = "BlueTack"

                ' Each of the 16 rows has its own full URL, in the same order as the rows built by
                ' sbBlueTack_Click.
                If LV.Items(0).Checked Then DDL("http://coblitz.codeen.org:3125/min.midco.net/jinx/bluetack/level1.gz", sbPB.Control, btPath & "Level1_P2Wiz.gz")
                If LV.Items(1).Checked Then DDL("http://min.midco.net/jinx/bluetack/level2.gz", sbPB.Control, btPath & "Level2_P2Wiz.gz")
                If LV.Items(2).Checked Then DDL("http://www.bluetack.co.uk/config/level3.gz", sbPB.Control, btPath & "Level3_P2Wiz.gz")
                If LV.Items(3).Checked Then DDL("http://www.bluetack.co.uk/config/trojan.zip", sbPB.Control, btPath & "Trojan_P2Wiz.zip")
                If LV.Items(4).Checked Then DDL("http://www.btack.info/bluetack/nipfilter.dat.gz", sbPB.Control, btPath & "NIPfilter.dat_P2Wiz.gz")
                If LV.Items(5).Checked Then DDL("http://www.btack.info/bluetack/pipfilter.dat.gz", sbPB.Control, btPath & "PIPfilter_P2Wiz.gz")
                If LV.Items(6).Checked Then DDL("http://www.bluetack.info/temp/ads-trackers-and-bad-pr0n.gz", sbPB.Control, btPath & "Ads-Trackers-and-Bad-Pr0n_P2Wiz.gz")
                If LV.Items(7).Checked Then DDL("http://www.bluetack.co.uk/config/bogon.gz", sbPB.Control, btPath & "Bogon_P2Wiz.gz")
                If LV.Items(8).Checked Then DDL("http://www.bluetack.co.uk/config/dshield.gz", sbPB.Control, btPath & "DShield_P2Wiz.gz")
                If LV.Items(9).Checked Then DDL("http://min.midco.net/jinx/bluetack/edu.gz", sbPB.Control, btPath & "Edu_P2Wiz.gz")
                If LV.Items(10).Checked Then DDL("http://www.bluetack.co.uk/config/hijacked.gz", sbPB.Control, btPath & "HiJacked_P2Wiz.gz")
                If LV.Items(11).Checked Then DDL("http://www.bluetack.co.uk/config/rangetest.gz", sbPB.Control, btPath & "RangeTest_P2Wiz.gz")
                If LV.Items(12).Checked Then DDL("http://www.bluetack.co.uk/config/Microsoft.gz", sbPB.Control, btPath & "Microsoft_P2Wiz.gz")
                If LV.Items(13).Checked Then DDL("http://www.bluetack.co.uk/config/spider.gz", sbPB.Control, btPath & "Spider_P2Wiz.gz")
                If LV.Items(14).Checked Then DDL("http://www.bluetack.co.uk/config/spyware.gz", sbPB.Control, btPath & "Spyware_P2Wiz.gz")
                If LV.Items(15).Checked Then DDL("http://www.bluetack.co.uk/config/templist.gz", sbPB.Control, btPath & "TempList_P2Wiz.gz")

                sbStatus.Text = "BlueTack - Done"
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Downloads one URL to FileName and reports whether it succeeded. It builds the request from
    ''' the header and proxy fields, waits for the response, then copies the body in 1000-byte
    ''' chunks (bBuffer(999) has indexes 0 to 999) while moving pProgress. It returns True after
    ''' closing both streams. Any exception returns False after closing the file and response; a
    ''' failure during the copy leaves a partial file on disk.
    ''' </summary>
    Public Function DDL(ByVal sURL As String, ByVal pProgress As ProgressBar, ByVal FileName As String) As Boolean
        Dim ioFile As IO.FileStream
        Dim bBuffer(999) As Byte
        Dim ioStream As IO.Stream

        Try
            ' The WebRequest returned by Create is narrowed to HttpWebRequest, which holds for
            ' http URLs.
            URLReq = Net.HttpWebRequest.Create(sURL)
            URLReq.Referer = wReferer
            URLReq.UserAgent = wUserAgent
            URLReq.KeepAlive = wKeepAlive

            If UseProxy Then
                URLReq.Proxy = New Net.WebProxy(pAddress, pPort)
                ' A non-empty domain selects the three-part credential; otherwise only the user
                ' name and password are used.
                If pDomain <> "" Then
                    URLReq.Proxy.Credentials = New Net.NetworkCredential(pUserName, pPassword, pDomain)
                Else
                    URLReq.Proxy.Credentials = New Net.NetworkCredential(pUserName, pPassword)
                End If
            End If

            ' GetResponse throws on network failures and error status codes, which sends control
            ' to the Catch before any file is opened.
            URLRes = URLReq.GetResponse()
            ioStream = URLRes.GetResponseStream()

            ' FileMode.Create truncates an existing file, so it is opened only once the server has
            ' answered: a failed request leaves an older list as it was.
            ioFile = New IO.FileStream(FileName, IO.FileMode.Create)

            pProgress.Value = 0
            ' ContentLength is -1 when the server sends no length, and Maximum rejects negative
            ' values, so the bar then stays empty.
            pProgress.Maximum = Math.Max(URLRes.ContentLength, 0)

            Do
                iBytesRead = ioStream.Read(bBuffer, 0, bBuffer.Length)
                ' The clamp keeps Value within Maximum when the body is longer than announced.
                ' Example: ContentLength 2500 with reads of 1000, 1000 and 500 gives 1000, 2000
                ' and 2500. The final zero-byte read changes nothing.
                If pProgress.Value + iBytesRead <= pProgress.Maximum Then
                    pProgress.Value += iBytesRead
                Else
                    pProgress.Value = pProgress.Maximum
                End If
                ' The last pass writes zero bytes, which changes nothing, before the loop test
                ' ends the copy.
                ioFile.Write(bBuffer, 0, iBytesRead)
            Loop While Not iBytesRead = 0

            ' Fills the bar even when the length was unknown and the bar never moved.
            pProgress.Value = pProgress.Maximum

            ioStream.Close()
            ioFile.Close()

            ' Setting Maximum to 0 also pulls Value down to 0, so the bar is empty before the next
            ' file starts.
            pProgress.Maximum = 0

            Return True
        Catch ex As Exception
            ' ioFile is Nothing when the failure happened before the file was opened, so only an
            ' opened file is closed.
            If ioFile IsNot Nothing Then ioFile.Close()
            If URLRes IsNot Nothing Then URLRes.Close()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The event fires before the resize is applied. The column being dragged is therefore stored
    ''' with e.NewWidth, and the other with its current width. Example: dragging column 1 to 120
    ''' while column 0 is 200 stores 200 and 120 under the active source's prefix. The values stay
    ''' in memory until SaveSet writes the file.
    ''' </summary>
    Private Sub LV_ColumnWidthChanging(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangingEventArgs) Handles LV.ColumnWidthChanging
        If sbPeerGuardian.Checked Then
            ini.Configs("GUI").Set("pgLVc1", If(e.ColumnIndex = 0, e.NewWidth, LV.Columns(0).Width))
            ini.Configs("GUI").Set("pgLVc2", If(e.ColumnIndex = 1, e.NewWidth, LV.Columns(1).Width))
        ElseIf sbOpenMedia.Checked Then
            ini.Configs("GUI").Set("omLVc1", If(e.ColumnIndex = 0, e.NewWidth, LV.Columns(0).Width))
            ini.Configs("GUI").Set("omLVc2", If(e.ColumnIndex = 1, e.NewWidth, LV.Columns(1).Width))
        ElseIf sbBlueTack.Checked Then
            ini.Configs("GUI").Set("btLVc1", If(e.ColumnIndex = 0, e.NewWidth, LV.Columns(0).Width))
            ini.Configs("GUI").Set("btLVc2", If(e.ColumnIndex = 1, e.NewWidth, LV.Columns(1).Width))
        End If
    End Sub

    ''' <summary>
    ''' Example: 3 of 24 PeerGuardian rows checked shows "3/24".
    ''' </summary>
    Private Sub LV_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles LV.ItemChecked
        ' Every check or uncheck, including those made by the check-all menu items, refreshes this
        ' checked/total counter.
        sbCount.Text = LV.CheckedItems.Count & "/" & LV.Items.Count
    End Sub

    ''' <summary>
    ''' One button of the radio group. Clicking the button that is already checked does nothing, so
    ''' the rows and their checks are kept. Otherwise it checks itself, unchecks the other two and
    ''' rebuilds LV.
    ''' </summary>
    Private Sub sbPeerGuardian_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles sbPeerGuardian.Click
        If sbPeerGuardian.Checked = False Then
            sbPeerGuardian.Checked = True
            sbOpenMedia.Checked = False
            sbBlueTack.Checked = False

            ' Clear removes the columns as well as the items, which is why both columns are added
            ' again.
            LV.Clear()
            LV.Columns.Add("Name", 200, HorizontalAlignment.Left)
            LV.Columns.Add("Program", 80, HorizontalAlignment.Center)

            ' After load cfg still points at NET, so it is reset to GUI before the stored widths
            ' are read.
            cfg = ini.Configs("GUI")

            LV.Columns.Item(0).Width = cfg.Get("pgLVc1", 200)
            LV.Columns.Item(1).Width = cfg.Get("pgLVc2", 80)

            ' Rows come in groups of three per list, in P2P, P2Bv2, P2Bv3 order. Index i is list i
            ' \ 3 in format i Mod 3, which is the layout bDownload_Click and
            ' LV_ItemSelectionChanged assume.
            Item = LV.Items.Add("Advertisements")
            Item.SubItems.Add("P2P")
            Item = LV.Items.Add("Advertisements")
            Item.SubItems.Add("P2Bv2")
            Item = LV.Items.Add("Advertisements")
            Item.SubItems.Add("P2Bv3")

            Item = LV.Items.Add("Bogon")
            Item.SubItems.Add("P2P")
            Item = LV.Items.Add("Bogon")
            Item.SubItems.Add("P2Bv2")
            Item = LV.Items.Add("Bogon")
            Item.SubItems.Add("P2Bv3")

            Item = LV.Items.Add("Educational")
            Item.SubItems.Add("P2P")
            Item = LV.Items.Add("Educational")
            Item.SubItems.Add("P2Bv2")
            Item = LV.Items.Add("Educational")
            Item.SubItems.Add("P2Bv3")

            Item = LV.Items.Add("Game")
            Item.SubItems.Add("P2P")
            Item = LV.Items.Add("Game")
            Item.SubItems.Add("P2Bv2")
            Item = LV.Items.Add("Game")
            Item.SubItems.Add("P2Bv3")

            Item = LV.Items.Add("P2P")
            Item.SubItems.Add("P2P")
            Item = LV.Items.Add("P2P")
            Item.SubItems.Add("P2Bv2")
            Item = LV.Items.Add("P2P")
            Item.SubItems.Add("P2Bv3")

            Item = LV.Items.Add("Phishing")
            Item.SubItems.Add("P2P")
            Item = LV.Items.Add("Phishing")
            Item.SubItems.Add("P2Bv2")
            Item = LV.Items.Add("Phishing")
            Item.SubItems.Add("P2Bv3")

            Item = LV.Items.Add("SPAM")
            Item.SubItems.Add("P2P")
            Item = LV.Items.Add("SPAM")
            Item.SubItems.Add("P2Bv2")
            Item = LV.Items.Add("SPAM")
            Item.SubItems.Add("P2Bv3")

            Item = LV.Items.Add("Spyware")
            Item.SubItems.Add("P2P")
            Item = LV.Items.Add("Spyware")
            Item.SubItems.Add("P2Bv2")
            Item = LV.Items.Add("Spyware")
            Item.SubItems.Add("P2Bv3")
        End If
    End Sub

    ''' <summary>
    ''' Same pattern with four single-format rows, indexes 0 to 3, which match this source's
    ''' branches in the download and tip handlers.
    ''' </summary>
    Private Sub sbOpenMedia_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles sbOpenMedia.Click
        If sbOpenMedia.Checked = False Then
            sbPeerGuardian.Checked = False
            sbOpenMedia.Checked = True
            sbBlueTack.Checked = False

            LV.Clear()
            LV.Columns.Add("Name", 200, HorizontalAlignment.Left)
            LV.Columns.Add("Program", 80, HorizontalAlignment.Center)

            cfg = ini.Configs("GUI")

            LV.Columns.Item(0).Width = cfg.Get("omLVc1", 200)
            LV.Columns.Item(1).Width = cfg.Get("omLVc2", 80)

            Item = LV.Items.Add("IPFilter")
            Item.SubItems.Add("P2P")

            Item = LV.Items.Add("IPFilter Full")
            Item.SubItems.Add("P2P")

            Item = LV.Items.Add("Guarding")
            Item.SubItems.Add("P2P")

            Item = LV.Items.Add("Guarding Full")
            Item.SubItems.Add("P2P")
        End If
    End Sub

    ''' <summary>
    ''' Builds 16 rows, one per list, with indexes 0 to 15 matching this source's URLs and tips.
    ''' Rows 4 and 5 carry a different Program label from the rest.
    ''' </summary>
    Private Sub sbBlueTack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles sbBlueTack.Click
        If sbBlueTack.Checked = False Then
            sbPeerGuardian.Checked = False
            sbOpenMedia.Checked = False
            sbBlueTack.Checked = True

            LV.Clear()
            LV.Columns.Add("Name", 200, HorizontalAlignment.Left)
            LV.Columns.Add("Program", 80, HorizontalAlignment.Center)

            cfg = ini.Configs("GUI")

            LV.Columns.Item(0).Width = cfg.Get("btLVc1", 200)
            LV.Columns.Item(1).Width = cfg.Get("btLVc2", 80)

            Item = LV.Items.Add("Level1")
            Item.SubItems.Add("P2P")

            Item = LV.Items.Add("Level2")
            Item.SubItems.Add("P2P")

            Item = LV.Items.Add("Level3")
            Item.SubItems.Add("P2P")

            Item = LV.Items.Add("Trojan")
            Item.SubItems.Add("P2P")

            Item = LV.Items.Add("NIP Filter")
            Item.SubItems.Add("eMule")

            Item = LV.Items.Add("PIP Filter paranoid")
            Item.SubItems.Add("eMule")

            Item = LV.Items.Add("Ad Trackers")
            Item.SubItems.Add("P2P")

            Item = LV.Items.Add("Bogon")
            Item.SubItems.Add("P2P")

            Item = LV.Items.Add("DShield")
            Item.SubItems.Add("P2P")

            Item = LV.Items.Add("Edu")
            Item.SubItems.Add("P2P")

            Item = LV.Items.Add("Hijacked")
            Item.SubItems.Add("P2P")

            Item = LV.Items.Add("Rangetest")
            Item.SubItems.Add("P2P")

            Item = LV.Items.Add("Microsoft")
            Item.SubItems.Add("P2P")

            Item = LV.Items.Add("Spider")
            Item.SubItems.Add("P2P")

            Item = LV.Items.Add("Spyware")
            Item.SubItems.Add("P2P")

            Item = LV.Items.Add("Temp")
            Item.SubItems.Add("P2P")
        End If
    End Sub

    Private Sub cmCheckAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmCheckAll.Click
        ' Reuses the form-level Item field as the loop variable. Each change to Checked raises
        ' ItemChecked, so the counter updates row by row.
        For Each Item In LV.Items
            Item.Checked = True
        Next
    End Sub

    Private Sub cmUnCheckAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmUnCheckAll.Click
        For Each Item In LV.Items
            Item.Checked = False
        Next
    End Sub

    Private Sub cmDownload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmDownload.Click
        ' The menu item delegates to the button handler, passing its own sender and arguments,
        ' which that handler never reads.
        bDownload_Click(sender, e)
    End Sub

    Private Sub cmExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmExit.Click
        ' Same shutdown path as bExit: save, then Close, which raises FormClosed.
        SaveSet()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fires on both selection and deselection, so the tip follows whichever item changed state,
    ''' even one that was just deselected. The index ranges mirror the row order built by the source
    ''' buttons; for example, index 13 falls in 12 To 14, the second row of its group. Indexes
    ''' outside the cases clear the box. Unlike the other handlers, an error here is shown in a
    ''' message box.
    ''' </summary>
    Private Sub LV_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles LV.ItemSelectionChanged
        Try
            If sbPeerGuardian.Checked Then
                'P2Bv2 & P2Bv3 & P2P
                Select Case e.Item.Index
                    Case 0 To 2
                        tTips.Text = "This list contains advertising trackers and a short list of bad/intrusive porn sites."
                    Case 3 To 5
                        tTips.Text = "This list is automatically generated daily from a list published at CompleteWhois."
                    Case 6 To 8
                        tTips.Text = "This list contains all known Educational Institutions - University IP ranges."
                    Case 9 To 11
                        tTips.Text = "Game block list."
                    Case 12 To 14
                        tTips.Text = "P2P block list."
                    Case 15 To 17
                        tTips.Text = "Phishing block list."
                    Case 18 To 20
                        tTips.Text = "SPAM block list."
                    Case 21 To 23
                        tTips.Text = "This list is a compilation of known malicious SPYWARE and ADWARE IP Address ranges."
                    Case Else
                        tTips.Clear()
                End Select

            ElseIf sbOpenMedia.Checked Then
                Select Case e.Item.Index
                    Case 0
                        tTips.Text = "Anti-P2P (Level 1), Bogon List, Hijacked IP blocks, IANA Lists, Level 2 Corporations, Microsoft, Master Exclusions, fake MLdonkey 0.25"
                    Case 1
                        tTips.Text = "Ad Trackers, Anti-P2P (Level 1), Bogon Ranges, DShield Recommended Blocklist, Edu Ranges, Hijacked IP blocks, IANA Lists, Level 2 Corporations, Microsoft, Master Exclusions, Non-LAN List, Range Testing, Spiders List, Spyware List, Trojan List, Unfiltered Class B List, fake MLdonkey 0.25"
                    Case 2
                        tTips.Text = "Anti-P2P (Level 1), Bogon List, Hijacked IP blocks, IANA Lists, Level 2 Corporations, Microsoft, Master Exclusions, fake MLdonkey 0.25"
                    Case 3
                        tTips.Text = "Ad Trackers, Anti-P2P (Level 1), Bogon Ranges, DShield Recommended Blocklist, Edu Ranges, Hijacked IP blocks, IANA Lists, Level 2 Corporations, Microsoft, Master Exclusions, Non-LAN List, Range Testing, Spiders List, Spyware List, Trojan List, Unfiltered Class B List, fake MLdonkey 0.25"
                    Case Else
                        tTips.Clear()
                End Select

            ElseIf sbBlueTack.Checked Then
                Select Case e.Item.Index
                    Case 0
                        tTips.Text = "This list blocks known anti-p2p companies."
                    Case 1
                        tTips.Text = "The Level 2 blocklist includes Banks, Financial Institutions, Corporations etc."
                    Case 2
                        tTips.Text = "This list contains ranges that don't fit into the Level1 or Level2 Lists."
                    Case 3
                        tTips.Text = "This list has been compiled from firewall logs recording intrusion attempts on known and common Trojan ports."
                    Case 4
                        tTips.Text = "This blocklist is the (normal) IP Filter.dat.gz (Gzipped) for loading into eMule."
                    Case 5
                        tTips.Text = "This blocklist is the (paranoid) IP Filter.dat (gzipped) for loading into eMule."
                    Case 6
                        tTips.Text = "This list contains advertising trackers and a short list of bad/intrusive porn sites."
                    Case 7
                        tTips.Text = "This list is automatically generated daily from a list published at CompleteWhois."
                    Case 8
                        tTips.Text = "This list contains known Hackers and such people in it."
                    Case 9
                        tTips.Text = "This list contains all known Educational Institutions - University IP ranges."
                    Case 10
                        tTips.Text = "This list is automatically updated from CompleteWhois."
                    Case 11
                        tTips.Text = "This list contains addresses of suspicious IP's that are under investigation."
                    Case 12
                        tTips.Text = "This list covers all the known Microsoft Corp ranges."
                    Case 13
                        tTips.Text = "This list is intended to be used by webmasters to block hostile spiders from their web sites."
                    Case 14
                        tTips.Text = "This list is a compilation of known malicious SPYWARE and ADWARE IP Address ranges."
                    Case 15
                        tTips.Text = "This is a list of people who have been reported for bad deeds in p2p."
                    Case Else
                        tTips.Clear()
                End Select
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
