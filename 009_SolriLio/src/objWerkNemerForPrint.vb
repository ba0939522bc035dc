Imports LogiSal.GeneralFunctions

''' <summary>
''' Holds one employee as display-ready text, plus a few numeric and Date copies. The Add methods
''' split the raw name and date strings into these fields.
''' </summary>
Public Class objWerkNemerForPrint
    Public nummer As String
    Public volledigeNaam As String
    Public voorNaam As String
    Public tussenVoegsel As String
    Public geboorteNaam As String
    Public achterNaam As String
    Public voorLetters As String
    Public manVrouw As String
    Public afdeling As String
    Public bsn As String
    Public geboorteDatum As String
    Public geboorteDag As Int32
    Public geboorteMaand As Int32
    Public geboorteJaar As Int32
    Public inDienst As String
    Public inDienstMaand As Int32
    Public inDienstJaar As Int32
    Public uitDienst As String
    Public eindeContract As String
    Public inDienstAsDate As Date
    Public uitDienstAsDate As Date
    Public eindeContractAsDate As Date
    Public straat As String
    Public huisNummer As String
    Public postCode As String
    Public plaats As String
    Public nationaliteit As String
    Public telefoonNummer As String
    Public burgerlijkeStaat As String
    Public beroep As String
    Public inDienstHistorisch As String
    Public bankRekeningNr As String
    Public ontslagJaNee As String
    Public email As String
    Public identiteitsBewijs As String
    Public dienstVerband As String
    Public dgaJaNee As String
    Public arbeidsContractDuur As String
    Public loonHeffingsCode1 As String
    Public LoonHeffingsCode1Datum As String
    Public loonHeffingsCode2 As String
    Public LoonHeffingsCode2Datum As String
    Public loonHeffingsCode3 As String
    Public LoonHeffingsCode3Datum As String
    Public loonTabel As String
    Public loonTijdvak As String
    Public inkomensCode As String
    Public bijzondereCategorie As String
    Public artiestBinnenlandJaNee As String
    Public artiestKostenAftrek As String
    Public aannemerJaNee As String
    Public artiestBuitenlandJaNee As String
    Public beroepsSporterBinnenlandJaNee As String
    Public beroepsSporterBuitenlandJaNee As String
    Public beroepsSporterKostenAftrek As String
    Public verminderingOnderwijs As String
    Public schaalSalaris As String
    Public vastOvereengekomenLoon As String
    Public dagenPerWeek As String
    Public urenPerWeek As String
    Public verzekerdVoorZW As String
    Public brutoUurloonAfwijkend As String
    Public nettoUurloonAfwijkend As String
    Public vrijVeldSalarisSpecOmschrijving As String
    Public vrijVeldSalarisSpecWaarde As String
    Public loonLHVorigJaar As String
    Public codeBeroepZorg As String
    ''' <summary>
    ''' The list is created with the object, so callers can add pay codes without checking for
    ''' Nothing.
    ''' </summary>
    Public loonCodesList As New List(Of objWerkNemerForPrintLoonCode)

    ''' <summary>
    ''' The second argument packs the initials into its first 10 characters and the tussenvoegsel
    ''' into the rest. Example: 'J.P.      van der' with voorNm 'Jan' and achterNm 'Berg' gives
    ''' voorLetters 'J.P.', tussenVoegsel 'van der' and volledigeNaam 'Berg, Jan van der'.
    ''' </summary>
    Public Sub AddVolledigeNaam(achterNm As String, voorLettersTussenvoegsel As String, voorNm As String)

        Dim tussenVoeg As String = ""
        Try
            ' A value shorter than 11 characters is taken as initials only, so the tussenvoegsel
            ' stays empty. The final Trim then drops the trailing space, giving 'Berg, J.P.'.
            If voorLettersTussenvoegsel.Length < 11 Then
                voorLetters = voorLettersTussenvoegsel.Trim
            Else
                voorLetters = voorLettersTussenvoegsel.Substring(0, 10).Trim
                tussenVoeg = voorLettersTussenvoegsel.Substring(10).Trim
            End If
            voorNaam = voorNm.Trim
            tussenVoegsel = tussenVoeg
            achterNaam = achterNm.Trim
            ' The full name uses the first name when there is one and falls back to the initials
            ' otherwise.
            If voorNaam.Length = 0 Then
                volledigeNaam = (achterNaam & ", " & voorLetters & " " & tussenVoeg).Trim
            Else
                volledigeNaam = (achterNaam & ", " & voorNaam & " " & tussenVoeg).Trim
            End If
        Catch ex As Exception
            ' A Nothing argument raises an exception that is only shown in a message box, so the
            ' fields set before it keep their new values.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Expects dd?mm?yyyy with any separator. For example '15-03-1980' gives day 15, month 3 and
    ''' year 1980, read from positions 0–1, 3–4 and 6 onward.
    ''' </summary>
    Public Sub AddGeboorteDatum(datum As String)
        Try
            geboorteDatum = datum
            geboorteDag = ConvertToInt32(datum.Substring(0, 2))
            geboorteMaand = ConvertToInt32(datum.Substring(3, 2))
            geboorteJaar = ConvertToInt32(datum.Substring(6))
            ' An all-zero date is blanked only in the display text, and the numeric parts stay 0.
            ' A shorter input fails on Substring after geboorteDatum has already been assigned.
            If geboorteDatum = "00-00-0000" Or geboorteDatum = "00/00/0000" Then geboorteDatum = ""
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the raw text, passes it to ConvertToDate together with inDienstAsDate, and keeps only
    ''' the month and year as numbers. The day is not stored separately.
    ''' </summary>
    Public Sub AddDatumInDienst(datum As String)
        Try
            inDienst = datum
            ConvertToDate(datum, inDienstAsDate, "00/00/0000", False, "")
            inDienstMaand = ConvertToInt32(datum.Substring(3, 2))
            inDienstJaar = ConvertToInt32(datum.Substring(6))
            ' The zero-date check runs last, so ConvertToDate and the Substring parsing still see
            ' the original text.
            If inDienst = "00-00-0000" Or inDienst = "00/00/0000" Then inDienst = ""
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
