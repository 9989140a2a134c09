Option Explicit On
Module INPUT_LOG

    Public Const maxlog_n1 As Integer = 1000    '参照用ログデーター保存最大数
    Public Const minlog_n As Integer = 5        '参照用ログデーター保存最低数
    Public Const D_RIREKI As Integer = 30       '参照リストの保存数
    ''' <summary>
    ''' Holds 21 setting strings, indices 0 to 20; INI_WRITE and INI_READ each move exactly these 21
    ''' slots, one line apiece, in index order.
    ''' </summary>
    Public INI_D(20) As String    'INI_データ配列

    Public set_tmp As String      'SP
    Public logn_ch As Boolean     '最新ログデーターを追加した時その状態を記録する。
    Public A_COMP() As String       'コンポ名

    ''' <summary>
    ''' With no declared return type the function returns Object; if an error comes before the
    ''' assignment, it returns P_old still set to Nothing.
    ''' </summary>
    Public Function HPRO_P()    'ファイルの保存をするため現在のプログラムファイル名を必要とする。
        On Error GoTo err
        '現在のプロセスを表すProcessオブジェクトを返す
        Dim p As System.Diagnostics.Process = System.Diagnostics.Process.GetCurrentProcess()
        Dim P_old As Object
        P_old = p.ProcessName
        p.Close()
        p.Dispose()
        Return P_old
err:
        On Error Resume Next
        Debug.Print("Error! HPRO_P")
        Return P_old
    End Function


    Sub INI_WRITE() 'INI_書込み
        On Error GoTo err
        Dim MD_INI As String
        ' With a process named app, the path becomes the startup folder followed by \app_ini.txt.
        MD_INI = Application.StartupPath & "\" & HPRO_P() & "_ini.txt"
        Dim i As Integer
        ' The writer below appends, so the old file is deleted first; otherwise each save would
        ' add another 21 lines after the old ones, and INI_READ would keep reading the stale first
        ' block.
        If System.IO.File.Exists(MD_INI) = True Then
            System.IO.File.Delete(MD_INI)
        End If
        Dim sw As New System.IO.StreamWriter(MD_INI, True, System.Text.Encoding.GetEncoding(932))
        For i = 0 To 20
            sw.WriteLine(INI_D(i))
        Next
        sw.Close()
        Exit Sub
err:
        On Error Resume Next
        Debug.Print("Error! INI_WRITE")
        Exit Sub
    End Sub

    Sub INI_READ() 'INI_読込み
        On Error GoTo err
        Dim MD_INI As String
        MD_INI = Application.StartupPath & "\" & HPRO_P() & "_ini.txt"
        Dim i As Integer
        ' A missing file leaves INI_D as it was, so any values set earlier, such as INI_DEF
        ' defaults, survive.
        If System.IO.File.Exists(MD_INI) = False Then
            Exit Sub
        End If
        Dim sr As New System.IO.StreamReader(MD_INI, System.Text.Encoding.GetEncoding(932))
        ' If the file holds fewer than 21 lines, ReadLine returns Nothing for the remaining slots.
        For i = 0 To 20
            INI_D(i) = sr.ReadLine
        Next
        sr.Close()
        Exit Sub
err:
        On Error Resume Next
        Debug.Print("Error! INI_READ")
        Exit Sub
    End Sub

    ''' <summary>
    ''' Sets defaults only in slots 0 to 10 and leaves 11 to 20 untouched; non-string values are
    ''' stored in string form, so True becomes "True" and D_RIREKI becomes "30".
    ''' </summary>
    Sub INI_DEF()
        On Error GoTo err
        INI_D(0) = True                '省略コメント
        INI_D(1) = D_RIREKI         '日付
        INI_D(2) = 1                 '名前表示
        INI_D(3) = False            '開始部屋番号
        INI_D(4) = True             'フォームサイズ設定を保存する
        INI_D(5) = False               '流し込み方法(1チェックしない　0チェックする)
        INI_D(6) = False                   'マスターコード加算チェック
        INI_D(7) = False              '参照フィールドを非表示
        INI_D(8) = False               '分散発注サポート
        INI_D(9) = "OK"   '注意書き表示パスワード
        INI_D(10) = True          '起動時参照リスト

        Exit Sub
err:
        On Error Resume Next
        Debug.Print("Error! INI_DEF")
        Exit Sub
    End Sub

End Module
