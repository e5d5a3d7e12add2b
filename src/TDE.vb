Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.FileIO
''' <summary>
''' Encrypts or decrypts a file with Triple DES, using a key and IV derived from a password, and
''' reports the outcome in message boxes. CryptFile streams the input through a CryptoStream into
''' the output file, calls MakeKeyAndIV to turn the password into key material, and on success can
''' hand off to dele to remove the source file. Results are also left in shared fields:
''' frmUnlock.clears is 1 when the crypto step fails and 0 when it succeeds, and
''' frmExtensionFile.mode is 0 after encrypting and 1 after decrypting. Encryption and decryption
''' must use the same password for the derived key and IV to match.
''' </summary>
Module TDE
    ' Encrypt or decrypt this file.
    Public Sub CryptFile(ByVal password As String, ByVal in_file As String, ByVal out_file As String, ByVal encrypt As Boolean, ByVal delet As Boolean)
        ' A missing input file ends the call before the output file is created or truncated.
        If Not My.Computer.FileSystem.FileExists(in_file) Then
            MsgBox("File not found" & vbCrLf & in_file, MsgBoxStyle.Critical, "ValvoBex")
            Exit Sub
        End If
        Using in_stream As New System.IO.FileStream(in_file, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Using out_stream As New System.IO.FileStream(out_file, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                ' Make a triple DES service provider.
                Dim des_provider As New TripleDESCryptoServiceProvider

                ' Find a valid key size for this provider.
                Dim key_size_bits As Integer = 0
                ' Scanning downward from 1024 means the first size the provider accepts is the
                ' largest one, which for Triple DES is 192 bits, giving a 24-byte key.
                For i As Integer = 1024 To 1 Step -1
                    If des_provider.ValidKeySize(i) Then

                        key_size_bits = i
                        Exit For
                    End If
                Next i
                Debug.Assert(key_size_bits > 0)

                ' Get the block size for this provider.
                Dim block_size_bits As Integer = des_provider.BlockSize

                ' Generate the key and initialization vector.
                Dim key() As Byte = Nothing
                Dim iv() As Byte = Nothing

                ' Placeholder salt values.
                Dim salt(13) As Byte
                salt(0) = 0
                salt(1) = 0
                salt(2) = 0
                salt(3) = 0
                salt(4) = 0
                salt(5) = 0
                salt(6) = 0
                salt(7) = 0
                salt(8) = 0
                salt(9) = 0
                salt(10) = 0
                salt(11) = 0
                salt(12) = 0
                salt(13) = 0
                ' The salt is built the same way on every call, so one password always derives the
                ' same key and IV, which is what lets a later decrypt undo an earlier encrypt.
                MakeKeyAndIV(password, salt, key_size_bits, block_size_bits, key, iv)

                ' Make an encryptor or decryptor.
                Dim crypto_transform As ICryptoTransform
                If encrypt Then
                    crypto_transform = des_provider.CreateEncryptor(key, iv)
                Else
                    crypto_transform = des_provider.CreateDecryptor(key, iv)
                End If

                Try
                    ' Create the crypto stream.
                    Using crypto_stream As New CryptoStream(out_stream, _
                        crypto_transform, CryptoStreamMode.Write)
                        ' Read in the input file.
                        Const BLOCK_SIZE As Integer = 1024
                        Dim bytes(BLOCK_SIZE) As Byte

                        Do
                            ' Read a block.
                            Dim num_bytes As Integer = _
                                in_stream.Read(bytes, 0, BLOCK_SIZE)
                            ' Read returns 0 only at the end of the input, after which nothing
                            ' more is written.
                            If num_bytes = 0 Then Exit Do

                            ' Write the bytes through the crypto stream.
                            crypto_stream.Write(bytes, 0, num_bytes)
                        Loop
                        ' Close the crypto stream.
                        crypto_stream.Flush()

                        ' Closing writes the final padded block. When decrypting with the wrong
                        ' password, the padding check here usually throws a
                        ' CryptographicException, which is caught below.
                        crypto_stream.Close()

                    End Using

                Catch ex As Exception
                    ' Some error occurred.
                    ' Display the error message box.
                    crypto_transform.Dispose()
                    in_stream.Close()
                    Try
                        ' Closing throws again what could not be written, which ex already holds.
                        out_stream.Close()
                    Catch
                    End Try
                    ' Removes the partial output so that a failed run leaves no half-written file
                    ' behind.
                    If My.Computer.FileSystem.FileExists(out_file) Then
                        My.Computer.FileSystem.DeleteFile(out_file, _
                                                         UIOption.OnlyErrorDialogs, _
                                                         RecycleOption.DeletePermanently)
                    End If

                    ' Any CryptographicException is reported as a wrong password, and other errors
                    ' show their own message.
                    MsgBox(If(TypeOf ex Is CryptographicException, "Wrong Password" & vbCrLf & "Please Enter correct password", ex.Message), MsgBoxStyle.Critical, "ValvoBex")
                    frmUnlock.clears = 1
                    ' Leaving here skips both the deletion of the input and the success messages.
                    Exit Sub
                End Try

                ' Finish up.
                crypto_transform.Dispose()
                in_stream.Close()
                out_stream.Close()
                frmUnlock.clears = 0
            End Using

        End Using
        ' When delet is set, the messages and the mode value come from dele instead, and the
        ' source is removed only if the output exists.
        If delet = True Then
            dele(in_file, out_file, encrypt)
        Else
            If encrypt Then
                MsgBox("Your file has been Locked", MsgBoxStyle.Information, "ValvoBex")
                frmExtensionFile.mode = 0
            Else
                frmExtensionFile.mode = 1
                MsgBox("Your file has been Unlocked", 64, "ValvoBex")
            End If

        End If

    End Sub
    ''' <summary>
    ''' Deletes in_file permanently, bypassing the recycle bin, but only when out_file exists. If it
    ''' does not, nothing is shown and the source is kept. It sets frmExtensionFile.mode the same
    ''' way CryptFile does.
    ''' </summary>
    Public Sub dele(ByVal in_file As String, ByVal out_file As String, ByVal encrypt As Boolean)
        If My.Computer.FileSystem.FileExists(out_file) Then
            If encrypt = True Then
                MsgBox("Your file has been Locked", MsgBoxStyle.Information, "Zenranor Data Encrptor")
                frmExtensionFile.mode = 0
            Else
                frmExtensionFile.mode = 1
                MsgBox("Your file has been UnLocked", MsgBoxStyle.Information, "Zenranor Data Encrptor")
            End If


            My.Computer.FileSystem.DeleteFile(in_file, _
            UIOption.OnlyErrorDialogs, _
            RecycleOption.DeletePermanently)
        Else



        End If


    End Sub
    ' Use the password to generate a key and IV from the salt.
    Private Sub MakeKeyAndIV( _
        ByVal password As String, _
        ByVal salt() As Byte, _
        ByVal key_size_bits As Integer, _
        ByVal block_size_bits As Integer, _
        ByRef key() As Byte, _
        ByRef iv() As Byte)
        ' Uses PBKDF2 with 1000 iterations. The derived byte stream continues across GetBytes
        ' calls, so the key takes the first bytes and the IV the next ones, and this order must
        ' stay the same for decryption to work.
        Dim pbkdf2 As New Rfc2898DeriveBytes(password, salt, 1000)
        ' 192 \ 8 gives 24 key bytes, and the IV then takes 64 \ 8 = 8 bytes.
        key = pbkdf2.GetBytes(key_size_bits \ 8)
        iv = pbkdf2.GetBytes(block_size_bits \ 8)
    End Sub
End Module
