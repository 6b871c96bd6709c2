Imports System.Drawing.Printing
Imports System.Windows.Forms

''' <summary>
''' Stock-turnover report over gdtbMain. It is grouped by store, major category and category, with
''' one detail row per department. FetchData hands every number over as grouped text. The Format
''' events read that text back to compute gross profit, margin, turnover and achievement, so the two
''' halves must agree on what each box holds.
''' </summary>
Public Class RptSK2401_Out
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' Index of the next gdtbMain row to hand to the report. Only FetchData advances it.
    ''' </summary>
    Private mintI As Integer = 0
    ''' <summary>
    ''' Stripe counter for detail rows. DataInitialize sets it to 0, and each group footer that
    ''' formats resets it to 0. So the first detail row of the report, and the first row after such
    ''' a footer, are shaded WhiteSmoke.
    ''' </summary>
    Dim i As Integer = 1  '// 行カウンタ
    Private mintGyo As Integer      ''// 明細行数
    Private mintDataMax As Integer  ''// データ最大件数
    ''' <summary>
    ''' Row count of gdtbMain, taken once in the constructor. FetchData stops once mintI passes
    ''' mintDetailMax - 1, and DataInitialize gives the same number to the progress display as its
    ''' maximum. Rows added to gdtbMain after construction are never fetched. If the table shrinks
    ''' after construction, Rows(mintI) throws.
    ''' </summary>
    Private mintDetailMax As Integer  ''// データ明細行
    Private mintMaxPage As Integer  ''// 最大ページ値
    ''' <summary>
    ''' DataInitialize sets the page counter to 0 at the start of each run, before the first fetch.
    ''' </summary>
    Private mintPage As Integer     ''// ページカウンタ
    ''' <summary>
    ''' DataInitialize sets this flag True at the start of each run.
    ''' </summary>
    Private mbln1LinePrint As Boolean   '//再発行　1行印字フラグ

    ''' <summary>
    ''' The source row for the detail line being fetched. FetchData replaces it on every call and
    ''' reads every field value for one line from it before mintI advances.
    ''' </summary>
    Private mRow_Main As DataRow    ''// データＲｏｗ

    ''' <summary>
    ''' gdtbMain must already be filled when the report is constructed, because its row count is
    ''' taken here.
    ''' </summary>
    Public Sub New()
        ' Visual Basic requires the base constructor call first. The report's sections exist only
        ' after InitializeReport runs at the end of this constructor.
        MyBase.New()

        '初期処理
        '// 明細行＝データ件数
        mintDetailMax = gdtbMain.Rows.Count
        ' Every section field is Nothing from here until InitializeReport reassigns it from the
        ' loaded layout, so touching a section before that call would hit a null reference.
        Me.ReportHeader = Nothing
        Me.PageHeader = Nothing
        Me.GrpHead = Nothing
        Me.GrpHTENPO = Nothing
        Me.GrpHDBNRI = Nothing
        Me.GrpHBUNRI = Nothing
        Me.Detail = Nothing
        Me.GrpFBUNRI = Nothing
        Me.GrpFDBNRI = Nothing
        Me.GrpFTENPO = Nothing
        ' GroupFooter1 is cleared and reloaded like the other sections, but no Format handler for
        ' it appears in this class.
        Me.GroupFooter1 = Nothing
        Me.PageFooter = Nothing
        Me.ReportFooter = Nothing
        ' Each section field is declared WithEvents, so the Handles clauses attach to the section
        ' instances that InitializeReport loads from the layout resource.
        InitializeReport()

    End Sub

    ''' <summary>
    ''' Runs once before any data is fetched. It applies the one-page layout, chooses which
    ''' subtotals print, fills the condition header and declares the unbound fields FetchData fills.
    ''' It also sets the subtotal captions, the print header values and the progress maximum.
    ''' </summary>
    Private Sub RptSK2401_Out_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize

        '1行印字時にレイアウト設定

        If gintIniTotalPage = 1 Then
            ' Only a total page count of exactly 1 changes the layout. Label6 is moved to a fixed
            ' left position and the page boxes below are adjusted. Any other value keeps the
            ' designer layout as it is.
            Label6.Left = 9.66
            ' SummaryRunning.All makes the total-page box keep accumulating across the whole
            ' report instead of restarting at each group.
            txtTotalPage.SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.All
            ' On a one-page run the current-page box and Label5 are hidden, leaving only the
            ' total.
            txtPage.Visible = False
            Label5.Visible = False
        End If
        '小計表示
        Select Case gintRbn1_Type
            ' Only value 1 prints the category and major-category subtotals, and 2 and 3 hide
            ' both. Any other value leaves them at the visibility the layout gives. The store
            ' subtotal is not decided here, because it is forced visible a few lines below.
            Case 1
                Me.GrpFBUNRI.Visible = True
                Me.GrpFDBNRI.Visible = True
            Case 2
                ' With GrpFBUNRI hidden, the category-level turnover in txtKAITEN_S does not
                ' print, because only that footer computes it.
                Me.GrpFBUNRI.Visible = False
                Me.GrpFDBNRI.Visible = False
            Case 3
                Me.GrpFBUNRI.Visible = False
                Me.GrpFDBNRI.Visible = False
        End Select

        '//　プリント範囲取得処理
        Call sub検索条件設定処理()

        ' This runs after the condition header is built and ignores gintRbn1_Type, so every store
        ' gets its subtotal line and the stripe restart that comes with it.
        Me.GrpFTENPO.Visible = True
        ' The report footer is hidden unconditionally here, so its txtTOTAL_ boxes do not print in
        ' any run of this class.
        Me.ReportFooter.Visible = False

        '// データ項目設定
        Fields.Add("PGMID")
        Fields.Add("VER")
        Fields.Add("SEQ")
        Fields.Add("DATE")
        Fields.Add("TITLE")
        ' H_TENPO_CD and H_TENPO_NM carry the same store code and name as TENPO_CD and TENPO_NM
        ' further down. FetchData fills both pairs from one row, including the 99999 all-stores
        ' case.
        Fields.Add("H_TENPO_CD")
        Fields.Add("H_TENPO_NM")

        '従属項目　2006.06.22
        Fields.Add("BUNRI_KEY")
        Fields.Add("DBNRI_KEY")
        Fields.Add("TENPO_KEY")

        '// DL項目設定
        Fields.Add("SZAI_TA_KOSU")
        Fields.Add("SZAI_TA_DKEI")
        Fields.Add("SZAI_TA_UKEI")
        Fields.Add("SIRALL_KOSU")
        Fields.Add("SIRALL_DKEI")
        Fields.Add("SIRALL_UKEI")
        Fields.Add("URIALL_KOSU")
        Fields.Add("URIALL_DKEI")
        Fields.Add("URIALL_UKEI")
        ' URIALL_NEBI has no source column of its own. FetchData computes it as the difference of
        ' two sales columns.
        Fields.Add("URIALL_NEBI")
        Fields.Add("IDO_I_KOSU")
        Fields.Add("IDO_I_DKEI")
        Fields.Add("IDO_I_UKEI")
        Fields.Add("IDO_O_KOSU")
        Fields.Add("IDO_O_DKEI")
        Fields.Add("IDO_O_UKEI")
        Fields.Add("ZAI_R_KOSU")
        Fields.Add("ZAI_R_DKEI")
        Fields.Add("ZAI_R_UKEI")
        Fields.Add("EZAI_TY_KOSU")
        Fields.Add("EZAI_TY_DKEI")
        Fields.Add("EZAI_TY_UKEI")
        ' TASSEI holds text, either empty or a percentage string ending in %, so nothing reads it
        ' back as a number.
        Fields.Add("TASSEI")
        Fields.Add("YOSAN")

        ' Code and name pairs for department, category, major category and store. The codes come
        ' from the row's columns, and the names come from the lookup functions FetchData calls
        ' with the raw values.
        Fields.Add("BUMON_CD")
        Fields.Add("BUMON_NM")
        Fields.Add("BUNRI_CD")
        Fields.Add("BUNRI_NM")
        Fields.Add("DBNRI_CD")
        Fields.Add("DBNRI_NM")
        Fields.Add("TENPO_CD")
        Fields.Add("TENPO_NM")

        ' The NYU_ fields are sums that FetchData forms from three columns each, one for each
        ' unit.
        Fields.Add("NYU_KOSU")
        Fields.Add("NYU_DKEI")
        Fields.Add("NYU_UKEI")

        '// 帳票タイトル設定

        'KAI20110106-------------------------------------------------
        Dim Index As Integer = 2 : ' 店舗
        'KAI20110106-------------------------------------------------

        lblHTenpo.Text = gudt帳票ヘッダー項目Data(Index).mstrHeaderNm1.Trim() & " :"

        ' Names 5, 3 and 1 of header entry 2 label the category, major-category and store subtotal
        ' lines, printed as [ name計 ].
        Me.txtBUNRI.Text = "[ " & gudt帳票ヘッダー項目Data(Index).mstrHeaderNm5.Trim() & "計 ]"
        ' Trim runs before 計 is appended, so a padded name leaves no gap before 計. A name made
        ' only of spaces prints as [ 計 ].
        Me.txtDBNRI.Text = "[ " & gudt帳票ヘッダー項目Data(Index).mstrHeaderNm3.Trim() & "計 ]"
        Me.txtTENPO.Text = "[ " & gudt帳票ヘッダー項目Data(Index).mstrHeaderNm1.Trim() & "計 ]"

        ' Overrides the initializer value of 1, so the first detail row is shaded.
        i = 0

        ' ｶｳﾝﾄｱｯﾌﾟ
        mintPage = 0
        ' The row counter is reset together with the page counter at the start of each run.
        mintGyo = 0
        '// 2011.06.09
        mbln1LinePrint = True

        '// ヘッダー情報設定
        Fields("PGMID").Value = gstrPGMID
        ' The program id and version are copied from globals once. FetchData never reassigns them,
        ' so every page shows these values.
        Fields("VER").Value = gstrVER
        ' The sequence number prints with no grouping and no leading zeros, but always at least
        ' one digit, so 0 prints as 0.
        Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")
        ' Characters that are not format codes, such as 印字日時 and the kanji date units, are copied
        ' literally. The colons are time separators and follow the current culture. Now is read
        ' once here, so every page carries the same print time.
        Fields("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")

        ' Element 0 carries the progress maximum, the row count. FetchData reports rows done in
        ' element 1.
        gcntFP.mcntFPintPbar(0) = mintDetailMax

    End Sub

    ''' <summary>
    ''' Hands one row of gdtbMain to the report per call. Setting EOF True once mintI passes the
    ''' last row ends the data, so an empty table ends at the first call. The columns read here must
    ''' hold numbers, because CInt and CDec throw on DBNull or non-numeric text.
    ''' </summary>
    Private Sub RptSK2401_Out_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData
        '// データ数逆転で終了
        If mintI > (mintDetailMax - 1) Then
            ' EOF True with no field update tells the engine this call has no record. mintI stays
            ' past the end, so any further call also returns EOF.
            eArgs.EOF = True               ' 終端
        Else
            '// Ｆｅｔｃｈされたデータの取得＆設定処理
            mRow_Main = gdtbMain.Rows(mintI)

            '// タイトル
            '★★★★★　2007.04.24　★★★★★

            Select Case gintRbnFlag2
                ' The title suffix follows gintRbnFlag2: 3 gives （月次）, 5 gives （年次） and 6 gives
                ' （期間指定）. Any other value leaves TITLE unassigned by this handler.
                Case 3 : Fields("TITLE").Value = gHeaderTitle & "（月次）"
                Case 5 : Fields("TITLE").Value = gHeaderTitle & "（年次）"
                Case 6 : Fields("TITLE").Value = gHeaderTitle & "（期間指定）"
            End Select

            '// コード用データ設定

            '従属項目　2006.06.22
            Fields("BUNRI_KEY").Value = Format(mRow_Main.Item("BUNRI"), "###0")
            Fields("DBNRI_KEY").Value = Format(mRow_Main.Item("DBNRI"), "###0")
            ' The key keeps the numeric store code even on the total row. Store 99999 gives a key
            ' of 99999 while the displayed code below is blank.
            Fields("TENPO_KEY").Value = Format(mRow_Main.Item("TENPO"), "####0")
            ' Store code 99999 is the all-stores total row. Its code is printed blank and its name
            ' as 店舗合計, with no name lookup.
            If CInt(mRow_Main.Item("TENPO")) = 99999 Then
                ' The header pair and the footer pair are blanked together, so the store caption
                ' and the store subtotal line agree on the total row.
                Fields("H_TENPO_CD").Value = ""
                Fields("H_TENPO_NM").Value = "店舗合計"
                Fields("TENPO_CD").Value = ""
                Fields("TENPO_NM").Value = "店舗合計"
            Else
                ' Store codes print with no grouping, so 12345 shows as 12345, not 12,345. The
                ' name lookup runs twice per row, once for each pair.
                Fields("H_TENPO_CD").Value = Format(mRow_Main.Item("TENPO"), "####0")
                Fields("H_TENPO_NM").Value = gFnc店舗名称取得(mRow_Main.Item("TENPO"))
                Fields("TENPO_CD").Value = Format(mRow_Main.Item("TENPO"), "####0")
                Fields("TENPO_NM").Value = gFnc店舗名称取得(mRow_Main.Item("TENPO"))
            End If
            ' Department, category and major-category codes use the same no-grouping form. Each
            ' name comes from its own lookup, keyed by the raw column value rather than the
            ' formatted text.
            Fields("BUMON_CD").Value = Format(mRow_Main.Item("BUMON"), "###0")
            Fields("BUMON_NM").Value = gFnc部門名称取得(mRow_Main.Item("BUMON"))
            Fields("BUNRI_CD").Value = Format(mRow_Main.Item("BUNRI"), "###0")
            Fields("BUNRI_NM").Value = gFnc分類名称取得(mRow_Main.Item("BUNRI"))
            Fields("DBNRI_CD").Value = Format(mRow_Main.Item("DBNRI"), "###0")
            Fields("DBNRI_NM").Value = gFnc大分類名称取得(mRow_Main.Item("DBNRI"))

            '// データ項目設定
            '// 商材
            Fields("SZAI_TA_KOSU").Value = Format(mRow_Main.Item("SZAI_TA_KOSU"), "####,###,##0")
            Fields("SZAI_TA_DKEI").Value = Format(mRow_Main.Item("SZAI_TA_DKEI"), "####,###,##0")
            Fields("SZAI_TA_UKEI").Value = Format(mRow_Main.Item("SZAI_TA_UKEI"), "####,###,##0")
            '// 仕入高
            Fields("SIRALL_KOSU").Value = Format(mRow_Main.Item("SIRALL_KOSU"), "####,###,##0")
            Fields("SIRALL_DKEI").Value = Format(mRow_Main.Item("SIRALL_DKEI"), "####,###,##0")
            Fields("SIRALL_UKEI").Value = Format(mRow_Main.Item("SIRALL_UKEI"), "####,###,##0")
            '// 売上高
            Fields("URIALL_KOSU").Value = Format(mRow_Main.Item("URIALL_KOSU"), "####,###,##0")
            ' In Detail_Format, gross profit is the printed UKEI sales box minus this DKEI box.
            ' This value is also the DKEI basis for turnover.
            Fields("URIALL_DKEI").Value = Format(mRow_Main.Item("URIALL_DKEI"), "####,###,##0")
            ' The printed URIALL_UKEI comes from column URIALL_URKEI. Column URIALL_UKEI itself is
            ' read only in the discount below.
            Fields("URIALL_UKEI").Value = Format(mRow_Main.Item("URIALL_URKEI"), "####,###,##0")
            '// 値引額
            Fields("URIALL_NEBI").Value = Format(CDec(mRow_Main.Item("URIALL_UKEI")) - CDec(mRow_Main.Item("URIALL_URKEI")), "####,###,##0")

            '// 移動入庫高
            Fields("IDO_I_KOSU").Value = Format(mRow_Main.Item("IDO_I_KOSU"), "####,###,##0")
            Fields("IDO_I_DKEI").Value = Format(mRow_Main.Item("IDO_I_DKEI"), "####,###,##0")
            Fields("IDO_I_UKEI").Value = Format(mRow_Main.Item("IDO_I_UKEI"), "####,###,##0")
            '// 移動出庫高
            Fields("IDO_O_KOSU").Value = Format(mRow_Main.Item("IDO_O_KOSU"), "####,###,##0")
            Fields("IDO_O_DKEI").Value = Format(mRow_Main.Item("IDO_O_DKEI"), "####,###,##0")
            Fields("IDO_O_UKEI").Value = Format(mRow_Main.Item("IDO_O_UKEI"), "####,###,##0")
            '// 在庫ロス
            Fields("ZAI_R_KOSU").Value = Format(mRow_Main.Item("ZAI_R_KOSU"), "####,###,##0")
            Fields("ZAI_R_DKEI").Value = Format(mRow_Main.Item("ZAI_R_DKEI"), "####,###,##0")
            Fields("ZAI_R_UKEI").Value = Format(mRow_Main.Item("ZAI_R_UKEI"), "####,###,##0")
            '// 期末帳簿在庫
            Fields("EZAI_TY_KOSU").Value = Format(mRow_Main.Item("EZAI_TY_KOSU"), "####,###,##0")
            Fields("EZAI_TY_DKEI").Value = Format(mRow_Main.Item("EZAI_TY_DKEI"), "####,###,##0")
            Fields("EZAI_TY_UKEI").Value = Format(mRow_Main.Item("EZAI_TY_UKEI"), "####,###,##0")
            ' The budget comes from column YOS_B_ZAIKO, which is also the divisor of achievement
            ' below.
            Fields("YOSAN").Value = Format(mRow_Main.Item("YOS_B_ZAIKO"), "####,###,##0")
            '// 達成率　　2007.04.09現在使用しませんが念のため残しておく
            '--------------------
            '前月         下から２行目
            '当月         一番下の行
            '累計         合計行
            '予算         累計の予算
            '達成率       累計の売上割る予算高にパーセントマーク
            '前年利益率   上から３行目
            '--------------------

            '２１　に変更

            If CDec(mRow_Main.Item("YOS_B_ZAIKO")) = 0 Or CDec(mRow_Main.Item("EZAI_TY_DKEI")) = 0 Then
                Fields("TASSEI").Value = ""
            Else
                ' ###0.00 prints two decimals with no grouping, and % is appended as text. A
                ' closing cost of 4,500 against a budget of 5,000 gives 4,500 / 5,000 * 100 = 90,
                ' printed as 90.00%. A result of 12345.678 prints as 12345.68%.
                Fields("TASSEI").Value = Format(CDec(mRow_Main.Item("EZAI_TY_DKEI")) / CDec(mRow_Main.Item("YOS_B_ZAIKO")) * 100, "###0.00") & "%"
            End If

            '// 予算
            Fields("YOSAN").Value = Format(mRow_Main.Item("YOS_B_ZAIKO"), "####,###,##0")

            '// 仕入高の回転数
            Fields("NYU_KOSU").Value = Format(CDec(mRow_Main.Item("SIRALL_KOSU")) + CDec(mRow_Main.Item("IDO_I_KOSU")) + CDec(mRow_Main.Item("IDO_O_KOSU")), "####,###,##0")
            Fields("NYU_DKEI").Value = Format(CDec(mRow_Main.Item("SIRALL_DKEI")) + CDec(mRow_Main.Item("IDO_I_DKEI")) + CDec(mRow_Main.Item("IDO_O_DKEI")), "####,###,##0")
            Fields("NYU_UKEI").Value = Format(CDec(mRow_Main.Item("SIRALL_UKEI")) + CDec(mRow_Main.Item("IDO_I_UKEI")) + CDec(mRow_Main.Item("IDO_O_UKEI")), "####,###,##0")

            '// カウントアップ
            mintI = mintI + 1
            ' Rows done so far, measured against the maximum set in DataInitialize.
            gcntFP.mcntFPintPbar(1) = mintI
            ' The progress display is refreshed once per fetched row, after element 1 holds the
            ' new count.
            Call gcntFP.cntsubFP_Disp(6)
            ' EOF False tells the engine that the fields now hold a record to print.
            eArgs.EOF = False

        End If
    End Sub

    ''' <summary>
    ''' Works from the text already placed in the detail boxes, not from the DataRow. Each box read
    ''' here must hold text that converts to Decimal under the current culture, and an empty box
    ''' throws. The grouped values written by FetchData are converted back this way.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        '// 背景色指定
        Detail.AddBookmark("(店舗：" & Me.txtTENPO_KEY.Text & ")" & Me.lblH_TENPO_NM.Text & "\" & _
                           "(部門：" & Me.txtBUMON_CD.Text & ")" & txtBUMON_NM.Text)

        '2010.05.24
        '2010.06.15 色変更
        If i Mod 2 = 0 Then
            ' Even counts are shaded WhiteSmoke and odd counts White, so after a reset to 0 the
            ' rows go WhiteSmoke, White, WhiteSmoke, and so on.
            Detail.BackColor = System.Drawing.Color.WhiteSmoke
        Else
            Detail.BackColor = System.Drawing.Color.White
        End If
        ' The counter is incremented after the colour is chosen, so its parity always belongs to
        ' the next row.
        i = i + 1

        '粗利額と粗利率を計算
        Dim stUriallDKEI, stUriallUKEI As Decimal

        ' Assigning the box text to a Decimal uses implicit conversion, which reads grouped text
        ' such as 1,234 under the current culture.
        stUriallDKEI = txtURIALL_DKEI.Text()    '売上高 額
        ' Per FetchData, txtURIALL_UKEI holds the URIALL_URKEI column. That is the sales figure
        ' that margin and UKEI turnover use, not the URIALL_UKEI column.
        stUriallUKEI = txtURIALL_UKEI.Text      '売上高 合計

        ' Gross profit is UKEI sales minus DKEI sales. For example, 10,000 - 7,000 prints 3,000.
        txtSORI.Text = Format(stUriallUKEI - stUriallDKEI, "####,###,##0")

        ' The margin is blank when either sales figure is below 1. Zero, negative and sub-1 values
        ' therefore never reach the division.
        If stUriallDKEI < 1 Or stUriallUKEI < 1 Then
            txtSORIRITU.Text = ""
        Else
            ' The % format multiplies by 100. For example, (10,000 - 7,000) / 10,000 = 0.3 prints
            ' 30.00%.
            txtSORIRITU.Text = Format(((stUriallUKEI - stUriallDKEI) / stUriallUKEI), "##0.00%")
        End If

        '売上原価、回転数初期化
        Dim stSZAI_TA As Decimal = 0
        Dim stEZAI_TY As Decimal = 0
        Dim stURIALL As Decimal = 0
        Dim stHEIKIN_ZAIKO As Decimal = 0


        ' gintRbn3_Type picks the turnover basis: 1 the UKEI boxes, 2 the DKEI boxes, 3 the KOSU
        ' boxes. Any other value leaves all three at 0, and the turnover prints blank.
        Select Case gintRbn3_Type
            ' Case 1 reads the UKEI boxes. The sales figure here is the same text the margin code
            ' read above, which came from column URIALL_URKEI.
            Case 1
                '金額
                stSZAI_TA = txtSZAI_TA_UKEI.Text
                stEZAI_TY = txtEZAI_TY_UKEI.Text
                stURIALL = txtURIALL_UKEI.Text
            ' Case 2 reads the DKEI boxes, so opening stock, closing stock and sales are all the
            ' row's DKEI measures.
            Case 2
                '単価
                stSZAI_TA = txtSZAI_TA_DKEI.Text
                stEZAI_TY = txtEZAI_TY_DKEI.Text
                stURIALL = txtURIALL_DKEI.Text
            ' Case 3 works in KOSU units: opening and closing KOSU stock against KOSU sales.
            Case 3
                '個数
                stSZAI_TA = txtSZAI_TA_KOSU.Text
                stEZAI_TY = txtEZAI_TY_KOSU.Text
                stURIALL = txtURIALL_KOSU.Text
        End Select

        ' Average stock is the plain mean of opening and closing stock. For example, (4,000 +
        ' 6,000) / 2 = 5,000, and sales of 10,000 then print a turnover of 2.00.
        stHEIKIN_ZAIKO = (stSZAI_TA + stEZAI_TY) / 2           '加重平均在庫
        ' Blank when average stock or sales is below 1, which also keeps the division off zero.
        If stHEIKIN_ZAIKO < 1 Or stURIALL < 1 Then
            txtKAITEN.Text = ""
        Else
            ' #0.00 prints at least one integer digit and two decimals. For example, 7,000 / 3,000
            ' = 2.333… prints 2.33, and a ratio of 0.5 prints 0.50.
            txtKAITEN.Text = Format(stURIALL / stHEIKIN_ZAIKO, "#0.00")
        End If

    End Sub

    ''' <summary>
    ''' Category subtotal. It uses the same achievement, gross profit, margin and turnover rules as
    ''' the detail line, but reads the subtotal boxes' text with CDec, so an empty subtotal box
    ''' throws.
    ''' </summary>
    Private Sub GrpFBUNRI_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpFBUNRI.Format
        ' Category achievement reads the footer's own budget and closing-cost boxes, and CDec
        ' parses their grouped text under the current culture. Only an exact zero in either value
        ' blanks it.
        If CDec(Me.txtBUNRI_YOSAN.Text) = 0 Or CDec(Me.txtBUNRI_EZAI_TY_DKEI.Text) = 0 Then
            Me.txtBUNRI_TASSEI.Text = ""
        Else
            ' For example, a closing cost of 9,000 against a budget of 12,000 gives 75, printed as
            ' 75.00% with % appended as text.
            Me.txtBUNRI_TASSEI.Text = Format(CDec(Me.txtBUNRI_EZAI_TY_DKEI.Text) / CDec(Me.txtBUNRI_YOSAN.Text) * 100, "###0.00") & "%"
        End If
        ' Restarts the stripe so the next category's first detail row is shaded.
        i = 0

        '売上高・粗利・粗利率の計算（小計）
        Dim stBUNRI_URIALL_DKEI, stBUNRI_URIALL_UKEI As Decimal

        ' The subtotal sales figures are read back from box text, like the detail line, so any
        ' rounding in the footer boxes' formatting is already in these numbers.
        stBUNRI_URIALL_DKEI = txtBUNRI_URIALL_DKEI.Text     '売上高 額
        stBUNRI_URIALL_UKEI = txtBUNRI_URIALL_UKEI.Text     '売上高 合計

        ' Gross profit subtotal: 55,000 - 41,000 prints 14,000, and a loss prints with a minus
        ' sign.
        txtBUNRI_SORI.Text = Format(stBUNRI_URIALL_UKEI - stBUNRI_URIALL_DKEI, "####,###,##0")

        ' The margin is blank when either sales subtotal is below 1, so a category with no sales
        ' prints no margin instead of dividing by zero.
        If stBUNRI_URIALL_DKEI < 1 Or stBUNRI_URIALL_UKEI < 1 Then
            txtBUNRI_SORIRITU.Text = ""
        Else
            ' For example, (55,000 - 41,000) / 55,000 = 0.2545…, which the % format prints as
            ' 25.45%.
            txtBUNRI_SORIRITU.Text = Format(((stBUNRI_URIALL_UKEI - stBUNRI_URIALL_DKEI) / stBUNRI_URIALL_UKEI), "##0.00%")
        End If

        '売上原価、回転数の計算（小計）
        Dim stBUNRI_SZAI_TA As Decimal = 0
        Dim stBUNRI_EZAI_TY As Decimal = 0
        Dim stBUNRI_URIALL As Decimal = 0
        Dim stBUNRI_HEIKIN_ZAIKO As Decimal = 0

        ' The basis choice is the same as in Detail_Format, applied to this footer's subtotal
        ' boxes.
        Select Case gintRbn3_Type
            Case 1
                '金額
                stBUNRI_SZAI_TA = txtBUNRI_SZAI_TA_UKEI.Text
                stBUNRI_EZAI_TY = txtBUNRI_EZAI_TY_UKEI.Text
                stBUNRI_URIALL = txtBUNRI_URIALL_UKEI.Text
            Case 2
                '単価
                stBUNRI_SZAI_TA = txtBUNRI_SZAI_TA_DKEI.Text
                stBUNRI_EZAI_TY = txtBUNRI_EZAI_TY_DKEI.Text
                stBUNRI_URIALL = txtBUNRI_URIALL_DKEI.Text
            Case 3
                '個数
                stBUNRI_SZAI_TA = txtBUNRI_SZAI_TA_KOSU.Text
                stBUNRI_EZAI_TY = txtBUNRI_EZAI_TY_KOSU.Text
                stBUNRI_URIALL = txtBUNRI_URIALL_KOSU.Text
        End Select

        ' Average stock is the plain mean of the two stock subtotals, so opening 30,000 and
        ' closing 50,000 give 40,000.
        stBUNRI_HEIKIN_ZAIKO = (stBUNRI_SZAI_TA + stBUNRI_EZAI_TY) / 2      '加重平均在庫
        ' A value below 1 in either prints blank, so an average stock of 0.5 pieces prints no
        ' turnover.
        If stBUNRI_HEIKIN_ZAIKO < 1 Or stBUNRI_URIALL < 1 Then
            txtKAITEN_S.Text = ""
        Else
            ' With sales of 100,000 and the average of 40,000 above, turnover prints 2.50.
            txtKAITEN_S.Text = Format(stBUNRI_URIALL / stBUNRI_HEIKIN_ZAIKO, "#0.00")
        End If

    End Sub

    ''' <summary>
    ''' Major-category subtotal. It computes achievement, gross profit and margin with the same
    ''' blank rules. No turnover is computed at this level.
    ''' </summary>
    Private Sub GrpFDBNRI_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpFDBNRI.Format
        ' The achievement rule is the same as the category footer's, applied to the major-category
        ' boxes. Only an exact zero blanks it.
        If CDec(Me.txtDBNRI_YOSAN.Text) = 0 Or CDec(Me.txtDBNRI_EZAI_TY_DKEI.Text) = 0 Then
            Me.txtDBNRI_TASSEI.Text = ""
        Else
            ' A closing cost of 18,000 against a budget of 20,000 prints 90.00%.
            Me.txtDBNRI_TASSEI.Text = Format(CDec(Me.txtDBNRI_EZAI_TY_DKEI.Text) / CDec(Me.txtDBNRI_YOSAN.Text) * 100, "###0.00") & "%"
        End If
        ' Restarts the stripe for the next major category.
        i = 0

        '売上高・粗利・粗利率の計算（小計）
        Dim stDBNRI_URIALL_DKEI, stDBNRI_URIALL_UKEI As Decimal

        ' These boxes are read as text and converted under the current culture, so an empty
        ' subtotal box throws here.
        stDBNRI_URIALL_DKEI = txtDBNRI_URIALL_DKEI.Text     '売上高 額
        stDBNRI_URIALL_UKEI = txtDBNRI_URIALL_UKEI.Text     '売上高 合計

        ' Gross profit is the UKEI subtotal minus the DKEI subtotal, as on the detail line.
        txtDBNRI_SORI.Text = Format(stDBNRI_URIALL_UKEI - stDBNRI_URIALL_DKEI, "####,###,##0")

        ' Either sales subtotal below 1 blanks the margin.
        If stDBNRI_URIALL_DKEI < 1 Or stDBNRI_URIALL_UKEI < 1 Then
            txtDBNRI_SORIRITU.Text = ""
        Else
            ' (20,000 - 15,000) / 20,000 = 0.25 prints 25.00%.
            txtDBNRI_SORIRITU.Text = Format(((stDBNRI_URIALL_UKEI - stDBNRI_URIALL_DKEI) / stDBNRI_URIALL_UKEI), "##0.00%")
        End If

    End Sub

    ''' <summary>
    ''' Store subtotal. It computes achievement, gross profit and margin with the same blank rules.
    ''' It is always visible, so it also restarts the stripe for every store.
    ''' </summary>
    Private Sub GrpFTENPO_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpFTENPO.Format
        ' Store achievement reads the store footer's boxes with the same exact-zero rule as the
        ' other levels.
        If CDec(Me.txtTENPO_YOSAN.Text) = 0 Or CDec(Me.txtTENPO_EZAI_TY_DKEI.Text) = 0 Then
            Me.txtTENPO_TASSEI.Text = ""
        Else
            ' Results are not capped: a closing cost of 100,000 against a budget of 80,000 prints
            ' 125.00%.
            Me.txtTENPO_TASSEI.Text = Format(CDec(Me.txtTENPO_EZAI_TY_DKEI.Text) / CDec(Me.txtTENPO_YOSAN.Text) * 100, "###0.00") & "%"
        End If
        i = 0

        '売上高・粗利・粗利率の計算（小計）
        Dim stTENPO_URIALL_DKEI, stTENPO_URIALL_UKEI As Decimal

        ' Store sales subtotals are converted from text, as at the other levels.
        stTENPO_URIALL_DKEI = txtTENPO_URIALL_DKEI.Text     '売上高 額
        stTENPO_URIALL_UKEI = txtTENPO_URIALL_UKEI.Text     '売上高 合計

        ' For example, 300,000 - 210,000 prints 90,000.
        txtTENPO_SORI.Text = Format(stTENPO_URIALL_UKEI - stTENPO_URIALL_DKEI, "####,###,##0")

        ' A store whose sales subtotal is 0 prints a blank margin.
        If stTENPO_URIALL_DKEI < 1 Or stTENPO_URIALL_UKEI < 1 Then
            txtTENPO_SORIRITU.Text = ""
        Else
            ' (300,000 - 210,000) / 300,000 = 0.3 prints 30.00%.
            txtTENPO_SORIRITU.Text = Format(((stTENPO_URIALL_UKEI - stTENPO_URIALL_DKEI) / stTENPO_URIALL_UKEI), "##0.00%")
        End If

    End Sub

#Region " ActiveReports Designer で生成されたコード "

    'Component Designer に必要です。
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader
    ''' <summary>
    ''' PageHeader is the only section field declared Public, so code outside this class can reach
    ''' it.
    ''' </summary>
    Public WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    ''' <summary>
    ''' GrpHead, not the page header, holds the title, print information, condition slots and column
    ''' titles that DataInitialize and sub検索条件設定処理 fill.
    ''' </summary>
    Private WithEvents GrpHead As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents GrpHTENPO As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents GrpHDBNRI As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents GrpHBUNRI As DataDynamics.ActiveReports.GroupHeader
    ''' <summary>
    ''' Detail and the three subtotal footers below are the sections whose Format handlers appear in
    ''' this class.
    ''' </summary>
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents GrpFBUNRI As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents GrpFDBNRI As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents GrpFTENPO As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    ''' <summary>
    ''' ReportFooter holds the txtTOTAL_ boxes and is hidden in DataInitialize.
    ''' </summary>
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter
    ''' <summary>
    ''' lblH01 to lblH19 receive their column titles from header entry 1 in sub検索条件設定処理.
    ''' </summary>
    Private lblH11 As DataDynamics.ActiveReports.Label
    Private lblH06 As DataDynamics.ActiveReports.Label
    Private lblH07 As DataDynamics.ActiveReports.Label
    Private lblH08 As DataDynamics.ActiveReports.Label
    Private lblH14 As DataDynamics.ActiveReports.Label
    Private lblH05 As DataDynamics.ActiveReports.Label
    Private lblH02 As DataDynamics.ActiveReports.Label
    Private lblH04 As DataDynamics.ActiveReports.Label
    Private lblH01 As DataDynamics.ActiveReports.Label
    Private lblH13 As DataDynamics.ActiveReports.Label
    Private lblH12 As DataDynamics.ActiveReports.Label
    Private lblH10 As DataDynamics.ActiveReports.Label
    Private txtHead As DataDynamics.ActiveReports.TextBox
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' txtPage and txtTotalPage are adjusted in DataInitialize when gintIniTotalPage is 1.
    ''' </summary>
    Private txtPage As DataDynamics.ActiveReports.TextBox
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Line1 As DataDynamics.ActiveReports.Line
    ''' <summary>
    ''' lblHTenpo gets the store caption from header entry 2, followed by a colon.
    ''' </summary>
    Private lblHTenpo As DataDynamics.ActiveReports.Label
    Private lblH_TENPO_CD As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Detail_Format copies this label's current text into each row's bookmark.
    ''' </summary>
    Private lblH_TENPO_NM As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' lbl1 to lbl10 each name one condition, and each has From, Kara and To partners. Sub検索条件設定
    ''' fills them by sorted slot.
    ''' </summary>
    Private lbl1 As DataDynamics.ActiveReports.Label
    Private lbl2 As DataDynamics.ActiveReports.Label
    Private lbl3 As DataDynamics.ActiveReports.Label
    Private lbl4 As DataDynamics.ActiveReports.Label
    Private lbl5 As DataDynamics.ActiveReports.Label
    Private lbl6 As DataDynamics.ActiveReports.Label
    Private lbl1Kara As DataDynamics.ActiveReports.Label
    Private lbl2Kara As DataDynamics.ActiveReports.Label
    Private lbl4Kara As DataDynamics.ActiveReports.Label
    Private lbl3Kara As DataDynamics.ActiveReports.Label
    Private lbl1From As DataDynamics.ActiveReports.Label
    Private lbl1To As DataDynamics.ActiveReports.Label
    Private lbl2From As DataDynamics.ActiveReports.Label
    Private lbl2To As DataDynamics.ActiveReports.Label
    Private lbl3From As DataDynamics.ActiveReports.Label
    Private lbl4From As DataDynamics.ActiveReports.Label
    Private lbl3To As DataDynamics.ActiveReports.Label
    Private lbl4To As DataDynamics.ActiveReports.Label
    Private lbl5Kara As DataDynamics.ActiveReports.Label
    Private lbl6Kara As DataDynamics.ActiveReports.Label
    Private lbl5From As DataDynamics.ActiveReports.Label
    Private lbl6From As DataDynamics.ActiveReports.Label
    Private lbl5To As DataDynamics.ActiveReports.Label
    Private lbl6To As DataDynamics.ActiveReports.Label
    Private lbl7 As DataDynamics.ActiveReports.Label
    Private lbl8 As DataDynamics.ActiveReports.Label
    Private lbl7Kara As DataDynamics.ActiveReports.Label
    Private lbl8Kara As DataDynamics.ActiveReports.Label
    Private lbl7From As DataDynamics.ActiveReports.Label
    Private lbl8From As DataDynamics.ActiveReports.Label
    Private lbl7To As DataDynamics.ActiveReports.Label
    Private lbl8To As DataDynamics.ActiveReports.Label
    Private lbl9 As DataDynamics.ActiveReports.Label
    Private lbl10 As DataDynamics.ActiveReports.Label
    Private lbl9Kara As DataDynamics.ActiveReports.Label
    Private lbl9From As DataDynamics.ActiveReports.Label
    Private lbl10From As DataDynamics.ActiveReports.Label
    Private lbl9To As DataDynamics.ActiveReports.Label
    Private lbl10To As DataDynamics.ActiveReports.Label
    Private lbl10Kara As DataDynamics.ActiveReports.Label
    Private LineHead As DataDynamics.ActiveReports.Line
    ''' <summary>
    ''' lbl11, lbl12 and lbl13 show the three radio-choice lines built in sub検索条件設定処理.
    ''' </summary>
    Private lbl12 As DataDynamics.ActiveReports.Label
    Private lbl11 As DataDynamics.ActiveReports.Label
    Private lblH03 As DataDynamics.ActiveReports.Label
    Private lblH09 As DataDynamics.ActiveReports.Label
    Private lblH15 As DataDynamics.ActiveReports.Label
    Private lblH16 As DataDynamics.ActiveReports.Label
    Private lblH17 As DataDynamics.ActiveReports.Label
    Private lblH18 As DataDynamics.ActiveReports.Label
    Private lbl13 As DataDynamics.ActiveReports.Label
    Private lblH19 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Detail_Format reads the URIALL, SZAI_TA and EZAI_TY boxes back as numbers and writes
    ''' txtSORI, txtSORIRITU and txtKAITEN.
    ''' </summary>
    Private txtSZAI_TA_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtSIRALL_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtSIRALL_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtSZAI_TA_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_CD As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_NM As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_KEY As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI_KEY As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KEY As DataDynamics.ActiveReports.TextBox
    Private txtURIALL_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtIDO_I_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtURIALL_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtIDO_O_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtZAI_R_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtZAI_R_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtIDO_O_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtEZAI_TY_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtEZAI_TY_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtIDO_I_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtTASSEI As DataDynamics.ActiveReports.TextBox
    Private txtYOSAN As DataDynamics.ActiveReports.TextBox
    Private txtURIALL_NEBI As DataDynamics.ActiveReports.TextBox
    Private txtSIRALL_UKEI As DataDynamics.ActiveReports.TextBox
    Private txtSZAI_TA_UKEI As DataDynamics.ActiveReports.TextBox
    Private txtIDO_I_UKEI As DataDynamics.ActiveReports.TextBox
    Private txtURIALL_UKEI As DataDynamics.ActiveReports.TextBox
    Private txtZAI_R_UKEI As DataDynamics.ActiveReports.TextBox
    Private txtIDO_O_UKEI As DataDynamics.ActiveReports.TextBox
    Private txtEZAI_TY_UKEI As DataDynamics.ActiveReports.TextBox
    Private txtSORIRITU As DataDynamics.ActiveReports.TextBox
    Private txtSORI As DataDynamics.ActiveReports.TextBox
    Private txtNYU_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtNYU_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtNYU_UKEI As DataDynamics.ActiveReports.TextBox
    Private txtKAITEN As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' GrpFBUNRI_Format reads the YOSAN, EZAI_TY, SZAI_TA and URIALL boxes of the category footer
    ''' and writes TASSEI, SORI, SORIRITU and KAITEN_S.
    ''' </summary>
    Private txtBUNRI_EZAI_TY_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_ZAI_R_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_IDO_O_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_IDO_O_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_ZAI_R_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_IDO_I_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_URIALL_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_URIALL_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_SZAI_TA_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_SIRALL_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_SIRALL_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_SZAI_TA_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_IDO_I_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_EZAI_TY_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_CD As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_NM As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI As DataDynamics.ActiveReports.TextBox
    Private Line3 As DataDynamics.ActiveReports.Line
    Private txtBUNRI_TASSEI As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_YOSAN As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_EZAI_TY_UKEI As DataDynamics.ActiveReports.TextBox
    Private TextBox3 As DataDynamics.ActiveReports.TextBox
    Private TextBox4 As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_URIALL_UKEI As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_SZAI_TA_UKEI As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_SIRALL_UKEI As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_IDO_I_UKEI As DataDynamics.ActiveReports.TextBox
    Private TextBox18 As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_SORIRITU As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_SORI As DataDynamics.ActiveReports.TextBox
    Private TextBox7 As DataDynamics.ActiveReports.TextBox
    Private TextBox15 As DataDynamics.ActiveReports.TextBox
    Private TextBox21 As DataDynamics.ActiveReports.TextBox
    Private txtKAITEN_S As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' These major-category footer boxes are read and written by GrpFDBNRI_Format.
    ''' </summary>
    Private txtDBNRI_EZAI_TY_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI_ZAI_R_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI_IDO_O_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI_IDO_O_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI_ZAI_R_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI_IDO_I_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI_URIALL_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI_URIALL_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI_SZAI_TA_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI_SIRALL_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI_SIRALL_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI_SZAI_TA_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI_IDO_I_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI_EZAI_TY_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI_CD As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI_NM As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI_TASSEI As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI_YOSAN As DataDynamics.ActiveReports.TextBox
    Private Line As DataDynamics.ActiveReports.Line
    Private TextBox2 As DataDynamics.ActiveReports.TextBox
    Private TextBox5 As DataDynamics.ActiveReports.TextBox
    Private TextBox6 As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI_URIALL_UKEI As DataDynamics.ActiveReports.TextBox
    Private TextBox8 As DataDynamics.ActiveReports.TextBox
    Private TextBox9 As DataDynamics.ActiveReports.TextBox
    Private TextBox10 As DataDynamics.ActiveReports.TextBox
    Private TextBox19 As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI_SORIRITU As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI_SORI As DataDynamics.ActiveReports.TextBox
    Private TextBox22 As DataDynamics.ActiveReports.TextBox
    Private TextBox23 As DataDynamics.ActiveReports.TextBox
    Private TextBox24 As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' These store-footer boxes are read and written by GrpFTENPO_Format.
    ''' </summary>
    Private txtTENPO_EZAI_TY_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_EZAI_TY_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_IDO_I_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_SZAI_TA_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_SIRALL_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_SIRALL_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_SZAI_TA_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_URIALL_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_URIALL_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_IDO_I_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_ZAI_R_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_IDO_O_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_IDO_O_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_ZAI_R_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_CD As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_NM As DataDynamics.ActiveReports.TextBox
    Private txtTENPO As DataDynamics.ActiveReports.TextBox
    Private Line2 As DataDynamics.ActiveReports.Line
    Private txtTENPO_TASSEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_YOSAN As DataDynamics.ActiveReports.TextBox
    Private TextBox11 As DataDynamics.ActiveReports.TextBox
    Private TextBox12 As DataDynamics.ActiveReports.TextBox
    Private TextBox13 As DataDynamics.ActiveReports.TextBox
    Private TextBox14 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_URIALL_UKEI As DataDynamics.ActiveReports.TextBox
    Private TextBox16 As DataDynamics.ActiveReports.TextBox
    Private TextBox17 As DataDynamics.ActiveReports.TextBox
    Private TextBox20 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_SORI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_SORIRITU As DataDynamics.ActiveReports.TextBox
    Private TextBox25 As DataDynamics.ActiveReports.TextBox
    Private TextBox26 As DataDynamics.ActiveReports.TextBox
    Private TextBox27 As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' Report-footer boxes. The footer is hidden in DataInitialize, so they do not print.
    ''' </summary>
    Private txtTOTAL_URIAGE_YOSAN As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_ARARI_YOSAN As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_ARARI_ARA As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_ARARI_ARAKIN As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_ARARI_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_KINGAKU_P_TANKA As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_KINGAKU_K_TANKA As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_KINGAKU_NEBIK As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_KINGAKU_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_KINGAKU_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_KYAKU_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_KYAKU_KYAKU As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_KOSU_K_POINT As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_KOSU_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_KOSU_KOSU As DataDynamics.ActiveReports.TextBox
    Private Label7 As DataDynamics.ActiveReports.Label
    Private Line4 As DataDynamics.ActiveReports.Line
    '注意: 以下のプロシージャは ActiveReports Designer で必要です。
    'ActiveReports Designer を使用して変更できます。
    'コード エディタを使用して変更しないで下さい。
    Public Sub InitializeReport()
        ' Controls are taken by their index within each section of the layout resource. Reordering
        ' controls in the layout changes which variable each index reaches, and a cast throws if
        ' the control type at an index changes.
        Me.LoadLayout(Me.GetType, "SK2401.RptSK2401_Out.rpx")
        ' Sections are looked up by name, so the layout must keep the names used here. CType
        ' throws if a name now refers to a different kind of section.
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.GrpHead = CType(Me.Sections("GrpHead"), DataDynamics.ActiveReports.GroupHeader)
        Me.GrpHTENPO = CType(Me.Sections("GrpHTENPO"), DataDynamics.ActiveReports.GroupHeader)
        Me.GrpHDBNRI = CType(Me.Sections("GrpHDBNRI"), DataDynamics.ActiveReports.GroupHeader)
        Me.GrpHBUNRI = CType(Me.Sections("GrpHBUNRI"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GrpFBUNRI = CType(Me.Sections("GrpFBUNRI"), DataDynamics.ActiveReports.GroupFooter)
        Me.GrpFDBNRI = CType(Me.Sections("GrpFDBNRI"), DataDynamics.ActiveReports.GroupFooter)
        Me.GrpFTENPO = CType(Me.Sections("GrpFTENPO"), DataDynamics.ActiveReports.GroupFooter)
        Me.GroupFooter1 = CType(Me.Sections("GroupFooter1"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        ' GrpHead supplies 79 controls, at indices 0 to 78, cast one by one in resource order.
        Me.lblH11 = CType(Me.GrpHead.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblH06 = CType(Me.GrpHead.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblH07 = CType(Me.GrpHead.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblH08 = CType(Me.GrpHead.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblH14 = CType(Me.GrpHead.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblH05 = CType(Me.GrpHead.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblH02 = CType(Me.GrpHead.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblH04 = CType(Me.GrpHead.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lblH01 = CType(Me.GrpHead.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblH13 = CType(Me.GrpHead.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblH12 = CType(Me.GrpHead.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lblH10 = CType(Me.GrpHead.Controls(11), DataDynamics.ActiveReports.Label)
        Me.txtHead = CType(Me.GrpHead.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.lblDATE = CType(Me.GrpHead.Controls(13), DataDynamics.ActiveReports.Label)
        Me.Label1 = CType(Me.GrpHead.Controls(14), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.GrpHead.Controls(15), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.GrpHead.Controls(16), DataDynamics.ActiveReports.Label)
        Me.txtPGMID = CType(Me.GrpHead.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.txtVer = CType(Me.GrpHead.Controls(18), DataDynamics.ActiveReports.TextBox)
        Me.txtSEQ = CType(Me.GrpHead.Controls(19), DataDynamics.ActiveReports.TextBox)
        Me.txtPage = CType(Me.GrpHead.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.txtTotalPage = CType(Me.GrpHead.Controls(21), DataDynamics.ActiveReports.TextBox)
        Me.Label5 = CType(Me.GrpHead.Controls(22), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.GrpHead.Controls(23), DataDynamics.ActiveReports.Label)
        Me.Line1 = CType(Me.GrpHead.Controls(24), DataDynamics.ActiveReports.Line)
        Me.lblHTenpo = CType(Me.GrpHead.Controls(25), DataDynamics.ActiveReports.Label)
        Me.lblH_TENPO_CD = CType(Me.GrpHead.Controls(26), DataDynamics.ActiveReports.Label)
        Me.lblH_TENPO_NM = CType(Me.GrpHead.Controls(27), DataDynamics.ActiveReports.Label)
        Me.lbl1 = CType(Me.GrpHead.Controls(28), DataDynamics.ActiveReports.Label)
        Me.lbl2 = CType(Me.GrpHead.Controls(29), DataDynamics.ActiveReports.Label)
        Me.lbl3 = CType(Me.GrpHead.Controls(30), DataDynamics.ActiveReports.Label)
        Me.lbl4 = CType(Me.GrpHead.Controls(31), DataDynamics.ActiveReports.Label)
        Me.lbl5 = CType(Me.GrpHead.Controls(32), DataDynamics.ActiveReports.Label)
        Me.lbl6 = CType(Me.GrpHead.Controls(33), DataDynamics.ActiveReports.Label)
        Me.lbl1Kara = CType(Me.GrpHead.Controls(34), DataDynamics.ActiveReports.Label)
        Me.lbl2Kara = CType(Me.GrpHead.Controls(35), DataDynamics.ActiveReports.Label)
        Me.lbl4Kara = CType(Me.GrpHead.Controls(36), DataDynamics.ActiveReports.Label)
        Me.lbl3Kara = CType(Me.GrpHead.Controls(37), DataDynamics.ActiveReports.Label)
        Me.lbl1From = CType(Me.GrpHead.Controls(38), DataDynamics.ActiveReports.Label)
        Me.lbl1To = CType(Me.GrpHead.Controls(39), DataDynamics.ActiveReports.Label)
        Me.lbl2From = CType(Me.GrpHead.Controls(40), DataDynamics.ActiveReports.Label)
        Me.lbl2To = CType(Me.GrpHead.Controls(41), DataDynamics.ActiveReports.Label)
        Me.lbl3From = CType(Me.GrpHead.Controls(42), DataDynamics.ActiveReports.Label)
        Me.lbl4From = CType(Me.GrpHead.Controls(43), DataDynamics.ActiveReports.Label)
        Me.lbl3To = CType(Me.GrpHead.Controls(44), DataDynamics.ActiveReports.Label)
        Me.lbl4To = CType(Me.GrpHead.Controls(45), DataDynamics.ActiveReports.Label)
        Me.lbl5Kara = CType(Me.GrpHead.Controls(46), DataDynamics.ActiveReports.Label)
        Me.lbl6Kara = CType(Me.GrpHead.Controls(47), DataDynamics.ActiveReports.Label)
        Me.lbl5From = CType(Me.GrpHead.Controls(48), DataDynamics.ActiveReports.Label)
        Me.lbl6From = CType(Me.GrpHead.Controls(49), DataDynamics.ActiveReports.Label)
        Me.lbl5To = CType(Me.GrpHead.Controls(50), DataDynamics.ActiveReports.Label)
        Me.lbl6To = CType(Me.GrpHead.Controls(51), DataDynamics.ActiveReports.Label)
        Me.lbl7 = CType(Me.GrpHead.Controls(52), DataDynamics.ActiveReports.Label)
        Me.lbl8 = CType(Me.GrpHead.Controls(53), DataDynamics.ActiveReports.Label)
        Me.lbl7Kara = CType(Me.GrpHead.Controls(54), DataDynamics.ActiveReports.Label)
        Me.lbl8Kara = CType(Me.GrpHead.Controls(55), DataDynamics.ActiveReports.Label)
        Me.lbl7From = CType(Me.GrpHead.Controls(56), DataDynamics.ActiveReports.Label)
        Me.lbl8From = CType(Me.GrpHead.Controls(57), DataDynamics.ActiveReports.Label)
        Me.lbl7To = CType(Me.GrpHead.Controls(58), DataDynamics.ActiveReports.Label)
        Me.lbl8To = CType(Me.GrpHead.Controls(59), DataDynamics.ActiveReports.Label)
        Me.lbl9 = CType(Me.GrpHead.Controls(60), DataDynamics.ActiveReports.Label)
        Me.lbl10 = CType(Me.GrpHead.Controls(61), DataDynamics.ActiveReports.Label)
        Me.lbl9Kara = CType(Me.GrpHead.Controls(62), DataDynamics.ActiveReports.Label)
        Me.lbl9From = CType(Me.GrpHead.Controls(63), DataDynamics.ActiveReports.Label)
        Me.lbl10From = CType(Me.GrpHead.Controls(64), DataDynamics.ActiveReports.Label)
        Me.lbl9To = CType(Me.GrpHead.Controls(65), DataDynamics.ActiveReports.Label)
        Me.lbl10To = CType(Me.GrpHead.Controls(66), DataDynamics.ActiveReports.Label)
        Me.lbl10Kara = CType(Me.GrpHead.Controls(67), DataDynamics.ActiveReports.Label)
        Me.LineHead = CType(Me.GrpHead.Controls(68), DataDynamics.ActiveReports.Line)
        Me.lbl12 = CType(Me.GrpHead.Controls(69), DataDynamics.ActiveReports.Label)
        Me.lbl11 = CType(Me.GrpHead.Controls(70), DataDynamics.ActiveReports.Label)
        Me.lblH03 = CType(Me.GrpHead.Controls(71), DataDynamics.ActiveReports.Label)
        Me.lblH09 = CType(Me.GrpHead.Controls(72), DataDynamics.ActiveReports.Label)
        Me.lblH15 = CType(Me.GrpHead.Controls(73), DataDynamics.ActiveReports.Label)
        Me.lblH16 = CType(Me.GrpHead.Controls(74), DataDynamics.ActiveReports.Label)
        Me.lblH17 = CType(Me.GrpHead.Controls(75), DataDynamics.ActiveReports.Label)
        Me.lblH18 = CType(Me.GrpHead.Controls(76), DataDynamics.ActiveReports.Label)
        Me.lbl13 = CType(Me.GrpHead.Controls(77), DataDynamics.ActiveReports.Label)
        Me.lblH19 = CType(Me.GrpHead.Controls(78), DataDynamics.ActiveReports.Label)
        ' Detail indices 0 to 34 must line up with the Detail controls. Detail_Format reads
        ' several of these boxes by name, so a shifted index would feed the wrong figure into
        ' gross profit, margin or turnover.
        Me.txtSZAI_TA_KOSU = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtSIRALL_DKEI = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtSIRALL_KOSU = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtSZAI_TA_DKEI = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtBUMON_CD = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtBUMON_NM = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_KEY = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI_KEY = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_KEY = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtURIALL_KOSU = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txtIDO_I_DKEI = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtURIALL_DKEI = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.txtIDO_O_KOSU = CType(Me.Detail.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.txtZAI_R_KOSU = CType(Me.Detail.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.txtZAI_R_DKEI = CType(Me.Detail.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txtIDO_O_DKEI = CType(Me.Detail.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.txtEZAI_TY_KOSU = CType(Me.Detail.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.txtEZAI_TY_DKEI = CType(Me.Detail.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.txtIDO_I_KOSU = CType(Me.Detail.Controls(18), DataDynamics.ActiveReports.TextBox)
        Me.txtTASSEI = CType(Me.Detail.Controls(19), DataDynamics.ActiveReports.TextBox)
        Me.txtYOSAN = CType(Me.Detail.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.txtURIALL_NEBI = CType(Me.Detail.Controls(21), DataDynamics.ActiveReports.TextBox)
        Me.txtSIRALL_UKEI = CType(Me.Detail.Controls(22), DataDynamics.ActiveReports.TextBox)
        Me.txtSZAI_TA_UKEI = CType(Me.Detail.Controls(23), DataDynamics.ActiveReports.TextBox)
        Me.txtIDO_I_UKEI = CType(Me.Detail.Controls(24), DataDynamics.ActiveReports.TextBox)
        Me.txtURIALL_UKEI = CType(Me.Detail.Controls(25), DataDynamics.ActiveReports.TextBox)
        Me.txtZAI_R_UKEI = CType(Me.Detail.Controls(26), DataDynamics.ActiveReports.TextBox)
        Me.txtIDO_O_UKEI = CType(Me.Detail.Controls(27), DataDynamics.ActiveReports.TextBox)
        Me.txtEZAI_TY_UKEI = CType(Me.Detail.Controls(28), DataDynamics.ActiveReports.TextBox)
        Me.txtSORIRITU = CType(Me.Detail.Controls(29), DataDynamics.ActiveReports.TextBox)
        Me.txtSORI = CType(Me.Detail.Controls(30), DataDynamics.ActiveReports.TextBox)
        Me.txtNYU_KOSU = CType(Me.Detail.Controls(31), DataDynamics.ActiveReports.TextBox)
        Me.txtNYU_DKEI = CType(Me.Detail.Controls(32), DataDynamics.ActiveReports.TextBox)
        Me.txtNYU_UKEI = CType(Me.Detail.Controls(33), DataDynamics.ActiveReports.TextBox)
        Me.txtKAITEN = CType(Me.Detail.Controls(34), DataDynamics.ActiveReports.TextBox)
        ' GrpFBUNRI takes indices 0 to 33. txtKAITEN_S, at 33, exists only in this footer.
        Me.txtBUNRI_EZAI_TY_DKEI = CType(Me.GrpFBUNRI.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_ZAI_R_KOSU = CType(Me.GrpFBUNRI.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_IDO_O_DKEI = CType(Me.GrpFBUNRI.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_IDO_O_KOSU = CType(Me.GrpFBUNRI.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_ZAI_R_DKEI = CType(Me.GrpFBUNRI.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_IDO_I_KOSU = CType(Me.GrpFBUNRI.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_URIALL_DKEI = CType(Me.GrpFBUNRI.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_URIALL_KOSU = CType(Me.GrpFBUNRI.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_SZAI_TA_DKEI = CType(Me.GrpFBUNRI.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_SIRALL_KOSU = CType(Me.GrpFBUNRI.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_SIRALL_DKEI = CType(Me.GrpFBUNRI.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_SZAI_TA_KOSU = CType(Me.GrpFBUNRI.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_IDO_I_DKEI = CType(Me.GrpFBUNRI.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_EZAI_TY_KOSU = CType(Me.GrpFBUNRI.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_CD = CType(Me.GrpFBUNRI.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_NM = CType(Me.GrpFBUNRI.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI = CType(Me.GrpFBUNRI.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.Line3 = CType(Me.GrpFBUNRI.Controls(17), DataDynamics.ActiveReports.Line)
        Me.txtBUNRI_TASSEI = CType(Me.GrpFBUNRI.Controls(18), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_YOSAN = CType(Me.GrpFBUNRI.Controls(19), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_EZAI_TY_UKEI = CType(Me.GrpFBUNRI.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.TextBox3 = CType(Me.GrpFBUNRI.Controls(21), DataDynamics.ActiveReports.TextBox)
        Me.TextBox4 = CType(Me.GrpFBUNRI.Controls(22), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_URIALL_UKEI = CType(Me.GrpFBUNRI.Controls(23), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_SZAI_TA_UKEI = CType(Me.GrpFBUNRI.Controls(24), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_SIRALL_UKEI = CType(Me.GrpFBUNRI.Controls(25), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_IDO_I_UKEI = CType(Me.GrpFBUNRI.Controls(26), DataDynamics.ActiveReports.TextBox)
        Me.TextBox18 = CType(Me.GrpFBUNRI.Controls(27), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_SORIRITU = CType(Me.GrpFBUNRI.Controls(28), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_SORI = CType(Me.GrpFBUNRI.Controls(29), DataDynamics.ActiveReports.TextBox)
        Me.TextBox7 = CType(Me.GrpFBUNRI.Controls(30), DataDynamics.ActiveReports.TextBox)
        Me.TextBox15 = CType(Me.GrpFBUNRI.Controls(31), DataDynamics.ActiveReports.TextBox)
        Me.TextBox21 = CType(Me.GrpFBUNRI.Controls(32), DataDynamics.ActiveReports.TextBox)
        Me.txtKAITEN_S = CType(Me.GrpFBUNRI.Controls(33), DataDynamics.ActiveReports.TextBox)
        ' GrpFDBNRI takes indices 0 to 32 in its own order: its TASSEI is at 17, while the
        ' category footer's is at 18. Indices cannot be copied between footers.
        Me.txtDBNRI_EZAI_TY_DKEI = CType(Me.GrpFDBNRI.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI_ZAI_R_KOSU = CType(Me.GrpFDBNRI.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI_IDO_O_DKEI = CType(Me.GrpFDBNRI.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI_IDO_O_KOSU = CType(Me.GrpFDBNRI.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI_ZAI_R_DKEI = CType(Me.GrpFDBNRI.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI_IDO_I_KOSU = CType(Me.GrpFDBNRI.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI_URIALL_DKEI = CType(Me.GrpFDBNRI.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI_URIALL_KOSU = CType(Me.GrpFDBNRI.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI_SZAI_TA_DKEI = CType(Me.GrpFDBNRI.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI_SIRALL_KOSU = CType(Me.GrpFDBNRI.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI_SIRALL_DKEI = CType(Me.GrpFDBNRI.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI_SZAI_TA_KOSU = CType(Me.GrpFDBNRI.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI_IDO_I_DKEI = CType(Me.GrpFDBNRI.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI_EZAI_TY_KOSU = CType(Me.GrpFDBNRI.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI_CD = CType(Me.GrpFDBNRI.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI_NM = CType(Me.GrpFDBNRI.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI = CType(Me.GrpFDBNRI.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI_TASSEI = CType(Me.GrpFDBNRI.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI_YOSAN = CType(Me.GrpFDBNRI.Controls(18), DataDynamics.ActiveReports.TextBox)
        Me.Line = CType(Me.GrpFDBNRI.Controls(19), DataDynamics.ActiveReports.Line)
        Me.TextBox2 = CType(Me.GrpFDBNRI.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.TextBox5 = CType(Me.GrpFDBNRI.Controls(21), DataDynamics.ActiveReports.TextBox)
        Me.TextBox6 = CType(Me.GrpFDBNRI.Controls(22), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI_URIALL_UKEI = CType(Me.GrpFDBNRI.Controls(23), DataDynamics.ActiveReports.TextBox)
        Me.TextBox8 = CType(Me.GrpFDBNRI.Controls(24), DataDynamics.ActiveReports.TextBox)
        Me.TextBox9 = CType(Me.GrpFDBNRI.Controls(25), DataDynamics.ActiveReports.TextBox)
        Me.TextBox10 = CType(Me.GrpFDBNRI.Controls(26), DataDynamics.ActiveReports.TextBox)
        Me.TextBox19 = CType(Me.GrpFDBNRI.Controls(27), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI_SORIRITU = CType(Me.GrpFDBNRI.Controls(28), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI_SORI = CType(Me.GrpFDBNRI.Controls(29), DataDynamics.ActiveReports.TextBox)
        Me.TextBox22 = CType(Me.GrpFDBNRI.Controls(30), DataDynamics.ActiveReports.TextBox)
        Me.TextBox23 = CType(Me.GrpFDBNRI.Controls(31), DataDynamics.ActiveReports.TextBox)
        Me.TextBox24 = CType(Me.GrpFDBNRI.Controls(32), DataDynamics.ActiveReports.TextBox)
        ' GrpFTENPO also takes indices 0 to 32, in yet another order.
        Me.txtTENPO_EZAI_TY_DKEI = CType(Me.GrpFTENPO.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_EZAI_TY_KOSU = CType(Me.GrpFTENPO.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_IDO_I_DKEI = CType(Me.GrpFTENPO.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_SZAI_TA_KOSU = CType(Me.GrpFTENPO.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_SIRALL_DKEI = CType(Me.GrpFTENPO.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_SIRALL_KOSU = CType(Me.GrpFTENPO.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_SZAI_TA_DKEI = CType(Me.GrpFTENPO.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_URIALL_KOSU = CType(Me.GrpFTENPO.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_URIALL_DKEI = CType(Me.GrpFTENPO.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_IDO_I_KOSU = CType(Me.GrpFTENPO.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_ZAI_R_DKEI = CType(Me.GrpFTENPO.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_IDO_O_KOSU = CType(Me.GrpFTENPO.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_IDO_O_DKEI = CType(Me.GrpFTENPO.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_ZAI_R_KOSU = CType(Me.GrpFTENPO.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_CD = CType(Me.GrpFTENPO.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_NM = CType(Me.GrpFTENPO.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO = CType(Me.GrpFTENPO.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.Line2 = CType(Me.GrpFTENPO.Controls(17), DataDynamics.ActiveReports.Line)
        Me.txtTENPO_TASSEI = CType(Me.GrpFTENPO.Controls(18), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_YOSAN = CType(Me.GrpFTENPO.Controls(19), DataDynamics.ActiveReports.TextBox)
        Me.TextBox11 = CType(Me.GrpFTENPO.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.TextBox12 = CType(Me.GrpFTENPO.Controls(21), DataDynamics.ActiveReports.TextBox)
        Me.TextBox13 = CType(Me.GrpFTENPO.Controls(22), DataDynamics.ActiveReports.TextBox)
        Me.TextBox14 = CType(Me.GrpFTENPO.Controls(23), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_URIALL_UKEI = CType(Me.GrpFTENPO.Controls(24), DataDynamics.ActiveReports.TextBox)
        Me.TextBox16 = CType(Me.GrpFTENPO.Controls(25), DataDynamics.ActiveReports.TextBox)
        Me.TextBox17 = CType(Me.GrpFTENPO.Controls(26), DataDynamics.ActiveReports.TextBox)
        Me.TextBox20 = CType(Me.GrpFTENPO.Controls(27), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_SORI = CType(Me.GrpFTENPO.Controls(28), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_SORIRITU = CType(Me.GrpFTENPO.Controls(29), DataDynamics.ActiveReports.TextBox)
        Me.TextBox25 = CType(Me.GrpFTENPO.Controls(30), DataDynamics.ActiveReports.TextBox)
        Me.TextBox26 = CType(Me.GrpFTENPO.Controls(31), DataDynamics.ActiveReports.TextBox)
        Me.TextBox27 = CType(Me.GrpFTENPO.Controls(32), DataDynamics.ActiveReports.TextBox)
        ' ReportFooter takes indices 0 to 16.
        Me.txtTOTAL_URIAGE_YOSAN = CType(Me.ReportFooter.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_ARARI_YOSAN = CType(Me.ReportFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_ARARI_ARA = CType(Me.ReportFooter.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_ARARI_ARAKIN = CType(Me.ReportFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_ARARI_ZENNEN = CType(Me.ReportFooter.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_KINGAKU_P_TANKA = CType(Me.ReportFooter.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_KINGAKU_K_TANKA = CType(Me.ReportFooter.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_KINGAKU_NEBIK = CType(Me.ReportFooter.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_KINGAKU_ZENNEN = CType(Me.ReportFooter.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_KINGAKU_KINGAKU = CType(Me.ReportFooter.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_KYAKU_ZENNEN = CType(Me.ReportFooter.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_KYAKU_KYAKU = CType(Me.ReportFooter.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_KOSU_K_POINT = CType(Me.ReportFooter.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_KOSU_ZENNEN = CType(Me.ReportFooter.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_KOSU_KOSU = CType(Me.ReportFooter.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.Label7 = CType(Me.ReportFooter.Controls(15), DataDynamics.ActiveReports.Label)
        Me.Line4 = CType(Me.ReportFooter.Controls(16), DataDynamics.ActiveReports.Line)
    End Sub

#End Region

    ''' <summary>
    ''' Fills the condition area of the header. It collects the chosen print-range conditions,
    ''' orders them by POSY and places them into slots lbl1 to lbl10. It then sets the three
    ''' radio-choice labels and the nineteen column titles. It runs from DataInitialize, before any
    ''' section is formatted.
    ''' </summary>
    Private Sub sub検索条件設定処理()

        ' A new table is built on every call, so conditions from an earlier run never carry over.
        Dim term As System.Data.DataTable = New DataTable

        ' term has no columns until this call adds them; Sub検索条件格納 writes to those columns.
        Call subdtbTitle_New_Set(term)

        ' Starts at -1 so that after Sub検索条件格納 it holds the index of the last row added, which is
        ' what Sub検索条件設定 expects as its upper bound.
        Dim intI As Integer = -1
        ' Rows are added in item order, 1 to 23. The sort below is what places them in the header.
        Call Sub検索条件格納(term, intI)

        Dim tmpsortterm As System.Data.DataTable
        ' DefaultView is a view over term, so setting its Sort leaves term's own row order
        ' unchanged.
        Dim tmpterm As System.Data.DataView = term.DefaultView


        ' Clone copies the columns together with their default values but no rows, so tmpsortterm
        ' starts empty with the same defaults.
        tmpsortterm = term.Clone()
        ' The sorted view does not reorder the rows of term itself. Sub検索条件設定 reads rows by
        ' position with Rows(intI), so the rows are copied in POSY order into a clone with the
        ' same columns. Without this copy, the header slots would follow the order the items were
        ' visited, not POSY.
        tmpterm.Sort = " POSY "

        Dim drv As DataRowView
        ' Enumerating the sorted view yields the rows in POSY order.
        For Each drv In tmpterm
            ' ImportRow copies the values into the clone, so the copies survive the Clear below.
            tmpsortterm.ImportRow(drv.Row)

        Next drv
        ' ImportRow has already copied each row into tmpsortterm, so clearing term does not empty
        ' the table passed on. term is then pointed at the sorted copy.
        term.Clear()
        term = tmpsortterm
        ' intI is the index of the last row added, or -1 when no condition was stored. With -1 the
        ' loop in Sub検索条件設定 does not run, and every condition label keeps its layout state.
        Call Sub検索条件設定(term, intI)

        ' The local reference is dropped. The labels already hold the copied text.
        term = Nothing

        Dim intPos As Integer
        '// 自由選択仕入区分
        intPos = 2   '自由選択仕入区分

        ' A radio label is shown only when its entry's mintFlag is 1. Its text is the group name,
        ' two spaces, then the name of the option chosen by the matching gintRbn value, 1 to 8. A
        ' value outside 1 to 8 leaves the label visible with its layout text.
        If gudtラジオボックス項目Data(intPos).mintFlag = 1 Then
            Me.lbl11.Visible = True
            ' For example, gintRbn2_Type 3 gives the group name, two spaces, then mstrchkNm3.
            Select Case gintRbn2_Type
                Case 1
                    Me.lbl11.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm1
                Case 2
                    Me.lbl11.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm2
                Case 3
                    Me.lbl11.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm3
                Case 4
                    Me.lbl11.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm4
                Case 5
                    Me.lbl11.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm5
                Case 6
                    Me.lbl11.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm6
                Case 7
                    Me.lbl11.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm7
                Case 8
                    Me.lbl11.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm8
            End Select
        End If

        '// ラジオボックス値
        intPos = 1    '在庫回転

        ' Entry 1 pairs with gintRbn1_Type, the same value DataInitialize uses to decide which
        ' subtotal footers print.
        If gudtラジオボックス項目Data(intPos).mintFlag = 1 Then
            Me.lbl12.Visible = True
            ' Only 1 to 3 change which footers print, but this label accepts any value from 1 to
            ' 8.
            Select Case gintRbn1_Type
                Case 1
                    Me.lbl12.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm1
                Case 2
                    Me.lbl12.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm2
                Case 3
                    Me.lbl12.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm3
                Case 4
                    Me.lbl12.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm4
                Case 5
                    Me.lbl12.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm5
                Case 6
                    Me.lbl12.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm6
                Case 7
                    Me.lbl12.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm7
                Case 8
                    Me.lbl12.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm8
            End Select
        End If
        ' Entry 3 pairs with gintRbn3_Type, the same value that picks the turnover basis in
        ' Detail_Format and GrpFBUNRI_Format.
        intPos = 3    '金額個数掛率
        If gudtラジオボックス項目Data(intPos).mintFlag = 1 Then
            Me.lbl13.Visible = True
            ' lbl13 therefore names the same basis that the nineteenth column title marks with
            ' (売), (原) or (数).
            Select Case gintRbn3_Type
                Case 1
                    Me.lbl13.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm1
                Case 2
                    Me.lbl13.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm2
                Case 3
                    Me.lbl13.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm3
                Case 4
                    Me.lbl13.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm4
                Case 5
                    Me.lbl13.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm5
                Case 6
                    Me.lbl13.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm6
                Case 7
                    Me.lbl13.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm7
                Case 8
                    Me.lbl13.Text = gudtラジオボックス項目Data(intPos).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intPos).mstrchkNm8
            End Select
        End If

        ' Entry 1 of gudt帳票ヘッダー項目Data supplies the nineteen column titles. DataInitialize uses
        ' entry 2 for the store caption and the subtotal captions.
        intPos = 1  '店舗

        ' Titles 1 to 18 are copied as they are, untrimmed and with no fallback, so an empty name
        ' prints an empty title.
        Me.lblH01.Text = gudt帳票ヘッダー項目Data(intPos).mstrHeaderNm1     '本部
        Me.lblH02.Text = gudt帳票ヘッダー項目Data(intPos).mstrHeaderNm2     '事業
        Me.lblH03.Text = gudt帳票ヘッダー項目Data(intPos).mstrHeaderNm3     '大分類
        Me.lblH04.Text = gudt帳票ヘッダー項目Data(intPos).mstrHeaderNm4     'ライン
        Me.lblH05.Text = gudt帳票ヘッダー項目Data(intPos).mstrHeaderNm5     '分類
        Me.lblH06.Text = gudt帳票ヘッダー項目Data(intPos).mstrHeaderNm6     '小分類
        Me.lblH07.Text = gudt帳票ヘッダー項目Data(intPos).mstrHeaderNm7     '仕入先
        Me.lblH08.Text = gudt帳票ヘッダー項目Data(intPos).mstrHeaderNm8     'メーカー
        Me.lblH09.Text = gudt帳票ヘッダー項目Data(intPos).mstrHeaderNm9     '商品
        Me.lblH10.Text = gudt帳票ヘッダー項目Data(intPos).mstrHeaderNm10    '得意先
        Me.lblH11.Text = gudt帳票ヘッダー項目Data(intPos).mstrHeaderNm11    '担当者
        Me.lblH12.Text = gudt帳票ヘッダー項目Data(intPos).mstrHeaderNm12    'クラス
        Me.lblH13.Text = gudt帳票ヘッダー項目Data(intPos).mstrHeaderNm13    '委託先
        Me.lblH14.Text = gudt帳票ヘッダー項目Data(intPos).mstrHeaderNm14    'レポート
        Me.lblH15.Text = gudt帳票ヘッダー項目Data(intPos).mstrHeaderNm15    'レジ
        Me.lblH16.Text = gudt帳票ヘッダー項目Data(intPos).mstrHeaderNm16    '品番
        Me.lblH17.Text = gudt帳票ヘッダー項目Data(intPos).mstrHeaderNm17    'カラー
        Me.lblH18.Text = gudt帳票ヘッダー項目Data(intPos).mstrHeaderNm18    'サイズ
        ' An empty name in slot 19 falls back to 回転数.
        If gudt帳票ヘッダー項目Data(intPos).mstrHeaderNm19 = "" Then        '季節
            Me.lblH19.Text = "回転数"
        Else
            ' A name that is set is used as given. For example, 在庫回転 with gintRbn3_Type 1 prints
            ' 在庫回転(売).
            Me.lblH19.Text = gudt帳票ヘッダー項目Data(intPos).mstrHeaderNm19
        End If
        ' The suffix follows the basis Detail_Format uses for turnover: 1 (売) the UKEI boxes, 2
        ' (原) the DKEI boxes, 3 (数) the KOSU boxes. Any other value adds no suffix.
        Select Case gintRbn3_Type
            Case 1
                Me.lblH19.Text = Me.lblH19.Text & "(売)"
            Case 2
                Me.lblH19.Text = Me.lblH19.Text & "(原)"
            Case 3
                Me.lblH19.Text = Me.lblH19.Text & "(数)"
        End Select

    End Sub

    '2007.08.18
    Private Sub subdtbTitle_New_Set(ByRef dtbtitle As DataTable)
        ' Clear removes rows only, and the columns are added right after. This routine therefore
        ' expects a table with no columns yet, and adding the same column names a second time to
        ' one table throws.
        dtbtitle.Clear()


        ' The column is declared as To but written as TO in Sub検索条件格納. DataColumnCollection falls
        ' back to a case-insensitive match when only one column fits, so both names reach the same
        ' column.
        dtbtitle.Columns.Add("NAME", GetType(String))
        ' POSY is typed Integer so that the later sort is numeric. 10 sorts after 9, which a
        ' string column would not do.
        dtbtitle.Columns.Add("POSY", GetType(Integer))
        ' FROM holds the form's text unchanged, or the word 自由選択.
        dtbtitle.Columns.Add("FROM", GetType(String))
        dtbtitle.Columns.Add("To", GetType(String))
        ' TOFLAG decides in Sub検索条件設定 whether the To text and the から label show, and only the
        ' value 1 shows them.
        dtbtitle.Columns.Add("TOFLAG", GetType(Integer))

        ' These defaults matter. Rows that never set TO or TOFLAG read back as "" and 0. Sub検索条件設定
        ' converts TOFLAG with CInt, which would throw on DBNull.
        dtbtitle.Columns("NAME").DefaultValue = ""
        dtbtitle.Columns("POSY").DefaultValue = 0
        dtbtitle.Columns("FROM").DefaultValue = ""
        dtbtitle.Columns("To").DefaultValue = ""
        dtbtitle.Columns("TOFLAG").DefaultValue = 0

    End Sub

    '検索条件の格納
    Private Sub Sub検索条件格納(ByRef dtbTitle As DataTable, ByRef intJ As Integer)

        Dim dtrTitle As DataRow
        '---------------------
        '   データ出力
        '---------------------
        Dim Index As Integer = 1
        ' Items are visited 1 to 23 in a fixed order. The order in which rows are added does not
        ' decide the header layout, because the caller sorts them by POSY afterwards.
        For Index = 1 To 23
            ' Every condition reads live text from gFrmプリント範囲, so that form must still be
            ' available with its boxes filled when the report initializes.
            With gFrmプリント範囲
                Select Case Index
                    Case 1  '店舗
                        ' The store condition is stored when its item flag is 1, and also whenever
                        ' gintIni処理店舗 is not 99999, even with the flag off.
                        If .gudt項目Data(Index).mintFlag = 1 Or gintIni処理店舗 <> 99999 Then
                            ' intJ is passed by reference and grows by one for every row added, so
                            ' on return it equals the new row count minus one.
                            intJ = intJ + 1
                            ' NewRow gives a detached row that carries the column defaults, so any
                            ' TO or TOFLAG left unset reads as an empty string and 0 once the row
                            ' is added.
                            dtrTitle = dtbTitle.NewRow()
                            ' Only the relative order of the mintPosY values matters, because
                            ' Sub検索条件設定 places rows by their sorted position, not by the value
                            ' itself.
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            ' Asterisks are removed from the item name before it goes to the
                            ' header.
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            ' The store From text is taken from the form box exactly as typed.
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt店舗From.Text

                            ' The upper bound is stored only when gintIni処理店舗 is 99999. Otherwise
                            ' TO and TOFLAG keep the defaults "" and 0, and the header shows the
                            ' From store alone.
                            If gintIni処理店舗 = 99999 Then       'INSERT 2007.09.27   START  2007.09.27　全店のみ印字
                                dtrTitle.Item("TO") = gFrmプリント範囲.txt店舗To.Text
                                dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            End If      'INSERT 2007.09.27   END

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                        ' With mintFlag 10 or 11 and gintIni処理店舗 not 99999, both this block and
                        ' the one above add a store row. The store item then takes two condition
                        ' slots, one with the From store and one reading 自由選択.
                        If .gudt項目Data(Index).mintFlag = 10 Or _
                            .gudt項目Data(Index).mintFlag = 11 Then

                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = "自由選択"
                            dtrTitle.Item("TO") = ""
                            dtrTitle.Item("TOFLAG") = 0

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 2  '年月
                        ' Unlike the other items, the year-month row depends on whether lbl年月 is
                        ' visible on gFrmプリント範囲, not on mintFlag.
                        If gFrmプリント範囲.lbl年月.Visible = True Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            ' Both bounds are copied even when TOFLAG is 0. Whether the To text
                            ' prints is decided by TOFLAG alone.
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt年月From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt年月To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 3  '日付
                        If .gudt項目Data(Index).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt日付From.Text
                            ' The date upper bound is taken only while its text box is visible.
                            ' Otherwise TOFLAG stays 0 and only the From date is printed.
                            If gFrmプリント範囲.txt日付To.Visible = True Then
                                dtrTitle.Item("TO") = gFrmプリント範囲.txt日付To.Text
                                dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            End If
                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    ' The major-category and category items follow the plain pattern. Flag 1 adds
                    ' one row with both bounds and the item's TOFLAG, and any other flag adds
                    ' nothing.
                    Case 4  '大分類
                        If .gudt項目Data(Index).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt大分類From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt大分類To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 5  '分類
                        If .gudt項目Data(Index).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt分類From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt分類To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 6  '部門
                        If .gudt項目Data(Index).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt部門From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt部門To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                        ' Flag values 10 and 11 print the word 自由選択 in the From slot, with no
                        ' upper bound and TOFLAG 0. mintFlag holds a single value, so at most one
                        ' of the two rows for this item is added.
                        If .gudt項目Data(Index).mintFlag = 10 Or _
                            .gudt項目Data(Index).mintFlag = 11 Then

                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = "自由選択"
                            dtrTitle.Item("TO") = ""
                            dtrTitle.Item("TOFLAG") = 0

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    ' The supplier item accepts flag 1 for a range row and flag 10 or 11 for the
                    ' 自由選択 row, like the department item.
                    Case 7  '仕入先
                        If .gudt項目Data(Index).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt仕入先From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt仕入先To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                        If .gudt項目Data(Index).mintFlag = 10 Or _
                            .gudt項目Data(Index).mintFlag = 11 Then

                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = "自由選択"
                            dtrTitle.Item("TO") = ""
                            dtrTitle.Item("TOFLAG") = 0

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    ' The maker item has the same two-block form, so at most one of its rows is
                    ' added.
                    Case 8  'メーカー
                        If .gudt項目Data(Index).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txtメーカーFrom.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txtメーカーTo.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                        If .gudt項目Data(Index).mintFlag = 10 Or _
                            .gudt項目Data(Index).mintFlag = 11 Then

                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = "自由選択"
                            dtrTitle.Item("TO") = ""
                            dtrTitle.Item("TOFLAG") = 0

                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    ' Items 9 to 18 have no 自由選択 block, so flags 10 and 11 add nothing for them.
                    Case 9  '商品
                        If .gudt項目Data(Index).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt商品From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt商品To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 10  '得意先
                        If .gudt項目Data(Index).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt得意先From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt得意先To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 11  '担当者
                        If .gudt項目Data(Index).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt担当者From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt担当者To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 12  'クラス
                        If .gudt項目Data(Index).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txtクラスFrom.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txtクラスTo.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    ' The consignee item reads the txt委託From and txt委託To boxes.
                    Case 13  '委託先
                        If .gudt項目Data(Index).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt委託From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt委託To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 14  'レポート
                        If .gudt項目Data(Index).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txtレポートFrom.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txtレポートTo.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    ' The register item adds a range row only when its flag is 1.
                    Case 15  'レジ
                        If .gudt項目Data(Index).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txtレジFrom.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txtレジTo.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrTitle)
                        End If

                    Case 16  '品番
                        If .gudt項目Data(Index).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt品番From.Text
                            ' txt品番to differs only in letter case from the other To boxes. Visual
                            ' Basic names are case-insensitive, so it binds to the same member
                            ' either way.
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt品番to.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 17  'カラー
                        If .gudt項目Data(Index).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txtカラーFrom.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txtカラーTo.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    Case 18  'サイズ
                        If .gudt項目Data(Index).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txtサイズFrom.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txtサイズTo.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    ' The season item is the last one with a 自由選択 block.
                    Case 19  '季節
                        If .gudt項目Data(Index).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt季節From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt季節To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                        If .gudt項目Data(Index).mintFlag = 10 Or _
                            .gudt項目Data(Index).mintFlag = 11 Then

                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = "自由選択"
                            dtrTitle.Item("TO") = ""
                            dtrTitle.Item("TOFLAG") = 0

                            dtbTitle.Rows.Add(dtrTitle)
                        End If


                    ' Items 20 to 23 each read their own pair of date boxes: 年月日, 年月日２, 年月日３ and
                    ' 年月日４.
                    Case 20 '年月日

                        If .gudt項目Data(Index).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt年月日From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt年月日To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrTitle)
                        End If

                    ' The second date pair, with the same flag-1 rule.
                    Case 21 '年月日

                        If .gudt項目Data(Index).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt年月日２From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt年月日２To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrTitle)
                        End If

                    Case 22 '年月日

                        If .gudt項目Data(Index).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt年月日３From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt年月日３To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrTitle)
                        End If
                    ' Item 23 is the last one the loop visits, so gudt項目Data must hold index 23.
                    Case 23 '年月日

                        If .gudt項目Data(Index).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrTitle = dtbTitle.NewRow()
                            dtrTitle.Item("POSY") = .gudt項目Data(Index).mintPosY
                            dtrTitle.Item("NAME") = Replace(.gudt項目Data(Index).mstrName, "*", "")
                            dtrTitle.Item("FROM") = gFrmプリント範囲.txt年月日４From.Text
                            dtrTitle.Item("TO") = gFrmプリント範囲.txt年月日４To.Text
                            dtrTitle.Item("TOFLAG") = .gudt項目Data(Index).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrTitle)
                        End If


                End Select
            End With
        Next Index

    End Sub

    '検索条件の設定
    Private Sub Sub検索条件設定(ByVal dtbTitle As DataTable, ByVal intmax As Integer)
        Dim dtrTitle As DataRow

        ' intmax is a last index, not a count, so rows 0 to intmax are read. Passing more than the
        ' row count minus one makes Rows(intI) throw. The Select below only handles 0 to 9, so an
        ' eleventh or later condition is read but not printed.
        For intI As Integer = 0 To intmax

            ' Rows come from the POSY-sorted copy, so slot n holds the row with the n-th smallest
            ' POSY.
            dtrTitle = dtbTitle.Rows(intI)
            ' The slot is chosen by sorted position, not by which item the row came from. The
            ' lowest POSY goes to lbl1, the next to lbl2, and so on up to lbl10.
            Select Case intI      'Form_Load関数内の番号
                Case 0 '表示項目1
                    ' TOFLAG 1 marks a range, so the から label and the upper bound are turned on.
                    ' Any other value turns nothing on here. That is how single values and 自由選択
                    ' rows print only their From text.
                    If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                        ' Kara and To are only ever switched on here, never off. For a row that is
                        ' not a range, their state is whatever the layout gives.
                        Me.lbl1Kara.Visible = True
                        Me.lbl1To.Visible = True
                        ' The TO value is converted to String implicitly, and the column default
                        ' keeps it from being DBNull.
                        Me.lbl1To.Text = dtrTitle.Item("TO")
                    End If
                    ' The name and From text are shown for every stored row, range or not.
                    Me.lbl1.Visible = True
                    Me.lbl1From.Visible = True
                    Me.lbl1.Text = dtrTitle.Item("NAME")
                    Me.lbl1From.Text = dtrTitle.Item("FROM")
                Case 1 '表示項目8
                    If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                        Me.lbl2Kara.Visible = True
                        Me.lbl2To.Visible = True
                        Me.lbl2To.Text = dtrTitle.Item("TO")
                    End If
                    Me.lbl2.Visible = True
                    Me.lbl2From.Visible = True
                    Me.lbl2.Text = dtrTitle.Item("NAME")
                    Me.lbl2From.Text = dtrTitle.Item("FROM")
                ' intI 2 fills the lbl3 group. Every case maps intI n to the lbl n+1 group.
                Case 2 '表示項目11
                    If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                        Me.lbl3Kara.Visible = True
                        Me.lbl3To.Visible = True
                        Me.lbl3To.Text = dtrTitle.Item("TO")
                    End If
                    Me.lbl3.Visible = True
                    Me.lbl3From.Visible = True
                    Me.lbl3.Text = dtrTitle.Item("NAME")
                    Me.lbl3From.Text = dtrTitle.Item("FROM")
                Case 3 '表示項目1
                    If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                        Me.lbl4Kara.Visible = True
                        Me.lbl4To.Visible = True
                        Me.lbl4To.Text = dtrTitle.Item("TO")
                    End If
                    Me.lbl4.Visible = True
                    Me.lbl4From.Visible = True
                    Me.lbl4.Text = dtrTitle.Item("NAME")
                    Me.lbl4From.Text = dtrTitle.Item("FROM")
                Case 4 '表示項目8
                    If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                        Me.lbl5Kara.Visible = True
                        Me.lbl5To.Visible = True
                        Me.lbl5To.Text = dtrTitle.Item("TO")
                    End If
                    Me.lbl5.Visible = True
                    Me.lbl5From.Visible = True
                    Me.lbl5.Text = dtrTitle.Item("NAME")
                    Me.lbl5From.Text = dtrTitle.Item("FROM")
                Case 5 '表示項目11
                    If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                        Me.lbl6Kara.Visible = True
                        Me.lbl6To.Visible = True
                        Me.lbl6To.Text = dtrTitle.Item("TO")
                    End If
                    Me.lbl6.Visible = True
                    Me.lbl6From.Visible = True
                    Me.lbl6.Text = dtrTitle.Item("NAME")
                    Me.lbl6From.Text = dtrTitle.Item("FROM")
                ' From the seventh slot on, the same pattern fills lbl7 to lbl10.
                Case 6 '表示項目11
                    If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                        Me.lbl7Kara.Visible = True
                        Me.lbl7To.Visible = True
                        Me.lbl7To.Text = dtrTitle.Item("TO")
                    End If
                    Me.lbl7.Visible = True
                    Me.lbl7From.Visible = True
                    Me.lbl7.Text = dtrTitle.Item("NAME")
                    Me.lbl7From.Text = dtrTitle.Item("FROM")
                Case 7 '表示項目11
                    If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                        Me.lbl8Kara.Visible = True
                        Me.lbl8To.Visible = True
                        Me.lbl8To.Text = dtrTitle.Item("TO")
                    End If
                    Me.lbl8.Visible = True
                    Me.lbl8From.Visible = True
                    Me.lbl8.Text = dtrTitle.Item("NAME")
                    Me.lbl8From.Text = dtrTitle.Item("FROM")
                Case 8 '表示項目11
                    If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                        Me.lbl9Kara.Visible = True
                        Me.lbl9To.Visible = True
                        Me.lbl9To.Text = dtrTitle.Item("TO")
                    End If
                    Me.lbl9.Visible = True
                    Me.lbl9From.Visible = True
                    Me.lbl9.Text = dtrTitle.Item("NAME")
                    Me.lbl9From.Text = dtrTitle.Item("FROM")
                ' intI 9 fills lbl10, the last slot. A row at index 10 or above matches no case.
                Case 9 '表示項目11
                    If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                        Me.lbl10Kara.Visible = True
                        Me.lbl10To.Visible = True
                        Me.lbl10To.Text = dtrTitle.Item("TO")
                    End If
                    Me.lbl10.Visible = True
                    Me.lbl10From.Visible = True
                    Me.lbl10.Text = dtrTitle.Item("NAME")
                    Me.lbl10From.Text = dtrTitle.Item("FROM")
            End Select
        Next intI
    End Sub

End Class
