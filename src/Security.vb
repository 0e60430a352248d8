Imports System.IO
Imports System.Management
Imports System.Security.Cryptography

Public Class Security

    ''' <summary>
    ''' Shared by EncryptString and DecryptString, so both use the one key and IV set in the shared
    ''' constructor; text encrypted here decrypts only with those same settings.
    ''' </summary>
    Private Shared clientDESCryptoServiceProvider As New TripleDESCryptoServiceProvider

#Region "Shared Constructor"

    ''' <summary>
    ''' Runs once, before the first use of any shared member, so the provider already holds a
    ''' 16-byte key and an 8-byte IV when either method creates a transform.
    ''' </summary>
    Shared Sub New()
        With clientDESCryptoServiceProvider
            .Key = New Byte() _
                {&H1, &H2, &H3, &H4, _
                 &H5, &H6, &H7, &H8, _
                 &H9, &HA, &HB, &HC, _
                 &HD, &HE, &HF, &H10}
            .IV = New Byte() _
                {&H1, &H2, &H3, &H4, _
                 &H5, &H6, &H7, &H8}
        End With
    End Sub

#End Region ' Shared Constructor

#Region "Not Shared Methods"

    ''' <summary>
    ''' Reads the volume serial of drive C through WMI and appends it to the prefix; any failure,
    ''' such as no drive C or a WMI error, returns an empty string instead.
    ''' </summary>
    Friend Function GetSerialNumber(ByVal strPrefix As String) As String
        Try
            Dim disk As New ManagementObject _
                ("Win32_LogicalDisk.DeviceID=""C:""")
            Dim diskProperty As PropertyData
            diskProperty = disk.Properties("VolumeSerialNumber")
            Return strPrefix & diskProperty.Value.ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function

#End Region ' Not Shared Methods

#Region "Shared Methods"

    Friend Shared Function EncryptString _
        (ByVal AString As String) As String
        ' Empty input comes back unchanged, and DecryptString does the same, so an empty string
        ' round-trips as empty.
        If AString = String.Empty Then Return AString

        Dim encryptor As ICryptoTransform
        encryptor = clientDESCryptoServiceProvider.CreateEncryptor

        Using memoryStream As New MemoryStream
            Using cryptoStream As New CryptoStream(memoryStream, _
                encryptor, CryptoStreamMode.Write)
                Using streamWriter As New StreamWriter(cryptoStream)
                    streamWriter.Write(AString)
                    ' The writer must flush its characters into the crypto stream, and
                    ' FlushFinalBlock must pad and write the last block, before the memory stream
                    ' holds the whole ciphertext.
                    streamWriter.Flush()
                    cryptoStream.FlushFinalBlock()
                    ' Rewinds so the read starts at the first encrypted byte.
                    memoryStream.Position = 0
                    Dim encryptedBytes(CInt(memoryStream.Length)) _
                        As Byte
                    memoryStream.Read(encryptedBytes, 0, _
                        CInt(memoryStream.Length))
                    ' Base64 turns the binary ciphertext into plain text that can be stored or
                    ' passed as a string.
                    Return Convert.ToBase64String(encryptedBytes)
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reverses EncryptString; bad Base64, a wrong key or bad padding throws inside the Try, so the
    ''' caller gets an empty string.
    ''' </summary>
    Friend Shared Function DecryptString _
        (ByVal AString As String) As String
        Try
            If AString = String.Empty Then Return AString

            Dim encryptedBytes() As Byte = Convert.FromBase64String(AString)

            Using memoryStream As New MemoryStream
                ' The decryptor writes in Write mode, so the plaintext collects in the memory
                ' stream.
                Using cryptoStream As _
                    New CryptoStream(memoryStream, _
                    clientDESCryptoServiceProvider.CreateDecryptor, _
                    CryptoStreamMode.Write)
                    cryptoStream.Write(encryptedBytes, _
                        0, encryptedBytes.Length - 1)
                    ' Strips the padding from the final block and throws if the padding doesn't
                    ' check out.
                    cryptoStream.FlushFinalBlock()
                    memoryStream.Position = 0
                    Dim totalBytes As Integer = CInt(memoryStream.Length)
                    encryptedBytes = _
                        New Byte(totalBytes - 1) {}
                    memoryStream.Read(encryptedBytes, 0, _
                        totalBytes)

                    Dim clearTextString As String
                    Dim i As Integer
                    For i = 0 To totalBytes - 1
                        clearTextString += _
                            Chr(encryptedBytes(i))
                    Next
                    Return clearTextString
                End Using
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function

#End Region ' Shared Methods

    Friend Sub CreateKey()
        Randomize()
        Dim By As Integer
        For By = 1 To 16
        Next

        For By = 1 To 8
        Next
    End Sub

End Class
