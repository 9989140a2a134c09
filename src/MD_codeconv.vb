Option Explicit On
Imports System.IO
Imports System.Text

Module MD_codeconv

    ''' <summary>
    ''' Sample call that converts a fixed Shift-JIS file to UTF-8 at a second fixed path.
    ''' </summary>
    Sub conv_test()
        '文字コードの変換処理
        code_conv("SHIFT-JIS", "C:\tmp\test.csv", "utf8", "C:\tmp\tmp\test1.csv")
    End Sub
    ''' <summary>
    ''' Reads the whole source file, decodes it with the encoding named by moto_c, re-encodes it
    ''' with the one named by saki_c and writes saki_p, replacing any existing file; names are
    ''' compared after UCase, so "utf8" matches UTF8, and any unlisted name falls to Shift-JIS.
    ''' </summary>
    Sub code_conv(ByVal moto_c As String, ByVal moto_p As String, ByVal saki_c As String, ByVal saki_p As String)

        'ファイル１を文字コード１と認識し、バイナリデータを読込み、文字列に変換
        Dim fs_r As Stream = Nothing
        Dim bins_r As Byte() = New Byte() {}
        Dim br_fs As BinaryReader = Nothing
        Dim bw_ts As BinaryWriter = Nothing
        Dim Datas As String
        Dim fs_w As Stream = Nothing

        Try

            'ファイル１を読込みモードでオープン
            fs_r = File.Open(moto_p, FileMode.Open, FileAccess.Read)
            'FileStreamからデータを読み込む
            br_fs = New BinaryReader(fs_r)

            '読み込んだデータをバイト配列に読み込む
            ReDim bins_r(CInt(fs_r.Length - 1))
            ' ReadBytes returns a new array holding the whole file; an empty file gives zero bytes
            ' and an empty output, and lengths beyond Integer range make CInt throw.
            bins_r = br_fs.ReadBytes(CInt(fs_r.Length))

            ''エンコーディングオブジェクトにより、バイト配列を文字列に変換
            br_fs.Close()
            ' The streams are closed as soon as the bytes are in memory; the repeated Close calls
            ' in Finally then have no further effect.
            fs_r.Close()

            Select Case UCase(moto_c)
                Case "JIS"
                    Datas = Encoding.GetEncoding("ISO-2022-JP").GetString(bins_r)
                Case "EUC"
                    Datas = Encoding.GetEncoding("EUC-JP").GetString(bins_r)
                Case "UNICODE"
                    ' In .NET the name UNICODE resolves to UTF-16 little-endian.
                    Datas = Encoding.GetEncoding("UNICODE").GetString(bins_r)
                Case "UTF7"
                    Datas = Encoding.GetEncoding("UTF-7").GetString(bins_r)
                Case "UTF8"
                    Datas = Encoding.GetEncoding("UTF-8").GetString(bins_r)
                Case Else
                    Datas = Encoding.GetEncoding("SHIFT-JIS").GetString(bins_r)
            End Select

            'ファイル２に上記の文字列を文字コード２で書込み
            Select Case UCase(saki_c)
                Case "JIS"
                    bins_r = Encoding.GetEncoding("ISO-2022-JP").GetBytes(Datas)
                Case "EUC"
                    bins_r = Encoding.GetEncoding("EUC-JP").GetBytes(Datas)
                Case "UNICODE"
                    bins_r = Encoding.GetEncoding("UNICODE").GetBytes(Datas)
                Case "UTF7"
                    bins_r = Encoding.GetEncoding("UTF-7").GetBytes(Datas)
                Case "UTF8"
                    bins_r = Encoding.GetEncoding("UTF-8").GetBytes(Datas)
                Case Else
                    ' GetBytes adds no byte-order mark, so the output starts with one only if the
                    ' decoded text kept a U+FEFF character from the source.
                    bins_r = Encoding.GetEncoding("SHIFT-JIS").GetBytes(Datas)
            End Select

            'ファイル２を書き込みモードでオープン
            fs_w = File.Open(saki_p, FileMode.Create, FileAccess.Write)
            'FileStreamにデータを書き込む
            bw_ts = New BinaryWriter(fs_w)
            bw_ts.Write(bins_r)

        Catch ex As Exception
            ' Errors go back to the caller once Finally has closed whatever streams were opened.
            Throw ex
        Finally
            If Not br_fs Is Nothing Then br_fs.Close()
            ' BinaryWriter.Close flushes the bytes and closes fs_w as well.
            If Not bw_ts Is Nothing Then bw_ts.Close()
            If Not fs_r Is Nothing Then fs_r.Close()
            If Not fs_w Is Nothing Then fs_w.Close()
        End Try

    End Sub

End Module
