' An options dialog that reads the settings from option.xml when it opens and shows them in its
' controls. On OK or Apply it checks that the sound file exists, copies the control values into a
' new OptionClass, and writes that object back to option.xml with XmlSerializer. It then hands the
' same object to objMain.Sets. The enabled state of the Apply button marks whether there are
' unsaved edits.
Imports System.IO
Imports System.Xml.Serialization

Partial Public Class frmOption
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化後の処理を InitializeComponent() 呼び出しの後に追加します。

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Nothing is saved unless txtSound names an existing file; focus moves to that box so the
        ' user can correct the path.
        If Not File.Exists(txtSound.Text) Then
            txtSound.Focus()
            MsgBox("サウンドファイルが存在しません。", MsgBoxStyle.Exclamation, "ファイルナッシング")
            Exit Sub
        End If
        Dim objStream As FileStream
        Dim objOption As New OptionClass

        objOption.NewsName = txtNewsName.Text
        objOption.ShowNews = txtShowNews.Text
        objOption.HideNews = txtHideNews.Text
        objOption.SndFileName = txtSound.Text
        objOption.RSSAddress = txtAddress.Text
        objOption.CallServer = txtCallServer.Text
        ' Only the name and size are taken from dlgFont.Font. The style is dropped here and
        ' rebuilt as Regular on load.
        objOption.FontName = dlgFont.Font.Name
        objOption.FontSize = dlgFont.Font.Size

        Dim objSerial As New XmlSerializer(GetType(Mods.OptionClass))

        ' FileMode.Create replaces any existing option.xml. The relative path resolves against the
        ' process's current directory.
        objStream = New FileStream("option.xml", FileMode.Create)

        objSerial.Serialize(objStream, objOption)

        objStream.Close()

        ' Assigning the new object to objMain.Sets passes the settings to the main form directly,
        ' with no need to reread the file.
        objMain.Sets = objOption

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Performs the same check and save as OK but keeps the dialog open. It then disables Apply
    ''' until another edit re-enables it.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        If Not File.Exists(txtSound.Text) Then
            txtSound.Focus()
            MsgBox("サウンドファイルが存在しません。", MsgBoxStyle.Exclamation, "ファイルナッシング")
            Exit Sub
        End If
        Dim objStream As FileStream
        Dim objOption As New OptionClass

        objOption.NewsName = txtNewsName.Text
        objOption.ShowNews = txtShowNews.Text
        objOption.HideNews = txtHideNews.Text
        objOption.SndFileName = txtSound.Text
        objOption.RSSAddress = txtAddress.Text
        objOption.CallServer = txtCallServer.Text
        objOption.FontName = dlgFont.Font.Name
        objOption.FontSize = dlgFont.Font.Size

        Dim objSerial As New XmlSerializer(GetType(Mods.OptionClass))

        objStream = New FileStream("option.xml", FileMode.Create)

        objSerial.Serialize(objStream, objOption)

        objStream.Close()

        objMain.Sets = objOption
        btnApply.Enabled = False
    End Sub

    Private Sub txtNewsName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNewsName.TextChanged
        ' This handler and the ones below re-enable Apply whenever a setting changes.
        btnApply.Enabled = True
    End Sub

    Private Sub txtShowNews_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtShowNews.ValueChanged
        btnApply.Enabled = True
    End Sub

    Private Sub txtHideNews_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHideNews.ValueChanged
        btnApply.Enabled = True
    End Sub

    Private Sub txtSound_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSound.TextChanged
        btnApply.Enabled = True
    End Sub

    Private Sub txtAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddress.TextChanged
        btnApply.Enabled = True
    End Sub

    Private Sub txtCallServer_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCallServer.ValueChanged
        btnApply.Enabled = True
    End Sub

    Private Sub btnChangeFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeFont.Click
        ' Apply is re-enabled only when the font dialog returns OK.
        If dlgFont.ShowDialog = DialogResult.OK Then
            btnApply.Enabled = True
        End If
    End Sub

    Private Sub frmOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objSerial As New XmlSerializer(GetType(Mods.OptionClass))
        ' The Finally block closes the stream whether or not deserialization succeeds.
        Dim objStream As New FileStream("option.xml", FileMode.Open)
        Dim objOption As OptionClass

        Try
            objOption = objSerial.Deserialize(objStream)
        Finally
            objStream.Close()
        End Try

        txtNewsName.Text = objOption.NewsName
        txtShowNews.Text = objOption.ShowNews
        txtHideNews.Text = objOption.HideNews
        txtSound.Text = objOption.SndFileName
        txtAddress.Text = objOption.RSSAddress
        txtCallServer.Text = objOption.CallServer
        ' Creates the font from the saved name and size with Regular style, matching what the save
        ' path keeps.
        dlgFont.Font = New Font(objOption.FontName, objOption.FontSize, FontStyle.Regular)

        ' Filling the controls above fires their change handlers, which enable Apply. Disabling it
        ' last makes the form open with no pending changes.
        btnApply.Enabled = False
    End Sub

    Private Sub btnFileSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileSelect.Click
        'ダイアログを表示する
        If dlgOpen.ShowDialog() = DialogResult.OK Then
            ' Writing the chosen path into txtSound fires its TextChanged handler, which enables
            ' Apply.
            txtSound.Text = dlgOpen.FileName
        End If
    End Sub
End Class
