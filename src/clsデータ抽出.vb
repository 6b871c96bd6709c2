''' <summary>
''' プリント範囲の条件で月次在庫から帳票データを抽出する。店舗・部門ごとに 1 行。期首在庫は範囲の最初の月、
''' 期末在庫と予算は最後の月、ほかは範囲の合計。本部では店舗の後に全店合計（TENPO 99999）を付ける。
''' </summary>
Public Class clsデータ抽出

    Private Const mstrSQL As String =
        "WITH s AS (SELECT * FROM t_zaiko WHERE ym BETWEEN @p0 AND @p1 AND tenpo BETWEEN @p2 AND @p3" &
        " AND dbnri BETWEEN @p4 AND @p5 AND bunri BETWEEN @p6 AND @p7 AND bumon BETWEEN @p8 AND @p9)," &
        " k AS (SELECT MIN(ym) AS ym_first, MAX(ym) AS ym_last FROM s)" &
        " SELECT COALESCE(tenpo, 99999) AS tenpo, dbnri, bunri, bumon," &
        " SUM(CASE WHEN ym = ym_first THEN szai_ta_kosu ELSE 0 END) AS szai_ta_kosu," &
        " SUM(CASE WHEN ym = ym_first THEN szai_ta_dkei ELSE 0 END) AS szai_ta_dkei," &
        " SUM(CASE WHEN ym = ym_first THEN szai_ta_ukei ELSE 0 END) AS szai_ta_ukei," &
        " SUM(sirall_kosu) AS sirall_kosu, SUM(sirall_dkei) AS sirall_dkei, SUM(sirall_ukei) AS sirall_ukei," &
        " SUM(uriall_kosu) AS uriall_kosu, SUM(uriall_dkei) AS uriall_dkei, SUM(uriall_ukei) AS uriall_ukei," &
        " SUM(uriall_urkei) AS uriall_urkei," &
        " SUM(ido_i_kosu) AS ido_i_kosu, SUM(ido_i_dkei) AS ido_i_dkei, SUM(ido_i_ukei) AS ido_i_ukei," &
        " SUM(ido_o_kosu) AS ido_o_kosu, SUM(ido_o_dkei) AS ido_o_dkei, SUM(ido_o_ukei) AS ido_o_ukei," &
        " SUM(zai_r_kosu) AS zai_r_kosu, SUM(zai_r_dkei) AS zai_r_dkei, SUM(zai_r_ukei) AS zai_r_ukei," &
        " SUM(CASE WHEN ym = ym_last THEN ezai_ty_kosu ELSE 0 END) AS ezai_ty_kosu," &
        " SUM(CASE WHEN ym = ym_last THEN ezai_ty_dkei ELSE 0 END) AS ezai_ty_dkei," &
        " SUM(CASE WHEN ym = ym_last THEN ezai_ty_ukei ELSE 0 END) AS ezai_ty_ukei," &
        " SUM(CASE WHEN ym = ym_last THEN yos_b_zaiko ELSE 0 END) AS yos_b_zaiko" &
        " FROM s CROSS JOIN k GROUP BY GROUPING SETS ((tenpo, dbnri, bunri, bumon), (dbnri, bunri, bumon))" &
        " HAVING GROUPING(tenpo) = 0 OR @p10 ORDER BY 1, 2, 3, 4"

    Public Function Fnc抽出() As DataTable
        With gFrmプリント範囲
            ' On a store terminal both bounds are the store's own code, whatever the boxes hold.
            Dim intTenpoFrom As Integer = gintIni処理店舗
            Dim intTenpoTo As Integer = gintIni処理店舗
            If gintIni処理店舗 = 99999 Then
                intTenpoFrom = FncCode(.txt店舗From, 0)
                intTenpoTo = FncCode(.txt店舗To, Integer.MaxValue)
            End If
            ' The arguments bind to @p0 through @p10 in this order: month range, store range, 大分類,
            ' 分類, 部門, and finally whether all-store rows are wanted.
            Return gobjCommDB.gFncSelect(mstrSQL,
                If(.txt年月From.Text.Trim() = "", "0000/00", .txt年月From.Text.Trim()),
                If(.txt年月To.Text.Trim() = "", "9999/99", .txt年月To.Text.Trim()),
                intTenpoFrom, intTenpoTo,
                FncCode(.txt大分類From, 0), FncCode(.txt大分類To, Integer.MaxValue),
                FncCode(.txt分類From, 0), FncCode(.txt分類To, Integer.MaxValue),
                FncCode(.txt部門From, 0), FncCode(.txt部門To, Integer.MaxValue),
                gintIni処理店舗 = 99999)
        End With
    End Function

    '// 空欄はその側を開ける
    Private Function FncCode(ByVal txtCode As TextBox, ByVal intOpen As Integer) As Integer
        ' A blank box gives the open bound (0 or Integer.MaxValue); text that is not a number
        ' makes CInt throw.
        Return If(txtCode.Text.Trim() = "", intOpen, CInt(txtCode.Text))
    End Function

End Class
