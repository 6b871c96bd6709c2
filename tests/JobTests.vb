''' <summary>帳票の各機能を、利用者と同じく画面に条件を入れてプレビューして確かめる。</summary>
Public Class JobTests
    Inherits SK2401TestBase

    <Fact>
    Public Sub 店舗ごとの在庫回転率表()
        Dim rpt = Fnc印刷()
        Dim strPage As String = rpt.Document.Pages(0)

        ' Three pages: one for each of the two stores, and the all-store total page checked in
        ' 本部と店舗端末.
        Assert.Equal(3, rpt.Document.Pages.Count)
        Assert.Contains("在庫回転率表（月次）", strPage)
        Assert.Equal({"店舗", ":", "1", "本店"}, Fnc行(strPage, "店舗 :"))
        Assert.Equal({"プログラムID", ":", "SK2401"}, Fnc行(strPage, "", 0).Skip(1).ToArray())
        Assert.Equal(gstrVER, Fnc行(strPage, "印字日時").Last())
        ' The printed SEQ must equal the value sub印刷SEQ採番 took during this same preview.
        Assert.Equal(CStr(gobjCommDB.mintPrintSEQ_999), Fnc行(strPage, "", 2).Last())
        '// 数量・原価・売価と、回転数・達成率・粗利額・粗利率・値引額
        Assert.Equal({"111", "スーツ", "61", "90", "72", "6", "6", "3", "88", "102", "0.92"}, Fnc行(strPage, "111 "))
        ' 111.11% is 616,000 / 554,400 from this same row.
        Assert.Equal({"418,460", "630,000", "504,000", "42,000", "42,000", "21,000", "616,000", "714,000", "554,400", "111.11%"}, Fnc行(strPage, "111 ", 1))
        ' 180,000 is this row's 684,000 minus 504,000 on the row above, and 26.32% is 180,000 /
        ' 684,000.
        Assert.Equal({"610,000", "900,000", "684,000", "36,000", "60,000", "60,000", "30,000", "880,000", "1,020,000", "180,000", "26.32%"}, Fnc行(strPage, "111 ", 2))
        Assert.Contains("駅前店", rpt.Document.Pages(1))

        ' The 15 extracted rows give 15 bookmarks, one per detail row, and the progress bar ends
        ' at 15 of 15.
        Assert.Equal(15, gdtbMain.Rows.Count)
        Assert.Equal({15, 15}, gcntFP.mcntFPintPbar)
        ' The progress form must be hidden again once Run is done.
        Assert.False(gcntFP.Visible)
        Assert.Equal(15, rpt.Document.Bookmarks.Count)
        Assert.Equal("(店舗：1)本店\(部門：111)スーツ", rpt.Document.Bookmarks(0))
        ' The all-store rows (TENPO 99999) sort last, so the last bookmark belongs to them.
        Assert.Equal("(店舗：99999)店舗合計\(部門：212)鮮魚", rpt.Document.Bookmarks(14))
    End Sub

    <Fact>
    Public Sub 小計の選択()
        Dim strPage As String = Fnc印刷("分類・大分類計").Document.Pages(0)
        Assert.Equal({"[", "分類計", "]", "123", "180", "147", "12", "12", "6", "176", "204", "0.93"}, Fnc行(strPage, "[ 分類計 ]"))
        Assert.Equal({"11", "紳士服", "539,980", "810,000", "654,000", "54,000", "54,000", "27,000", "792,000", "918,000", "712,800", "111.11%"}, Fnc行(strPage, "[ 分類計 ]", 1))
        Assert.Equal({"[", "大分類計", "]", "186", "270", "225", "18", "18", "9", "264", "306"}, Fnc行(strPage, "[ 大分類計 ]"))

        strPage = Fnc印刷("店舗計").Document.Pages(0)
        ' With only 店舗計 chosen, the 分類 and 大分類 subtotal lines must not print.
        Assert.DoesNotContain("[ 分類計 ]", strPage)
        Assert.DoesNotContain("[ 大分類計 ]", strPage)
        Assert.Equal({"[", "店舗計", "]", "315", "450", "306", "30", "30", "15", "472", "510"}, Fnc行(strPage, "[ 店舗計 ]"))
        Assert.Equal({"1", "本店", "750,582", "1,116,000", "896,100", "74,400", "74,400", "37,200", "1,100,800", "1,264,800", "958,320", "114.87%"}, Fnc行(strPage, "[ 店舗計 ]", 1))
        Assert.Equal({"1,146,600", "1,669,500", "1,279,794", "67,356", "111,300", "111,300", "55,650", "1,645,200", "1,892,100", "383,694", "29.98%"}, Fnc行(strPage, "[ 店舗計 ]", 2))
    End Sub

    <Fact>
    Public Sub 回転数の基準()
        '// 原価と数量は期首在庫の単価で分かれる
        For Each strCase In {({"売価", "(売)", "0.95"}), ({"原価", "(原)", "1.01"}), ({"数量", "(数)", "1.00"})}
            Dim strPage As String = Fnc印刷(strCase(0)).Document.Pages(0)
            Assert.Equal("回転数" & strCase(1), Fnc行(strPage, "部門  部門名").Last())
            Assert.Equal(strCase(2), Fnc行(strPage, "112 ").Last())
        Next

        ' Hiding group 3 leaves its list empty, so the choice is 0 and turnover prints under a
        ' plain 回転数 header.
        gudtラジオボックス項目Data(3).mintFlag = 0
        sub画面表示()
        Dim strNone As String = Fnc印刷().Document.Pages(0)
        Assert.Equal(0, gintRbn3_Type)
        Assert.Equal("回転数", Fnc行(strNone, "部門  部門名").Last())
        Assert.Equal("102", Fnc行(strNone, "112 ").Last())
    End Sub

    <Fact>
    Public Sub 期間のタイトル()
        For Each strCase In {"月次", "年次", "期間指定"}
            Assert.Contains("在庫回転率表（" & strCase & "）", Fnc印刷(strCase).Document.Pages(0))
        Next
    End Sub

    <Fact>
    Public Sub 検索条件の見出し()
        With gFrmプリント範囲
            .txt店舗From.Text = "1"
            .txt店舗To.Text = "2"
            .txt大分類From.Text = "1"
            .txt大分類To.Text = "1"
            .txt部門From.Text = "111"
            ' Moving 部門 to PosY 5, above 店舗 at 20, makes it print first on the condition line, and
            ' flag 0 for the To box drops its "から".
            .gudt項目Data(6).mintPosY = 5
            .gudt項目Data(6).mintToTxtFlag = 0
        End With
        Dim strPage As String = Fnc印刷("店舗計", "原価").Document.Pages(0)
        Assert.Equal({"部門", "111", "店舗", "1", "から", "2"}, Fnc行(strPage, "部門 "))
        Assert.Equal({"年月", "2026/09", "から", "2026/11", "大分類", "1", "から", "1", "小計", "店舗計"}, Fnc行(strPage, "年月 "))
        ' A blank 分類 range still prints its "から".
        Assert.Equal({"分類", "から", "回転数", "原価"}, Fnc行(strPage, "分類 "))
        Assert.Equal({"部門", "部門名", "数量", "期首在庫", "仕入高", "売上高", "値引額", "移動入庫", "移動出庫", "在庫ロス", "期末在庫",
                      "入荷高", "予算", "達成率", "粗利額", "粗利率", "回転数(原)"}, Fnc行(strPage, "部門  部門名"))
        Assert.Equal({"原価"}, Fnc行(strPage, "部門  部門名", 1))

        '// 店舗の自由選択（フラグ 11）
        gFrmプリント範囲.gudt項目Data(1).mintFlag = 11
        Assert.Equal({"部門", "111", "店舗", "自由選択"}, Fnc行(Fnc印刷().Document.Pages(0), "部門 "))
    End Sub

    <Fact>
    Public Sub 本部と店舗端末()
        Dim strTotal As String = Fnc印刷().Document.Pages(2)
        Assert.Equal({"店舗", ":", "店舗合計"}, Fnc行(strTotal, "店舗 :"))
        Assert.Equal({"111", "スーツ", "172", "240", "189", "6", "12", "6", "228", "258", "0.90"}, Fnc行(strTotal, "111 "))
        Assert.Equal({"[", "店舗計", "]", "880", "1,200", "792", "30", "60", "30", "1,219", "1,290"}, Fnc行(strTotal, "[ 店舗計 ]"))
        Assert.Equal({"店舗合計", "2,108,764", "2,976,000"}, Fnc行(strTotal, "[ 店舗計 ]", 1).Take(3).ToArray())

        ' As store 2, the To text 9 is ignored because Fnc抽出 uses store 2 for both bounds and asks
        ' for no all-store rows, so only one page results.
        gintIni処理店舗 = 2
        sub画面表示()
        gFrmプリント範囲.txt店舗To.Text = "9"
        Dim rpt = Fnc印刷()
        Assert.True(gFrmプリント範囲.txt店舗From.ReadOnly)
        Assert.Equal(1, rpt.Document.Pages.Count)
        Assert.Equal({"店舗", ":", "2", "駅前店"}, Fnc行(rpt.Document.Pages(0), "店舗 :"))
        Assert.Equal({"店舗", "2", "年月", "2026/09", "から", "2026/11"}, Fnc行(rpt.Document.Pages(0), "店舗  "))
    End Sub

    <Fact>
    Public Sub 通しページ()
        ' By default the third page numbers from 1 again. With TotalPage set to 1, the pages are
        ' numbered 1 to 3 straight through.
        Assert.Equal({"1", "-", "1", "頁"}, Fnc行(Fnc印刷().Document.Pages(2), "", 2).Take(4).ToArray())
        gintIniTotalPage = 1
        sub画面表示()
        Dim rpt = Fnc印刷()
        For intI As Integer = 0 To 2
            Assert.Equal({CStr(intI + 1), "頁"}, Fnc行(rpt.Document.Pages(intI), "", 2).Take(2).ToArray())
        Next
    End Sub

    <Fact>
    Public Sub 印刷SEQ()
        ' Starting from 998, the next three previews take 999, then wrap to 0 and 1.
        gobjCommDB.gFncSelect("INSERT INTO t_print_seq VALUES (@p0, 998) ON CONFLICT (pgmid) DO UPDATE SET seq = 998", gstrPGMID)
        Assert.Equal("999", Fnc行(Fnc印刷().Document.Pages(0), "", 2).Last())
        Assert.Equal("0", Fnc行(Fnc印刷().Document.Pages(0), "", 2).Last())
        Assert.Equal("1", Fnc行(Fnc印刷().Document.Pages(0), "", 2).Last())
    End Sub

End Class
