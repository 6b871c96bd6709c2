''' <summary>仕事が拠って立つ規則：抽出、空欄の規則、名称取得、行の無い範囲。</summary>
Public Class RuleTests
    Inherits SK2401TestBase

    <Fact>
    Public Sub 抽出_期首は最初の月_期末と予算は最後の月_他は合計_空欄は開く()
        ' With the month range 2026/10 to 2026/11 and department 111 only, each store gets one
        ' row, and a TENPO 99999 row follows whose opening stock is the sum of the store rows, 71
        ' + 121.
        gFrmプリント範囲.txt年月From.Text = "2026/10"
        gFrmプリント範囲.txt部門From.Text = "111"
        gFrmプリント範囲.txt部門To.Text = "111"
        Fnc印刷()
        Assert.Equal({1, 2, 99999}, gdtbMain.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("TENPO"))))
        Dim rowMain As DataRow = gdtbMain.Rows(0)
        ' The first store row's opening stock, purchases, sales, closing stock and budget are
        ' checked against fixed sample values.
        Assert.Equal({71L, 65L, 52L, 88L, 554400L}, {"SZAI_TA_KOSU", "SIRALL_KOSU", "URIALL_KOSU", "EZAI_TY_KOSU", "YOS_B_ZAIKO"}.Select(Function(s) CLng(rowMain(s))))
        Assert.Equal(71L + 121L, CLng(gdtbMain.Rows(2)("SZAI_TA_KOSU")))

        gFrmプリント範囲.txt店舗From.Text = "2"
        ' A blank 年月From and 部門To leave those range ends open, so from store 2 upward the rows run
        ' store 2 first and then four TENPO 99999 rows for departments 112 to 212.
        gFrmプリント範囲.txt年月From.Text = ""
        gFrmプリント範囲.txt部門From.Text = "112"
        gFrmプリント範囲.txt部門To.Text = ""
        Fnc印刷()
        Assert.Equal(8, gdtbMain.Rows.Count)
        Assert.Equal({2, 2, 2, 2, 99999, 99999, 99999, 99999}, gdtbMain.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("TENPO"))))
        Assert.Equal({112, 121, 211, 212}, gdtbMain.Rows.Cast(Of DataRow)().Skip(4).Select(Function(r) CInt(r("BUMON"))))
        Assert.Equal(112L, CLng(gdtbMain.Rows(4)("SZAI_TA_KOSU")))
        ' No column in any row may come back as DBNull.
        Assert.DoesNotContain(gdtbMain.Rows.Cast(Of DataRow)().SelectMany(Function(r) r.ItemArray), Function(o) IsDBNull(o))
    End Sub

    <Fact>
    Public Sub 売上も予算もない部門は明細と小計で粗利率_回転数_達成率が空欄()
        gFrmプリント範囲.txt店舗To.Text = "1"
        gFrmプリント範囲.txt部門From.Text = "212"
        gFrmプリント範囲.txt部門To.Text = "212"
        Dim strPage As String = Fnc印刷().Document.Pages(0)
        For Each strKey In {"212 ", "[ 分類計 ]", "[ 大分類計 ]", "[ 店舗計 ]"}
            ' A detail line splits into code and name before the figures, while a subtotal line
            ' like "[ 分類計 ]" splits into three tokens, hence the skip of 2 or 3.
            Assert.Equal({"65", "90", "0", "6", "6", "3", "120", "102"}, Fnc行(strPage, strKey).Skip(If(strKey = "212 ", 2, 3)))
            ' The second line is compared from the token "19,110" onward.
            Assert.Equal({"19,110", "27,000", "0", "1,800", "1,800", "900", "36,000", "30,600", "0"}, Fnc行(strPage, strKey, 1).SkipWhile(Function(s) s <> "19,110"))
            Assert.Equal({"26,000", "36,000", "0", "0", "2,400", "2,400", "1,200", "48,000", "40,800", "0"}, Fnc行(strPage, strKey, 2))
        Next
    End Sub

    <Fact>
    Public Sub 名称取得_無いコードは空()
        ' Code 9 is absent from each master, so every lookup gives an empty string.
        Assert.Equal("", gFnc店舗名称取得(9))
        Assert.Equal("", gFnc大分類名称取得(9))
        Assert.Equal("", gFnc分類名称取得(9))
        Assert.Equal("", gFnc部門名称取得(9))
    End Sub

    <Fact>
    Public Sub 行の無い範囲は空の帳票()
        ' No data exists for 2030, so the report has no pages or bookmarks.
        gFrmプリント範囲.txt年月From.Text = "2030/01"
        gFrmプリント範囲.txt年月To.Text = "2030/12"
        Dim rpt = Fnc印刷()
        Assert.Equal(0, gdtbMain.Rows.Count)
        Assert.Empty(rpt.Document.Pages)
        Assert.Empty(rpt.Document.Bookmarks)
    End Sub

End Class
