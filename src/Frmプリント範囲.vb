''' <summary>
''' プリント範囲の入力画面（メイン画面）。項目フラグが 1 の項目だけ、見出し・From・To を POSY の位置に出す。
''' プレビューで帳票を作り、プレビュー画面に出す。
''' </summary>
Public Class Frmプリント範囲
    Inherits Form

    ''' <summary>
    ''' Slots 1 to 23 line up with the txtFrom and txtTo arrays built in Load, and slot 0 is never
    ''' used. Load fills only slots 1, 2, 4, 5 and 6. Every other slot keeps the default structure
    ''' with flag 0 and PosY 0, so its boxes stay hidden at the top of the form.
    ''' </summary>
    Public gudt項目Data(23) As udt項目

    ''' <summary>
    ''' Each name gets its own TextBox. All of them are added to the form whether shown or not, so
    ''' Fnc抽出 can read the 年月, 大分類, 分類 and 部門 pairs through gFrmプリント範囲 in every case.
    ''' </summary>
    Public txt店舗From, txt店舗To, txt年月From, txt年月To, txt日付From, txt日付To, txt大分類From, txt大分類To,
        txt分類From, txt分類To, txt部門From, txt部門To, txt仕入先From, txt仕入先To, txtメーカーFrom, txtメーカーTo,
        txt商品From, txt商品To, txt得意先From, txt得意先To, txt担当者From, txt担当者To, txtクラスFrom, txtクラスTo,
        txt委託From, txt委託To, txtレポートFrom, txtレポートTo, txtレジFrom, txtレジTo, txt品番From, txt品番to,
        txtカラーFrom, txtカラーTo, txtサイズFrom, txtサイズTo, txt季節From, txt季節To, txt年月日From, txt年月日To,
        txt年月日２From, txt年月日２To, txt年月日３From, txt年月日３To, txt年月日４From, txt年月日４To As New TextBox
    ''' <summary>
    ''' Item 2 uses this label in place of the generic one, which the loop in Load skips, so the 年月
    ''' label is one instance that other code can reach.
    ''' </summary>
    Public lbl年月 As New Label With {.Text = "年月", .AutoSize = True}

    Private WithEvents btnプレビュー As New Button With {.Text = "プレビュー", .Size = New Size(100, 30)}
    Private ReadOnly mlstRbn(3) As List(Of RadioButton)     ''// ラジオボックス項目 1～3
    Private mlstRbn期間 As List(Of RadioButton)

    Private Sub Frmプリント範囲_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = gstrPGMID & " " & gHeaderTitle
        '// SK2401 の項目
        gudt項目Data(1) = New udt項目 With {.mintFlag = 1, .mintPosY = 20, .mstrName = "店舗", .mintToTxtFlag = 1}
        gudt項目Data(2) = New udt項目 With {.mintFlag = 1, .mintPosY = 50, .mstrName = "年月", .mintToTxtFlag = 1}
        gudt項目Data(4) = New udt項目 With {.mintFlag = 1, .mintPosY = 80, .mstrName = "大分類", .mintToTxtFlag = 1}
        gudt項目Data(5) = New udt項目 With {.mintFlag = 1, .mintPosY = 110, .mstrName = "分類", .mintToTxtFlag = 1}
        gudt項目Data(6) = New udt項目 With {.mintFlag = 1, .mintPosY = 140, .mstrName = "部門", .mintToTxtFlag = 1}

        ' Element i of both arrays is the From and To box of gudt項目Data(i), and element 0 is
        ' Nothing to keep the arrays one-based. The order must therefore follow the item numbers:
        ' 1 店舗, 2 年月, 3 日付, 4 大分類 and so on.
        Dim txtFrom() As TextBox = {Nothing, txt店舗From, txt年月From, txt日付From, txt大分類From, txt分類From, txt部門From,
            txt仕入先From, txtメーカーFrom, txt商品From, txt得意先From, txt担当者From, txtクラスFrom, txt委託From, txtレポートFrom,
            txtレジFrom, txt品番From, txtカラーFrom, txtサイズFrom, txt季節From, txt年月日From, txt年月日２From, txt年月日３From, txt年月日４From}
        Dim txtTo() As TextBox = {Nothing, txt店舗To, txt年月To, txt日付To, txt大分類To, txt分類To, txt部門To,
            txt仕入先To, txtメーカーTo, txt商品To, txt得意先To, txt担当者To, txtクラスTo, txt委託To, txtレポートTo,
            txtレジTo, txt品番to, txtカラーTo, txtサイズTo, txt季節To, txt年月日To, txt年月日２To, txt年月日３To, txt年月日４To}
        For intI As Integer = 1 To 23
            With gudt項目Data(intI)
                txtFrom(intI).Location = New Point(100, .mintPosY)
                txtTo(intI).Location = New Point(240, .mintPosY)
                ' Only flag 1 shows the boxes; any other flag value leaves both hidden.
                txtFrom(intI).Visible = (.mintFlag = 1)
                txtTo(intI).Visible = (.mintFlag = 1)
                Controls.Add(txtFrom(intI))
                Controls.Add(txtTo(intI))
                ' Item 2 is skipped because lbl年月 is placed for it below. The label takes the
                ' item's name and sits at PosY + 3 so it lines up with the box.
                If .mintFlag = 1 And intI <> 2 Then
                    Controls.Add(New Label With {.Text = gudt項目Data(intI).mstrName, .Location = New Point(20, gudt項目Data(intI).mintPosY + 3), .AutoSize = True})
                End If
            End With
        Next
        lbl年月.Location = New Point(20, gudt項目Data(2).mintPosY + 3)
        lbl年月.Visible = (gudt項目Data(2).mintFlag = 1)
        Controls.Add(lbl年月)

        '// 店舗端末は自店舗のみ
        If gintIni処理店舗 <> 99999 Then
            txt店舗From.Text = CStr(gintIni処理店舗)
            txt店舗From.ReadOnly = True
            txt店舗To.Visible = False
        End If

        '// ラジオボックス
        Dim intY As Integer = 180
        For intI As Integer = 1 To 3
            mlstRbn(intI) = New List(Of RadioButton)
            With gudtラジオボックス項目Data(intI)
                ' Continue For also skips intY += 60, so a hidden group takes no vertical space.
                ' Its list stays empty, so Fncラジオ選択 returns 0 for it.
                If .mintFlag <> 1 Then Continue For
                Dim lstValue As New List(Of Integer)
                Dim lstName As New List(Of String)
                For intJ As Integer = 1 To 8
                    ' Reads mstrchkNm1 to mstrchkNm8 by field name, so renaming those fields
                    ' breaks this. A blank name drops the button but keeps the slot number as its
                    ' value: names only in slots 1 and 3 give values {1, 3}.
                    Dim strChk As String = CStr(GetType(udtラジオボックス項目).GetField("mstrchkNm" & intJ).GetValue(gudtラジオボックス項目Data(intI)))
                    If strChk <> "" Then
                        lstValue.Add(intJ)
                        lstName.Add(strChk)
                    End If
                Next
                mlstRbn(intI) = Fncラジオ作成(.mstrGbxNm, lstName.ToArray(), lstValue.ToArray(), intY)
            End With
            intY += 60
        Next
        ' 3, 5 and 6 are the gintRbnFlag2 values for 月次, 年次 and 期間指定. This group is always shown,
        ' and its first button starts checked.
        mlstRbn期間 = Fncラジオ作成("期間", {"月次", "年次", "期間指定"}, {3, 5, 6}, intY)

        ' The button's top is 70 below the period group's top. With a height of 30, the button
        ' ends 20 pixels above the client bottom at intY + 120.
        btnプレビュー.Location = New Point(20, intY + 70)
        Controls.Add(btnプレビュー)
        ClientSize = New Size(560, intY + 120)
    End Sub

    Private Function Fncラジオ作成(ByVal strGbxNm As String, ByVal strName() As String, ByVal intValue() As Integer, ByVal intY As Integer) As List(Of RadioButton)
        ' The box has a fixed width of 520, and buttons placed 160 apart from x 10 fit three
        ' across. The first button starts checked, and each Tag carries its value.
        Dim gbxRbn As New GroupBox With {.Text = strGbxNm, .Location = New Point(20, intY), .Size = New Size(520, 50)}
        Dim lstRbn As New List(Of RadioButton)
        For intJ As Integer = 0 To strName.Length - 1
            lstRbn.Add(New RadioButton With {.Text = strName(intJ), .Tag = intValue(intJ), .Checked = (intJ = 0),
                                              .Location = New Point(10 + intJ * 160, 20), .AutoSize = True})
        Next
        gbxRbn.Controls.AddRange(lstRbn.ToArray())
        Controls.Add(gbxRbn)
        Return lstRbn
    End Function

    '// 選ばれた選択肢の番号（無ければ 0）
    Private Function Fncラジオ選択(ByVal lstRbn As List(Of RadioButton)) As Integer
        ' FirstOrDefault on Integer yields 0 when nothing is checked or the list is empty.
        Return lstRbn.Where(Function(r) r.Checked).Select(Function(r) CInt(r.Tag)).FirstOrDefault()
    End Function

    Private Sub btnプレビュー_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnプレビュー.Click
        Call Fnc印刷処理()
    End Sub

    '// 印刷処理：ラジオ選択 → 抽出 → 印刷SEQ → 帳票作成 → プレビュー
    Public Function Fnc印刷処理() As RptSK2401_Out
        ' The choices go into globals before extraction and Run, so the report built below sees
        ' this click's selection.
        gintRbn1_Type = Fncラジオ選択(mlstRbn(1))
        gintRbn2_Type = Fncラジオ選択(mlstRbn(2))
        gintRbn3_Type = Fncラジオ選択(mlstRbn(3))
        gintRbnFlag2 = Fncラジオ選択(mlstRbn期間)
        gdtbMain = New clsデータ抽出().Fnc抽出()
        ' A new print SEQ is taken on every preview before the report is built, so each preview
        ' prints the next number.
        gobjCommDB.sub印刷SEQ採番()

        ' The progress form is shown only while Run is busy and is hidden before the preview
        ' opens.
        gcntFP.Show()
        Dim rptSK2401 As New RptSK2401_Out
        rptSK2401.Run()
        gcntFP.Hide()

        Dim frmPreview As New Frmプレビュー(rptSK2401)
        frmPreview.Show()
        ' The report is returned so callers can inspect the built document; the click handler
        ' discards it.
        Return rptSK2401
    End Function

End Class
