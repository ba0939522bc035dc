' Stand-in for ComponentOne C1Zip (C1.C1Zip): C1ZipFile, C1ZipEntry and the entries collection,
' handing on to SharpZipLib. A password encrypts the entries that are added while it is set.
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip

Namespace C1.C1Zip

    Public Class C1ZipFile
        Friend zipPad As String
        Friend batch As ZipFile
        Public Password As String

        Public ReadOnly Property Entries As C1ZipEntryCollection
            Get
                Return New C1ZipEntryCollection(Me)
            End Get
        End Property

        Public Sub Create(fileName As String)
            zipPad = fileName
            Using zf = ZipFile.Create(fileName)
                zf.BeginUpdate()
                zf.CommitUpdate()
            End Using
        End Sub

        Public Sub Open(fileName As String)
            zipPad = fileName
        End Sub

        Public Sub OpenBatch()
            batch = New ZipFile(zipPad)
            batch.Password = Password
            batch.BeginUpdate()
        End Sub

        Public Sub CloseBatch()
            If batch Is Nothing Then Exit Sub
            batch.CommitUpdate()
            batch.Close()
            batch = Nothing
        End Sub

        Public Sub Close()
            CloseBatch()
            zipPad = Nothing
        End Sub

        Friend Sub Voegtoe(bestand As String, naam As String)
            Dim eigenBatch = batch Is Nothing
            If eigenBatch Then OpenBatch()
            batch.Add(bestand, naam)
            If eigenBatch Then CloseBatch()
        End Sub
    End Class

    Public Class C1ZipEntryCollection
        Inherits List(Of C1ZipEntry)
        Private eigenaar As C1ZipFile

        Friend Sub New(zip As C1ZipFile)
            eigenaar = zip
            Using zf As New ZipFile(zip.zipPad)
                For Each ze As ZipEntry In zf
                    If ze.IsFile Then MyBase.Add(New C1ZipEntry(zip, ze.Name))
                Next
            End Using
        End Sub

        ' pathLevels = 1 keeps the parent folder: "...\001\a.dat" is stored as "001/a.dat".
        Public Overloads Sub Add(fileName As String, Optional pathLevels As Integer = 0)
            Dim delen = Splits(fileName)
            eigenaar.Voegtoe(fileName, String.Join("/", delen, delen.Length - 1 - pathLevels, pathLevels + 1))
        End Sub

        ' Entry names are relative to the folder given: "<folder>\001\a.dat" is stored as "001/a.dat".
        Public Sub AddFolder(folder As String, searchPattern As String, includeSubfolders As Boolean)
            Dim diepte = Splits(folder).Length
            Dim eigenBatch = eigenaar.batch Is Nothing
            If eigenBatch Then eigenaar.OpenBatch()
            For Each bestand In Directory.GetFiles(folder, searchPattern, If(includeSubfolders, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly))
                Dim delen = Splits(bestand)
                eigenaar.Voegtoe(bestand, String.Join("/", delen, diepte, delen.Length - diepte))
            Next
            If eigenBatch Then eigenaar.CloseBatch()
        End Sub

        Private Shared Function Splits(pad As String) As String()
            Return pad.Split({"\"c, "/"c}, StringSplitOptions.RemoveEmptyEntries)
        End Function
    End Class

    Public Class C1ZipEntry
        Private eigenaar As C1ZipFile
        Public ReadOnly FileName As String

        Friend Sub New(zip As C1ZipFile, naam As String)
            eigenaar = zip
            FileName = naam
        End Sub

        ' Reads the whole entry with the zip's current Password; a wrong password throws.
        Public Function OpenReader() As Stream
            Using zf As New ZipFile(eigenaar.zipPad)
                zf.Password = eigenaar.Password
                Dim ze = zf.GetEntry(FileName)
                ' The entry is decompressed into this MemoryStream in full, and the ZipFile is
                ' closed before the caller gets it. C1Zip's OpenReader instead returns a
                ' C1ZStreamReader that decompresses as it is read. Because of this, the CRC check
                ' below runs on every open, including those made by CheckPassword and Extract.
                Dim ms As New MemoryStream
                zf.GetInputStream(ze).CopyTo(ms)
                Dim crc As New ICSharpCode.SharpZipLib.Checksum.Crc32
                crc.Update(ms.ToArray())
                If crc.Value <> ze.Crc Then Throw New ZipException("Wachtwoord of bestand niet correct: " & FileName)
                ms.Position = 0
                Return ms
            End Using
        End Function

        Public Function CheckPassword() As Boolean
            Try
                OpenReader()
                Return True
            Catch
                Return False
            End Try
        End Function

        Public Sub Extract(destFileName As String)
            Using bron = OpenReader(), doel = File.Create(destFileName)
                bron.CopyTo(doel)
            End Using
        End Sub
    End Class

End Namespace
