Imports System.Globalization

''' <summary>
''' Checks round trips and edge cases of Utility's two string ciphers, and the culture that
''' InitCulture installs.
''' </summary>
Public Class UtilityTests

    <Fact>
    Public Sub EncryptMD5_RoundTripsAndDecryptMD5_TakesItsErrorBranches()
        Dim cls As New Utility
        Dim first As String = cls.EncryptMD5("Registration Warning", "pass phrase")
        Dim second As String = cls.EncryptMD5("Protect.lic", "pass phrase")

        Assert.Equal("Registration Warning", cls.DecryptMD5(first, "pass phrase"))
        Assert.Equal("Protect.lic", cls.DecryptMD5(second, "pass phrase"))

        Dim notBase64 As String = cls.DecryptMD5("not base64!", "pass phrase")
        Dim wrongPassphrase As String = cls.DecryptMD5(first, "another phrase")
        ' Text that isn't Base64 and a wrong passphrase give different results, and the wrong
        ' passphrase doesn't give back the plaintext.
        Assert.NotEqual(notBase64, wrongPassphrase)
        Assert.DoesNotContain("Registration Warning", wrongPassphrase)
    End Sub

    <Fact>
    Public Sub Encrypt_Encoding_RoundTripsWithShortAndLongKeys()
        Dim cls As New Utility

        Assert.Equal("due 25/12", cls.Decrypt_Encoding(cls.Encrypt_Encoding("due 25/12", "abc"), "abc"))
        Assert.Equal("due 25/12", cls.Decrypt_Encoding(cls.Encrypt_Encoding("due 25/12", "a key longer than eight"), "a key longer than eight"))
        ' Keys act as if padded with spaces and cut at eight characters: "abc" works as "abc
        ' ", and "a key longer than eight" works as "a key lo".
        Assert.Equal(cls.Encrypt_Encoding("due 25/12", "abc     "), cls.Encrypt_Encoding("due 25/12", "abc"))
        Assert.Equal(cls.Encrypt_Encoding("due 25/12", "a key lo"), cls.Encrypt_Encoding("due 25/12", "a key longer than eight"))
        Assert.Equal(String.Empty, cls.Encrypt_Encoding(String.Empty, "abc"))
        Assert.Equal(String.Empty, cls.Decrypt_Encoding(String.Empty, "abc"))
        ' Text that isn't Base64 doesn't come back unchanged.
        Assert.NotEqual("not base64!", cls.Decrypt_Encoding("not base64!", "abc"))
    End Sub

    <Fact>
    Public Sub InitCulture_SetsSpanishSeparatorsAndTimePattern()
        Dim cls As New Utility
        cls.InitCulture()

        ' Application.CurrentCulture is the calling thread's culture, so InitCulture's change
        ' stays in effect for any later code on this thread.
        Dim culture As CultureInfo = Application.CurrentCulture
        Assert.Equal("es-ES", culture.Name)
        Assert.Equal(",", culture.NumberFormat.CurrencyDecimalSeparator)
        Assert.Equal(".", culture.NumberFormat.CurrencyGroupSeparator)
        Assert.Equal(",", culture.NumberFormat.NumberDecimalSeparator)
        Assert.Equal(".", culture.NumberFormat.NumberGroupSeparator)
        ' The short time pattern is 24-hour with seconds, for example 17:05:09.
        Assert.Equal("HH:mm:ss", culture.DateTimeFormat.ShortTimePattern)

        ' The dialog converts the due date as dd/MM/yyyy text by the current culture.
        Assert.Equal(New Date(2030, 12, 25), CDate("25/12/2030"))
    End Sub

End Class
