Imports System.IO
Imports LogiSal

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the current employee, then loads the next one (vooruit True) or the previous one
    ''' (vooruit False), wrapping at both ends of the selection. If the checks fail, the current
    ''' number is not found, or the target file is already open, the form stays on the current
    ''' employee.
    ''' </summary>
    Private Sub MedewerkerScrollActions(ByVal vooruit As Boolean)
        Try
            ' Fase is reset here, so it ends as 0 unless the open-file check below sets 333;
            ' callers can read that value once this routine returns.
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0

            ' Screen values must be in the array before EmployeeChecks runs. If the checks fail
            ' the routine leaves at once, so nothing is written and the form does not move.
            EmployeeToArray()              ' eerst de actuele medwerker in array zetten en checken...
            If EmployeeChecks() = False Then Exit Sub
            ' opmaken record en wegschrijven:
            EmployeeToFile()                            ' en wegschrijven...
            ' The save order is employee record, then sector-specific file, then VP reporting,
            ' then flushing the open files. All of it runs before the move, so the neighbour is
            ' only loaded after the current employee is stored.
            SaveOmschrijvingToFile()                    ' sectorspecifiek bestand wegschrijven!
            VPMeldActions()
            ' Both flags are passed as False to the flush of open files.
            GeneralFunctions.SchrijfOpenBestandenFix(False, False)

            ' Zoek naam en index bij de geselecteerde medewerkers:
            Dim index As Integer = 0
            ' Linear search over EmpDex from 1 to EmpLaatste, comparing each entry's first four
            ' characters with EmpNr. An entry shorter than four characters makes Substring throw,
            ' which lands in the Catch below. The first match wins.
            For x As Integer = 1 To GeneralFunctions.EmpLaatste
                If GeneralFunctions.EmpDex(x).Substring(0, 4) = GeneralFunctions.EmpNr Then
                    index = x
                    Exit For
                End If
            Next

            ' Index stays 0 when EmpNr is not in the selection; the employee has already been
            ' saved, but no move happens.
            If index = 0 Then
                Exit Sub
            End If


            ' Wraparound example with EmpLaatste = 5: forward from 5 gives 1, back from 1 gives 5,
            ' forward from 2 gives 3. With a single employee both directions give 1 again, so the
            ' same employee is reloaded.
            If vooruit Then
                If index = GeneralFunctions.EmpLaatste Then
                    index = 1
                Else
                    index += 1
                End If

            Else
                If index = 1 Then
                    index = GeneralFunctions.EmpLaatste
                Else
                    index -= 1

                End If

            End If


            ' Old number and file name are kept so they can be restored if the new file cannot be
            ' opened.
            Dim bewaardEmpNr As String = GeneralFunctions.EmpNr     ' bewaren voor het geval de file niet open kan
            Dim bewaardBnaam As String = GeneralFunctions.Bnaam
            ' The new employee number is the first four characters of the EmpDex entry, matching
            ' the key used in the search above.
            GeneralFunctions.EmpNr = GeneralFunctions.EmpDex(index).Substring(0, 4)

            ' File name is Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat"; for example WgNr "12"
            ' and EmpNr "0007" give Pad & "12\12EMP0007.dat" with "EM" before the number, i.e.
            ' "12\12EM0007.dat".
            GeneralFunctions.Bnaam = GeneralFunctions.Pad & GeneralFunctions.WgNr & "\" & GeneralFunctions.WgNr & "EM" & GeneralFunctions.EmpNr & ".dat"

            ' even checken...
            If GeneralFunctions.CheckBestandOpen() = True Then
                ' When the target file is already open, Fase becomes 333, EmpNr and Bnaam go back
                ' to the saved employee and nothing is loaded; the form keeps showing the employee
                ' that was just written.
                GeneralFunctions.Fase = 333
                GeneralFunctions.Bnaam = bewaardBnaam
                GeneralFunctions.EmpNr = bewaardEmpNr
                Exit Sub
            End If
            ' LoadActions reads the employee now named by EmpNr and Bnaam, so both must be set
            ' before this call.
            LoadActions()

        Catch ex As Exception
            ' Any exception, including a too-short EmpDex entry, is reported under this module
            ' name; by then part of the save may already have been written.
            GeneralFunctions.ErModule = "Emp-frm_Werknemer-MedewerkercrollActions"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Clears every list before filling it, because AddRange appends and a second call would
    ''' otherwise duplicate entries. If an exception occurs partway, the lists not yet reached stay
    ''' empty, since all were cleared first.
    ''' </summary>
    Private Sub FillComboboxen()
        Try
            ' Velden vullen: list boxen etc
            cbo_BurgerlijkeStaat.Items.Clear()
            cbo_BouwVerbijzonderingIkvCode.Items.Clear()
            cbo_BouwGemoedsBezwaarde.Items.Clear()
            cbo_BouwIndividueleVrijstelling.Items.Clear()
            cbo_BouwSoortLoon.Items.Clear()
            cbo_DienstVerband.Items.Clear()
            cbo_UitzendFaseFZ.Items.Clear()
            cbo_BouwCao.Items.Clear()
            cbo_NietMeenemenOlp.Items.Clear()
            cbo_AgrarischCaoCode.Items.Clear()
            cbo_AgrarischCodeColland.Items.Clear()
            cbo_UitzendRedenEindeFlexwerker.Items.Clear()
            cbo_SchoonmaakCao.Items.Clear()
            cbo_SchoonmaakOlpCode.Items.Clear()
            cbo_InvloedVerzekeringsPlicht.Items.Clear()
            cbo_CodeLagerLoon.Items.Clear()
            cbo_ContractsDuur.Items.Clear()
            cbo_ArbeidsPatroon.Items.Clear()
            cbo_InkomensCode.Items.Clear()

            ' burgerlijke staat
            cbo_BurgerlijkeStaat.Items.AddRange(New Object() {"Onbekend", "Ongehuwd", "Gehuwd"})
            ' Only bouw, schoonmaak and bouw-afbouw get five marital states; every other sector
            ' sees three, so the item index means the same thing for the first three entries in
            ' all sectors.
            If currentSector = eSector.sectorBouw Or currentSector = eSector.sectorSchoonmaak Or currentSector = eSector.sectorBouwAfbouw Then
                cbo_BurgerlijkeStaat.Items.AddRange(New Object() {"Gescheiden", "Weduwnaar"})
            End If

            ' This test comes first, so SectorID "035" or SectorGrBlPl picks this list even when
            ' currentSector is architect or anything else.
            If GeneralFunctions.SectorID = "035" Or WerknemerGeneral.SectorGrBlPl = True Then     ' gr/bl/pl
                ' Bouw verbijzondering # verbijzondering ivk code voor de bouw ivm ivk code
                cbo_BouwVerbijzonderingIkvCode.Items.AddRange(New Object() {"Nvt", "BBL Beroep begeleidende leerweg", "FLO Functioneel leeftijdsontslag", "RIA Re-integratie", _
                                                "SUP Suppletie", "ULK Vakantieregeling BRD Urlaubs- und lohnausgleichkasse", "WGP Politieke functie", "WIA Arbeidsongeschikt, geen bijzonderheden", _
                                                "WVA Werkzaam op Aruba of Nederlandse Antillen", "WVN Functie bij EG, NAVO of VN", "WVO Ombudsman"})
            ElseIf currentSector = eSector.sectorArchitect Then
                ' Architect gets a short list: "Nvt", WNE, OVW, OPK, DGA and WIA.
                cbo_BouwVerbijzonderingIkvCode.Items.AddRange(New Object() {"Nvt", "WNE Geen bijzonderheden", "OVW Onbetaald verlof werknemer", "OPK Oproepkracht", "DGA Directeur Grootaandeelhouder", "WIA Arbeidsongeschikt, geen bijzonderheden"})
            Else
                ' Every other sector gets the full list, including entries marked vervallen, so
                ' positions in the list stay fixed.
                cbo_BouwVerbijzonderingIkvCode.Items.AddRange(New Object() {"Nvt", "WNE Geen bijzonderheden", "WLV Levensloop verlof", "LLR Levensloop uitkering", "WVO Ombudsman", "OVW Onbetaald verlof werknemer", "WGP Politieke functie", "WVN Functie bij EG, NAVO of VN", _
                                                "WVM militaire functie", "STG vervallen", "OPK Oproepkracht", "OBV Onbetaald verlof", "WVA Werkzaam op Aruben of Ned Antillen", "ULK Vakantieregeling Duitsland", _
                                                "ZLF Zelfstandige", "ZKG Ziek", "BBL Beroep begeleidende leerweg", "DGA Directeur Grootaandeelhouder", "WIA Arbeidsongeschikt, geen bijzonderheden", "VKW Vakantiewerker", "PRK vervallen", "VOL vervallen", "UVL Uitstel van betaling", "VAD Verkorting arbeidsduur 80/90/100"})
            End If

            ' Bouw gemoedsbezwaarde:
            cbo_BouwGemoedsBezwaarde.Items.AddRange(New Object() {"Ja", "Nee"})

            ' Bouw individuele vrijstelling:
            cbo_BouwIndividueleVrijstelling.Items.AddRange(New Object() {"Ja", "Nee"})

            ' Bouw soort loon regulier/incidenteel:
            cbo_BouwSoortLoon.Items.AddRange(New Object() {"Regulier", "Incidenteel"})

            ' Bouw Dienst verband
            cbo_DienstVerband.Items.AddRange(New Object() {"00=Geen", "01 Arbeidsovereenkomst", "04=Deelvisser", "06=Musicus/artiest", "07=Stagiair", "10=WSW-er", "11=Uitzendkracht", _
                                                           "18=Publiekrechtelijke aanstelling", "79=Opting-in regeling", "81=Overige fictieve dienstbetrekkingen", "82=Payrolling"})   ' 12/11/2010, 81 toegevoegd

            ' uitzend fase fz
            cbo_UitzendFaseFZ.Items.AddRange(New Object() {"Onbekend of NVT", "Fase 1 (met uitzendbeding)", "Fase 2 (met uitzendbeding)", "Fase 3", "Fase 4", "Wettelijk regime", "Ketensysteem", "Fase A met uitzendbeding", "Fase B", "Fase C", _
                                                           "Fase A zonder uitzendbeding met loonaansluiting", "Fase A zonder uitzendbeding", "Fase 1 zonder uitzendbeding", "Fase 2 zonder uitzendbeding"})

            ' niet meenemen OLP
            cbo_NietMeenemenOlp.Items.AddRange(New Object() {"Nee", "Ja"})

            ' Bouw CAO choice for bouw and bouw-afbouw: SectorID "056" gives the four-digit
            ' SAG/UTA list. Otherwise "057" or TochAO gives the afbouw list. Otherwise the
            ' two-digit list starting "01 Cao Bouwnijverheid" is used. Example: SectorID "040"
            ' with TochAO False ends in the two-digit list.
            If currentSector = eSector.sectorBouw Or currentSector = eSector.sectorBouwAfbouw Then

                ' bouw-afbouw
                If GeneralFunctions.SectorID = "056" Then

                    ' bouw
                    cbo_BouwCao.Items.AddRange(New Object() {"0000 Geen CAO", "0011 SAG", "0012 UTA"})
                Else
                    ' TochAO lets a sector whose ID is not "057" still get the afbouw list.
                    If GeneralFunctions.SectorID = "057" Or TochAO Then
                        ' afbouw
                        cbo_BouwCao.Items.AddRange(New Object() {"0000 Geen CAO", "0002 Afbouw"})
                    Else

                        'bouw/ timmerindustrie niet cao
                        cbo_BouwCao.Items.AddRange(New Object() {"01 Cao Bouwnijverheid", "03 Cao Natuursteen", "04 Cao Dakbedekking", "05 Cao Mortel", "06 Cao UTA", "09 Cao Timmer", "17 Vroegpensioen", "91 Vrijwillig UTA", "92 Pensioen Bouw en uitzend", "99 Vakantiewerker"})
                    End If

                End If

            ElseIf currentSector = eSector.sectorAgrarisch Then
                ' Agrarisch sector only: entries carry a four-digit code before the description,
                ' ending with "0099" for an unlisted CAO.
                cbo_AgrarischCaoCode.Items.AddRange(New Object() {"0000 Geen CAO", "0001 Landbouw, voor (lopende) arbeidsverhoudingen t/m 31 december 2003)",
                "0002 Tuinbouw, voor (lopende) arbeidsverhoudingen t/m 31 december 2003", "0003 Cultuurtechnische werken",
                "0004 Landbouwwerktuigen exploiterende ondernemingen", "0005 Boomkwekerijen, voor (lopende) arbeidsverhoudingen t/m 31 december 2003)",
                "0007 Bloembollenbedrijf, voor (lopende) arbeidsverhoudingen t/m 31 december 2003)", "0009 Particuliere bosbouw", "0010 Gebr. Van Kessel BV",
                "0012 Bedrijfsverzorgingsdiensten", "0013 Sorteerbedrijven", "0015 De Enk BV", "0019 Groenvoederdrogerijen", "0020 Agterberg", "0021 Hommel BV",
                "0022 Tuinzaadbedrijven", "0023 Hoveniersbedrijven", "0024 Heidemij", "0026 NAK", "0028 Tuincentra", "0029 Griendtsveen", "0031 Rundveeverbetering",
                "0032 Varkensverbetering in Nederland", "0033 Paddestoelen", "0035 Dierhouderij, voor (lopende) arbeidsverhoudingen op en na 1 januari 2004",
                "0036 Glastuinbouw, voor (lopende) arbeidsverhoudingen op en na 1 januari 2004", "0053 CAO Open Teelten Landbouw, voor (lopende) arbeidsverhoudingen op en na 1januari 2004",
                "0054 CAO Open Teelten Tuinbouw, voor (lopende) arbeidsverhoudingen op en na 1 januari 2004",
                "0055 CAO Open Teelten Bloembollen, voor (lopende) arbeidsverhoudingen op en na 1 januari 2004",
                "0056 CAO Open Teelten Boomkwekerij, voor (lopende) arbeidsverhoudingen op en na 1 januari 2004", "0072 Grontmij", "0074 Oranjewoud", "0076 De Schepper",
                "0078 Zelder", "0079 Weefselkweek", "0099 Een andere, niet vermelde CAO"})
                ' The Colland list is filled only for agrarisch and has no codes, just
                ' descriptions starting with "Nvt".
                cbo_AgrarischCodeColland.Items.AddRange(New Object() {"Nvt", "Scholier/student", "Huisvrouw of-man", "Asielzoeker/vreemdeling",
                                                                      "Zelfstandige boer", "Uitzonderen van OLP"})
            ElseIf currentSector = eSector.sectorUitzend Then
                ' Uitzend only: reasons are numbered 0 to 6, the number at the start of each
                ' entry.
                cbo_UitzendRedenEindeFlexwerker.Items.AddRange(New Object() {"0 Nvt", "1 Einde werk/einde contract, geen werk aangeboden", "2 Einde werk/einde contract, werk aangeboden",
                                                                             "3 Geen einde werk/einde contract, lopend arbeidscontract", "4 inlener heeft opdracht ingetrokken",
                                                                             "5 Uitzendkracht heeft ontslag genomen", "6 Einde werk/einde contract wegens ziekte"})
                ' An uitzend employee whose Emp(45) starts with "10" also gets the two-digit bouw
                ' CAO list.
                If GeneralFunctions.Emp(45).StartsWith("10") Then
                    cbo_BouwCao.Items.AddRange(New Object() {"01 Cao Bouwnijverheid", "03 Cao Natuursteen", "04 Cao Dakbedekking", "05 Cao Mortel", "06 Cao UTA", "09 Cao Timmer", "17 Vroegpensioen", "91 Vrijwillig UTA", "92 Pensioen Bouw en uitzend", "99 Vakantiewerker"})
                End If
            ElseIf currentSector = eSector.sectorSchoonmaak Then
                ' schoonmaak
                cbo_SchoonmaakCao.Items.AddRange(New Object() {"00 Niet opnemen in OLP", "18 Cao Schoonmaak en Glazen", "19 Niet Cao Schoonmaak en Glazen"})

                ' Schoonmaak only: the OLP verbijzondering codes are the three letters at the
                ' start of each entry.
                cbo_SchoonmaakOlpCode.Items.AddRange(New Object() {"WNE Geen verbijzondering", "LLR Levensloopuitkering", "OPK Oproepkracht",
                                                          "OVW Onbetaald verlof werknemer",
                                                          "UVL Uitstel van loonbetaling", "WIA Arbeidsongeschikt volgens WIA", "ZKG Zieke werknemers"})

            End If

            ' sicafswet - invloed verzekeringsplicht
            cbo_InvloedVerzekeringsPlicht.Items.AddRange(New Object() {"Nvt", _
                "Echtgenoot of familie van de eigenaar of van de DGA (behandeling als DGA)", _
                "Vorige eigenaar (behandeling als DGA)", "DGA", _
                "Oproep/inval zonder verplichting om te komen", _
                "Oproep/inval met verplichting om te komen"})

            ' Code lager loon
            cbo_CodeLagerLoon.Items.AddRange(New Object() {"Nvt", "Onbetaald verlof", "Staking", "Ziekte"})

            ' code contractduur
            cbo_ContractsDuur.Items.AddRange(New Object() {"Onbepaalde tijd", "Bepaalde tijd"})

            ' code arbeidspatroon verlofregeling
            cbo_ArbeidsPatroon.Items.AddRange(New Object() {"Nee", "Ja"})

            ' Income codes are filled for every sector; each entry starts with the two-digit code,
            ' from 11 up to 63.
            cbo_InkomensCode.Items.AddRange(New Object() {"11 Loon of salaris ambtenaren in de zin van de ambtenarenwet 1929",
                                                                "13 Loon of salaris directeuren van een nv/bv, wel verzekend voor de werknemersverzekeringen",
                                                                "15 Loon of salaris niet hiervoor vermelde werknemers",
                                                                "17 Loon of salaris directeuren van een nv/bv, niet verzekerd voor de werknemersverzekeringen",
                                                                "18 Wachtgeld van een overheidsinstelling",
                                                                "22 Uitkering in het kader van de algemene ouderdomswet",
                                                                "23 Oorlogs- en verzetspensioenen",
                                                                "24 Uitkering in het kader van de Algemene nabestaandenwet (ANW)",
                                                                "31 Uitkering in het kader van de Ziektewet (ZW) en vrijwillige verzekering Ziektewet",
                                                                "32 Uitkering in het kader van de Wet op de Arbeidsongeschiktheidsverzekering (WAO) en de Algemene Arbeidsongeschiktheidswet (AAW)",
                                                                "33 Uitkering in het kader van de Nieuwe Werkloosheidswet (nWW)",
                                                                "34 Uitkering in het kader van de Wet inkomensvoorziening oudere en gedeeltelijk arbeidsongeschikte werkloze werknemers (IOAW)",
                                                                "35 Vervolguitkering in het kader van de Nieuwe Werkloosheidswet (WW)",
                                                                "36 Uitkering in het kader van de Wet arbeidsongeschiktheidsverzekering zelfstandigen (WAZ)",
                                                                "37 Wet arbeidsongeschiktheidsvoorziening jong-gehandicapten (WAJONG)",
                                                                "38 Samenloop (gelijktijdig of volgtijdelijk) van uitkeringen van WAJONG met WAZ of WAO",
                                                                "39 Uitkering in het kader van de Regeling inkomensvoorziening volledig arbeidsongeschikten (IVA)",
                                                                "40 Uitkering in het kader van de Regeling werkhervatting gedeeltelijk arbeidsgeschikten WGA)",
                                                                "42 Uitkering in het kader van bijstandsbesluit Zelfstandigen (Bbz)",
                                                                "43 Uitkering in het kader van de Wet Werk en bijstand (WWB)",
                                                                "45 Uitkering in het kader van de Wet inkomensvoorziening oudere en gedeeltelijk arbeidsongeschikte gewezen zelfstandigen (IOAZ)",
                                                                "46 Uitkering uit hoofde van de Toeslagenwet.",
                                                                "50 Uitkeringen in het kader van overige sociale verzekeringswetten, hieronder vallen tevens: Ongevallenwet 1921, Land- en tuinbouwongevallenwet 1922 en Zeeongevallenwet 1919.(niet 22, 24 - 45)",
                                                                "52 Uitkeringen in het kader van de Wet Inkomensvoorziening oudere werklozen (IOW).",
                                                                "54 Opname levenslooptegoed door een werknemer die op 1 januari 61 jaar of ouder is.",
                                                                "55 Uitkering in het kader van de Algemene Pensioenwet Politieke Ambtsdragers (APPA).",
                                                                "56 Ouderdomspensioen dat via de werkgever is opgebouwd.",
                                                                "57 Nabestaandenpensioen dat via de werkgever is opgebouwd.",
                                                                "58 Arbeidsongeschiktheidspensioen dat via de werkgever is opgebouwd.",
                                                                "59 Lijfrenten die zijn afgesloten in het kader van een individuele of collectieve arbeidsovereenkomst.",
                                                                "60 Lijfrenten die niet zijn afgesloten in het kader van een individuele of collectieve arbeidsovereenkomst.",
                                                                "61 Aanvulling van de werkgever aan een werknemer op een uitkering werknemersverzekeringen terwijl de dienstbetrekking is beëindigd.",
                                                                "62 Ontslagvergoeding/transitievergoeding.",
                                                                "63 Overige pensioenen enz op grond van afspraak na einde dienstbetrekking"})
            ' x holds the first three characters of WG(13), or stays empty when WG(13) is shorter
            ' than three characters; the length test keeps Substring from throwing. For example
            ' "035ABC" gives "035", while "03" leaves x as "".
            Dim x As String = ""
            If GeneralFunctions.WG(13).Length >= 3 Then
                x = GeneralFunctions.WG(13).Substring(0, 3)
            End If

        Catch ex As Exception
            ' Errors in filling are reported under this module name. Combo boxes not filled before
            ' the error stay empty for the rest of the form's use until the next call.
            GeneralFunctions.ErModule = "Emp-frm_Werknemer-FillComboboxen"
            GeneralFunctions.ErPres()
        End Try

    End Sub

End Class
