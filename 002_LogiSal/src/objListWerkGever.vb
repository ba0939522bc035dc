Imports System.IO
''' <summary>
''' One entry of the employer list. nummer and naam come from the employer index Pad &amp; "dexwg.kop",
''' which the reorganisation (007 frm_Reorg.SchrijfWgDir) writes as one quoted line "NNN Name" per employer.
''' </summary>
Public Class objListWerkGever
    Public nummer As String
    Public naam As String
    ''' <summary>
    ''' Returns the employers of the index. A filter other than "" keeps only the lines that contain it
    ''' (ignoring case). A multi-user login limited to one employer (alleenToegangTot a three-digit
    ''' number from 1 to 999, as 007 tests it) gets only that employer, none when it is not in the index. When
    ''' anything throws, such as a missing index, the error is shown and the list read so far returned.
    ''' </summary>
    Public Function ReadFile(ByVal instellingen As objInstellingen, ByVal gebruiker As objUser, ByVal filter As String) As List(Of objListWerkGever)
        Dim listWerkGevers As New List(Of objListWerkGever)
        Try
            Fase = 0
            ErBnaam = Pad & "dexwg.kop"
            For Each line As String In File.ReadAllLines(ErBnaam)
                line = line.Replace(Chr(34), "")
                If line.Trim = "" Then Continue For
                If filter <> "" AndAlso line.ToUpper.IndexOf(filter.ToUpper) = -1 Then Continue For
                Dim listItem As New objListWerkGever
                ' "012 Bakkerij" gives nummer "012" and naam "Bakkerij".
                listItem.nummer = line.Substring(0, 3)
                If line.Length > 4 Then
                    listItem.naam = line.Substring(4).Trim
                End If
                listWerkGevers.Add(listItem)
            Next

            Fase = 10
            Dim toegang As String = gebruiker.alleenToegangTot
            If instellingen.multiUser = "199959" AndAlso Val(toegang) > 0 AndAlso Val(toegang) < 1000 AndAlso Len(toegang) = 3 Then
                listWerkGevers = listWerkGevers.FindAll(Function(w) w.nummer = toegang)
            End If
        Catch ex As Exception
            ErModule = "DataClasses - objListWerkGever - ReadFile"
            ErPres()
        End Try
        Return listWerkGevers
    End Function
    ''' <summary>
    ''' Replaces the caller's list with a new sorted copy through ByRef, by number or by name (as
    ''' strings; numbers are three digits wide).
    ''' </summary>
    Public Sub Sorteer(ByRef lijst As List(Of objListWerkGever), ByVal opNummer As Boolean)
        Try
            Fase = 0
            ErBnaam = ""
            If opNummer Then
                lijst = (From w In lijst Order By w.nummer).ToList
            Else
                lijst = (From w In lijst Order By w.naam).ToList
            End If
        Catch ex As Exception
            ErModule = "DataClasses - objListWerkGever - Sorteer"
            ErPres()
        End Try
    End Sub
End Class
