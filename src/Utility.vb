Imports System.Security
Imports System.Security.Cryptography
Imports System.Text
Imports System.Globalization


''' <summary>
''' Holds two matching encrypt/decrypt pairs and a culture setup. A decrypt only recovers the text
''' when it gets the same key string that its paired encrypt used.
''' </summary>
Public Class Utility

#Region "codigo Encryption/Decryption"

#Region "Properties"


    ''' <summary>
    ''' Each Encrypt_Encoding or Decrypt_Encoding call replaces this with a new DES provider.
    ''' GetLegalKey reads it, so GetLegalKey needs one of those calls to run first, or it fails on
    ''' Nothing.
    ''' </summary>
    Private mobjCryptoService As SymmetricAlgorithm
    Private objEncrypter_Encoding As ICryptoTransform
    Private objDecrypter_Encoding As ICryptoTransform
    ''' <summary>
    ''' One instance is shared by EncryptMD5 and DecryptMD5. Each call sets its Key and Mode again
    ''' before use.
    ''' </summary>
    Private ltdesCSP As TripleDESCryptoServiceProvider = New TripleDESCryptoServiceProvider
    Private md5 As MD5CryptoServiceProvider = New MD5CryptoServiceProvider


#End Region
#Region "Encrypt - Decrypt"


    Public Function EncryptMD5(ByVal str As String, ByVal key As String)
        ' The 16-byte MD5 digest of the key string is a legal two-key TripleDES key length, so a
        ' key string of any length gives a usable key.
        ltdesCSP.Key = MD5Hash(key)
        ltdesCSP.Mode = CipherMode.ECB
        ' The text is encoded as UTF-16, so DecryptMD5 must decode with UTF-16 too.
        Dim utf8Str() As Byte = UnicodeEncoding.Unicode.GetBytes(str)
        Return Convert.ToBase64String(ltdesCSP.CreateEncryptor().TransformFinalBlock(utf8Str, 0, utf8Str.Length))
    End Function

    Public Function DecryptMD5(ByVal str As String, ByVal key As String)
        Dim result As String
        Try
            ltdesCSP.Key = MD5Hash(key)
            ltdesCSP.Mode = CipherMode.ECB
            Dim utf8Str() As Byte
            Try
                utf8Str = System.Convert.FromBase64String(str)
            Catch inEx As Exception
                ' Input that is not valid Base64 returns this value instead of throwing.
                Return ResourceStrings.ai(-1625485360)
            End Try
            ' A wrong key or damaged data usually fails while the padding is removed, and the
            ' outer handler catches that failure.
            result = UnicodeEncoding.Unicode.GetString(ltdesCSP.CreateDecryptor().TransformFinalBlock(utf8Str, 0, utf8Str.Length))
        Catch ex As Exception
            Return ResourceStrings.ai(-1625485336)
        End Try
        Return result
    End Function

    Public Function MD5Hash(ByVal value As String) As Byte()
        ' The digest is taken over the UTF-16 bytes of the value, because ASCIIEncoding.Unicode is
        ' the inherited Encoding.Unicode.
        Return md5.ComputeHash(ASCIIEncoding.Unicode.GetBytes(value))
    End Function

    Public Function Encrypt_Encoding(ByVal str As String, ByVal str_key As String) As String
        'DES  
        mobjCryptoService = New DESCryptoServiceProvider
        Dim lbKey() As Byte = GetLegalKey(str_key)
        mobjCryptoService.Key = lbKey
        mobjCryptoService.Mode = CipherMode.ECB
        objEncrypter_Encoding = mobjCryptoService.CreateEncryptor
        Try
            ' An empty input skips encryption and comes back unchanged from the last line. A
            ' Nothing input throws here and is caught by the outer handler.
            If str.Length > 0 Then
                Dim byteIn() As Byte
                Try
                    byteIn = UTF8Encoding.UTF8.GetBytes(str)
                Catch inEx As Exception
                    Return ResourceStrings.ai(-1625485360)
                End Try
                ' The UTF-8 input and this Base64 output pair with the Base64 decode and UTF-8
                ' decode in Decrypt_Encoding.
                Return System.Convert.ToBase64String(objEncrypter_Encoding.TransformFinalBlock(byteIn, 0, byteIn.Length))
            End If
        Catch ex As Exception
            Return ResourceStrings.ai(-1625485336)
        End Try
        Return str
    End Function

    Public Function Decrypt_Encoding(ByVal str As String, ByVal str_key As String) As String
        'des  
        mobjCryptoService = New DESCryptoServiceProvider
        Dim lbKey() As Byte = GetLegalKey(str_key)
        mobjCryptoService.Key = lbKey
        mobjCryptoService.Mode = CipherMode.ECB
        objDecrypter_Encoding = mobjCryptoService.CreateDecryptor
        Try
            If str.Length > 0 Then
                Dim byteIn() As Byte
                Try
                    byteIn = System.Convert.FromBase64String(str)
                Catch inEx As Exception
                    Return ResourceStrings.ai(-1625485360)
                End Try
                Return UTF8Encoding.UTF8.GetString(objDecrypter_Encoding.TransformFinalBlock(byteIn, 0, byteIn.Length))
            End If
        Catch ex As Exception
            Return ResourceStrings.ai(-1625485336)
        End Try
        Return str
    End Function

    ''' <summary>
    ''' The key string is fitted to the provider's first legal size range. For DES that range is
    ''' fixed at 64 bits, with SkipSize 0.
    ''' </summary>
    Public Function GetLegalKey(ByVal Key As String) As Byte()
        Dim sTemp As String = Key
        If mobjCryptoService.LegalKeySizes.Length > 0 Then
            Dim lessSize As Int32 = mobjCryptoService.LegalKeySizes(0).MinSize
            Dim moreSize As Int32 = mobjCryptoService.LegalKeySizes(0).MaxSize
            ' For example, a 10-character key is 80 bits, which is more than 64, so only its first
            ' 8 characters are kept.
            If sTemp.Length * 8 > moreSize Then
                sTemp = sTemp.Substring(0, CType(moreSize / 8, Int32))
            Else
                If sTemp.Length * 8 < lessSize Then
                    Dim SizeStep As Int32 = mobjCryptoService.LegalKeySizes(0).SkipSize
                    If SizeStep = 0 Then
                        ' For example, the key "abc" is 24 bits, which is less than 64, so it is
                        ' padded with spaces to 8 characters.
                        sTemp = sTemp.PadRight(CType(lessSize / 8, Int32), " ")
                    Else
                        While sTemp.Length * 8 > lessSize
                            lessSize = lessSize + SizeStep
                            sTemp = sTemp.PadRight(CType(lessSize / 8, Int32), " ")
                        End While
                    End If
                End If
            End If
            ' Each key character becomes one ASCII byte, and any character outside ASCII becomes
            ' "?". So 8 characters give a 64-bit key.
            Return ASCIIEncoding.ASCII.GetBytes(sTemp)
        End If
        Return Nothing
    End Function

#End Region
#End Region

    Public Sub InitCulture()
        ' A culture built with new CultureInfo can be changed, which the separator and pattern
        ' settings below depend on.
        System.Windows.Forms.Application.CurrentCulture = New CultureInfo("es-ES")
        ' With these separators, 1234.5 formatted with "N2" gives "1.234,50".
        System.Windows.Forms.Application.CurrentCulture.NumberFormat.CurrencyDecimalSeparator = ","
        System.Windows.Forms.Application.CurrentCulture.NumberFormat.CurrencyGroupSeparator = "."
        System.Windows.Forms.Application.CurrentCulture.NumberFormat.NumberDecimalSeparator = ","
        System.Windows.Forms.Application.CurrentCulture.NumberFormat.NumberGroupSeparator = "."
        ' Short times use a 24-hour clock with seconds, so 3:05 PM shows as 15:05:00.
        System.Windows.Forms.Application.CurrentCulture.DateTimeFormat.ShortTimePattern = "HH:mm:ss"
        ' Mono's Application.CurrentCulture does not set the thread's culture, which the date and
        ' number conversions read; on Windows this line changes nothing.
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Windows.Forms.Application.CurrentCulture

    End Sub

End Class
