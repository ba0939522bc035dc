Imports System.Windows.Forms.Control
Imports System.IO
Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' Holds the payment module's shared state and helpers: opening and closing the module, reading the
''' employer's ledger files, stripping leading zeros and routing each employee's net pay.
''' BetalenStart copies the user's saved settings into instellingen, and BetalenSluit copies them
''' back and writes them out, so the two must bracket a session. The ledger readers fill the module
''' arrays Grt and Grt2. ClieOfSepa splits a fixed-width bank line, checks the IBAN and adds the
''' amount to the cash or the bank total. Every routine catches its own errors, sets ErModule and
''' calls ErPres instead of rethrowing.
''' </summary>
Module BetalenGeneral
    Public myHelpProvider As New HelpProvider
    Public AoPerc(8, 1) As Double
    ''' <summary>
    ''' LeesGrootBoekNamen2 fills only indexes 1 to 16, as integers.
    ''' </summary>
    Public Grt2(25) As Integer
    ''' <summary>
    ''' LeesGrootBoekNamen1 fills indexes 1 to 100, with line n going to Grt(n); index 0 is not
    ''' written here.
    ''' </summary>
    Public Grt(100) As String
    Public sectorBouw As Boolean
    Public SpawwPremie As Double
    Public SpawwLoon As Double
    Public SpawwAantal As Double
    Public SepaBetaalInfo As String


    Public Sub BetalenStart()

        Try
            Fase = 0 : ErBnaam = ""
            ' Settings come from gebruiker only for this multiUser value; otherwise instellingen
            ' keeps what it already holds.
            If instellingen.multiUser = "199959" Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If

            Fase = 848
            ' The help file path is built from Pad, so Pad must be set before BetalenStart runs.
            myHelpProvider.HelpNamespace = Pad & "lshelp13.chm"
            LeesLayoutSlips()
            quitingApplication = False
        Catch ex As Exception
            ErModule = "Betalen - BetalenGeneral - BetalenStart"
            ErPres()
        End Try
    End Sub

    Public Sub BetalenSluit()
        Try
            Fase = 0 : ErBnaam = ""
            ModuleUitLijst("Betalen")
            If instellingen.multiUser = "199959" Then

                ' This mirrors the copy in BetalenStart, except that KnoppenHoofdmenu is only
                ' copied in, not back.
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling

            End If
            ' The settings file is written for every user, not only in the multi-user case.
            instellingen.WriteFile(gebruiker)

        Catch ex As Exception
            ErModule = "Betalen - BetalenGeneral - BetalenSluit"
            ErPres()
        End Try
    End Sub

    Public Sub LeesGrootBoekNamen1()
        Try
            ' For example, WgNr 12 gives Pad & "12\12grt.dat", a file inside the employer's own
            ' folder.
            ErBnaam = Pad & WgNr & "\" & WgNr & "grt.dat"
            Using sr As New StreamReader(ErBnaam)
                For i As Integer = 1 To 100
                    Grt(i) = sr.ReadLine()
                Next
            End Using
        Catch ex As Exception
            ErModule = "Kasstaat-KasStaatGeneral-LeesGrootBoekNamen1"
            ErPres()
        End Try
    End Sub

    Public Sub LeesGrootBoekNamen2()
        Try
            ErBnaam = Pad & WgNr & "\" & WgNr & "grt2.dat"
            Using sr As New StreamReader(ErBnaam)
                For i As Integer = 1 To 16
                    Grt2(i) = ConvertToInt32(sr.ReadLine())

                Next
            End Using
        Catch ex As Exception
            ErModule = "Betalen - BetalenGeneral - LeesGrootBoekNamen2"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Strips only leading "0" characters, so "00120" gives "120" and "000" gives an empty string;
    ''' the length test stops the loop on empty input.
    ''' </summary>
    Public Function VerwijderVoorloopNullen(ByVal value As String) As String
        Try
            Fase = 0 : ErBnaam = ""
            'Remove leading zero
            'Zolang de eerste positie(0) een nul heeft verwijder ze dan
            'en lees de string opnieuw in zonder 0 op pos 0
            Do While value.Length > 0 AndAlso (value.Substring(0, 1) = "0")
                value = value.Substring(1)
            Loop
            Return value
        Catch ex As Exception
            ErModule = "Betalen - BetalenGeneral - VerwijderVoorloopNullen"
            ErPres()
            ' Reached when value is Nothing, because value.Length throws, so the caller gets an
            ' empty string.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' bankRegel is fixed width, with the IBAN in the first 34 characters and the BIC after them.
    ''' Both objects are updated in place.
    ''' </summary>
    Public Sub ClieOfSepa(ByRef kasStaatGegevens As objBetalenPrintGegevens, ByRef werkNemerGegevens As objWerknemerGegevens, ByVal bankRegel As String, ByVal maakSepaBestand As Boolean)
        Try
            Fase = 0 : ErBnaam = ""
            ' A bank line shorter than 34 characters makes Substring throw, so neither total is
            ' updated and ErPres runs.
            werkNemerGegevens.iban = bankRegel.Substring(0, 34).Trim
            werkNemerGegevens.bic = bankRegel.PadRight(45).Substring(34, 11).Trim
            If werkNemerGegevens.bic.Length > 11 Then
                werkNemerGegevens.bic = werkNemerGegevens.bic.Substring(0, 11).Trim
            End If
            ' An empty BIC is looked up from the IBAN.
            If werkNemerGegevens.bic.Length = 0 Then
                Dim findbic As New objBicNummer
                werkNemerGegevens.bic = findbic.GetBicNummer(werkNemerGegevens.iban)
            End If
            ' The check uses the untrimmed 34-character field, not the trimmed iban.
            If CheckIban(bankRegel.Substring(0, 34), True) Then
                ' A valid IBAN that is marked to skip SEPA still goes to cash, and "***" is
                ' appended to flag it on the list.
                If werkNemerGegevens.sepaOverslaan Then
                    kasStaatGegevens.totaalPerKas += ConvertToDouble(werkNemerGegevens.bedrag)
                    werkNemerGegevens.iban = bankRegel.Substring(0, 34).Trim & "***"
                    Exit Sub
                Else
                    ' Example: with bedrag 0 and maakSepaBestand True, the payment goes to cash as
                    ' "Nul/negatief ***". With maakSepaBestand False, the same 0 is added to the
                    ' bank total.
                    If ConvertToDouble(werkNemerGegevens.bedrag) <= 0 And maakSepaBestand Then
                        werkNemerGegevens.iban = "Nul/negatief ***"
                        werkNemerGegevens.sepaOverslaan = True
                        kasStaatGegevens.totaalPerKas += ConvertToDouble(werkNemerGegevens.bedrag)
                    Else
                        kasStaatGegevens.totaalPerBank += ConvertToDouble(werkNemerGegevens.bedrag)
                    End If
                End If
            Else
                ' An invalid IBAN always goes to cash. sepaOverslaan is set only when a SEPA file
                ' is being built.
                kasStaatGegevens.totaalPerKas += ConvertToDouble(werkNemerGegevens.bedrag)
                werkNemerGegevens.iban = bankRegel.Substring(0, 34).Trim & "***"
                If maakSepaBestand Then werkNemerGegevens.sepaOverslaan = True
            End If
        Catch ex As Exception
            ErModule = "Kasstaat - KasStaatGeneral - ClieOfSepa"
            ErPres()
        End Try

    End Sub

End Module
