' Shared helpers that hash files and text into lowercase hex digests, turn a picked colour into an
' HTML-style hex string, encrypt and decrypt strings with Rijndael, append debug log lines and
' derive a machine identifier. The hash helpers use a mode number from 0 to 4 for MD5, SHA-1,
' SHA-256, SHA-384 and SHA-512. They report failure by showing a message box and returning "-1"
' instead of throwing. EncryptString and DecryptString share one format: Base64 of a 16-byte IV
' followed by the ciphertext, with the same MD5 key derivation on both sides. GetPcUID caches its
' raw identifier in Vars.PcUid and hashes it through ComputeHashofText.
Imports System.Drawing
Imports System.Math
Imports System.Windows
Imports System.Security.Cryptography
Imports System.Text
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Public Class AddIn

    ''' <summary>
    ''' The file is read through a stream with an 8192-byte buffer and hashed in a single
    ''' ComputeHash call, so it is never loaded into memory whole.
    ''' </summary>
    Public Shared Function ComputeHashofFile(ByVal FilePath As String, ByVal HashMode As Byte) As String

        Dim fs As FileStream = Nothing
        Try
            Dim bHash() As Byte
            Dim HashString As String = ""
            Dim Hash As String = ""

            ' FileShare.Read lets other readers share the file, but opening fails if another
            ' handle already has it open for writing; that exception lands in the Catch below.
            fs = New FileStream(FilePath, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)

            Select Case HashMode
                Case 0
                    Dim makehash As New MD5CryptoServiceProvider
                    bHash = makehash.ComputeHash(fs)
                Case 1
                    Dim makehash As New SHA1Managed
                    bHash = makehash.ComputeHash(fs)
                Case 2
                    Dim makehash As New SHA256Managed
                    bHash = makehash.ComputeHash(fs)
                Case 3
                    Dim makehash As New SHA384Managed
                    bHash = makehash.ComputeHash(fs)
                Case 4
                    Dim makehash As New SHA512Managed
                    bHash = makehash.ComputeHash(fs)
                Case Else
                    ' The stream is closed here because this early return skips the Close after
                    ' the Select.
                    fs.Close()
                    MsgBox("Kein Hashmode angegeben!", MsgBoxStyle.Critical)
                    Return "-1"
            End Select

            fs.Close()

            ' Hex drops leading zeros, so one-digit bytes are padded. For example, byte 10 gives
            ' "A", which becomes "0A" and then "0a" after LCase. The output is always twice the
            ' digest length, such as 32 characters for MD5.
            For i As Integer = 0 To bHash.Length - 1
                Hash = Hex(bHash(i))
                If Len(Hash) = 1 Then Hash = "0" & Hash
                HashString &= Hash
            Next

            Return LCase(HashString)

        Catch ex As Exception
            ' fs is still Nothing when the FileStream constructor itself threw, hence the check.
            If fs IsNot Nothing Then fs.Close()
            MsgBox("Bei der Generierung der MD5-Checksum ist ein Fehler aufegtreten:" & vbCrLf & vbCrLf & ex.ToString, MsgBoxStyle.Critical)
            Return "-1"
        End Try

    End Function

    ''' <summary>
    ''' Text is hashed as ASCII bytes, where every non-ASCII character becomes '?', so strings
    ''' differing only in such characters give the same digest.
    ''' </summary>
    Public Shared Function ComputeHashofText(ByVal Text As String, ByVal HashMode As Byte) As String

        Try
            Dim bHash() As Byte

            Dim HashString As String = ""
            Dim Hash As String = ""

            Select Case HashMode
                Case 0
                    Dim makehash As New MD5CryptoServiceProvider
                    bHash = makehash.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(Text))
                Case 1
                    Dim makehash As New SHA1Managed
                    bHash = makehash.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(Text))
                Case 2
                    Dim makehash As New SHA256Managed
                    bHash = makehash.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(Text))
                Case 3
                    Dim makehash As New SHA384Managed
                    bHash = makehash.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(Text))
                Case 4
                    Dim makehash As New SHA512Managed
                    bHash = makehash.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(Text))
                Case Else
                    MsgBox("Kein Hashmode angegeben!", MsgBoxStyle.Critical)
                    Return "-1"
            End Select

            ' Uses the same zero padding as the file hash; mode 4 (SHA-512) yields 128 hex
            ' characters.
            For i As Integer = 0 To bHash.Length - 1
                Hash = Hex(bHash(i))
                If Len(Hash) = 1 Then Hash = "0" & Hash
                HashString &= Hash
            Next
            Return LCase(HashString)

        Catch ex As Exception
            MsgBox("Bei der Generierung der MD5-Checksum ist ein Fehler aufegtreten:" & vbCrLf & vbCrLf & ex.ToString, MsgBoxStyle.Critical)
            Return "-1"
        End Try

    End Function

    Public Shared Function ChooseColortoHex() As String
        Dim CD As New ColorDialog
        ' A cancelled dialog gives Nothing, so the caller can tell it from a chosen colour.
        If CD.ShowDialog() <> DialogResult.OK Then Return Nothing

        ' Each channel is padded to two uppercase digits. For example, R=255, G=8, B=0 gives
        ' "#FF0800".
        Dim BlueHex As String = Hex(CD.Color.B)
        If BlueHex = "0" Then BlueHex = "00"
        If BlueHex.Length < 2 Then BlueHex = "0" & BlueHex

        Dim GreenHex As String = Hex(CD.Color.G)
        If GreenHex = "0" Then GreenHex = "00"
        If GreenHex.Length < 2 Then GreenHex = "0" & GreenHex

        Dim RedHex As String = Hex(CD.Color.R)
        If RedHex = "0" Then RedHex = "00"
        If RedHex.Length < 2 Then RedHex = "0" & RedHex

        Return "#" & RedHex & GreenHex & BlueHex
    End Function


    ''' <summary>
    ''' A fresh random IV is generated on each call, so encrypting the same text twice gives
    ''' different output. With no declared return type, the function returns an Object holding the
    ''' Base64 string.
    ''' </summary>
    Public Shared Function EncryptString(ByVal EncryptKey As String, ByVal PlainText As String)
        'Rijndael-Verschlüsselungsalgo
        Dim RM As New RijndaelManaged

        'Zu verschlüsselnden Key per MD5 generieren!
        Dim oMD5 As New MD5CryptoServiceProvider
        ' The MD5 digest is 16 bytes, so the Rijndael key is 128 bits. DecryptString derives the
        ' key the same way, and both must stay in step.
        Dim EncKey() As Byte = oMD5.ComputeHash(Encoding.UTF8.GetBytes(EncryptKey))
        oMD5.Clear()

        'Key setzen
        RM.Key = EncKey

        'Neuen Zufalls-IV
        RM.GenerateIV()

        'IV kopieren, da dieser dann beim Verschlüsseln überschrieben wird
        Dim IV() As Byte = RM.IV

        '... und in Aray schreiben!
        Dim ms As New MemoryStream

        ' The IV goes out unencrypted ahead of the ciphertext, giving the layout IV(16) +
        ' ciphertext. DecryptString reads its first 16 bytes back as the IV.
        ms.Write(IV, 0, IV.Length)

        'Verschlüsseln vorbereiten
        Dim csEncrypt As New CryptoStream(ms, RM.CreateEncryptor, CryptoStreamMode.Write)
        ' The plain text is UTF-8 encoded. FlushFinalBlock writes the last padded block, so the
        ' ciphertext after the IV is a multiple of 16 bytes.
        Dim Data() As Byte = Encoding.UTF8.GetBytes(PlainText)

        csEncrypt.Write(Data, 0, Data.Length)
        csEncrypt.FlushFinalBlock()

        'Text verschlüsseln und als Base64 zurückgeben
        Return Convert.ToBase64String(ms.ToArray)
    End Function

    ''' <summary>
    ''' Reverses EncryptString: it decodes the Base64, reads the first 16 bytes as the IV and
    ''' decrypts the rest. A wrong key or corrupted input surfaces as an exception to the caller,
    ''' since nothing here catches it.
    ''' </summary>
    Public Shared Function DecryptString(ByVal EncryptKey As String, ByVal EncryptedString As String)

        'Rijdael-Entschlüsselungsalgo
        Dim RM As New RijndaelManaged

        'IV-Größe
        Dim IVSize As Integer = 16

        'Zu entschlüsselnden Key per MD5 generieren!
        Dim oMD5 As New MD5CryptoServiceProvider
        Dim EncKey() As Byte = oMD5.ComputeHash(Encoding.UTF8.GetBytes(EncryptKey))
        oMD5.Clear()

        'Base64-Daten gleich entschlüsseln!
        Dim Data() As Byte = Convert.FromBase64String(EncryptedString)

        'Memory Stream und IV auslesen!
        Dim ms As New MemoryStream(Data)
        ' IV(15) declares indices 0 to 15, which is 16 bytes and matches IVSize.
        Dim IV(15) As Byte
        ms.Read(IV, 0, IVSize)

        RM.IV = IV
        RM.Key = EncKey

        Dim CS As New CryptoStream(ms, RM.CreateDecryptor, CryptoStreamMode.Read)
        ' The buffer is sized from the data length minus the IV, which is at least the plaintext
        ' length once padding is stripped. Only the DecedSize bytes that CS.Read reports are
        ' decoded, so the leftover zeros never reach the string.
        Dim DecedBytes(ms.Length - IVSize) As Byte
        Dim DecedSize As Integer = CS.Read(DecedBytes, 0, DecedBytes.Length)

        DecryptString = Encoding.UTF8.GetString(DecedBytes, 0, DecedSize)
    End Function

    Public Shared Sub WriteLog(ByVal Msg As String)

        Try
            ' Writes only when debug logging or beta mode is on. Each entry holds the time,
            ' Vars.AppVersInfo and the message, followed by a blank line, and is appended to
            ' w2b.log in Vars.AppDataPath.
            If Vars.DebugLog = True Or Vars.IsBeta = True Then
                ' Assigning a DateTime to a String formats it with the current culture.
                Dim LogText As String = DateTime.Now
                File.AppendAllText(Vars.AppDataPath & "\w2b.log", LogText & " - " & Vars.AppVersInfo & "   " & Msg & vbCrLf & vbCrLf)
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Schreiben der Logdatei!" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' salt is untyped and appended after the raw identifier before hashing, so different salts
    ''' give different IDs for the same machine.
    ''' </summary>
    Public Shared Function GetPcUID(salt)

        Dim sUID As String = Nothing

        ' Once Vars.PcUid holds a value, the hardware queries are skipped and later calls only
        ' rehash with the new salt.
        If Vars.PcUid <> Nothing Then
            sUID = Vars.PcUid
        Else
            Dim cInfo As New ComputerInfo

            Dim uCpu As String = cInfo.GetProcessorId()
            Dim uHdd As String = cInfo.GetVolumeSerial("C")
            Dim uMoBo As String = cInfo.GetMotherBoardID()

            ' Combines the processor, motherboard and drive C volume values in a fixed repeated
            ' order; changing this order changes every ID derived from it.
            sUID = uCpu & uMoBo & uCpu & uHdd & uMoBo & uCpu & uHdd & uMoBo

            Vars.PcUid = sUID
        End If

        ' Mode 4 selects SHA-512, so the result is 128 lowercase hex characters, or "-1" if
        ' hashing fails.
        Return ComputeHashofText(sUID & salt, 4)

    End Function

End Class
