Imports System.IO
Imports System
Imports System.Text
Imports System.Security.Cryptography
Imports System.Management

''' <summary>
''' Derives a code from this computer's network adapters and an encrypted serial from that code.
''' </summary>
Public Class Registration

    ''' <summary>
    ''' To create the unique code which is based on the mac addresses of the network adapters.
    ''' </summary>
    ''' <returns>A 20 character unique code for this pc.</returns>
    Public Function GetUniqueMagicKey() As String
        Dim chrCurrent As Char
        Dim strMacAddresses As String
        Dim retStr As String
        Try
            ' Addresses are joined in the order WMI returns them. Adapters without a MacAddress
            ' are skipped, and a failed query is ignored.
            Dim searcher = New ManagementObjectSearcher(
                "SELECT * FROM Win32_NetworkAdapter")
            For Each obj As ManagementObject In searcher.Get()
                Try
                    strMacAddresses = strMacAddresses + obj("MacAddress").ToString()
                Catch
                End Try
            Next
        Catch ex As Exception
        End Try

        retStr = ""

        ' Digits become P to Y (character code + 32), letters are kept, and separators are
        ' dropped. For example, "00:1A" gives "PPQA".
        For Each chrCurrent In strMacAddresses
            If Char.IsDigit(chrCurrent) Then
                retStr = retStr & Chr(Asc(chrCurrent) + 32)
            ElseIf Char.IsLetter(chrCurrent) Then
                retStr = retStr & chrCurrent
            End If
        Next

        ' Short codes are padded with "X", and every code is cut to 20 characters. Two adapters
        ' give 24 characters, so only 8 from the second one count.
        Return retStr.PadRight(21, CChar("X")).Substring(0, 20).ToUpper
    End Function


    ''' <summary>
    ''' To calculate the file's serial. (file's serial mean it will placed in the title bar of main form)
    ''' </summary>
    ''' <param name="a_strUniqueMagicKey">It is an unique code for per pc.</param>
    ''' <param name="a_strEncryptionKey">It is the encrypt key for the file's serial.</param>
    ''' <returns>Return file's serial.</returns>
    Public Function CalculateSerial(ByVal a_strUniqueMagicKey As String, ByVal a_strEncryptionKey As String) As String
        ' The encryption key is hashed into the cipher key and the machine code is the encrypted
        ' text, so changing either one changes the serial.
        Dim objEncryption As EncryptService = New EncryptService
        Return objEncryption.Encrypt(a_strEncryptionKey, a_strUniqueMagicKey)
    End Function

    Private Class EncryptService
        Private arrbytVector As Byte() = New Byte() {&H0, &H0, &H0, &H0, _
                                                     &H0, &H0, &H0, &H0, _
                                                     &H0, &H0, &H0, &H0, _
                                                     &H0, &H0, &H0, &H0}
        ''' <summary>
        ''' This is the highest index, not a length: arrays declared with it hold 16 bytes.
        ''' </summary>
        Private Const c_intKeyLength As Integer = 15

        ''' <summary>
        ''' Keeps hash bytes 0 to 15, giving a 128-bit key. Under ASCII encoding, non-ASCII
        ''' characters in the key become "?" before hashing.
        ''' </summary>
        Private Function CreateKey(ByVal a_strKey As String) As Byte()
            Dim arrbytKey As Byte() = System.Text.Encoding.ASCII.GetBytes(a_strKey)
            Dim objSHA1 As New SHA1CryptoServiceProvider
            Dim arrbytHashKey As Byte() = objSHA1.ComputeHash(arrbytKey)
            Dim arrbytCopyofKey(c_intKeyLength) As Byte

            Dim i As Integer
            For i = 0 To c_intKeyLength
                arrbytCopyofKey(i) = arrbytHashKey(i)
            Next

            Return arrbytCopyofKey
        End Function

        ''' <summary>
        ''' CBC with the default PKCS7 padding, returned as Base64. For example, a 20-character code
        ''' pads to 32 bytes, which gives 44 Base64 characters.
        ''' </summary>
        Public Function Encrypt(ByVal a_strKey As String, ByVal a_strPwd As String) As String
            Dim arrbytKey(c_intKeyLength) As Byte

            arrbytKey = CreateKey(a_strKey)

            Try
                'Declare a new encrytor
                Dim objMStream As New MemoryStream
                Dim objRM As New RijndaelManaged
                objRM.Mode = CipherMode.CBC
                Dim objCStream As New CryptoStream(objMStream, _
                    objRM.CreateEncryptor(arrbytKey, arrbytVector), _
                    CryptoStreamMode.Write)
                'Convert to bytes and write to memory
                'This stream is encrypted
                Dim arrbytPwd As Byte() = _
                    System.Text.Encoding.ASCII.GetBytes(a_strPwd)
                objCStream.Write(arrbytPwd, 0, arrbytPwd.Length)
                ' Must run before ToArray, or the padded last block would be missing from the
                ' result.
                objCStream.FlushFinalBlock()

                Dim arrbytEncryptedBuff As Byte() = objMStream.ToArray()
                objCStream.Close()
                objMStream.Close()

                Return Convert.ToBase64String(arrbytEncryptedBuff)
            Catch ex As Exception
                Throw ex
            End Try
        End Function
    End Class
End Class
