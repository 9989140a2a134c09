' Brings a running Excel window to the foreground when its title names the given file, and only
' prints a debug message on any error.
Imports Microsoft.VisualBasic.Strings
Module Excel_EX

    Public Sub Excel_act(ByVal f_name As String)
        On Error GoTo L0

        Dim p As System.Diagnostics.Process
        Dim Excel_Process() As System.Diagnostics.Process
        'EXCELのプロセスを得る
        Excel_Process = System.Diagnostics.Process.GetProcessesByName("Excel")

        'タイトルバーに関連ファイル名のあるプロセスを取得
        Dim title1 As String = "Microsoft Excel - " + f_name
        For Each p In Excel_Process
            ' The title is matched by prefix, and only the first matching process is activated.
            If p.MainWindowTitle.StartsWith(title1) Then
                AppActivate(p.MainWindowTitle)
                Exit For
            End If
        Next
        Exit Sub

L0:
        On Error Resume Next
        Debug.Print("Error! Excel_act")
    End Sub
End Module
