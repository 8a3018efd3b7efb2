''' <summary>
''' What the ticker does, each through frmMain as the program starts it, in a working folder of
''' the test's own. Feeds are files reached by file:// address; dialogs are answered by a timer.
''' </summary>
Public Class TickerTests
    Implements IDisposable

    ''' <summary>
    ''' Starting current directory, restored in Dispose before Work is deleted, because the
    ''' constructor makes Work current for every relative path used by the tests and frmMain.
    ''' </summary>
    Private ReadOnly Home As String = Directory.GetCurrentDirectory()
    ''' <summary>
    ''' A fresh, randomly named temp folder for each test instance, so option.xml and feed files
    ''' never carry over between tests.
    ''' </summary>
    Private ReadOnly Work As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' Every frmMain started through StartMain, so Dispose can stop and dispose it even when a test
    ''' fails midway.
    ''' </summary>
    Private ReadOnly Started As New List(Of frmMain)
    ''' <summary>
    ''' Captions of the modal dialogs the timer answered, in the order met; tests assert on their
    ''' text and count.
    ''' </summary>
    Private ReadOnly Dialogs As New List(Of String)
    ''' <summary>
    ''' Ticks only while this thread pumps messages, either in PumpUntil or inside a modal dialog's
    ''' own loop, which is how a dialog that blocks Show still gets answered.
    ''' </summary>
    Private ReadOnly Answerer As New Timer With {.Interval = 200}

    Public Sub New()
        Directory.CreateDirectory(Work)
        ' The settings written by StartMain name sound.wav, so a real copy must exist in Work.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sound.wav"), Path.Combine(Work, "sound.wav"))
        Directory.SetCurrentDirectory(Work)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Answerer.Dispose()
        For Each f In Started
            ' Timers go off first so no tick runs against a form being disposed.
            f.timCheck.Enabled = False
            f.timShowText.Enabled = False
            ' A form already closed, as in ExitClosesTheProgram, is disposed and its icon is not
            ' touched.
            If Not f.IsDisposed Then f.nIco.Visible = False
            f.Dispose()
        Next
        ' ToList takes a snapshot, since disposing a form removes it from OpenForms during the
        ' loop.
        For Each opt In Application.OpenForms.OfType(Of frmOption)().ToList()
            opt.Dispose()
        Next
        ' Work must stop being current before it and every file a test wrote are deleted.
        Directory.SetCurrentDirectory(Home)
        Directory.Delete(Work, True)
    End Sub

    Private Shared Function Feed(name As String, xml As String) As String
        File.WriteAllText(name, xml)
        Return New Uri(Path.GetFullPath(name)).AbsoluteUri
    End Function

    ''' <summary>An RSS 1.0/RDF feed: the channel's own title, then two items.</summary>
    Private Shared Function Rdf(headline As String) As String
        ' Each call rewrites news.rdf, which is how ScheduledCheck changes the headline under an
        ' unchanged address.
        Return Feed("news.rdf", "<?xml version=""1.0"" encoding=""utf-8""?>" &
            "<rdf:RDF xmlns:rdf=""http://www.w3.org/1999/02/22-rdf-syntax-ns#"" xmlns=""http://purl.org/rss/1.0/"">" &
            "<channel><title>チャンネル</title></channel>" &
            "<item><title>" & headline & "</title></item><item><title>二つ目</title></item></rdf:RDF>")
    End Function

    ''' <summary>Writes option.xml for the address (none for Nothing) and starts frmMain on it.</summary>
    Private Function StartMain(address As String) As frmMain
        ' With Nothing no option.xml exists, which the first-start tests need to reach their setup
        ' dialog.
        If address IsNot Nothing Then
            Dim sets As New Mods.OptionClass With {.NewsName = "テスト速報", .ShowNews = 1, .HideNews = 1,
                .SndFileName = "sound.wav", .RSSAddress = address, .CallServer = 1, .FontName = "DejaVu Sans", .FontSize = 12}
            ' FileMode.Create truncates any option.xml left by an earlier call.
            Using fs As New FileStream("option.xml", FileMode.Create)
                Call New XmlSerializer(GetType(Mods.OptionClass)).Serialize(fs, sets)
            End Using
        End If
        Dim f As New frmMain
        ' Registered before Show, because Show may block in a start-up dialog, and Dispose must
        ' still reach the form.
        Started.Add(f)
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' From now on answers each dialog with OK, typing into an InputBox first; its caption is kept.
    ''' </summary>
    Private Sub AnswerDialogs(Optional typed As String = "")
        ' Each call adds one more handler; every test calls this at most once, before the action
        ' that raises dialogs.
        AddHandler Answerer.Tick,
            Sub()
                ' Snapshot again, since clicking OK closes the dialog and changes OpenForms.
                For Each dlg In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                    Dialogs.Add(dlg.Text)
                    ' Only a form of exact type Form gets the typed text; Single throws unless it
                    ' holds exactly one TextBox.
                    If dlg.GetType() Is GetType(Form) Then dlg.Controls.OfType(Of TextBox)().Single().Text = typed
                    ' An answered dialog without an AcceptButton would throw inside the tick.
                    dlg.AcceptButton.PerformClick()
                Next
            End Sub
        Answerer.Start()
    End Sub

    Private Shared Sub PumpUntil(done As Func(Of Boolean), Optional seconds As Integer = 20)
        Dim limit = Date.Now.AddSeconds(seconds)
        ' DoEvents lets form timers and events run on this thread, with 10 ms sleeps between
        ' checks.
        While Not done() AndAlso Date.Now < limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        ' A condition still false after the limit (20 s by default) fails the test instead of
        ' hanging it.
        Assert.True(done())
    End Sub

    Private Shared Sub Pump(seconds As Double)
        Dim limit = Date.Now.AddSeconds(seconds)
        ' For example, Pump(1) returns after about a second of pumping; waits must stay under
        ' PumpUntil's 20-second limit.
        PumpUntil(Function() Date.Now >= limit)
    End Sub

    Private Shared Function Headline(f As frmMain) As String
        ' NowRSS is private, so it is read through reflection; the tests expect the headline
        ' prefixed by vbNewLine.
        Return GetType(frmMain).GetField("NowRSS", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    Private Shared Function Saved() As Mods.OptionClass
        ' Re-read on every call, so asserts see what reached the disk rather than the in-memory
        ' Sets.
        Using fs As New FileStream("option.xml", FileMode.Open)
            Return New XmlSerializer(GetType(Mods.OptionClass)).Deserialize(fs)
        End Using
    End Function

    <Fact>
    Public Sub FirstStartSavesTheTypedAddressAndStartsTheCheck()
        Dim address = Rdf("見出し")
        ' Set up before StartMain, since the first-start input box appears during Show.
        AnswerDialogs(address)
        Dim f = StartMain(Nothing)
        Assert.Equal({"初期設定"}, Dialogs)
        Assert.Equal(address, Saved().RSSAddress)
        Assert.Equal("sound.wav", Saved().SndFileName)
        Assert.True(f.nIco.Visible)
        Assert.True(f.timCheck.Enabled)
    End Sub

    <Fact>
    Public Sub FirstStartWithAnEmptyAnswerTakesTheDefaultAddress()
        AnswerDialogs()
        Dim f = StartMain(Nothing)
        ' Stopped at once so the scheduled check does not run against the default address.
        f.timCheck.Enabled = False
        Assert.Equal({"初期設定", "初期設定"}, Dialogs)
        Dim sets = Saved()
        Assert.Equal("http://www3.asahi.com/rss/index.rdf", sets.RSSAddress)
        Assert.Equal("Web ニュース速報", sets.NewsName)
        Assert.Equal({1, 1, 1}, {sets.ShowNews, sets.HideNews, sets.CallServer})
    End Sub

    <Fact>
    Public Sub ScheduledCheckRunsTheTickerOnlyForANewHeadline()
        Dim f = StartMain(Rdf("最初の見出し"))
        f.MainShowTime = 1
        PumpUntil(Function() f.timShowText.Enabled)
        Assert.Equal(vbNewLine & "最初の見出し", Headline(f))
        PumpUntil(Function() Not f.Visible)
        Assert.False(f.timShowText.Enabled)

        ' A short interval forces a recheck; with the same feed the ticker must stay hidden for
        ' the whole second.
        f.timCheck.Interval = 100
        Pump(1)
        Assert.False(f.Visible)

        Rdf("次の見出し")
        f.timCheck.Interval = 100
        PumpUntil(Function() f.Visible)
        ' The counter starts again from zero for a new headline.
        Assert.Equal(0, f.NewsSokuCnt)
        PumpUntil(Function() Not f.Visible)
        Assert.Equal(vbNewLine & "次の見出し", Headline(f))
    End Sub

    <Fact>
    Public Sub NowGetShowsOnlyTheTextOfTheTitleRightAfterTheFirstItemStartTag()
        ' The channel and image titles come first, and the first item's title follows a link, so
        ' only the second item's title, with its entity and CDATA decoded, should be taken.
        Dim f = StartMain(Feed("rss.xml", "<rss version=""2.0""><channel><title>チャンネル</title>" &
            "<image><title>画像</title></image><item><link>x</link><title>後ろの題</title></item>" &
            "<item><title>見出し &amp; <![CDATA[<速報>]]></title></item><item><title>三つ目</title></item></channel></rss>"))
        f.timCheck.Enabled = False
        f.mnuNowGet.PerformClick()
        Assert.Equal(vbNewLine & "見出し & <速報>", Headline(f))
        Assert.True(f.Visible)
        PumpUntil(Function() f.NewsSokuCnt = 1)
    End Sub

    <Fact>
    Public Sub SettingsOkSavesAndHandsThemToTheTicker()
        Dim f = StartMain(Rdf("見出し"))
        f.timCheck.Enabled = False
        f.mnuSetting.PerformClick()
        ' Found after PerformClick returns, so the form is not waiting in a modal loop.
        Dim opt = Application.OpenForms.OfType(Of frmOption)().Single()
        opt.txtNewsName.Text = "新しい速報"
        opt.btnOK.PerformClick()
        Assert.Equal("新しい速報", Saved().NewsName)
        Assert.Equal("新しい速報", f.Sets.NewsName)
        Assert.True(opt.IsDisposed)
    End Sub

    <Fact>
    Public Sub SettingsApplyCancelFontAndAMissingSoundFile()
        Dim f = StartMain(Rdf("見出し"))
        f.timCheck.Enabled = False
        AnswerDialogs()
        f.mnuSetting.PerformClick()
        Dim opt = Application.OpenForms.OfType(Of frmOption)().Single()
        Assert.False(opt.btnApply.Enabled)
        opt.txtHideNews.Value = 3
        opt.btnApply.PerformClick()
        Assert.Equal(3, Saved().HideNews)
        Assert.Equal(3, f.Sets.HideNews)
        Assert.False(opt.btnApply.Enabled)
        Assert.False(opt.IsDisposed)

        ' Apply is enabled again after the font button, as it was after the earlier change.
        opt.btnChangeFont.PerformClick()
        Assert.True(opt.btnApply.Enabled)

        opt.txtSound.Text = "ない.wav"
        ' With the sound file missing, OK shows one dialog, keeps the form open and saves nothing.
        opt.btnOK.PerformClick()
        Assert.Single(Dialogs.Where(Function(d) d = "ファイルナッシング"))
        Assert.False(opt.IsDisposed)
        Assert.Equal("sound.wav", Saved().SndFileName)

        opt.txtCallServer.Value = 5
        ' Cancel drops the unsaved CallServer change, so the file still holds 1.
        opt.btnCancel.PerformClick()
        Assert.True(opt.IsDisposed)
        Assert.Equal(1, Saved().CallServer)
    End Sub

    <Fact>
    Public Sub ExitClosesTheProgram()
        Dim f = StartMain(Rdf("見出し"))
        f.timCheck.Enabled = False
        f.nIco.Visible = False
        f.mnuExit.PerformClick()
        Assert.True(f.IsDisposed)
        Assert.Null(Mods.objMain)
    End Sub

    <Fact>
    Public Sub UnreadableAddressAndNonXmlFeedEachShowTheirOwnText()
        AnswerDialogs()
        ' Address of a file that does not exist in Work.
        Dim f = StartMain(New Uri(Path.GetFullPath("ない.rdf")).AbsoluteUri)
        f.timCheck.Enabled = False
        f.mnuNowGet.PerformClick()
        Assert.Equal(vbNewLine & "ダウンロードできませんでした", Headline(f))

        ' Changed only in memory; the next manual check reads Sets, not option.xml.
        f.Sets.RSSAddress = Feed("broken.rdf", "これはXMLではない")
        f.mnuNowGet.PerformClick()
        Assert.Equal(vbNewLine & "XML処理ができませんでした", Headline(f))
        ' Both failures together raised two dialogs, each answered by the timer.
        Assert.Equal(2, Dialogs.Count)
    End Sub
End Class
