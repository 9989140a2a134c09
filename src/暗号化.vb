Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports System.Windows.Forms


Public Class VBStrings
   ''' <summary>
   ''' Returns the first iLength characters, or the whole string when it is shorter, e.g.
   ''' Left("abc", 5) gives "abc"; a negative iLength makes Substring throw.
   ''' </summary>
   Public Shared Function Left(ByVal stTarget As String, ByVal iLength As Integer) As String
      If iLength <= stTarget.Length Then
         Return stTarget.Substring(0, iLength)
      Else
         Return stTarget
      End If
   End Function
   ''' <summary>
   ''' iStart is 1-based as in classic VB: Mid("abcd", 2) gives "bcd", a start past the end gives an
   ''' empty string, and an iStart below 1 throws.
   ''' </summary>
   Public Shared Function Mid(ByVal stTarget As String, ByVal iStart As Integer) As String
      If iStart <= stTarget.Length Then
         Return stTarget.Substring(iStart - 1)
      Else
         Return String.Empty
      End If
   End Function
   ''' <summary>
   ''' Clips the length at the end of the string: Mid("abcd", 3, 5) gives "cd", since 3+5-1=7
   ''' exceeds 4.
   ''' </summary>
   Public Shared Function Mid(ByVal stTarget As String, ByVal iStart As Integer, ByVal iLength As Integer) As String
      If iStart <= stTarget.Length Then
         If iStart + iLength - 1 <= stTarget.Length Then
            Return stTarget.Substring(iStart - 1, iLength)
         Else
            Return stTarget.Substring(iStart - 1)
         End If
      Else
         Return String.Empty
      End If
   End Function
   ''' <summary>
   ''' Right("abcd", 2) starts at index 4-2=2 and gives "cd"; a request longer than the string
   ''' returns the whole string.
   ''' </summary>
   Public Shared Function Right(ByVal stTarget As String, ByVal iLength As Integer) As String
      If iLength <= stTarget.Length Then
         Return stTarget.Substring(stTarget.Length - iLength)
      Else
         Return stTarget
      End If
   End Function

End Class
Module 暗号化


        ' 秘密鍵　関数が呼ばれるたびに宣言するよりも、グローバル定数に宣言するか、
        'フォームなどに宣言する配列にした方がよいです

    Public Const sSecretKey As String = "CHANGEME"

    ''' <summary>
    ''' Round trip on fixed paths: encrypts a test file, then decrypts the result with the same key
    ''' constant.
    ''' </summary>
    Sub ANGO_TEST()

        MsgBox("C:\Tmp\test.txt(utf-8)" & " " & "このファイルを変換します。")
        EncryptFile("c:\Tmp\test.txt", "c:\tmp\Encrypted.txt", sSecretKey)
        DecryptFile("c:\tmp\Encrypted.txt", "c:\tmp\Decrypted.txt", sSecretKey)


    End Sub

    ''' <summary>
    ''' Reads the whole input into memory and writes its DES ciphertext to the output file,
    ''' replacing any old one; the provider's default CBC mode with PKCS7 padding applies, so 10
    ''' input bytes become 16 output bytes.
    ''' </summary>
    Public Sub EncryptFile(ByVal sInputFilename As String, ByVal sOutputFilename As String, ByVal sKey As String)
        On Error GoTo err


        '入出力用ファイルストリームを関連付ける
        Dim fsInput As New System.IO.FileStream(sInputFilename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Dim fsEncrypted As New System.IO.FileStream(sOutputFilename, System.IO.FileMode.Create, System.IO.FileAccess.Write)

        '読み込むバイトを保持するための配列を作成
        Dim bin As Byte()

        '変換用オブジェクトを作成
        Dim DES As New System.Security.Cryptography.DESCryptoServiceProvider()
        'アルゴリズムで使用する秘密鍵と初期ベクトルを設定
        DES.Key = System.Text.Encoding.ASCII.GetBytes(sKey)
        DES.IV = System.Text.Encoding.ASCII.GetBytes(sKey)

        Dim desencrypt As System.Security.Cryptography.ICryptoTransform = DES.CreateEncryptor
        Dim cryptostream As New System.Security.Cryptography.CryptoStream(fsEncrypted, desencrypt, CryptoStreamMode.Write)

        '読み込むデータ用の配列を作成
        ReDim bin(CInt(fsInput.Length - 1))
        fsInput.Read(bin, 0, bin.Length)
        cryptostream.Write(bin, 0, bin.Length)

        '閉じる
        cryptostream.Close()
        fsEncrypted.Close()
        fsInput.Close()

        Exit Sub
err:
        On Error Resume Next
        cryptostream.Close()
        fsEncrypted.Close()
        fsInput.Close()
        Debug.Print("Error! EncryptFile")

    End Sub

    ''' <summary>
    ''' Decrypts with the same key and IV derivation as EncryptFile. A StreamReader with its default
    ''' UTF-8 detection reads the whole plaintext, which is stored in MAIN.menu_dcdata for menu_show
    ''' to parse.
    ''' </summary>
    Public Sub DecryptFile(ByVal sInputFilename As String, ByVal sOutputFilename As String, ByVal sKey As String)

        Dim DES As New System.Security.Cryptography.DESCryptoServiceProvider()
        ' 秘密鍵の共有　関数が呼ばれるたびに宣言するのではなく、
        ' グローバル定数に宣言した方がよいです
        'アルゴリズムで使用する秘密鍵を設定
        DES.Key = System.Text.Encoding.ASCII.GetBytes(sKey)
        ' 初期ベクトル
        DES.IV = System.Text.Encoding.ASCII.GetBytes(sKey)

        Dim stIn As System.IO.FileStream = _
            New System.IO.FileStream(sInputFilename, System.IO.FileMode.Open, System.IO.FileAccess.Read)

        Dim desdecrypt As System.Security.Cryptography.ICryptoTransform = DES.CreateDecryptor
        '読み込みデータ取得用のストリームを設定
        Dim stRead As New System.Security.Cryptography.CryptoStream(stIn, desdecrypt, CryptoStreamMode.Read)

        Try
            ' A wrong key or a damaged file fails on padding during ReadToEnd, and the exception
            ' reaches the caller after stIn is closed.
            MAIN.menu_dcdata = (New System.IO.StreamReader(stRead)).ReadToEnd()
        Finally
            stIn.Close()
        End Try

    End Sub

End Module
