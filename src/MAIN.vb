Option Explicit On
Imports System.Management
Module MAIN
    ''' <summary>
    ''' The three arrays run in parallel: one index holds a menu entry's label, its SQL text and its
    ''' help text, and menu_show fills all three.
    ''' </summary>
    Public cmd_menu(1000) As String  'メニュー名を格納する配列
    Public SQL_C(1000) As String '実行するＳＱＬ文を格納する
    Public cmd_help(1000) As String 'ヘルプ文を格納する

    ''' <summary>
    ''' menu_show fills these from the first line of the decrypted menu data; S_CHK pings S_IP.
    ''' </summary>
    Public S_IP As String ' メニューファイルに記載するサーバー接続文字列
    Public S_ID As String
    Public S_PW As String
    Public S_DB As String

    Public select_t As String   '起動するSQL文
    Public menu_path As String  'menu.vbsのsetexact.vbsのフォルダ
    Public menu_path1 As String  'menu.vbsのsetexact.vbsのフォルダ
    Public menu_dcdata As String '複合キーデータ
    Public admin_md As Boolean

    Public pass_d As String   '設定ファイルの起動パスワード
    Public ini_f As Boolean    '起動した最初に必ず設定ファイルを選択する必要をフラグ

    Public csv_fn As String '出力したファイルを所定のフォルダーにコピーするためのファイル名
    Public Const ext_fname As String = "Quick-SQL_ext.ini"  '拡張オプション設定のファイル名
    Public ext_fnamep As String   '拡張オプション設定のファイル名(フルパス)

    Public ex_r_mode As Integer    '再起動するモード
    Public ex_fshow As Integer      '非表示かどうかのフラグ
    Public ex_data1 As String       '渡すデータ１
    Public ex_data2 As Object
    Public ex_sqlistn As Integer     '起動するSQL文の番号
    Public ex_exen As Integer       'EXCELを起動するフラグかのフラグ
    Public ex_csvfn As String       '制作したCSVファイル名
    Public ex_csvm As String        'エクセルの制作関数名
    Public ex_exit As Integer       '終了時の動作

    Public sp_delete As Boolean    '削除行を使用

    Public out_csv_path As String     'CSV出力のフォルダーパス

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread.
    ''' </summary>
    <STAThread()> _
    Public Sub main()
        Dim cmds As String()
        cmds = Environment.GetCommandLineArgs()

        ' GetCommandLineArgs puts the program path at index 0, so the first user argument is
        ' cmds(1), and a length under 2 means none was given.
        If cmds.Length < 2 Then
            MsgBox("本プログラムを起動するにはパラメータが必要です。")
            End
        End If

        out_csv_path = cmds(1)  'パラメータの一個目はCSV出力予定のフォルダー
        ' Each failed startup check shows a message and ends the process before the main form
        ' appears.
        If System.IO.Directory.Exists(out_csv_path) = True Then
        Else
            MsgBox(out_csv_path & Environment.NewLine & "のフォルダが見つかりません。")
            End
        End If

        Dim MD_INI As String
        MD_INI = Application.StartupPath & "\SQL_Direct_i.ini"
        If System.IO.File.Exists(MD_INI) = True Then

        Else
            MsgBox(MD_INI & Environment.NewLine & "が見つかりません。")
            End
        End If

        Fm_main.Show()
    End Sub

    Sub S_CHK() 'サーバー状況チェック
        On Error Resume Next
        ' Backslashes and single quotes in S_IP are escaped for the WQL string literal, e.g. a'b
        ' becomes a\'b; On Error Resume Next drops any WMI failure silently.
        Dim query As New ManagementObjectSearcher("select * from Win32_PingStatus where address = '" & Replace(Replace(S_IP, "\", "\\"), "'", "\'") & "'")
        Dim wmiReturn As ManagementObjectCollection = query.Get

        Dim obj As ManagementObject
        For Each obj In wmiReturn
            ' A missing or nonzero StatusCode counts as no reply; zero means the ping succeeded,
            ' and nothing is shown.
            If (obj.Properties("StatusCode").Value Is Nothing) Or (Convert.ToInt32(obj.Properties("StatusCode").Value) <> 0) Then
                MsgBox("サーバーが稼働していません")
            Else

            End If
        Next obj
    End Sub
    ''' <summary>
    ''' Ends the program without a message when a fixed network share is unreachable, and with a
    ''' message when the local menu folder is missing.
    ''' </summary>
    Sub e_menuchk() 'Exact Menu確認
        On Error Resume Next
        If System.IO.Directory.Exists("\\server.example\share") = True Then
        Else
            End
        End If

        If System.IO.Directory.Exists("C:\exact\menu") = True Then
        Else
            MsgBox("本ソフトを利用するには、Exact Menuをインストールする必要があります。")
            End
        End If

    End Sub
    ''' <summary>
    ''' Parses menu_dcdata, the text DecryptFile produces. The first line holds the server address,
    ''' user ID, password, database and startup password, separated by commas. Each later entry
    ''' takes two lines: a label,help line, then its SQL line.
    ''' </summary>
    Sub menu_show() 'MENU作成
        On Error GoTo err   'エラーの場合処理を終了
        Dim sr As System.IO.StringReader = New System.IO.StringReader(menu_dcdata)
        Dim rdata As String
        Dim sd() As String
        Dim seter As Boolean
        Dim tbl_n As Integer

        ' Starting at -1 lets the header line bump tbl_n to 0, so the first entry lands at index 0
        ' and the second at 1.
        tbl_n = -1
        seter = False

        While sr.Peek() > -1

            rdata = sr.ReadLine()
            sd = rdata.Split(","c)
            If seter = False Then
                seter = True
                S_IP = sd(0)
                S_ID = sd(1)
                S_PW = sd(2)
                S_DB = sd(3)
                pass_d = sd(4)
            Else
                ' For non-admin users, a line starting with ★ becomes a [Spare] slot with blank
                ' SQL; its SQL line is still read and dropped to keep the two-line pairing.
                If (VBStrings.Left(rdata, 1) = "★") And (admin_md = False) Then
                    SQL_C(tbl_n) = " "
                    cmd_menu(tbl_n) = "[Spare]"
                    cmd_help(tbl_n) = ""
                    rdata = sr.ReadLine()
                Else
                    cmd_menu(tbl_n) = sd(0)
                    cmd_help(tbl_n) = sd(1)
                    rdata = sr.ReadLine()
                    SQL_C(tbl_n) = rdata
                End If
            End If
            tbl_n = tbl_n + 1

        End While
        sr.Close()

        Exit Sub
err:
        ' Any error, such as a line with too few comma fields, stops parsing and keeps the entries
        ' stored so far.
        On Error Resume Next
        Debug.Print("Error! menu_show")
        Exit Sub

    End Sub

End Module
