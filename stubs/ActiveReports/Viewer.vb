'******************************************************************************
'   帳票エンジン DataDynamics.ActiveReports の代替（スタブ）: ビューア
'   ページのテキストを読取専用の等幅ボックスに、しおりを横の一覧に出す。
'******************************************************************************

Namespace Viewer

    Public Class Viewer
        Inherits System.Windows.Forms.UserControl

        Private ReadOnly mtxtPage As New System.Windows.Forms.TextBox With {
            .Multiline = True, .ReadOnly = True, .WordWrap = False, .Dock = System.Windows.Forms.DockStyle.Fill,
            .ScrollBars = System.Windows.Forms.ScrollBars.Both,
            .Font = New System.Drawing.Font(System.Drawing.FontFamily.GenericMonospace, 9)}
        Private ReadOnly mlstBookmark As New System.Windows.Forms.ListBox With {
            .Dock = System.Windows.Forms.DockStyle.Left, .Width = 240}
        Private mDocument As Document

        Public Sub New()
            Controls.Add(mtxtPage)
            Controls.Add(mlstBookmark)
        End Sub

        Public Property Document As Document
            Get
                Return mDocument
            End Get
            Set(ByVal value As Document)
                mDocument = value
                ' Pages appear as one text separated by 80-dash lines, not drawn as in the
                ' ActiveReports viewer.
                mtxtPage.Text = String.Join(New String("-"c, 80) & vbCrLf, value.Pages)
                mtxtPage.Select(0, 0)
                mlstBookmark.Items.Clear()
                mlstBookmark.Items.AddRange(value.Bookmarks.ToArray())
            End Set
        End Property
    End Class

End Namespace
