' On load the form downloads a version file into the user's local application data folder, keeps
' only its digits and compares them with the version shown on the form. When the two match the
' window opens; otherwise two update messages are shown. A button hashes a file the user picks
' with MD5 and looks the hash up in a list shipped beside the program; a hit is reported as
' infected. The close handlers remove the downloaded file and its folders.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text


Public Class Form1

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The environment variable overrides the address; when it is unset, If falls back to the
        ' built-in one.
        Dim updateUrl As String = If(Environment.GetEnvironmentVariable("NANOPROTECT_UPDATE_URL"), "https://updates.example/app/ver.txt")
        Try
            ' Any earlier copy is deleted before downloading, and both branches fetch the same
            ' address to the same path.
            If File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\NanoProtect\temp\ver.txt") Then
                File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\NanoProtect\temp\ver.txt")
                My.Computer.Network.DownloadFile(updateUrl, Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\NanoProtect\temp\ver.txt")
            Else
                My.Computer.Network.DownloadFile(updateUrl, Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\NanoProtect\temp\ver.txt")
            End If
        Catch ex As Net.WebException
            ' Without the version file there is nothing to compare, so the window opens as it is.
            Return
        End Try
        Dim filePath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\NanoProtect\temp\ver.txt"
        Dim fileContent As String = File.ReadAllText(filePath)
        ' Every non-digit character is dropped, so a file reading "v1.2.3" gives "123". The
        ' comparison below is therefore between text, not numbers, and "0123" differs from "123".
        Dim numbers As String = New String(fileContent.Where(Function(c) Char.IsDigit(c)).ToArray())
        ver.Text = numbers
        If myver.Text <> ver.Text Then
            ' When the versions differ, only these two messages are shown and Show is not called
            ' here.
            MsgBox("Une mise a jour a été trouver !", MsgBoxStyle.Critical, "Mise a jour")
            MsgBox("le programme de mise a jour va s'éxecuter.", MsgBoxStyle.Exclamation, "Mise a jour")
        Else
            Me.Show()
        End If

    End Sub

    Private Sub Form1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        If File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\NanoProtect\temp\ver.txt") Then
            Kill(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\NanoProtect\temp\ver.txt")
            Directory.Delete(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\NanoProtect\temp")
        End If
    End Sub

    ''' <summary>
    ''' FormClosing runs before FormClosed and deletes the file, so the later check in FormClosed
    ''' normally finds nothing.
    ''' </summary>
    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\NanoProtect\temp\ver.txt") Then
            Kill(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\NanoProtect\temp\ver.txt")
            Directory.Delete(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\NanoProtect\temp")
        End If
    End Sub

    Private Sub FlatClose1_Click(sender As Object, e As EventArgs) Handles FlatClose1.Click
        If File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\NanoProtect\temp\ver.txt") Then
            Kill(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\NanoProtect\temp\ver.txt")
            Directory.Delete(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\NanoProtect\temp")
            ' Only the close button also removes the parent NanoProtect folder, after its temp
            ' subfolder.
            Directory.Delete(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\NanoProtect")
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the file's SHA-512, written as lowercase hex, equals the given value; case
    ''' is ignored, so uppercase hex also matches.
    ''' </summary>
    Private Function VerifyFileSHA512(ByVal filePath As String, ByVal shaHashValue As String) As Boolean
        Using sha As SHA512 = SHA512.Create()
            Using stream As FileStream = File.OpenRead(filePath)
                Dim hash() As Byte = sha.ComputeHash(stream)
                Dim sb As New StringBuilder()
                For i As Integer = 0 To hash.Length - 1
                    ' "x2" pads each byte to two hex digits, so 10 becomes "0a" and the 64-byte
                    ' hash gives 128 characters.
                    sb.Append(hash(i).ToString("x2"))
                Next i
                Return String.Compare(sb.ToString(), shaHashValue, True) = 0
            End Using
        End Using
    End Function


    Private Sub FlatStickyButton1_Click(sender As Object, e As EventArgs) Handles FlatStickyButton1.Click
        Dim openFileDialog As New OpenFileDialog()

        openFileDialog.Title = "Sélectionnez le fichier à vérifier"
        openFileDialog.Filter = "Tous les fichiers (*.*)|*.*"
        openFileDialog.RestoreDirectory = True

        If openFileDialog.ShowDialog() = DialogResult.OK Then
            Dim hash As Byte()
            Dim fileName As String = openFileDialog.FileName
            Using md5 As MD5 = MD5.Create(), stream As FileStream = File.OpenRead(fileName)
                hash = md5.ComputeHash(stream)
            End Using

            ' BitConverter gives "0A-1B-…"; removing the dashes and lowercasing yields the same
            ' 32-character form that GetMD5HashFromFile returns.
            Dim hashHex As String = BitConverter.ToString(hash).Replace("-", "").ToLower()
            signaturefile.Text = hashHex

            ' The list ships in the program folder, whatever the working directory.
            Dim fileRef As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "md5", "md5.txt")
            Dim isMatch As Boolean = False

            ' Without the list no check is made, so no verdict is given.
            If File.Exists(fileRef) Then
                Dim refHashes As String() = File.ReadAllLines(fileRef)

                For Each refHash As String In refHashes
                    ' Each line is lowercased but not trimmed, so it matches only when it holds
                    ' exactly those 32 hex characters.
                    If refHash.ToLower() = hashHex Then
                        isMatch = True
                        Exit For
                    End If
                Next
            Else
                MsgBox("Le fichier de référence n'a pas été trouvé.")
                Return
            End If

            ' A hash found in the list marks the file as infected; a hash not found there is
            ' reported as clean.
            If isMatch Then
                MsgBox("Le fichier est infecté.")
            Else
                MsgBox("Le fichier n'est pas infecté.")
            End If
        End If
    End Sub

    Private Function GetMD5HashFromFile(ByVal fileName As String) As String
        Using md5 As MD5 = MD5.Create()
            Using stream As FileStream = File.OpenRead(fileName)
                Dim hash As Byte() = md5.ComputeHash(stream)
                Return BitConverter.ToString(hash).Replace("-", "").ToLower()
            End Using
        End Using
    End Function


End Class
