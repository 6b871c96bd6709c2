''' <summary>
''' プレビュー画面。帳票の Document をビューアに出す。
''' </summary>
Public Class Frmプレビュー
    Inherits Form

    Private ReadOnly Viewer1 As New DataDynamics.ActiveReports.Viewer.Viewer With {.Dock = DockStyle.Fill}

    Public Sub New(ByVal rptReport As DataDynamics.ActiveReports.ActiveReport)
        Text = gHeaderTitle
        ClientSize = New Size(1000, 600)
        Controls.Add(Viewer1)
        ' The viewer takes the pages already made by Run, so the report must have run before this
        ' form is created.
        Viewer1.Document = rptReport.Document
    End Sub

End Class
