''' <summary>
''' SK2401 在庫回転率表の共通モジュール。帳票が読むグローバル変数、起動処理、SK2401.ini の読込、
''' 名称取得を持つ。
''' </summary>
Public Module modSK2401

    '帳票ヘッダー項目（1:列見出し 2:見出し名称）
    Public Structure udt帳票ヘッダー項目
        Public mstrHeaderNm1 As String
        Public mstrHeaderNm2 As String
        Public mstrHeaderNm3 As String
        Public mstrHeaderNm4 As String
        Public mstrHeaderNm5 As String
        Public mstrHeaderNm6 As String
        Public mstrHeaderNm7 As String
        Public mstrHeaderNm8 As String
        Public mstrHeaderNm9 As String
        Public mstrHeaderNm10 As String
        Public mstrHeaderNm11 As String
        Public mstrHeaderNm12 As String
        Public mstrHeaderNm13 As String
        Public mstrHeaderNm14 As String
        Public mstrHeaderNm15 As String
        Public mstrHeaderNm16 As String
        Public mstrHeaderNm17 As String
        Public mstrHeaderNm18 As String
        Public mstrHeaderNm19 As String
    End Structure

    'ラジオボックス項目（1:小計 2:自由選択仕入区分 3:回転数基準）
    Public Structure udtラジオボックス項目
        ''' <summary>
        ''' 1 shows the group on the input form. Any other value hides it, and its choice becomes 0.
        ''' </summary>
        Public mintFlag As Integer
        Public mstrGbxNm As String
        ''' <summary>
        ''' Frmプリント範囲 reads these eight fields by name through reflection, so their names must stay
        ''' mstrchkNm1 to mstrchkNm8.
        ''' </summary>
        Public mstrchkNm1 As String
        Public mstrchkNm2 As String
        Public mstrchkNm3 As String
        Public mstrchkNm4 As String
        Public mstrchkNm5 As String
        Public mstrchkNm6 As String
        Public mstrchkNm7 As String
        Public mstrchkNm8 As String
    End Structure

    'プリント範囲の項目
    Public Structure udt項目
        ''' <summary>
        ''' Only 1 shows the item's boxes and label on the form. The tests also set 11, which prints
        ''' 自由選択 for 店舗.
        ''' </summary>
        Public mintFlag As Integer
        ''' <summary>
        ''' The Y pixel of the item's row on the input form, also used for its label at +3.
        ''' </summary>
        Public mintPosY As Integer
        Public mstrName As String
        Public mintToTxtFlag As Integer
    End Structure

    Public gdtbMain As DataTable                ''// 帳票データ
    Public gintIniTotalPage As Integer          ''// 1:通しページ
    ''' <summary>
    ''' Read with CInt, so a missing or non-numeric 処理店舗 stops startup. TotalPage is read with Val
    ''' instead, which turns such a value into 0.
    ''' </summary>
    Public gintIni処理店舗 As Integer           ''// 99999:本部
    Public gstrIni接続文字列 As String
    Public gintRbn1_Type As Integer             ''// 小計
    Public gintRbn2_Type As Integer             ''// 自由選択仕入区分
    Public gintRbn3_Type As Integer             ''// 回転数基準
    Public gintRbnFlag2 As Integer              ''// 3:月次 5:年次 6:期間指定
    Public gHeaderTitle As String
    Public gstrPGMID As String = "SK2401"
    ''' <summary>
    ''' ToString(3) keeps the major, minor and build parts.
    ''' </summary>
    Public gstrVER As String = GetType(modSK2401).Assembly.GetName().Version.ToString(3)
    Public gobjCommDB As clsCommDB
    Public gcntFP As Frm進捗
    Public gFrmプリント範囲 As Frmプリント範囲
    Public gudt帳票ヘッダー項目Data(2) As udt帳票ヘッダー項目
    Public gudtラジオボックス項目Data(3) As udtラジオボックス項目

    ''' <summary>
    ''' Keys take the form "section/key"; sub設定読込 fills the dictionary and gFncIni取得 reads it.
    ''' </summary>
    Private mdicIni As Dictionary(Of String, String)

    Public Sub Main()
        ' Settings must load first, because sub起動処理 and the form's Load use the connection string
        ' and flags they set.
        Call sub設定読込()
        Call sub起動処理()
        Application.Run(gFrmプリント範囲)
    End Sub

    '// SK2401.ini の読込
    Public Sub sub設定読込()
        mdicIni = New Dictionary(Of String, String)
        Dim strSection As String = ""
        ' The file is read from the program's folder as UTF-8; a missing file throws here.
        For Each strLine In IO.File.ReadAllLines(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SK2401.ini"), Text.Encoding.UTF8)
            strLine = strLine.Trim()
            If strLine.StartsWith("[") Then
                strSection = strLine.Trim("["c, "]"c)
            ElseIf strLine.Contains("=") And Not strLine.StartsWith(";") Then
                mdicIni(strSection & "/" & strLine.Split("="c)(0).Trim()) = strLine.Substring(strLine.IndexOf("="c) + 1).Trim()
            End If
        Next

        gstrIni接続文字列 = gFncIni取得("DB", "接続文字列")
        gintIni処理店舗 = CInt(gFncIni取得("SK2401", "処理店舗"))
        gintIniTotalPage = CInt(Val(gFncIni取得("SK2401", "TotalPage")))
        gHeaderTitle = gFncIni取得("SK2401", "タイトル")
        For intI As Integer = 1 To 2
            ' Slot 0 of both arrays stays unused; sections 帳票ヘッダー1 and 2 and ラジオボックス1 to 3 are
            ' read.
            gudt帳票ヘッダー項目Data(intI) = Fnc項目読込(Of udt帳票ヘッダー項目)("帳票ヘッダー" & intI)
        Next
        For intI As Integer = 1 To 3
            gudtラジオボックス項目Data(intI) = Fnc項目読込(Of udtラジオボックス項目)("ラジオボックス" & intI)
        Next
    End Sub

    '// データベース接続と画面の作成
    Public Sub sub起動処理()
        ' The connection opens at once, so a bad connection string stops startup before the form
        ' exists.
        gobjCommDB = New clsCommDB(gstrIni接続文字列)
        gcntFP = New Frm進捗
        gFrmプリント範囲 = New Frmプリント範囲
    End Sub

    Public Function gFncIni取得(ByVal strSection As String, ByVal strKey As String) As String
        Dim strValue As String = ""
        mdicIni.TryGetValue(strSection & "/" & strKey, strValue)
        ' A missing key yields "".
        Return If(strValue, "")
    End Function

    '// 構造体の各メンバーを、接頭辞（mstr / mint）を除いた名前のキーで読む。
    '// Object 型の変数では値型が渡すたびに複写されるため、箱は ValueType で持つ。
    Private Function Fnc項目読込(Of T)(ByVal strSection As String) As T
        Dim objData As ValueType = CType(Activator.CreateInstance(GetType(T)), ValueType)
        For Each fldInfo In GetType(T).GetFields()
            ' The key drops the first four characters of the field name: mstrGbxNm reads GbxNm,
            ' mintFlag reads Flag, and mstrchkNm3 reads chkNm3.
            Dim strValue As String = gFncIni取得(strSection, fldInfo.Name.Substring(4))
            ' Integer fields go through Val, so a missing or non-numeric value becomes 0. String
            ' fields keep the text, which is "" when the key is missing.
            fldInfo.SetValue(objData, If(fldInfo.FieldType Is GetType(Integer), CObj(CInt(Val(strValue))), strValue))
        Next
        Return CType(CObj(objData), T)
    End Function

    '// 名称取得（無いコードは ""）
    Public Function gFnc店舗名称取得(ByVal objCD As Object) As String
        Return Fnc名称取得("SELECT tenpo_nm FROM m_tenpo WHERE tenpo_cd = @p0", objCD)
    End Function

    Public Function gFnc部門名称取得(ByVal objCD As Object) As String
        Return Fnc名称取得("SELECT bumon_nm FROM m_bumon WHERE bumon_cd = @p0", objCD)
    End Function

    Public Function gFnc分類名称取得(ByVal objCD As Object) As String
        Return Fnc名称取得("SELECT bunri_nm FROM m_bunri WHERE bunri_cd = @p0", objCD)
    End Function

    Public Function gFnc大分類名称取得(ByVal objCD As Object) As String
        Return Fnc名称取得("SELECT dbnri_nm FROM m_dbnri WHERE dbnri_cd = @p0", objCD)
    End Function

    Private Function Fnc名称取得(ByVal strSQL As String, ByVal objCD As Object) As String
        ' The code is converted with CInt before binding. When no row matches, the next line
        ' returns "".
        Dim dtbName As DataTable = gobjCommDB.gFncSelect(strSQL, CInt(objCD))
        If dtbName.Rows.Count = 0 Then Return ""
        Return CStr(dtbName.Rows(0).Item(0))
    End Function

End Module
