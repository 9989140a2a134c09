' Reads and writes INI values through the Windows ANSI profile-string API. GetIni and PutIni wrap
' the kernel calls. The other helpers use section "sys": the "serchw" and "selw" keys live in an
' INI named after the assembly, beside the executable. read_extf reads any "sys" key from the path
' held in MAIN.ext_fnamep.
Imports Microsoft.VisualBasic
Module FM_inifile

    Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" Alias "WritePrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" Alias "GetPrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    ' GetPrivateProfileString関数のラッパー関数
    Public Function GetIni(ByVal ApName As String, ByVal KeyName As String, ByVal Defaults As String, ByVal Filename As String) As String

        ' 受け取り用の変数
        Dim ReturnS As String
        ' The buffer is 255 spaces, so the API cuts off longer values to fit.
        ReturnS = Space(255)

        ' プライベートプロファイル文字列を取得
        GetPrivateProfileString(ApName, KeyName, Defaults, ReturnS, Len(ReturnS), Filename)
        ' The API ends the value with a null, and the text before the first Chr(0) is returned, so
        ' a stored "abc" gives "abc".
        GetIni = Left(ReturnS, InStr(ReturnS, Chr(0)) - 1)
    End Function

    ' WritePrivateProfileString関数のラッパー関数
    Public Sub PutIni(ByVal ApName As String, ByVal KeyName As String, ByVal Param As String, ByVal Filename As String)
        ' プライベートプロファイル文字列を設定
        WritePrivateProfileString(ApName, KeyName, Param, Filename)
    End Sub

    Public Sub serchw_wri(ByVal serchw As String)
        PutIni("sys", "serchw", serchw, Application.StartupPath & "\" & My.Application.Info.AssemblyName & ".ini")
    End Sub

    ''' <summary>
    ''' This returns "" through the default when the key or the file is missing.
    ''' </summary>
    Public Function read_serchw()
        read_serchw = GetIni("sys", "serchw", "", Application.StartupPath & "\" & My.Application.Info.AssemblyName & ".ini")
    End Function

    Public Sub selw_wri(ByVal selw As String)
        PutIni("sys", "selw", selw, Application.StartupPath & "\" & My.Application.Info.AssemblyName & ".ini")
    End Sub

    Public Function read_selw()
        read_selw = GetIni("sys", "selw", "", Application.StartupPath & "\" & My.Application.Info.AssemblyName & ".ini")
    End Function

    Public Function read_extf(ByVal data1 As String)
        read_extf = GetIni("sys", data1, "", MAIN.ext_fnamep)
    End Function

End Module
