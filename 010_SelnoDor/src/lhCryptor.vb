Imports System.IO
Imports System.Security.Cryptography

''' <summary>
''' Encrypts a file in a folder to "lhcrypt." &amp; its name beside it, or decrypts such a file back
''' to the plain name, with AES and a key made from the given password. Returns False when the file
''' is missing or the password does not fit.
''' </summary>
Public Class lhCryptor
    Private Const Voorvoegsel As String = "lhcrypt."

    Public Shared Function RobsCrypt(ByVal map As String, ByVal bestand As String, ByVal ontsleutelen As Boolean, ByVal wachtwoord As String) As Boolean
        Dim bron As String = map & If(ontsleutelen, Voorvoegsel, "") & bestand
        Dim doel As String = map & If(ontsleutelen, "", Voorvoegsel) & bestand
        Try
            If Not File.Exists(bron) Then Return False
            Using aes As Aes = Aes.Create()
                Dim zout(15) As Byte
                Dim data() As Byte = File.ReadAllBytes(bron)
                If ontsleutelen Then
                    If data.Length < 32 Then Return False
                    Array.Copy(data, zout, 16)
                    aes.IV = data.Skip(16).Take(16).ToArray
                    aes.Key = New Rfc2898DeriveBytes(wachtwoord, zout, 10000).GetBytes(32)
                    File.WriteAllBytes(doel, aes.CreateDecryptor().TransformFinalBlock(data, 32, data.Length - 32))
                Else
                    Using rng As RandomNumberGenerator = RandomNumberGenerator.Create()
                        rng.GetBytes(zout)
                    End Using
                    aes.Key = New Rfc2898DeriveBytes(wachtwoord, zout, 10000).GetBytes(32)
                    Dim versleuteld() As Byte = aes.CreateEncryptor().TransformFinalBlock(data, 0, data.Length)
                    File.WriteAllBytes(doel, zout.Concat(aes.IV).Concat(versleuteld).ToArray)
                End If
            End Using
            Return True
        Catch ex As CryptographicException
            Return False
        End Try
    End Function

    ''' <summary>The same encryption under the name the series return uses.</summary>
    Public Shared Function EvbeNor(ByVal map As String, ByVal bestand As String, ByVal ontsleutelen As Boolean, ByVal wachtwoord As String) As Boolean
        Return RobsCrypt(map, bestand, ontsleutelen, wachtwoord)
    End Function
End Class
