' Runs SQL text read from SQL_Tout.txt against a SQL Server database, shows the result in
' DataGridView1 and writes it to CSV. On load it does this once, without showing the form, and
' then ends the program with End. Each handler rebuilds the connection string from the shared
' S_IP, S_ID, S_PW and S_DB values. Other handlers list the tables, list the columns of a table
' picked in the grid, and export the grid to a timestamped CSV opened in Notepad and optionally
' Excel. csv_save reads the grid's DataSource back as a DataTable, and csv_fn_make must run before
' excelb_openchk and csv_save use csv_fn.
Imports System.IO
Imports System.Text
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class Fm_main
    ''' <summary>
    ''' Setup runs with the form hidden, and End is reached at the close of this handler, so the
    ''' main_exe query is the only work a normal start performs.
    ''' </summary>
    Private Sub Fm_main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Visible = False
        GroupBox3.Visible = True
        RadioButton1.Visible = True
        TB_select.Visible = True

        Dim p As Process
        p = Process.GetCurrentProcess

        ' Two candidate locations for a <process name>_aux.dat file: one beside the executable and
        ' one at the root of drive C.
        menu_path = Application.StartupPath & "\" & p.ProcessName & "_aux.dat"
        menu_path1 = "c:\" & p.ProcessName & "_aux.dat"

        S_CHK()
        Me.Text = "Quick_SQL Ver.  " & My.Application.Info.Version.ToString

        ' Copies from the grid include the header row, which ToolStripMenuItem2_Click depends on.
        DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText

        Call sql_ini()

        menu_show()

        ini_f = True


        ' False makes main_exe put its searching caption on Button4 rather than B_excelo; either
        ' way it writes SQL_Dout.csv without a message box.
        Call main_exe(False)


        End


    End Sub

    Private Sub Fm_main_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        If server_chk(S_IP) = False Then Exit Sub

    End Sub


    ''' <summary>
    ''' Loads the whole of SQL_Direct_i.ini from the startup folder into menu_dcdata using the
    ''' system ANSI code page. Neither this method nor Load has an error handler, so a missing file
    ''' raises an exception out of the form load.
    ''' </summary>
    Sub sql_ini()

        'ini 読込み
        Dim sr As StreamReader
        sr = New StreamReader(Application.StartupPath & "\SQL_Direct_i.ini", Encoding.Default)

        menu_dcdata = sr.ReadToEnd
        sr.Close()

        Console.Write(Me.Text)
    End Sub

    ''' <summary>
    ''' Lists tables by binding the SqlClient Tables schema to the grid. Its columns are
    ''' TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME and TABLE_TYPE, so index 2 is the name that
    ''' Button1_Click later reads from the selected row.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Any failure, including a failed Open, jumps to the handler, which only prints to the
        ' debug output, so the grid keeps its previous contents.
        On Error GoTo ErrHandler_1

        Dim cn As New SqlConnection()
        Dim CnStr As String, dRow As DataRow
        Dim server_ip As String = S_IP
        Dim Userid As String = S_ID
        Dim Passwd As String = S_PW
        Dim Database As String = S_DB


        CnStr = "Server=" & server_ip & ";"
        CnStr = CnStr & "User ID=" & Userid & ";"
        CnStr = CnStr & "Password=" & Passwd & ";"
        CnStr = CnStr & "Initial Catalog=" & Database
        cn.ConnectionString = CnStr

        ''' SQLコマンド
        Dim sqlCmd As SqlCommand = cn.CreateCommand()
        sqlCmd.CommandText = "SELECT name FROM sys.objects WHERE type = 'U' or xtype = 'S'"

        cn.Open()

        Dim dataTbl As DataTable

        Dim bl = True

        ' bl is True here, so the unfiltered schema is used, and it lists views as well as base
        ' tables; the other branch would keep only rows whose TABLE_TYPE is BASE TABLE.
        If bl = True Then

            dataTbl = cn.GetSchema("Tables")

        Else

            dataTbl = cn.GetSchema("Tables", New String() {Nothing, Nothing, Nothing, "BASE TABLE"})

        End If


        DataGridView1.DataSource = dataTbl

        For Each dRow In dataTbl.Rows
            Debug.WriteLine(dRow.Item(2))
        Next

        cn.Close()
        sqlCmd.Dispose()
        cn.Dispose()

        Me.Lb_karam.Text = "グリッドビューの項目を選択すると、カラムリスト取得ボタンが有効になります。"

        Exit Sub

ErrHandler_1:
        On Error Resume Next

        Debug.Print("Error! Button2_Click")
    End Sub

    ''' <summary>
    ''' Fetches the INFORMATION_SCHEMA.COLUMNS rows for the name in column 2 of the current grid
    ''' row. It gives the intended result only while the grid still shows the table list from
    ''' Button2_Click. With no current row, the Cells access fails and control goes to the handler.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        On Error GoTo ErrHandler_

        select_t = DataGridView1.CurrentRow.Cells(2).Value.ToString

        Lb_karam.Text = ""

        Dim cn As New SqlConnection()
        Dim CnStr As String, dRow As DataRow
        Dim server_ip As String = S_IP
        Dim Userid As String = S_ID
        Dim Passwd As String = S_PW
        Dim Database As String = S_DB


        CnStr = "Server=" & server_ip & ";"
        CnStr = CnStr & "User ID=" & Userid & ";"
        CnStr = CnStr & "Password=" & Passwd & ";"
        CnStr = CnStr & "Initial Catalog=" & Database
        cn.ConnectionString = CnStr


        ''' SQLコマンド
        Dim sqlCmd As SqlCommand = cn.CreateCommand()
        sqlCmd.CommandText = "SELECT name FROM sys.objects WHERE type = 'U' or xtype = 'S'"

        cn.Open()


        Dim dataTbl As DataTable
        dataTbl = New DataTable()

        Dim sqlAdapter As SqlDataAdapter
        ' The table name is passed as a parameter rather than joined into the SQL text. Matching
        ' is on TABLE_NAME alone, so same-named tables in different schemas all appear.
        sqlAdapter = New SqlDataAdapter("SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = @table_name", cn)
        sqlAdapter.SelectCommand.Parameters.AddWithValue("@table_name", select_t)

        sqlAdapter.Fill(dataTbl)


        DataGridView1.DataSource = dataTbl

        For Each dRow In dataTbl.Rows
            ' Index 3 of INFORMATION_SCHEMA.COLUMNS is COLUMN_NAME.
            Debug.WriteLine(dRow.Item(3))
        Next

        cn.Close()
        sqlCmd.Dispose()

        cn.Dispose()
        Exit Sub

ErrHandler_:
        On Error Resume Next

        Debug.Print("Error! Button1_Click")
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

        On Error GoTo ErrHandler_

        ' select_t is set only by Button1_Click, so this hint appears only after the column list
        ' has been fetched at least once.
        If select_t <> "" Then Lb_karam.Text = "カラムリスト取得ボタンをクリックして下さい。"

        Exit Sub

ErrHandler_:
        On Error Resume Next

        Debug.Print("Error! DataGridView1_CellContentClick")
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        main_exe(False)
    End Sub

    ''' <summary>
    ''' exel_f only chooses which button shows the searching caption; the result always goes to
    ''' out_csv_path\SQL_Dout.csv.
    ''' </summary>
    Sub main_exe(ByVal exel_f As Boolean)

        On Error GoTo ErrHandler_

        ' A failed ping shows server_chk's message and skips the query entirely.
        If server_chk(S_IP) = False Then Exit Sub

        DataGridView1.DataSource = Nothing

        If exel_f = True Then
            B_excelo.Font = New Font("Arial", 10, FontStyle.Bold)
            B_excelo.Text = "★検索中★"
        Else
            Button4.Font = New Font("Arial", 10, FontStyle.Bold)
            Button4.Text = "★検索中★"
        End If
        ' Repaints now, because the query below blocks the UI thread and the new caption would
        ' otherwise not be drawn until it finishes.
        Me.Refresh()

        Dim cn As New SqlConnection()
        Dim CnStr As String
        Dim server_ip As String = S_IP
        Dim Userid As String = S_ID
        Dim Passwd As String = S_PW
        Dim Database As String = S_DB

        '接続文字列作成
        CnStr = "Server=" & server_ip & ";"
        CnStr = CnStr & "User ID=" & Userid & ";"
        CnStr = CnStr & "Password=" & Passwd & ";"
        CnStr = CnStr & "Initial Catalog=" & Database
        cn.ConnectionString = CnStr

        ' Only Open is covered by ErrHandler_1. A connection failure shows the server-error
        ' caption on Button4 without a message box, while later failures show the error text
        ' through ErrHandler_.
        On Error GoTo ErrHandler_1

        cn.Open()

        On Error GoTo ErrHandler_

        Dim dataTab As DataTable
        dataTab = New DataTable()

        Dim sqlAdap As SqlDataAdapter
        Dim sqlCmd_text As String


        sqlCmd_text = sql_tread()

        ' An empty SQL_Tout.txt stops here, before any query runs.
        If sqlCmd_text = "" Then

            MsgBox("SQL文がありません。")
            Exit Sub
        End If

        sqlAdap = New SqlDataAdapter(sqlCmd_text, cn)

        sqlAdap.Fill(dataTab)

        DataGridView1.DataSource = dataTab

        cn.Close()
        cn.Dispose()


        ' csv_save reads DataGridView1.DataSource, so this call must follow the binding above.
        csv_save(out_csv_path & "\SQL_Dout.csv", False)

        Exit Sub

ErrHandler_:
        MsgBox(Err.Description)
        On Error Resume Next

        Button4.Font = New Font("Arial", 10, FontStyle.Regular)
        Button4.Text = "実行"
        Me.Refresh()

        Debug.Print("Error! Button1_Click")
        Exit Sub

ErrHandler_1:
        '   cn.Open失敗時の処理
        On Error Resume Next

        Button4.Font = New Font("Arial", 10, FontStyle.Regular)
        Button4.Text = "サーバーエラー"
        Me.Refresh()

        Debug.Print("Error! main_exe")


    End Sub

    ''' <summary>
    ''' Returns the entire SQL_Tout.txt from out_csv_path, decoded as Shift_JIS. main_exe sends it
    ''' as one batch, and Fill into a single DataTable loads only the first result set.
    ''' </summary>
    Function sql_tread()

        Dim sr As StreamReader
        Dim in_str As String
        sr = New StreamReader(out_csv_path & "\SQL_Tout.txt", Encoding.GetEncoding("Shift_JIS"))
        in_str = sr.ReadToEnd
        sr.Close()

        Return in_str
    End Function

    ''' <summary>
    ''' Mode 1 exports and then opens the file in Excel without a save message; B_csvout uses mode 2
    ''' with the message.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        On Error GoTo ErrHandler

        Call csv_save_main(1, False)

        Exit Sub

ErrHandler:
        On Error Resume Next

        Debug.Print("Error! Button6")
    End Sub

    Private Sub B_csvout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_csvout.Click
        On Error GoTo ErrHandler

        Call csv_save_main(2, True)

        Exit Sub

ErrHandler:
        On Error Resume Next

        Debug.Print("Error! B_csvout")
    End Sub

    ''' <summary>
    ''' mo is a String compared with numbers through implicit conversion, so the callers' 1 and 2
    ''' select the Case branches below.
    ''' </summary>
    Sub csv_save_main(ByVal mo As String, ByVal msg_f As Boolean)

        On Error GoTo ErrHandler

        csv_fn_make()

        ' csv_fn carries a timestamp to the second, so an existing file usually means two exports
        ' fell within the same second.
        If excelb_openchk() Then

            Dim textstr As String

            textstr = "既に検索結果ファイルが開いています。" & vbCrLf
            textstr = textstr & "このメッセージを表示したまま、ファイルを閉じる、または名前を変えて保存して下さい。" & vbCrLf
            textstr = textstr & "閉じてOKをクリックして下さい。" & vbCrLf
            textstr = textstr & csv_fn & vbCrLf & vbCrLf
            textstr = textstr & "検索結果ファイルを開くことを中止するには、キャンセルして下さい。"

            Select Case MsgBox(textstr, _
                               MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "確認")

                Case MsgBoxResult.Cancel
                    Exit Sub

            End Select

        End If

        ' When ex_r_mode is 1 or 2, ex_csvm = 1 alone decides whether the saved message appears,
        ' and the caller's msg_f is ignored.
        If ex_r_mode = 1 Or ex_r_mode = 2 Then

            If ex_csvm = 1 Then
                csv_save(csv_fn, True)
            Else
                csv_save(csv_fn, False)
            End If


        Else
            csv_save(csv_fn, msg_f)
        End If

        ' sp_delete is cleared before the cleanup runs, so the trailing-space pass applies to one
        ' export only, even if it fails.
        If sp_delete = True Then
            sp_delete = False

            If csv_spdelete(csv_fn) = False Then
                MsgBox("TEST2")
                Exit Sub
            End If

        End If

        MsgBox("notepad.exe " & """" & csv_fn & """")

        ' The quotes make Notepad receive the path as one argument even when it contains spaces.
        Process.Start("notepad.exe", """" & csv_fn & """")

        Select Case mo
            Case 1
                Call Excel_OPEN(csv_fn)

                Call excel_top()

            Case 2
                ' In these modes csv_fn_make used ex_csvfn as the output folder, so this opens
                ' that location through the shell.
                If (ex_r_mode = 1 Or ex_r_mode = 2) And ex_csvm = 1 Then
                    Process.Start(ex_csvfn)
                End If
        End Select

        Exit Sub

ErrHandler:
        On Error Resume Next

        Debug.Print("Error! csv_save_main")

    End Sub

    ''' <summary>
    ''' Builds &lt;folder&gt;\&lt;process name&gt;_&lt;14 digits of yyyyMMddHHmmss&gt;.csv. It uses
    ''' ex_csvfn as the folder only when ex_r_mode is 1 or 2 and that folder exists; otherwise it
    ''' uses the startup folder.
    ''' </summary>
    Sub csv_fn_make()
        Dim p As Process
        p = Process.GetCurrentProcess

        If (ex_r_mode = 1 Or ex_r_mode = 2) And Directory.Exists(ex_csvfn) Then
            csv_fn = ex_csvfn & "\" & p.ProcessName & "_" & Now.ToString("yyyyMMddHHmmss") & ".csv"
        Else
            csv_fn = Application.StartupPath & "\" & p.ProcessName & "_" & Now.ToString("yyyyMMddHHmmss") & ".csv"
        End If

    End Sub

    ''' <summary>
    ''' Returns True when csv_fn exists and moving it onto its own name throws, which is read as the
    ''' file being held open by another program. A file that does not exist returns False.
    ''' </summary>
    Function excelb_openchk()

        excelb_openchk = False

        If System.IO.File.Exists(csv_fn) Then

            Try
                IO.File.Move(csv_fn, csv_fn)
            Catch ex As Exception
                excelb_openchk = True
            End Try

        End If

    End Function

    ''' <summary>
    ''' Overwrites csvPath with the grid's DataTable as Shift_JIS CSV with CRLF line ends, taking
    ''' headers from each column's Caption.
    ''' </summary>
    Sub csv_save(ByVal csvPath As String, ByVal msg_f As Boolean)

        On Error GoTo ErrHandler


        Dim dt As DataTable

        dt = DataGridView1.DataSource

        Dim c As Integer
        Dim sw As StreamWriter

        'ファイルが既に存在している時は削除する
        If System.IO.File.Exists(csvPath) Then
            System.IO.File.Delete(csvPath)
        End If

        'ファイルを書き込み用に開く
        Dim enc As Encoding = Encoding.GetEncoding("Shift_JIS")
        sw = New StreamWriter(csvPath, False, enc)

        Dim tmp As String
        Dim j As Integer = dt.Columns.Count
        ' k is the last column index, and a comma follows only fields below it, so three columns
        ' give commas after fields 0 and 1.
        Dim k As Integer = j - 1

        'ヘッダの書き込み
        Dim s_c As String
        For c = 0 To j - 1
            s_c = dt.Columns(c).Caption()
            '次のいずれかの文字が含まれている時は"で囲う
            If s_c.IndexOf(""""c) > -1 OrElse _
                s_c.IndexOf(","c) > -1 OrElse _
                s_c.IndexOf(ControlChars.Cr) > -1 OrElse _
                s_c.IndexOf(ControlChars.Lf) > -1 OrElse _
                s_c.StartsWith(" ") OrElse _
                s_c.StartsWith(vbTab) OrElse _
                s_c.EndsWith(" ") OrElse _
                s_c.EndsWith(vbTab) Then
                '"は""とする
                If s_c.IndexOf(""""c) > -1 Then
                    s_c = s_c.Replace("""", """""")
                End If
                '"で囲む
                s_c = """" & s_c & """"
            End If
            'フィールドを書き込む
            sw.Write(s_c)
            'カンマを書き込む
            If k > c Then
                sw.Write(","c)
            End If

        Next
        '改行する
        sw.Write(vbCrLf)

        'データを書き込む
        Dim dr As DataRow
        For Each dr In dt.Rows
            For c = 0 To j - 1
                ' DBNull becomes an empty field. As an example of quoting, a"b is written as
                ' "a""b", and a value with a leading space is wrapped in quotes unchanged.
                tmp = dr.Item(c).ToString()
                '次のいずれかの文字が含まれている時は"で囲う
                If tmp.IndexOf(""""c) > -1 OrElse _
                    tmp.IndexOf(","c) > -1 OrElse _
                    tmp.IndexOf(ControlChars.Cr) > -1 OrElse _
                    tmp.IndexOf(ControlChars.Lf) > -1 OrElse _
                    tmp.StartsWith(" ") OrElse _
                    tmp.StartsWith(vbTab) OrElse _
                    tmp.EndsWith(" ") OrElse _
                    tmp.EndsWith(vbTab) Then
                    '"は""とする
                    If tmp.IndexOf(""""c) > -1 Then
                        tmp = tmp.Replace("""", """""")
                    End If
                    '"で囲む
                    tmp = """" & tmp & """"
                End If
                'フィールドを書き込む
                sw.Write(tmp)
                'カンマを書き込む
                If k > c Then
                    sw.Write(","c)
                End If
            Next
            '改行する
            sw.Write(vbCrLf)
        Next
        'ファイルを閉じる
        sw.Close()

        If msg_f = True Then
            MsgBox(csvPath & "　として保存しました。")
        End If

        Exit Sub

ErrHandler:

        On Error Resume Next

        Debug.Print("Error! csv_save")

        ' Every failure lands here, including a grid not bound to a DataTable, yet the message
        ' always asks the user to close the file.
        MsgBox("Error! " & csvPath & "　を開いていませんか？閉じて下さい。")

    End Sub

    Private Sub TB_select_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_select.TextChanged

        RadioButton1.Checked = True

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Clipboard.SetText(Label2.Text)
    End Sub

    ''' <summary>
    ''' Takes the selection with headers, then keeps only its plain-text form, so a paste gives
    ''' tab-separated text.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click

        On Error Resume Next


        Clipboard.SetDataObject(DataGridView1.GetClipboardContent())
        Clipboard.SetDataObject(Clipboard.GetData(DataFormats.Text))
    End Sub


    ''' <summary>
    ''' Opens the CSV with its associated program and then calls Excel_EX.Excel_act; a failure in
    ''' either step is ignored.
    ''' </summary>
    Sub Excel_OPEN(ByVal CSV_F As String)
        On Error Resume Next

        Process.Start(CSV_F)

        Excel_EX.Excel_act(CSV_F)

    End Sub

    ''' <summary>
    ''' Activates the first process named Excel by its main window title; when none is running, the
    ''' loop body never runs.
    ''' </summary>
    Sub excel_top()

        On Error GoTo ErrHandler

        Dim ps() As Process = Process.GetProcessesByName("Excel")
        Dim p As Process

        For Each p In ps
            AppActivate(p.MainWindowTitle)
            Exit For
        Next

        Exit Sub

ErrHandler:

        On Error Resume Next

        Debug.Print("Error! excel_top")
    End Sub

    Private Sub B_excelo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_excelo.Click
        main_exe(True)
    End Sub

    Private Sub B_mfold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_mfold.Click
        On Error Resume Next


        Process.Start(Application.StartupPath)

    End Sub

    ''' <summary>
    ''' Trims trailing whitespace inside every field of at least two characters that starts and ends
    ''' with character code 34, the double quote, so "abc  " becomes "abc". Lines are split on every
    ''' comma, so a quoted field holding a comma is split into pieces that are left alone and
    ''' rejoined unchanged.
    ''' </summary>
    Function csv_spdelete(ByVal csv_path As String)

        Dim rtn As Boolean = True
        Dim st As String
        Dim str_a() As String
        Dim j As Integer
        Dim FF As String
        Dim s_a As Integer
        Dim e_a As Integer

        On Error GoTo ErrHandler

        Dim tmp_fs As String
        tmp_fs = "csv_del_tmp.csv"

        If System.IO.File.Exists(tmp_fs) Then
            System.IO.File.Delete(Application.StartupPath & "\" & tmp_fs)
        End If

        ' The output goes to csv_del_tmp.csv in the startup folder and is copied over the original
        ' only after both streams close, so the source is never overwritten while it is being
        ' read.
        Dim sr As StreamReader = New StreamReader(csv_path, System.Text.Encoding.GetEncoding("shift_jis"))

        Dim sw As StreamWriter = _
    New StreamWriter(Application.StartupPath & "\" & tmp_fs, False, System.Text.Encoding.GetEncoding("shift_jis"))

        While sr.Peek >= 0
            Dim bu As String
            st = sr.ReadLine
            'Stringのスプリットメソッドを使用して、配列へセット
            str_a = st.Split(","c)
            bu = ""
            For j = 0 To UBound(str_a)

                If str_a(j).Length >= 2 Then
                    s_a = Asc(Microsoft.VisualBasic.Left(str_a(j), 1))
                    e_a = Asc(Microsoft.VisualBasic.Right(str_a(j), 1))
                Else
                    s_a = 0
                    e_a = 0
                End If

                If s_a = 34 And e_a = 34 Then

                    FF = Microsoft.VisualBasic.Mid(str_a(j), 2, str_a(j).Length - 2)

                    str_a(j) = """" & FF.TrimEnd() & """"

                End If

                If j = UBound(str_a) Then
                    bu = bu & str_a(j)
                Else
                    bu = bu & str_a(j) & ","
                End If

            Next

            sw.WriteLine(bu)

        End While
        sr.Close()

        sw.Close()

        '元の場所に戻す

        System.IO.File.Copy(Application.StartupPath & "\" & tmp_fs, csv_path, True)

        ' Returns True on success; any error shows a message and returns False, which makes
        ' csv_save_main stop before opening the file.
        Return rtn

ErrHandler:
        rtn = False
        On Error Resume Next
        MsgBox("err! csvデータのスペース削除処理でエラーしました。")

        Return rtn
    End Function

    ''' <summary>
    ''' Returns True when the host answers a ping; otherwise it shows a message naming the address
    ''' and returns False, and callers stop on False.
    ''' </summary>
    Function server_chk(ByVal ip_ad As String)

        Dim rtn As Boolean

        If My.Computer.Network.Ping(ip_ad) Then
            rtn = True
        Else
            rtn = False

            MsgBox("サーバー　" & ip_ad & "　が異常です。")
        End If

        Return rtn
    End Function

End Class
