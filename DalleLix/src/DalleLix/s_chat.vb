Namespace DalleLix
''' <summary>
''' Secure Private Chat: what is typed into innBox comes out encrypted with key in outBox,
''' ready to copy and send over any channel; a partner's message pasted into outBox comes
''' back as plain text in innBox. AES-256-CBC with HMAC-SHA256, both keys drawn from key
''' and a fresh salt by Rfc2898DeriveBytes; salt and IV come from the system's random
''' generator mixed with the seeds. A message reads "[[DalleLix-chat:" Base64 "]]".
''' </summary>
Public Class s_chat
    Public key As String
    Public rr, seed1, seed2, seed3 As Double

    Private Const chatHead As String = "[[DalleLix-chat:"
    Private Const chatTail As String = "]]"

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub encryptButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles encryptButton.Click
        If innBox.Text = "" Then
            Me.Text = "Secure Private Chat - please type your message on the left."
            Exit Sub
        End If
        outBox.Text = encryptMessage(innBox.Text)
        outBox.Focus()
        outBox.SelectAll()
        Me.Text = "Secure Private Chat - encrypted: copy it and send it to your partner."
    End Sub

    Private Sub decryptButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles decryptButton.Click
        Dim plain As String
        plain = decryptMessage(outBox.Text)
        If plain Is Nothing Then
            Beep()
            MsgBox(Me.Text, MsgBoxStyle.Critical, "Secure Private Chat")
        Else
            innBox.Text = plain
        End If
    End Sub

    ''' <summary>
    ''' Encrypts plain with key; each message gets its own salt and IV.
    ''' </summary>
    Public Function encryptMessage(ByVal plain As String) As String
        Dim salt(15) As Byte, iv(15) As Byte, rb(31) As Byte
        Dim mix As New System.IO.MemoryStream
        Dim rng As New RNGCryptoServiceProvider
        rng.GetBytes(rb)
        mix.Write(rb, 0, 32)
        For Each d As Double In New Double() {rr, seed1, seed2, seed3, Now.Ticks}
            mix.Write(BitConverter.GetBytes(d), 0, 8)
        Next
        Dim h() As Byte = SHA256.Create().ComputeHash(mix.ToArray())
        Array.Copy(h, 0, salt, 0, 16)
        Array.Copy(h, 16, iv, 0, 16)
        ' the seeds move on with every message
        seed1 = seed1 + h(0) + 1
        seed2 = seed2 + h(1) + 1
        seed3 = seed3 + h(2) + 1

        Dim aesKey() As Byte = Nothing, macKey() As Byte = Nothing
        deriveKeys(salt, aesKey, macKey)

        Dim cr As Aes = Aes.Create()
        cr.Mode = CipherMode.CBC
        cr.Padding = PaddingMode.PKCS7
        Dim data() As Byte = Encoding.UTF8.GetBytes(plain)
        Dim cipher() As Byte = cr.CreateEncryptor(aesKey, iv).TransformFinalBlock(data, 0, data.Length)

        Dim msg(32 + cipher.Length + 31) As Byte
        Array.Copy(salt, 0, msg, 0, 16)
        Array.Copy(iv, 0, msg, 16, 16)
        Array.Copy(cipher, 0, msg, 32, cipher.Length)
        Dim mac() As Byte = New HMACSHA256(macKey).ComputeHash(msg, 0, 32 + cipher.Length)
        Array.Copy(mac, 0, msg, 32 + cipher.Length, 32)

        encryptMessage = chatHead & Convert.ToBase64String(msg) & chatTail
    End Function

    ''' <summary>
    ''' Gives the plain text of a chat message made with key, or Nothing with the reason in
    ''' Me.Text.
    ''' </summary>
    Public Function decryptMessage(ByVal cipherText As String) As String
        decryptMessage = Nothing
        Dim a, b As Integer
        Dim msg() As Byte
        a = InStr(cipherText, chatHead)
        If a > 0 Then b = InStr(a + Len(chatHead), cipherText, chatTail)
        If a = 0 Or b = 0 Then
            Me.Text = "This is no Secure Private Chat message."
            Exit Function
        End If
        ' line breaks or spaces that the channel put in are dropped
        Dim b64 As String = Mid(cipherText, a + Len(chatHead), b - a - Len(chatHead))
        b64 = Replace(Replace(Replace(Replace(b64, vbCr, ""), vbLf, ""), " ", ""), vbTab, "")
        Try
            msg = Convert.FromBase64String(b64)
        Catch ex As FormatException
            msg = Nothing
        End Try
        If msg Is Nothing OrElse msg.Length < 80 OrElse (msg.Length - 64) Mod 16 <> 0 Then
            Me.Text = "This Secure Private Chat message is damaged or incomplete."
            Exit Function
        End If

        Dim n As Integer = msg.Length - 64
        Dim salt(15) As Byte, iv(15) As Byte, cipher(n - 1) As Byte
        Array.Copy(msg, 0, salt, 0, 16)
        Array.Copy(msg, 16, iv, 0, 16)
        Array.Copy(msg, 32, cipher, 0, n)

        Dim aesKey() As Byte = Nothing, macKey() As Byte = Nothing
        deriveKeys(salt, aesKey, macKey)
        Dim mac() As Byte = New HMACSHA256(macKey).ComputeHash(msg, 0, 32 + n)
        Dim diff As Integer = 0
        For i As Integer = 0 To 31
            diff = diff Or (mac(i) Xor msg(32 + n + i))
        Next
        If diff <> 0 Then
            Me.Text = "This message was not made with your key (or it was changed on its way)."
            Exit Function
        End If

        Dim cr As Aes = Aes.Create()
        cr.Mode = CipherMode.CBC
        cr.Padding = PaddingMode.PKCS7
        Dim data() As Byte = cr.CreateDecryptor(aesKey, iv).TransformFinalBlock(cipher, 0, n)
        decryptMessage = Encoding.UTF8.GetString(data)
        Me.Text = "Secure Private Chat - message decrypted."
    End Function

    ''' <summary>
    ''' 32 bytes AES key and 32 bytes HMAC key from key and salt.
    ''' </summary>
    Private Sub deriveKeys(ByVal salt() As Byte, ByRef aesKey() As Byte, ByRef macKey() As Byte)
        Dim kdf As New Rfc2898DeriveBytes(key, salt, 10000)
        aesKey = kdf.GetBytes(32)
        macKey = kdf.GetBytes(32)
    End Sub

End Class
End Namespace
