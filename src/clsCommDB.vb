''' <summary>
''' データベース（PostgreSQL）への接続。値はすべてパラメータ @p0, @p1 … で渡す。
''' </summary>
Public Class clsCommDB

    Public mintPrintSEQ_999 As Integer      ''// 印刷SEQ（0～999）

    Private ReadOnly mcnnDB As NpgsqlConnection

    Public Sub New(ByVal strConnect As String)
        mcnnDB = New NpgsqlConnection(strConnect)
        ' The connection is opened once here and shared by every query for the life of the object.
        mcnnDB.Open()
    End Sub

    Public Function gFncSelect(ByVal strSQL As String, ByVal ParamArray objParam() As Object) As DataTable
        Dim dtbResult As New DataTable
        Using cmdSQL As New NpgsqlCommand(strSQL, mcnnDB)
            For intI As Integer = 0 To objParam.Length - 1
                ' Names p0, p1 and so on follow argument order, so the n-th argument after the SQL
                ' binds to @p(n-1).
                cmdSQL.Parameters.AddWithValue("p" & intI, objParam(intI))
            Next
            Using adpSQL As New NpgsqlDataAdapter(cmdSQL)
                adpSQL.Fill(dtbResult)
            End Using
        End Using
        Return dtbResult
    End Function

    '// 印刷SEQ採番：プログラムごとに前回＋1（999 の次は 0）
    Public Sub sub印刷SEQ採番()
        ' This is an upsert. The first run for a program stores 1, and later runs store (seq + 1)
        ' % 1000, so 998 becomes 999 and 999 becomes 0. The new value comes back through RETURNING
        ' in row 0.
        mintPrintSEQ_999 = CInt(gFncSelect("INSERT INTO t_print_seq (pgmid, seq) VALUES (@p0, 1) " &
                                           "ON CONFLICT (pgmid) DO UPDATE SET seq = (t_print_seq.seq + 1) % 1000 RETURNING seq",
                                           gstrPGMID).Rows(0).Item(0))
    End Sub

End Class
