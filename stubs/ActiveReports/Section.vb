'******************************************************************************
'   帳票エンジン DataDynamics.ActiveReports の代替（スタブ）: セクションとコントロール
'******************************************************************************

Public Class Section
    Public Event Format(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Property Name As String = ""
    Public Property Visible As Boolean = True
    Public ReadOnly Property Controls As New List(Of ARControl)
    Friend mReport As ActiveReport

    Friend Sub subFormat()
        RaiseEvent Format(Me, System.EventArgs.Empty)
    End Sub
End Class

Public Class ReportHeader
    Inherits Section
End Class

Public Class PageHeader
    Inherits Section
End Class

''' <summary>DataField の値が変わると切れる。NewPage なら改ページしてから始まる。</summary>
Public Class GroupHeader
    Inherits Section
    Public Property DataField As String = ""
    Public Property NewPage As Boolean
    Friend mFooter As GroupFooter
End Class

Public Class Detail
    Inherits Section
    ''' <summary>
    ''' The color is only stored. The stub draws nothing, so unlike ActiveReports it never shows in
    ''' the output.
    ''' </summary>
    Public Property BackColor As System.Drawing.Color = System.Drawing.Color.White

    Public Sub AddBookmark(ByVal strText As String)
        mReport.Document.Bookmarks.Add(strText)
    End Sub
End Class

Public Class GroupFooter
    Inherits Section
End Class

Public Class PageFooter
    Inherits Section
End Class

Public Class ReportFooter
    Inherits Section
End Class

Public Enum SummaryType
    None
    SubTotal
    PageCount
End Enum

Public Enum SummaryRunning
    None
    Group
    All
End Enum

''' <summary>位置はインチ。</summary>
Public MustInherit Class ARControl
    Public Property Left As Single
    Public Property Top As Single
    Public Property Text As String = ""
    Public Property Visible As Boolean = True
    Public Property DataField As String = ""
End Class

Public Class Label
    Inherits ARControl
End Class

''' <summary>SubTotal は SummaryGroup の行の値を合計し、PageCount はそのグループ内（All なら帳票全体）のページ番号を出す。</summary>
Public Class TextBox
    Inherits ARControl
    Public Property OutputFormat As String = ""
    Public Property SummaryType As SummaryType
    Public Property SummaryGroup As String = ""
    Public Property SummaryRunning As SummaryRunning
    Friend mdecSum As Decimal
End Class

Public Class Line
    Inherits ARControl
End Class
