Option Strict On

Imports System.IO

Namespace CyroTor
Public NotInheritable Class VersionInfo

#Region "変更なし"
    Private Sub VersionInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'アプリケーションに関する情報を設定する
        '（アプリケーション情報にアクセスする場合、
        'My.Applicationを使用するのが最も簡単。
        '詳しくはヘルプを参照）
        '・タイトル
        Dim ti As String
        ' VB string comparison treats Nothing as equal to an empty string, so a missing title also
        ' takes the fallback. GetFileNameWithoutExtension strips any trailing extension.
        If My.Application.Info.Title <> "" Then
            ti = My.Application.Info.Title
        Else
            'タイトルが設定されていなければ、実行ファイル名（拡張子なし）
            ti = System.IO.Path.GetFileNameWithoutExtension( _
                My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("{0} のバージョン情報", ti)
        '・バージョン
        Me.lblInfo.Text = String.Format("Version: {0}", My.Application.Info.Version.ToString)
        '・著作権
        Me.lblCopyright.Text = My.Application.Info.Copyright
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
#End Region

End Class
End Namespace
