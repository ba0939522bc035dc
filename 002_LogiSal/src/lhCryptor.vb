Imports System.IO
Imports System.Security.Cryptography

''' <summary>Versleutelen van bestanden met een sleutel die de aanroeper geeft (AES, sleutel = SHA-256 van de tekst).</summary>
Public Module lhCryptor
    ''' <summary>
    ''' Versleutelt map &amp; bestand naar map &amp; "lhcrypt." &amp; bestand (de IV staat vooraan), of met
    ''' ontsleutelen omgekeerd. Geeft True als het gelukt is.
    ''' </summary>
    Public Function RobsCrypt(ByVal map As String, ByVal bestand As String, ByVal ontsleutelen As Boolean, ByVal sleutel As String) As Boolean
        Try
            Dim bron As String = map & If(ontsleutelen, "lhcrypt." & bestand, bestand)
            Dim doel As String = map & If(ontsleutelen, bestand, "lhcrypt." & bestand)
            Using aes As Aes = Aes.Create(), sha As SHA256 = SHA256.Create()
                aes.Key = sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(sleutel))
                Dim data As Byte() = File.ReadAllBytes(bron)
                If ontsleutelen Then
                    aes.IV = data.Take(16).ToArray
                    Using t = aes.CreateDecryptor()
                        File.WriteAllBytes(doel, t.TransformFinalBlock(data, 16, data.Length - 16))
                    End Using
                Else
                    Using t = aes.CreateEncryptor()
                        File.WriteAllBytes(doel, aes.IV.Concat(t.TransformFinalBlock(data, 0, data.Length)).ToArray)
                    End Using
                End If
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
