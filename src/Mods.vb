' Module-wide storage: one shared object field plus a settings class whose public fields hold
' news, feed, sound and font options, with no logic.
Option Strict On
Option Explicit On


Public Module Mods
#Region "当て字辞書型変数など"
    ''' <summary>
    ''' Typed as Object, so with Option Strict On callers must cast it before calling any member.
    ''' </summary>
    Public objMain As Object
#End Region
#Region "設定用クラス"
    Public Class OptionClass
        Public NewsName As String
        'ニュースの名前
        Public ShowNews As Byte
        'ニュースを表示するかどうか
        Public HideNews As Byte
        'ニュースを非表示にするかどうか
        Public SndFileName As String
        '音声ファイルの名前
        Public RSSAddress As String
        'RSSのアドレス
        Public CallServer As Byte
        '更新時に呼び出し元のサイトへアクセスするかどうか
        Public FontName As String
        'フォント名
        Public FontSize As Byte
        'フォントサイズ

    End Class
#End Region
End Module
