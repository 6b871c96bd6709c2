''' <summary>
''' 進捗表示。mcntFPintPbar(0) が最大値、(1) が処理済み件数。
''' </summary>
Public Class Frm進捗
    Inherits Form

    Public mcntFPintPbar(1) As Integer

    Private ReadOnly mlblMsg As New Label With {.Location = New Point(12, 12), .AutoSize = True}
    Private ReadOnly mpgbBar As New ProgressBar With {.Location = New Point(12, 40), .Size = New Size(360, 20)}

    Public Sub New()
        Text = gstrPGMID
        ClientSize = New Size(384, 72)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        Controls.Add(mlblMsg)
        Controls.Add(mpgbBar)
    End Sub

    Public Sub cntsubFP_Disp(ByVal intMode As Integer)
        ' Only mode 6 sets the message. Other modes keep the current text and update just the bar.
        If intMode = 6 Then mlblMsg.Text = "帳票作成中です。しばらくお待ちください。"
        ' Maximum is set before Value, so a count up to the new maximum is accepted. A count above
        ' the maximum would throw.
        mpgbBar.Maximum = mcntFPintPbar(0)
        mpgbBar.Value = mcntFPintPbar(1)
        ' Refresh repaints at once, because the work runs on the UI thread and the form gets no
        ' paint messages in the meantime.
        Refresh()
    End Sub

End Class
