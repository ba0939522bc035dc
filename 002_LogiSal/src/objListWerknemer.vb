Imports System.IO
Imports System.Windows.Forms
''' <summary>
''' One entry of a company's employee list. nummer and naam come from the employee index file;
''' afdeling is not filled by ReadFile.
''' </summary>
Public Class objListWerkNemer
    Public nummer As String
    Public naam, afdeling As String
    ''' <summary>
    ''' Returns the employees of one employer. The result is an empty list when the index file has
    ''' more lines than the licence allows (EmpLaatste is then set to 0), and Nothing when anything
    ''' throws, such as a missing file or a line shorter than four characters. Callers must handle
    ''' both cases.
    ''' </summary>
    Public Function ReadFile(ByVal instellingen As objInstellingen, ByVal werkGeverNummer As String) As List(Of objListWerkNemer)
        'Vertrouw er niet teveel op in de Verkoopomgeving, Maar nog terughoudender met b.v. N.V.I.4, Email communicatie
        Dim licentie As String
        Dim aantal As Int32
        Dim listAantal As New List(Of objListWerkNemer) ' PM12H
        Try
            Fase = 0
            ErBnaam = ""

            licentie = instellingen.sleutel
            aantal = GetAantalWerknemers(licentie)

            ErBnaam = Pad & werkGeverNummer & "\" & werkGeverNummer & "emdex.dat"
            Dim numberLines As Int32 = File.ReadAllLines(ErBnaam).Length

            ' The full line count is compared first, so a file over the limit yields no employees
            ' at all rather than a truncated list. A limit of 0 refuses any non-empty file.
            If numberLines > aantal Then
                Dim msg As String = "U heeft een licentie voor maximaal " & aantal & " werknemer(s) per administratie." & Environment.NewLine &
                "Overleg met Renvofen voor een upgrade. "
                MessageBox.Show(msg, "LogiSal licentie", MessageBoxButtons.OK, MessageBoxIcon.Information)
                EmpLaatste = 0
                Return listAantal            ' PM12H ipv lege List een List(Of objListWerkNemer)
            End If

            Dim i As Int32

            ErBnaam = Pad & werkGeverNummer & "\" & werkGeverNummer & "emdex.dat"

            Using sr As New StreamReader(ErBnaam)
                Dim line As String
                While sr.EndOfStream = False
                    ' For limits of 0 or 1 the per-line cap is skipped. Otherwise reading stops
                    ' after aantal lines.
                    If aantal = 0 Or aantal = 1 Then  'PM12H
                    ElseIf i = aantal Then
                        Exit While
                    End If

                    line = sr.ReadLine.Replace(Chr(34), "")
                    Dim listItem As New objListWerkNemer
                    ' Each line holds a four-character number, one separator character, then the
                    ' name. Example: "0012 Jansen" gives nummer "0012" and naam "Jansen". A line
                    ' of five characters or fewer leaves naam Nothing.
                    listItem.nummer = line.Substring(0, 4)
                    If line.Length > 5 Then
                        listItem.naam = line.Substring(5).Trim
                    End If

                    listAantal.Add(listItem)  ' PM12H   IPV - LISTWERKNEMERS
                    i += 1
                End While
            End Using
            Return listAantal   ' PM12H
        Catch ex As Exception
            ErModule = "DataClasses - objListWerkNemer - ReadFile"
            ErPres()
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Replaces the caller's list with a new sorted copy through ByRef. Both keys compare as
    ''' strings, so numbers sort by text, which matches numeric order only for equal-width digit
    ''' strings such as "0009" and "0012".
    ''' </summary>
    Public Sub Sorteer(ByRef lijst As List(Of objListWerkNemer), ByVal opNummer As Boolean)
        Try
            Fase = 0
            ErBnaam = ""
            If opNummer Then
                lijst = (From e In lijst Order By e.nummer).ToList
            Else
                lijst = (From e In lijst Order By e.naam).ToList

            End If
        Catch ex As Exception
            ErModule = "DataClasses - objListWerkNemer - Sorteer"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the employee limit from fixed positions in the licence key. If the third character is
    ''' "8", the fourth is a digit multiplied by 100, so "5" gives 500. Otherwise the sixteenth
    ''' character is mapped through the table below. A value outside 1 to 9, a key shorter than
    ''' three characters, or a conversion error gives 0.
    ''' </summary>
    Private Function GetAantalWerknemers(ByVal licentie As String) As Int32

        Dim aantal As Int32 = 0
        Try
            Fase = 0
            ErBnaam = ""

            Dim licentieType As String = licentie.Substring(2, 1)
            If licentieType = "8" Then
                Return CInt(licentie.Substring(3, 1)) * 100
            End If

            Dim letter As Int32 = 0
            letter = ConvertToInt32(Mid(licentie, 16, 1))

            Select Case letter
                Case 1
                    aantal = 1
                Case 2
                    aantal = 1
                Case 3
                    aantal = 5
                Case 4
                    aantal = 50
                Case 5
                    aantal = 50
                Case 6
                    aantal = 50
                Case 7
                    aantal = 100
                Case 8
                    aantal = 250
                Case 9
                    aantal = 10000
                Case Else
                    aantal = 0
            End Select
        Catch ex As Exception
            ErModule = "DataClasses - objListWerkNemer - GetAantalWerknemers"
            ErPres()
            aantal = 0
        End Try

        Return aantal
    End Function

End Class
