' main_exe against the SQL Server stand-in (stubs/SqlServer) on 127.0.0.1, joined as Fm_main_Load joins it.
Public Class MainExeTests

    ' Parses the ini's server line, as Load does, and runs main_exe on a new folder holding sql as SQL_Tout.txt.
    Private Function Run(ByVal fm As Fm_main, ByVal serverLine As String, ByVal sql As String) As String
        out_csv_path = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(out_csv_path)
        File.WriteAllText(Path.Combine(out_csv_path, "SQL_Tout.txt"), sql, Encoding.GetEncoding("Shift_JIS"))
        menu_dcdata = serverLine
        menu_show()
        fm.main_exe(False)
        Return Path.Combine(out_csv_path, "SQL_Dout.csv")
    End Function

    <Fact>
    Public Sub Writes_the_result_as_shift_jis_csv()
        Dim fm As New Fm_main()
        Dim csv As String = Run(fm, "127.0.0.1,sa,sa,jobtest,pass",
            "CREATE TEMP TABLE t (id INTEGER, 名前 TEXT, memo TEXT);" & vbCrLf &
            "INSERT INTO t VALUES (1, '日本語', 'a,b'), (2, '""引用""', ' lead'), (3, 'trail ', NULL);" & vbCrLf &
            "SELECT * FROM t ORDER BY id")
        Dim expected As String = "id,名前,memo" & vbCrLf &
            "1,日本語,""a,b""" & vbCrLf &
            "2,""""""引用"""""","" lead""" & vbCrLf &
            "3,""trail ""," & vbCrLf
        Assert.Equal(Encoding.GetEncoding("Shift_JIS").GetBytes(expected), File.ReadAllBytes(csv))
    End Sub

    <Fact>
    Public Sub Rejected_sql_or_refused_connection_writes_no_csv()
        Dim fm As New Fm_main()
        ' Closes the server's message that main_exe shows for the rejected SQL.
        Dim closer As New Timer With {.Interval = 500, .Enabled = True}
        AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal)?.Close()
        Dim csv As String = Run(fm, "127.0.0.1,sa,sa,jobtest,pass", "SELECT * FROM no_such_table")
        closer.Dispose()
        Assert.False(File.Exists(csv))
        Assert.Equal("実行", fm.Button4.Text)

        csv = Run(fm, "127.0.0.2,sa,sa,jobtest,pass", "SELECT 1")
        Assert.False(File.Exists(csv))
        Assert.Equal("サーバーエラー", fm.Button4.Text)
    End Sub

End Class
