' Each test writes the p2wiz.ini it needs beside the test runner, which is where P2Wiz reads it.
Public Class P2WizTests
    ''' <summary>
    ''' Every call to Start overwrites this one file, so each test sees only the settings it wrote
    ''' itself, and the tests that call SaveSet read their result back from here.
    ''' </summary>
    Private ReadOnly IniFile As String = IO.Path.Combine(Application.StartupPath, "p2wiz.ini")

    ''' <summary>
    ''' The base settings that every test starts from. Variants are made with Replace on exact "key
    ''' = value" text, so a change of spacing or value here turns those Replace calls into silent
    ''' no-ops and the tests then run on unintended settings.
    ''' </summary>
    Private Const Settings As String = "[GUI]" & vbLf & "Top = 40" & vbLf & "Left = 50" & vbLf & "Width = 640" & vbLf & "Height = 320" & vbLf &
        "scHoriz = 150" & vbLf & "scHorizCol = False" & vbLf & "scVertCol = False" & vbLf &
        "PeerGuardian = True" & vbLf & "OpenMedia = False" & vbLf & "BlueTack = False" & vbLf &
        "[NET]" & vbLf & "Referer = http://referer.test/" & vbLf & "UserAgent = P2Wiz test" & vbLf & "KeepAlive = True" & vbLf &
        "UseProxy = False" & vbLf & "Address = 127.0.0.1" & vbLf & "Port = 0" & vbLf & "UserName = " & vbLf & "Password = " & vbLf & "Domain = " & vbLf

    ''' <summary>
    ''' The file is written before the form is built and shown, so the form the test inspects has
    ''' started from exactly this text.
    ''' </summary>
    Private Function Start(ByVal ini As String) As P2Wiz
        IO.File.WriteAllText(IniFile, ini)
        Dim form As New P2Wiz
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub StartAppliesTheSettings()
        ' Adding btLVc1 = 150 and btLVc2 = 60 directly after the BlueTack line puts them inside
        ' the GUI section, and they come back as the two column widths asserted below.
        Using form = Start(Settings.Replace("scHorizCol = False", "scHorizCol = True").Replace("PeerGuardian = True", "PeerGuardian = False").Replace("BlueTack = False", "BlueTack = True" & vbLf & "btLVc1 = 150" & vbLf & "btLVc2 = 60"))
            Assert.Equal({40, 50, 640, 320}, {form.Top, form.Left, form.Width, form.Height})
            Assert.Equal(150, form.scHoriz.SplitterDistance)
            Assert.True(form.scHoriz.Panel2Collapsed)
            Assert.False(form.scVert.Panel2Collapsed)
            Assert.True(form.sbBlueTack.Checked)
            Assert.Equal(16, form.LV.Items.Count)
            Assert.Equal({150, 60}, {form.LV.Columns(0).Width, form.LV.Columns(1).Width})
            Assert.Equal("Ready", form.sbStatus.Text)
        End Using
        ' No GUI section, so no splitter key either, and a blank proxy port.
        Using form = Start(Settings.Substring(Settings.IndexOf("[NET]")).Replace("Port = 0", "Port = "))
            ' Cutting everything before "[NET]" drops the whole GUI section, so no provider key is
            ' set; the 24 rows match the count shown when PeerGuardian = True, and the splitter
            ' must still open wider than its minimum.
            Assert.Equal(24, form.LV.Items.Count)
            Assert.True(form.scHoriz.SplitterDistance > form.scHoriz.Panel1MinSize)
            Assert.Equal("Ready", form.sbStatus.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PickingAProviderRebuildsTheList()
        Using form = Start(Settings.Replace("OpenMedia = False", "OpenMedia = False" & vbLf & "omLVc1 = 120"))
            Assert.Equal(24, form.LV.Items.Count)
            form.sbOpenMedia.PerformClick()
            Assert.Equal(4, form.LV.Items.Count)
            ' Only omLVc1 is given, so the first width 120 comes from the file while the second,
            ' 80, comes from no key at all.
            Assert.Equal({120, 80}, {form.LV.Columns(0).Width, form.LV.Columns(1).Width})
            form.sbBlueTack.PerformClick()
            Assert.Equal(16, form.LV.Items.Count)
            Assert.False(form.sbOpenMedia.Checked)

            ' Clicking the provider that is already chosen rebuilds its list again, and the check
            ' placed on row 5 in between must survive that rebuild.
            form.sbPeerGuardian.PerformClick()
            form.LV.Items(5).Checked = True
            form.sbPeerGuardian.PerformClick()
            Assert.Equal(24, form.LV.Items.Count)
            Assert.True(form.LV.Items(5).Checked)
        End Using
    End Sub

    <Fact>
    Public Sub CheckingRowsUpdatesTheCount()
        Using form = Start(Settings)
            ' Two checked rows out of 24 give "2/24"; the context-menu items then move the count
            ' to both ends.
            form.LV.Items(0).Checked = True
            form.LV.Items(7).Checked = True
            Assert.Equal("2/24", form.sbCount.Text)
            form.cmCheckAll.PerformClick()
            Assert.Equal("24/24", form.sbCount.Text)
            form.cmUnCheckAll.PerformClick()
            Assert.Equal("0/24", form.sbCount.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SelectingARowShowsItsTip()
        Using form = Start(Settings)
            form.LV.Items(16).Selected = True
            Assert.Equal("Phishing block list.", form.tTips.Text)
            form.sbOpenMedia.PerformClick()
            form.LV.Items(1).Selected = True
            Assert.StartsWith("Ad Trackers, Anti-P2P", form.tTips.Text)
            form.sbBlueTack.PerformClick()
            form.LV.Items(15).Selected = True
            Assert.Equal("This is a list of people who have been reported for bad deeds in p2p.", form.tTips.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DraggingAColumnBorderStoresItsWidth()
        Using form = Start(Settings)
            ' The header's own mouse handling, as for a drag of the first column's border from 200 to 170:
            ' the mouse rests on the border, presses, and the X server repeats the motion where it stops.
            Dim header As Control = GetType(ListView).GetField("header_control", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form.LV)
            ' Each step names a protected Control method and an X position, with Y fixed at 5; the
            ' string X is converted to the Integer argument of MouseEventArgs when it is passed.
            For Each [step] In {"OnMouseMove 200", "OnMouseDown 200", "OnMouseMove 170", "OnMouseMove 170", "OnMouseUp 170"}
                GetType(Control).GetMethod([step].Split(" "c)(0), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(header, {New MouseEventArgs(MouseButtons.Left, 1, [step].Split(" "c)(1), 5, 0)})
            Next
            ' Switching to another provider and back rebuilds the columns, so the width must have
            ' been stored rather than merely left on the header.
            form.sbOpenMedia.PerformClick()
            form.sbPeerGuardian.PerformClick()
            Assert.Equal(170, form.LV.Columns(0).Width)
            ' SaveSet is called explicitly, and the file is checked only after the form is
            ' disposed, under the pgLVc1 key for the first column.
            form.SaveSet()
        End Using
        Assert.Contains("pgLVc1 = 170", IO.File.ReadAllText(IniFile))
    End Sub

    <Fact>
    Public Sub ExitSavesWhatTheNextStartRestores()
        Using form = Start(Settings)
            ' SetBounds takes left, top, width, height, which is why the assertion after the
            ' restart lists Left before Top.
            form.SetBounds(70, 80, 600, 300)
            form.scHoriz.SplitterDistance = 120
            form.sbBlueTack.PerformClick()
            form.SaveSet()
        End Using
        ' The text just saved is written back as the next start's settings, so a key that SaveSet
        ' omits or misspells shows up as a wrong restored value.
        Using form = Start(IO.File.ReadAllText(IniFile))
            Assert.Equal({70, 80, 600, 300}, {form.Left, form.Top, form.Width, form.Height})
            Assert.Equal(120, form.scHoriz.SplitterDistance)
            Assert.True(form.sbBlueTack.Checked)
            Assert.Equal(16, form.LV.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub DownloadFetchesTheCheckedRowsThroughTheProxy()
        Dim served As String = IO.Path.Combine(Application.StartupPath, "served")
        Dim lists As String = IO.Path.Combine(Application.StartupPath, "Lists")
        ' Lists left by earlier runs are removed so that only this run's downloads can satisfy the
        ' comparisons below.
        If IO.Directory.Exists(lists) Then IO.Directory.Delete(lists, True)
        ' An older list that the server no longer has.
        IO.Directory.CreateDirectory(IO.Path.Combine(lists, "PeerGuardian"))
        ' The server has no file for this one, so its request gets a 404, and the later assertion
        ' proves that a failed download leaves the existing file untouched.
        IO.File.WriteAllText(IO.Path.Combine(lists, "PeerGuardian", "bogon.p2bv3_P2Wiz.7z"), "older list")
        ' Each key is a host and path as the server looks it up under its folder; each value is
        ' where the downloaded copy is expected under Lists.
        Dim files As New Dictionary(Of String, String) From {
            {"lists.blocklist.org/ads.zip", "PeerGuardian/ads.p2p_P2Wiz.zip"},
            {"lists.blocklist.org/phishing.p2b.gz", "PeerGuardian/phishing.p2bv2_P2Wiz.gz"},
            {"www.openmedia.info/downloads/ipfilter_full.dat.zip", "OpenMedia/ipfilter.full.dat_P2Wiz.zip"},
            {"coblitz.codeen.org/min.midco.net/jinx/bluetack/level1.gz", "BlueTack/Level1_P2Wiz.gz"}}
        For Each name In files.Keys
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(IO.Path.Combine(served, name)))
            ' The content is the name repeated 100 times with commas, so every file differs and a
            ' swapped or truncated download fails the comparison.
            IO.File.WriteAllText(IO.Path.Combine(served, name), String.Join(",", Enumerable.Repeat(name, 100)))
        Next

        ' Binding to port 0 lets the system choose a free port, which is released again so the
        ' server process can take it.
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Dim server As Process = Process.Start(New ProcessStartInfo("mono", """" & IO.Path.Combine(Application.StartupPath, "ListServer.exe") & """ """ & served & """ " & port & " user:secret") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Try
            ' The server prints its "Serving" line only after it has started listening, so reading
            ' it first keeps the form from connecting too early.
            Assert.StartsWith("Serving", server.StandardOutput.ReadLine())
            ' The credentials match the server's user:secret argument; without them every request
            ' is answered 407 and nothing is saved.
            Using form = Start(Settings.Replace("UseProxy = False", "UseProxy = True").Replace("Port = 0", "Port = " & port).Replace("UserName = ", "UserName = user").Replace("Password = ", "Password = secret"))
                form.LV.Items(0).Checked = True
                form.LV.Items(5).Checked = True
                form.LV.Items(16).Checked = True
                form.bDownload.PerformClick()
                Assert.Equal("PeerGuardian - Done", form.sbStatus.Text)
                form.sbOpenMedia.PerformClick()
                form.LV.Items(1).Checked = True
                form.cmDownload.PerformClick()
                Assert.Equal("OpenMedia - Done", form.sbStatus.Text)
                form.sbBlueTack.PerformClick()
                form.LV.Items(0).Checked = True
                form.bDownload.PerformClick()
                Assert.Equal("BlueTack - Done", form.sbStatus.Text)
            End Using
        Finally
            ' Killing the server in Finally keeps it from outliving a failed assertion, and its
            ' redirected output can still be read to the end afterwards.
            server.Kill()
        End Try

        For Each file In files
            Assert.Equal(IO.File.ReadAllText(IO.Path.Combine(served, file.Key)), IO.File.ReadAllText(IO.Path.Combine(lists, file.Value)))
        Next
        Assert.Equal("older list", IO.File.ReadAllText(IO.Path.Combine(lists, "PeerGuardian", "bogon.p2bv3_P2Wiz.7z")))
        ' The server logs one line per answered request with its URL, User-Agent, Referer and
        ' status, so these checks confirm that the [NET] values were sent and that the 404 really
        ' happened.
        Dim log As String = server.StandardOutput.ReadToEnd()
        Assert.Contains("http://lists.blocklist.org/ads.zip User-Agent: P2Wiz test Referer: http://referer.test/ 200 OK", log)
        Assert.Contains("http://lists.blocklist.org/bogon.7z User-Agent: P2Wiz test Referer: http://referer.test/ 404 Not Found", log)
    End Sub

    <Fact>
    Public Sub DownloadSavesAListSentWithoutALength()
        Dim proxy As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        proxy.Start()
        ' A one-shot proxy that replies without a Content-Length, so the body ends only when the
        ' connection closes.
        Dim answer = Threading.Tasks.Task.Run(
            Sub()
                Using client = proxy.AcceptTcpClient(), reader As New IO.StreamReader(client.GetStream())
                    ' The request and its headers run until the blank line; all of them are
                    ' skipped, since every request gets the same reply.
                    Do While reader.ReadLine() <> ""
                    Loop
                    Dim reply As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Connection: close" & vbCrLf & vbCrLf & "ads list")
                    client.GetStream().Write(reply, 0, reply.Length)
                End Using
            End Sub)
        Using form = Start(Settings.Replace("UseProxy = False", "UseProxy = True").Replace("Port = 0", "Port = " & CType(proxy.LocalEndpoint, Net.IPEndPoint).Port))
            form.LV.Items(0).Checked = True
            form.bDownload.PerformClick()
        End Using
        proxy.Stop()
        ' Exactly "ads list" shows that the whole body was read up to the close and saved under
        ' the row's file name.
        Assert.Equal("ads list", IO.File.ReadAllText(IO.Path.Combine(Application.StartupPath, "Lists", "PeerGuardian", "ads.p2p_P2Wiz.zip")))
    End Sub
End Class
