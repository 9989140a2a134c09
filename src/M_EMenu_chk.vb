Option Explicit On
Module M_EMenu_chk

    ''' <summary>
    ''' Looks for a running process named Exact_mas and returns True when one is found; otherwise it
    ''' shows a message and ends the program. If the process scan raises an error, typing the
    ''' expected password returns ret as it stood, and any other input ends the program.
    ''' </summary>
    Public Function exact_mas_chk()  'Exact Menuの起動チェック
        On Error GoTo err

        Dim ret As Object
        ret = False
        '実行中のすべてのプロセスを取得する
        Dim ps As System.Diagnostics.Process() = System.Diagnostics.Process.GetProcesses()
        Dim stt As String = String.Empty
        For Each p As System.Diagnostics.Process In ps
            If p.ProcessName = "Exact_mas" Then
                ret = True
                Exit For
            End If
        Next p

        If Not ret Then
            MsgBox("Quick-SQLを使用するには、Exact Menuの起動が必要です。")
            End
        End If
        Return ret

err:
        On Error Resume Next
        Debug.Print("Error! exact_mas_chk")

        Dim get_tmp As String
        get_tmp = InputBox("Exact Menu起動チェックエラーしました！" & vbCrLf & "パスワードを入力すれば、プログラムは続けて動作可能です。入力して下さい。")

        If get_tmp = "YOUR_PASSWORD" Then
            Return ret
        End If
        MsgBox("パスワードが違います。")
        End
        Return ret
    End Function

End Module
