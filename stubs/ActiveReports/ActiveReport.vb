'******************************************************************************
'   帳票エンジン DataDynamics.ActiveReports の代替（スタブ）
'   レジストリから入手できない帳票エンジンの代わりに置く簡易実装。
'   レイアウトの読込、イベントの駆動、項目の連結、小計の集計、テキストのページ組みを行う。
'   描画と印刷はしない。
'******************************************************************************

''' <summary>
''' 帳票本体。LoadLayout でセクションとコントロールを作り、Run でデータを流す。
''' </summary>
Public Class ActiveReport

    Public Event DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

    Public Class FetchEventArgs
        Inherits System.EventArgs
        Public EOF As Boolean = True
    End Class

    Public ReadOnly Property Fields As New FieldCollection
    Public ReadOnly Property Sections As New SectionCollection
    Public Property Document As New Document

    ''// グループ見出し（外側から順）
    Private ReadOnly mlstGroup As New List(Of GroupHeader)
    ''// 現在のページ番号
    Private mintPage As Integer

    ''' <summary>
    ''' 型のアセンブリに埋め込まれた XML レイアウトを読み、セクションとコントロールをファイル順に作る。
    ''' 見出しと合計は入れ子で対になる。
    ''' </summary>
    Public Sub LoadLayout(ByVal typReport As Type, ByVal strResource As String)
        Dim xdoc As XDocument
        Using stm = typReport.Assembly.GetManifestResourceStream(strResource)
            xdoc = XDocument.Load(stm)
        End Using
        Dim stkGroup As New Stack(Of GroupHeader)
        For Each xsec In xdoc.Root.Elements()
            Dim sec = CType(Activator.CreateInstance(GetType(Section).Assembly.GetType("DataDynamics.ActiveReports." & xsec.Name.LocalName)), Section)
            sec.mReport = Me
            subAttr(xsec, "Name", Sub(s) sec.Name = s)
            subAttr(xsec, "Visible", Sub(s) sec.Visible = CBool(s))
            If TypeOf sec Is GroupHeader Then
                Dim grp = CType(sec, GroupHeader)
                subAttr(xsec, "DataField", Sub(s) grp.DataField = s)
                subAttr(xsec, "NewPage", Sub(s) grp.NewPage = CBool(s))
                stkGroup.Push(grp)
                mlstGroup.Add(grp)
            ElseIf TypeOf sec Is GroupFooter Then
                stkGroup.Pop().mFooter = CType(sec, GroupFooter)
            End If
            For Each xctl In xsec.Elements()
                Dim ctl = CType(Activator.CreateInstance(GetType(ARControl).Assembly.GetType("DataDynamics.ActiveReports." & xctl.Name.LocalName)), ARControl)
                subAttr(xctl, "Left", Sub(s) ctl.Left = Single.Parse(s, Globalization.CultureInfo.InvariantCulture))
                subAttr(xctl, "Top", Sub(s) ctl.Top = Single.Parse(s, Globalization.CultureInfo.InvariantCulture))
                subAttr(xctl, "Text", Sub(s) ctl.Text = s)
                subAttr(xctl, "Visible", Sub(s) ctl.Visible = CBool(s))
                subAttr(xctl, "DataField", Sub(s) ctl.DataField = s)
                If TypeOf ctl Is TextBox Then
                    Dim txt = CType(ctl, TextBox)
                    subAttr(xctl, "OutputFormat", Sub(s) txt.OutputFormat = s)
                    subAttr(xctl, "SummaryType", Sub(s) txt.SummaryType = CType([Enum].Parse(GetType(SummaryType), s), SummaryType))
                    subAttr(xctl, "SummaryGroup", Sub(s) txt.SummaryGroup = s)
                    subAttr(xctl, "SummaryRunning", Sub(s) txt.SummaryRunning = CType([Enum].Parse(GetType(SummaryRunning), s), SummaryRunning))
                End If
                sec.Controls.Add(ctl)
            Next
            Sections.Add(sec)
        Next
    End Sub

    Private Shared Sub subAttr(ByVal xel As XElement, ByVal strName As String, ByVal actSet As Action(Of String))
        If xel.Attribute(strName) IsNot Nothing Then actSet(xel.Attribute(strName).Value)
    End Sub

    ''' <summary>
    ''' DataInitialize を一度、FetchData を EOF まで起こす。キーが変わったグループは内側から合計を出し、
    ''' 外側から見出しを出してから明細を出す。最後の行の後で開いているグループをすべて閉じる。
    ''' </summary>
    Public Sub Run()
        Document = New Document
        mintPage = 0
        RaiseEvent DataInitialize(Me, System.EventArgs.Empty)
        ' Only report header, group, detail and report footer sections are printed. PageHeader and
        ' PageFooter sections are loaded but never output, unlike ActiveReports, which prints them
        ' on every page.
        subSection印字(Of ReportHeader)()

        Dim dicLast As Dictionary(Of String, Object) = Nothing
        Do
            Dim eArgs As New FetchEventArgs
            RaiseEvent FetchData(Me, eArgs)
            If eArgs.EOF Then Exit Do
            Dim dicRow = Fields.ToDictionary(Function(f) f.Name, Function(f) f.Value, StringComparer.OrdinalIgnoreCase)

            ''// 変化した最も外側のグループ
            Dim intLevel As Integer = mlstGroup.Count
            For intI As Integer = 0 To mlstGroup.Count - 1
                If dicLast Is Nothing OrElse CStr(dicRow(mlstGroup(intI).DataField)) <> CStr(dicLast(mlstGroup(intI).DataField)) Then
                    intLevel = intI
                    Exit For
                End If
            Next
            If dicLast IsNot Nothing Then subGroup終了(intLevel, dicLast)
            For intI As Integer = intLevel To mlstGroup.Count - 1
                Dim grp = mlstGroup(intI)
                If grp.NewPage Then subPage追加()
                For Each txt In fncTextBoxes().Where(Function(t) t.SummaryGroup = grp.Name AndAlso t.SummaryRunning <> SummaryRunning.All)
                    txt.mdecSum = If(txt.SummaryType = SummaryType.PageCount, mintPage - 1, 0)
                Next
                subSection印字(grp, dicRow)
            Next

            ''// 小計の集計
            For Each txt In fncTextBoxes().Where(Function(t) t.SummaryType = SummaryType.SubTotal AndAlso dicRow.ContainsKey(t.DataField))
                Dim strValue = CStr(dicRow(txt.DataField))
                If IsNumeric(strValue) Then txt.mdecSum += CDec(strValue)
            Next
            subSection印字(Of Detail)(dicRow)
            dicLast = dicRow
        Loop
        If dicLast IsNot Nothing Then subGroup終了(0, dicLast)
        subSection印字(Of ReportFooter)()
    End Sub

    Private Function fncTextBoxes() As IEnumerable(Of TextBox)
        Return Sections.SelectMany(Function(s) s.Controls.OfType(Of TextBox)())
    End Function

    ''' <summary>内側から intLevel のグループまで、前の行の値で合計を出す。</summary>
    Private Sub subGroup終了(ByVal intLevel As Integer, ByVal dicLast As Dictionary(Of String, Object))
        For intI As Integer = mlstGroup.Count - 1 To intLevel Step -1
            If mlstGroup(intI).mFooter IsNot Nothing Then subSection印字(mlstGroup(intI).mFooter, dicLast)
        Next
    End Sub

    Private Sub subSection印字(Of T As Section)(Optional ByVal dicRow As Dictionary(Of String, Object) = Nothing)
        For Each sec In Sections.OfType(Of T)()
            subSection印字(sec, dicRow)
        Next
    End Sub

    ''' <summary>
    ''' 連結項目を埋め、Format を起こし、見えているコントロールの文字を Top ごとの行にして現在のページへ足す。
    ''' 非表示のセクションは整形も印字もしない。
    ''' </summary>
    Private Sub subSection印字(ByVal sec As Section, ByVal dicRow As Dictionary(Of String, Object))
        If Not sec.Visible Then Exit Sub
        For Each ctl In sec.Controls
            Dim txt = TryCast(ctl, TextBox)
            Dim objValue As Object
            If txt IsNot Nothing AndAlso txt.SummaryType = SummaryType.SubTotal Then
                objValue = txt.mdecSum
            ElseIf txt IsNot Nothing AndAlso txt.SummaryType = SummaryType.PageCount Then
                objValue = mintPage - txt.mdecSum
            ElseIf ctl.DataField <> "" AndAlso dicRow IsNot Nothing AndAlso dicRow.ContainsKey(ctl.DataField) Then
                objValue = dicRow(ctl.DataField)
            Else
                Continue For
            End If
            If txt IsNot Nothing AndAlso txt.OutputFormat <> "" AndAlso IsNumeric(objValue) Then
                ctl.Text = Format(CDec(objValue), txt.OutputFormat)
            Else
                ctl.Text = CStr(objValue)
            End If
        Next
        sec.subFormat()

        Dim lstCtl = sec.Controls.Where(Function(c) c.Visible AndAlso Not String.IsNullOrEmpty(c.Text)).ToList()
        If lstCtl.Count = 0 Then Exit Sub
        If mintPage = 0 Then subPage追加()
        Dim sbPage As New System.Text.StringBuilder(Document.Pages(mintPage - 1))
        For Each grpLine In lstCtl.OrderBy(Function(c) c.Top).GroupBy(Function(c) c.Top)
            Dim sbLine As New System.Text.StringBuilder
            For Each ctl In grpLine.OrderBy(Function(c) c.Left)
                Dim intCol = Math.Max(CInt(ctl.Left * 10), If(sbLine.Length = 0, 0, sbLine.Length + 1))
                sbLine.Append(" "c, intCol - sbLine.Length).Append(ctl.Text)
            Next
            sbPage.Append(sbLine).Append(vbCrLf)
        Next
        Document.Pages(mintPage - 1) = sbPage.ToString()
    End Sub

    ''' <summary>
    ''' A page is added only for the first output or a group with NewPage. Nothing breaks a page
    ''' when it fills, unlike ActiveReports, which moves to a new page when content no longer fits.
    ''' </summary>
    Private Sub subPage追加()
        Document.Pages.Add("")
        mintPage = Document.Pages.Count
    End Sub

End Class

''' <summary>出力結果。ページごとのテキストとしおり（"\" で階層を区切る）。</summary>
Public Class Document
    ''' <summary>
    ''' Pages are plain text strings here, whereas an ActiveReports document holds rendered pages.
    ''' </summary>
    Public ReadOnly Property Pages As New List(Of String)
    Public ReadOnly Property Bookmarks As New List(Of String)
End Class

Public Class Field
    Public Property Name As String
    Public Property Value As Object
End Class

Public Class FieldCollection
    Inherits System.Collections.ObjectModel.KeyedCollection(Of String, Field)

    Public Sub New()
        MyBase.New(StringComparer.OrdinalIgnoreCase)
    End Sub

    Public Overloads Function Add(ByVal strName As String) As Field
        Dim fld As New Field With {.Name = strName}
        Add(fld)
        Return fld
    End Function

    Protected Overrides Function GetKeyForItem(ByVal item As Field) As String
        Return item.Name
    End Function
End Class

Public Class SectionCollection
    Inherits System.Collections.ObjectModel.KeyedCollection(Of String, Section)

    Protected Overrides Function GetKeyForItem(ByVal item As Section) As String
        Return item.Name
    End Function
End Class
