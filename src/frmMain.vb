' Polls an RSS or RDF feed on a timer, keeps the first item title, and when that text changes
' shows it as outlined white text across the top of the screen with a sound. At load, settings
' come from option.xml, or are created from defaults and one prompt and then saved. Each timCheck
' tick calls readNowRSS, which fills NowRSS, and compares it with BeforeRSS; on a change it starts
' timShowText, which steps NewsSokuCnt through the display sequence. The fetch-now menu runs the
' same fetch-and-show path at once.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Net

Public Class frmMain

    Public Sub New()
        MyBase.New()

        '    Windows フォーム デザイナでは、この呼び出しが必要です。
        InitializeComponent()

        '    InitializeComponent() 呼び出しの後で初期化処理を追加します。

    End Sub

    ''' <summary>
    ''' NowRSS holds the text from the latest read (a headline or an error message); BeforeRSS holds
    ''' the text last shown, and the two are compared to decide whether to show again.
    ''' </summary>
    Private BeforeRSS, NowRSS As String

    Public Sets As New Mods.OptionClass

    Public NewsSokuCnt As Integer

    ''' <summary>
    ''' Seconds the headline step stays on screen; a Byte limits it to 0 through 255.
    ''' </summary>
    Public MainShowTime As Byte = 4

    ''' <summary>
    ''' Only SND_ASYNC is used below, so the sound starts and the timer step goes on without waiting
    ''' for it.
    ''' </summary>
    Private Declare Function PlaySound Lib "winmm.dll" Alias "PlaySound" (ByVal pszSound As String, ByVal hModule As Integer, ByVal dwFlags As Integer) As Integer
    Private Const SND_ASYNC As Integer = &H1 '非同期再生
    Private Const SND_NOSTOP As Integer = &H10 '既に再生中なら無視
    Private Const SND_NOWAIT As Integer = &H2000 '指定されたサウンドが使用不可の場合、戻り値 FALSE 

    Private Sub DrawFutiMoji(ByVal Text As String, ByRef g As Graphics, _
          ByVal FontName As String, ByVal FontSize As Integer, _
          ByVal FutiSize As Integer, _
          ByVal gx As Integer, ByVal gy As Integer)
        '------------------------------
        '文字列を縁取りするサブルーチン
        '------------------------------
        Dim sf As New StringFormat()
        sf.Alignment = StringAlignment.Center '文字の水平位置を中央揃え
        sf.LineAlignment = StringAlignment.Near '文字の垂直位置を上揃え
        ' The text becomes a path so it can be stroked and filled. The black pen goes first and
        ' the white fill covers its inner half, so with FutiSize 2 the pen is 4 wide and about 2
        ' pixels of black show around each glyph.
        Dim gpath As New GraphicsPath()
        gpath.Reset()
        Dim ff As New FontFamily(FontName)
        ' Center alignment makes gx the horizontal middle of the text, which is why callers pass
        ' half the form width. Style 0 is regular.
        gpath.AddString(Text, ff, 0, FontSize, New PointF(gx, gy), sf)
        gpath.CloseFigure()
        Dim p As New Pen(Color.Black, FutiSize + 2)
        g.DrawPath(p, gpath)
        g.FillPath(Brushes.White, gpath)
        gpath.Dispose()
        p.Dispose()
        ff.Dispose()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Each tick runs one step and then advances the counter: banner, pause, banner, pause,
    ''' headline, end banner, hide. The hide step leaves the counter at 0, so the next display
    ''' starts with the banner. SynchronizingObject is the form, so this runs on the UI thread.
    ''' </summary>
    Private Sub timShowText_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles timShowText.Elapsed
        ' For a form 1920 wide this is 960, the center point for the text.
        Dim WWidth As Integer = CInt(Me.Width / 2)
        Dim g As Graphics = Me.CreateGraphics
        ' The whole form is cleared on every tick, so the pause steps (1 and 3) leave a plain
        ' brown bar.
        g.Clear(Color.Brown)
        Select Case NewsSokuCnt
            Case 0
                PlaySound(Sets.SndFileName, 0, SND_ASYNC)
                Me.DrawFutiMoji(vbNewLine & Sets.NewsName, g, Sets.FontName, Sets.FontSize, 2, WWidth, 0)
                ' ShowNews and HideNews are seconds; a value of 1 gives 1000 ms for this step.
                timShowText.Interval = 1000 * Sets.ShowNews
                Me.Focus()
            Case 1
                timShowText.Interval = 1000 * Sets.HideNews
            Case 2
                PlaySound(Sets.SndFileName, 0, SND_ASYNC)
                Me.DrawFutiMoji(vbNewLine & Sets.NewsName, g, Sets.FontName, Sets.FontSize, 2, WWidth, 0)
                timShowText.Interval = 1000 * Sets.ShowNews
                Me.Focus()
            Case 3
                timShowText.Interval = 1000 * Sets.HideNews
            Case 4
                Me.DrawFutiMoji(NowRSS, g, Sets.FontName, Sets.FontSize, 2, WWidth, 0)
                timShowText.Interval = 1000 * MainShowTime
                Me.Focus()
            Case 5
                Me.DrawFutiMoji(vbNewLine & Sets.NewsName & "(終)", g, Sets.FontName, Sets.FontSize, 2, WWidth, 0)
                timShowText.Interval = 1000 * Sets.ShowNews
                Me.Focus()
            Case 6
                ' The counter is reset before leaving, and Exit Sub skips the increment, so the
                ' next run starts at the banner.
                NewsSokuCnt = 0
                timShowText.Enabled = False
                Me.Visible = False
                g.Dispose()
                Exit Sub
        End Select
        g.Dispose()
        NewsSokuCnt = NewsSokuCnt + 1
    End Sub

    Private Sub readNowRSS()
        Dim flgitem_cnt As Integer
        Dim item As String
        ' CallServer is minutes: 1 gives 60000 ms between checks. It is reapplied on every read,
        ' so a changed setting takes effect on the next fetch.
        timCheck.Interval = 60000 * Sets.CallServer
        Dim wc As New WebClient
        Dim st As Stream
        Try
            st = wc.OpenRead(Sets.RSSAddress)
        Catch ex As Exception
            MsgBox("ダウンロードできませんでした" & vbNewLine & ex.Message)
            ' The error text differs from a previous headline, so the caller treats it as news and
            ' displays it.
            NowRSS = vbNewLine & "ダウンロードできませんでした"
            Exit Sub
        End Try
        Dim sr As New StreamReader(st, System.Text.Encoding.GetEncoding("utf-8"))
        Dim xmlrdr As New XmlTextReader(sr)
        ' With no resolver, DTDs and external entities named in the feed are not fetched.
        xmlrdr.XmlResolver = Nothing
        NowRSS = ""
        Try
            While xmlrdr.Read
                If xmlrdr.NodeType = XmlNodeType.Element Then
                    ' item holds the name of the previous element start, so a title counts only
                    ' when it directly follows an item start tag. It starts as Nothing, which
                    ' never equals "item".
                    If xmlrdr.Name = "title" And item = "item" Then
                        flgitem_cnt += 1
                        '2つ目以降のtitleを処理しないアルゴリズム
                        If flgitem_cnt = 1 Then
                            NowRSS += vbNewLine & xmlrdr.ReadString
                        End If
                    End If
                    item = xmlrdr.Name
                End If
            End While
        Catch ex As Exception
            MsgBox("XML処理ができませんでした" & vbNewLine & ex.Message)
            ' Any partial text is replaced, so a broken feed shows only the error message.
            NowRSS = vbNewLine & "XML処理ができませんでした"
        Finally
            xmlrdr.Close()
        End Try
        st.Close()
    End Sub

    Private Sub timCheck_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles timCheck.Elapsed
        timShowText.Enabled = False
        ' The check is off while an error box is open, so no further box stacks up behind it.
        timCheck.Enabled = False
        readNowRSS()
        timCheck.Enabled = True
        ' The counter is not reset here; it resumes from its current value, which is 0 after a
        ' sequence has finished.
        If BeforeRSS <> NowRSS Then
            BeforeRSS = NowRSS
            ' 100 ms makes the first step appear almost at once; each step then sets its own
            ' interval.
            timShowText.Interval = 100
            timShowText.Enabled = True
            Me.Visible = True
        End If
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = System.Windows.Forms.SystemInformation.PrimaryMonitorSize.Width
        Me.Top = 0
        Me.Left = 0
        objMain = Me
        Dim serializer As New XmlSerializer(GetType(Mods.OptionClass))
        Dim fs As System.IO.FileStream
        Dim fos As System.IO.FileStream
        ' The relative path resolves against the current working directory.
        If File.Exists("option.xml") Then
            fs = New System.IO.FileStream("option.xml", System.IO.FileMode.Open)
            Try
                ' The loaded object replaces the default instance created with the field.
                Sets = serializer.Deserialize(fs)
            Finally
                fs.Close()
            End Try
        Else
            Sets.RSSAddress = InputBox("設定ファイルが存在しません。初期設定を行います。" & vbNewLine & _
                                       "(初回起動時は通常の動作です。)" & vbNewLine & _
                                       "読み込むRSSもしくはRDFのアドレスをhttp://から書いてください。", "初期設定", _
                                       "http://www3.asahi.com/rss/index.rdf")
            ' An empty answer, which is also what Cancel returns, falls back to the default
            ' address.
            If Sets.RSSAddress = "" Then Sets.RSSAddress = "http://www3.asahi.com/rss/index.rdf" : MsgBox("朝日新聞に設定しました。", vbInformation, "初期設定")
            Sets.NewsName = "Web ニュース速報"
            Sets.ShowNews = 1
            Sets.HideNews = 1
            Sets.CallServer = 1
            Sets.SndFileName = "sound.wav"
            Sets.FontName = Me.Font.Name
            ' Font.Size is a Single and is rounded into the Integer setting.
            Sets.FontSize = Me.Font.Size
            fos = New System.IO.FileStream("option.xml", System.IO.FileMode.Create)
            serializer.Serialize(fos, Sets)
            fos.Close()
        End If
        ' Polling starts only after Sets is filled. The first fetch waits for the timer's initial
        ' interval.
        timCheck.Enabled = True
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub mnuNowGet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNowGet.Click
        readNowRSS()
        ' The current headline is shown even if it is unchanged. Storing it in BeforeRSS stops the
        ' next poll from replaying it.
        NewsSokuCnt = 0
        BeforeRSS = NowRSS
        timShowText.Interval = 100
        timShowText.Enabled = True
        Me.Visible = True
    End Sub

    Private Sub mnuSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSetting.Click
        ' The options window is modeless, and each click opens a new one.
        Dim frmOpt As New frmOption
        frmOpt.Show()
    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Clears the reference published in Load.
        objMain = Nothing
    End Sub

    Private Sub TrayMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrayMenu.Popup

    End Sub
End Class
