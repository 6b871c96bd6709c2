<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' 起動処理と同じ順で設定・データベース（作業用 sk2401_test）・画面を用意し、画面に条件を入れて
''' プレビューと同じ印刷処理で帳票を作る。グローバル変数は共有なので、テストは一つずつ動く。
''' </summary>
Public MustInherit Class SK2401TestBase
    Implements IDisposable

    ''' <summary>
    ''' Shared across instances so the database switch and startup run once per test run.
    ''' </summary>
    Private Shared mbln起動済 As Boolean

    Protected Sub New()
        sub設定読込()
        If Not mbln起動済 Then
            ' The plain text replace only takes effect if the connection string contains exactly
            ' "Database=sk2401".
            gstrIni接続文字列 = gstrIni接続文字列.Replace("Database=sk2401", "Database=sk2401_test")
            sub起動処理()
            mbln起動済 = True
        End If
        sub画面表示()
    End Sub

    '// 設定を変えた後で画面を開き、サンプルの 3 か月を入れる
    Protected Sub sub画面表示()
        ' A fresh form per test keeps earlier range inputs from carrying over.
        gFrmプリント範囲 = New Frmプリント範囲
        gFrmプリント範囲.Show()
        gFrmプリント範囲.txt年月From.Text = "2026/09"
        gFrmプリント範囲.txt年月To.Text = "2026/11"
    End Sub

    '// 名前のラジオボタンを選んでプレビュー
    Protected Function Fnc印刷(ByVal ParamArray strRadio() As String) As RptSK2401_Out
        ' Only radio buttons directly inside a GroupBox are searched; with no names passed, the
        ' current selections stay.
        For Each rbn In gFrmプリント範囲.Controls.OfType(Of GroupBox)().SelectMany(Function(g) g.Controls.OfType(Of RadioButton)())
            If strRadio.Contains(rbn.Text) Then rbn.Checked = True
        Next
        Return gFrmプリント範囲.Fnc印刷処理()
    End Function

    '// strKey で始まる行（の intOffset 行後）を空白で区切る
    Protected Function Fnc行(ByVal strPage As String, ByVal strKey As String, Optional ByVal intOffset As Integer = 0) As String()
        Dim strLines() As String = strPage.Split({vbCrLf}, StringSplitOptions.None)
        ' This takes the first line starting with the key, and the failure message prints the
        ' whole page.
        Dim intI As Integer = Array.FindIndex(strLines, Function(s) s.StartsWith(strKey))
        Assert.True(intI >= 0, strKey & " がない:" & vbCrLf & strPage)
        Return strLines(intI + intOffset).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A snapshot with ToList is needed because closing a form changes OpenForms; the progress
        ' form Frm進捗 is left open.
        For Each frm In Application.OpenForms.OfType(Of Form)().Where(Function(f) TypeOf f IsNot Frm進捗).ToList()
            frm.Close()
        Next
    End Sub

End Class
