''' <summary>
''' Shows the stored file name filter and editor path when the dialog loads; OK copies the edited
''' text back into My.Settings without saving them.
''' </summary>
Public Class Config

    Private Sub Config_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' 現在の設定を表示
        txtFileNameFilter.Text = My.Settings.FileNameFilter
        txtEditorPath.Text = My.Settings.EditorPath

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        ' 設定を格納（保存はメイン画面の終了時に行う）
        My.Settings.FileNameFilter = txtFileNameFilter.Text
        My.Settings.EditorPath = txtEditorPath.Text

    End Sub

End Class
