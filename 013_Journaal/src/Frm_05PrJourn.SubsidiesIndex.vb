Imports System.Data.OleDb
Imports C1.C1Report
Imports Microsoft.VisualBasic.FileIO
Imports LogiSal.PublicClass
Imports LogiSal
Imports LogiSal.GeneralFunctions

Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form

    Public Sub SubsApart()
        Try
            Fase = 0
            ErBnaam = ""
            Dim Parts(5) As String
            Dim Tabs() As String
            Fase = 310
            ' The subsidies file sits in the company folder and is named after the company number
            ' followed by SUBS.DAT.
            Dim Jnaam = Pad & WgNr & "\" & WgNr & "SUBS.DAT"
            ErBnaam = Jnaam
            Try
                Fase = 0
                Dim Aant As Integer
                Dim TestDate As Date
                Fase = 5
                Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(Jnaam)
                    Fase = 6
                    With MyReader
                        Fase = 7
                        .TextFieldType = FieldType.Delimited
                        .Delimiters = New String() {","}
                        Fase = 12
                        While Not .EndOfData
                            Tabs = .ReadFields()
                            Fase = 14
                            For R As Integer = 0 To Tabs.Length - 1
                                ' Aant is raised before it is used, so the first field of every
                                ' record lands in Parts(1) and the fifth in Parts(5).
                                Aant = Aant + 1
                                Oude = Tabs(R)
                                Parts(Aant) = AanhalingstekensWeg(Oude)
                            Next
                            ' Underscores are stripped from the period field before it is
                            ' converted, so a value such as "_7" is read as 7.
                            Parts(1) = Parts(1).Replace("_", "")
                            Fase = 16
                            Dim Doorgaan As Integer = 0
                            ' When Keuze is 0, records are selected by the period in Parts(1),
                            ' within Pvan to Ptm inclusive. Any other Keuze selects by the date in
                            ' Parts(2).
                            If Keuze = 0 Then
                                Fase = 271
                                ErBnaam = Parts(1)
                                ' A period that is not numeric makes Convert.ToInt32 throw. The
                                ' inner catch then reports it, and the rest of the file is not
                                ' read.
                                If Convert.ToInt32(Parts(1)) >= Pvan And Convert.ToInt32(Parts(1)) <= Ptm Then
                                    Doorgaan = 1
                                End If
                            Else
                                Doorgaan = 1
                                ErBnaam = Parts(2)
                                Fase = 276

                                ' A date that does not parse excludes the record. DateDiff counts
                                ' minutes, so a TestDate 10 minutes before DDvan gives 10 and the
                                ' record is skipped. A positive second difference means the date
                                ' lies after DDtm, so both bounds are inclusive.
                                If ConvertToDate(Parts(2), TestDate) Then
                                    Getal = DateDiff("n", TestDate, DDvan)
                                    If Getal > 0 Then
                                        Doorgaan = 0
                                    End If
                                    Getal = DateDiff("n", DDtm, TestDate)
                                    If Getal > 0 Then
                                        Doorgaan = 0
                                    End If
                                Else
                                    Doorgaan = 0
                                End If
                            End If
                            Fase = 317
                            If Doorgaan = 1 Then
                                Fase = 319
                                ' For Keuze 0 the record's own period becomes Per and is labelled
                                ' with Parts(2). Keuze 1 books to TVperiode, labelled with DDtm.
                                ' Any other Keuze keeps whatever Per already held.
                                If Keuze = 0 Then
                                    Per = Convert.ToInt32(Parts(1))
                                    PerList(Per) = Parts(2)
                                Else
                                    If Keuze = 1 Then
                                        Per = TVperiode
                                        PerList(Per) = DDtm.ToShortDateString
                                    End If
                                End If
                                ' In analysis mode the amounts are appended as rows to Analy and
                                ' AnalG instead of being added into Aa.
                                If Analyse Then
                                    Fase = 323
                                    'reserveBoeking analyse op subsVerschuld verhogings

                                    AnalyLaatste = AnalyLaatste + 1
                                    ' The first row books Val(Parts(4)) on account Grt2(17); Val
                                    ' gives 0 for text that does not start with a number. Parts(5)
                                    ' is padded with ten spaces and cut to ten characters, so "AB"
                                    ' becomes "PR AB" followed by eight spaces.
                                    Analy(1, AnalyLaatste) = LogiSal.GeneralFunctions.IntegerToString(Grt2(17))
                                    Analy(2, AnalyLaatste) = "PR " & Strings.Left(Parts(5) & "          ", 10)
                                    Analy(3, AnalyLaatste) = Parts(1)
                                    Analy(4, AnalyLaatste) = "99"
                                    Analy(5, AnalyLaatste) = "Subs"
                                    AnalG(0, AnalyLaatste) = Val(Parts(4))
                                    'reserveBoeking analyse op subsVerschuld verminderingen

                                    AnalyLaatste = AnalyLaatste + 1
                                    ' The mirror row books the negated amount on Grt2(18), so each
                                    ' pair of rows sums to zero.
                                    Analy(1, AnalyLaatste) = LogiSal.GeneralFunctions.IntegerToString(Grt2(18))
                                    Analy(2, AnalyLaatste) = "PR " & Strings.Left(Parts(5) & "          ", 10)
                                    Analy(3, AnalyLaatste) = Parts(1)
                                    Analy(4, AnalyLaatste) = "99"
                                    Analy(5, AnalyLaatste) = "Subs"
                                    AnalG(0, AnalyLaatste) = Val(Parts(4)) * -1
                                Else
                                    Fase = 356
                                    ' The same opposite pair is accumulated in slot 99 of Aa for
                                    ' period Per, adding up over all selected records.
                                    Aa(99, Grt2(17), Per) = Aa(99, Grt2(17), Per) + Val(Parts(4))
                                    Aa(99, Grt2(18), Per) = Aa(99, Grt2(18), Per) + Val(Parts(4)) * -1
                                End If
                                Fase = 366
                            End If
                            ' Aant is reset so the next record's fields start again at Parts(1).
                            Aant = 0
                        End While

                    End With
                End Using
            Catch myEr As System.Exception
                ErModule = "Journaal - FrmPrJourn - Sub SubsApart-B"
                ' If Fase is still 5, the failure happened while creating the parser, for example
                ' when the file is absent. The error is then cleared without a report and no
                ' subsidies are added.
                If Fase = 5 Then
                    Err.Clear()
                Else
                    ErPres()
                End If
            End Try
            Fase = 319
        Catch sEx As System.Exception
            ErModule = "Journaal - FrmPrJourn - sub SubsApart"
            ErPres()
        End Try
    End Sub
    Public Sub Indexeer()
        Try
            Fase = 0
            ErBnaam = ""
            Dim F(100) As Boolean
            Dim AantProgPeriodes, I As Integer
            Dim DirNaam As String
            Fase = 2
            AantProgPeriodes = 0
            JRNlaatste = 0
            ' Dir with a folder path starts enumerating the company folder. Each Dir() call at the
            ' end of the loop returns the next entry, and an empty string ends the loop.
            DirNaam = Dir(Pad & WgNr & "\")
            ErBnaam = DirNaam
            Fase = 4
            Do Until DirNaam = ""
                If Not DirNaam = "." And Not DirNaam = ".." Then
                    ' Only names ending in JRN, in any letter case, are indexed, and they are
                    ' stored in index from position 1 upward.
                    If UCase(Strings.Right(DirNaam, 3)) = "JRN" Then
                        Fase = 6
                        AantProgPeriodes = AantProgPeriodes + 1
                        index(AantProgPeriodes) = DirNaam
                        Fase = 8
                        ' Characters 7 and 8 of the name give the period, so "05" becomes 5.
                        ' Characters that are not digits make Convert.ToInt32 throw, which ends
                        ' the whole indexing run through the catch.
                        F(Convert.ToInt32(Mid(DirNaam, 7, 2))) = True
                        Fase = 10
                        If F(Convert.ToInt32(Mid(DirNaam, 7, 2))) Then
                            ' A journal is read only when PerList has no entry for its period yet;
                            ' LeesJournaalBoeking puts its date there.
                            If PerList(Convert.ToInt32(Mid(DirNaam, 7, 2))) = "" Then
                                Fase = 12
                                Bnaam = Pad & WgNr & "\" & DirNaam

                                LeesJournaalBoeking(Bnaam, 0)
                                Fase = 1619
                            End If
                        End If
                    End If
                End If
                DirNaam = Dir()
            Loop
            ' JRNlaatste holds the number of journal names stored in index.
            JRNlaatste = AantProgPeriodes
            Fase = 20
        Catch myerr As System.Exception
            ErModule = "Journaal - FrmPrJourn - Sub Indexeer"
            ErPres()
        End Try
    End Sub
    Public Sub LeesGeboektJournaal(ByVal jBnaam As String)
        Try
            Fase = 0
            ErBnaam = ""
            Dim LengteHist, V, P, Hist, Cd, Regel As Integer
            Dim Tabs() As String
            Fase = 0
            Fase = 3
            ' Before loading, Aa is cleared for the first two indexes 0 to 100 and the third index
            ' 1 to 100. Third index 0 is left as it was.
            P = 0
            Do
                Hist = 0
                Do
                    V = 1
                    Do
                        Aa(P, Hist, V) = 0
                        V = V + 1
                    Loop Until V > 100
                    Hist = Hist + 1
                Loop Until Hist > 100
                P = P + 1
            Loop Until P > 100
            Fase = 5
            ErBnaam = jBnaam
            ' The period is taken from characters 7 and 8 of the journal's file name. It becomes both Pvan
            ' and Ptm and is the third index for every loaded value. Characters 4 to 6 give
            ' HistNr.
            LengteHist = Convert.ToInt32(Mid(System.IO.Path.GetFileName(jBnaam), 7, 2))
            Pvan = LengteHist
            Ptm = LengteHist
            HistNr = DoubleToString(Val(Mid(System.IO.Path.GetFileName(jBnaam), 4, 3)))
            Spec = False
            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(ErBnaam)
                Fase = 6
                With MyReader
                    .TextFieldType = FieldType.Delimited
                    .Delimiters = New String() {","}
                    Try
                        While Not .EndOfData
                            Tabs = .ReadFields()
                            ' The line number, counted from 1, and the field position, counted
                            ' from 1, become the first and second index of Aa. Each value is
                            ' converted with Val.
                            Regel = Regel + 1
                            For R As Integer = 0 To Tabs.Length - 1
                                Cd = Cd + 1
                                Oude = Tabs(R)
                                Aa(Regel, Cd, LengteHist) = Val(AanhalingstekensWeg(Oude))
                            Next
                            Cd = 0
                        End While
                    Catch ex As MalformedLineException
                        ErBnaam = ErBnaam & " malformed"
                        ErPres()
                    Catch myEr As System.Exception
                        ErPres()
                    End Try
                End With
            End Using

        Catch sEx As System.Exception
            ErModule = "Journaal - FrmPrJourn - Sub Indexeer"
            ErPres()
        End Try
    End Sub


End Class
