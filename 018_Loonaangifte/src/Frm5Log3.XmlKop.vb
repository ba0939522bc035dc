Imports LogiSal

Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the start of the return through the shared myStreamWriter. It covers the XML
    ''' declaration, the root element, the message header, the employer number and name and, unless
    ''' JaarCorr is True, the period block with the collective totals. JopBel switches it to the
    ''' annual-statement variant. Each line is built whole in the shared X, written, and followed by
    ''' a call to CheckIso8859. Fatal findings never stop the writing: they set FataalFout and raise
    ''' Pft, so a complete file is produced even when FataalFout ends up True.
    ''' </summary>
    Private Sub XmlKop()

        ' i is used both as a padding helper for the timestamp and as a loop counter, and j only
        ' for the name filter.
        Dim i, j As Integer
        ' Temp first holds the characters taken from the key setting and is later reused to build
        ' the filtered employer name.
        Dim Temp As String
        Dim Bst As Boolean
        Dim TdvNieEen As Boolean
        Dim NTdv As Boolean

        Try
            ' GeneralFunctions.Fase is moved forward as each section is reached, so at a failure
            ' it holds the last section started; some values repeat, so one value can cover more
            ' than one section.
            GeneralFunctions.Fase = 8
            ' The declaration names ISO-8859-1 as the document encoding, and every later line is
            ' written after this one with the same writer.
            X = "<?xml version="
            X = X & """"
            X = X & "1.0"
            X = X & """"
            X = X & " encoding="
            X = X & """"
            X = X & "ISO-8859-1"
            X = X & """"
            X = X & "?>"
            GeneralFunctions.Fase = 9
            myStreamWriter.WriteLine(X)
            GeneralFunctions.Fase = 91

            CheckIso8859()
            GeneralFunctions.Fase = 10
            ' JopBel drives three choices together: the root element name, its namespace and its
            ' version attribute, which is 1.0 for the annual statement and 2.0 for the return.
            If JopBel Then
                X = "<Jaarloonopgaaf xmlns="
            Else
                X = "<Loonaangifte xmlns="
            End If
            X = X & """"
            If JopBel Then
                X = X & "http://xml.belastingdienst.nl/schemas/Jaarloonopgaaf/2018/01"
            Else
                X = X & "http://xml.belastingdienst.nl/schemas/Loonaangifte/2018/01"
            End If
            X = X & """"
            X = X & " version="
            X = X & """"
            If JopBel Then X = X & "1.0" Else X = X & "2.0"
            X = X & """"
            X = X & ">"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            X = vbTab
            X = X & "<Bericht>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            XmlMessId = "LB-W" & GeneralFunctions.WgNr & "N" & XOpslagVolgNr

            ' Four single characters are taken from instellingen.sleutel at positions 7, 13, 19
            ' and 23; Mid yields an empty string past the end, so a shorter key gives fewer
            ' characters.
            Temp = Mid(GeneralFunctions.instellingen.sleutel, 7, 1) & Mid(GeneralFunctions.instellingen.sleutel, 13, 1) &
                Mid(GeneralFunctions.instellingen.sleutel, 19, 1) & Mid(GeneralFunctions.instellingen.sleutel, 23, 1)
            ' The message id joins K, those key characters, W with WgNr, J with the last two
            ' characters of Jaar, T with XOpslagVolgNr and L with WG(12) after PuntenWeg. It is
            ' then cut to 32 characters, so any excess is lost from the end, which is the L part
            ' first.
            GeneralFunctions.Oude = "K" & Temp & "W" & GeneralFunctions.WgNr & "J" & Strings.Right(Jaar, 2) & "T" & XOpslagVolgNr & "L" & PuntenWeg(GeneralFunctions.WG(12))
            If Len(GeneralFunctions.Oude) > 32 Then GeneralFunctions.Oude = Strings.Left(GeneralFunctions.Oude, 32)
            X = vbTab & vbTab
            X = X & "<IdBer>" & GeneralFunctions.Oude & "</IdBer>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            ' Builds a yyyy-mm-ddThh:mm:ss timestamp from local time. Each part after the year
            ' gets 100 added and only its last two characters kept, so a month of 3 becomes 103
            ' and then 03, and a minute of 45 becomes 145 and then 45.
            Dim Nu As Date = Now
            X = Nu.Year.ToString
            X = X & "-"
            i = Nu.Month + 100
            X = X & Strings.Right(GeneralFunctions.IntegerToString(i), 2)
            X = X & "-"
            i = Nu.Day + 100
            X = X & Strings.Right(GeneralFunctions.IntegerToString(i), 2)
            X = X & "T"
            i = Nu.Hour + 100
            X = X & Strings.Right(GeneralFunctions.IntegerToString(i), 2)
            X = X & ":"
            i = Nu.Minute + 100
            X = X & Strings.Right(GeneralFunctions.IntegerToString(i), 2)
            X = X & ":"
            i = Nu.Second + 100
            X = X & Strings.Right(GeneralFunctions.IntegerToString(i), 2)
            ' The timestamp is kept in XmlTijdstip as well as being written as DatTdAanm.
            XmlTijdstip = X

            X = vbTab & vbTab
            X = X & "<DatTdAanm>" & XmlTijdstip & "</DatTdAanm>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            X = vbTab & vbTab
            ' Contact name and phone number come from xContPers and xTelnr. The whole line, tags
            ' included, is passed through TekenCheck with the limit given for that element.
            X = X & "<ContPers>" & xContPers & "</ContPers>"
            X = GeneralFunctions.TekenCheck(X, 35)
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 20

            X = vbTab & vbTab
            X = X & "<TelNr>" & xTelnr & "</TelNr>"
            X = GeneralFunctions.TekenCheck(X, 25)
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 20

            X = vbTab & vbTab
            ' The relation number is a fixed text, and the same text opens the software package
            ' value built below.
            X = X & "<RelNr>SWO00222</RelNr>"
            X = GeneralFunctions.TekenCheck(X, 8)
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 22

            X = vbTab & vbTab
            ' The package value is the fixed relation number, a hyphen, the package name and
            ' exactly seven characters derived from the version setting.
            GeneralFunctions.Oude = "SWO00222-"
            GeneralFunctions.Fase = 24
            GeneralFunctions.Oude = GeneralFunctions.Oude & "LogiSal"
            Oude2 = ""
            ' Spaces and parentheses are dropped from versieNummer one character at a time. The
            ' rest is then padded with spaces or cut to seven characters, so a setting written as
            ' 4.1 (b) yields 4.1b followed by three spaces. An empty setting yields seven spaces.
            For i = 1 To Len(GeneralFunctions.instellingen.versieNummer)
                If Mid(GeneralFunctions.instellingen.versieNummer, i, 1) = " " Or Mid(GeneralFunctions.instellingen.versieNummer, i, 1) = "(" Or Mid(GeneralFunctions.instellingen.versieNummer, i, 1) = ")" Then Continue For
                Oude2 = Oude2 & Mid(GeneralFunctions.instellingen.versieNummer, i, 1)
            Next
            GeneralFunctions.Fase = 26
            GeneralFunctions.Oude = GeneralFunctions.Oude & Strings.Left(Oude2 & "       ", 7)
            ' The complete package value is capped at 35 characters.
            If Len(GeneralFunctions.Oude) > 35 Then
                GeneralFunctions.Oude = Strings.Left(GeneralFunctions.Oude, 35)
            End If
            X = X & "<GebrSwPakket>" & GeneralFunctions.Oude & "</GebrSwPakket>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 30

            X = vbTab
            X = X & "</Bericht>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 32

            X = vbTab
            X = X & "<AdministratieveEenheid>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            GeneralFunctions.Fase = 34

            ' The employer number is WG(12) after PuntenWeg. It must be exactly 12 characters and
            ' must not begin with five zeros. Either failure records the same fatal text, but the
            ' number is still written to LhNr below, so the file goes on being produced.
            GeneralFunctions.Oude = PuntenWeg(GeneralFunctions.WG(12))
            If Len(GeneralFunctions.Oude) <> 12 Then
                LTe = "FATAAL: LBNUMMER WERKGEVER IS FOUT:" & GeneralFunctions.Oude
                ' Text goes to the list LL only when LaSerie is False. Pft always rises, but only
                ' the first 20 texts are kept, in PrFouten(1) to PrFouten(20); later ones are
                ' counted but not stored.
                If LaSerie = False Then LL.Items.Add(LTe)
                FataalFout = True
                Pft = Pft + 1
                If Pft <= 20 Then
                    PrFouten(Pft) = LTe
                End If
                Refresh()
            ElseIf Strings.Left(GeneralFunctions.Oude, 5) = "00000" Then
                LTe = "FATAAL: LBNUMMER WERKGEVER IS FOUT:" & GeneralFunctions.Oude
                If LaSerie = False Then LL.Items.Add(LTe)
                FataalFout = True
                Pft = Pft + 1
                If Pft <= 20 Then
                    PrFouten(Pft) = LTe
                End If
                Refresh()
            End If

            X = vbTab & vbTab
            X = X & "<LhNr>" & GeneralFunctions.Oude & "</LhNr>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            ' BetKenmerk receives the same employer number that was written in LhNr, whether or
            ' not it passed the checks above.
            BetKenmerk = GeneralFunctions.Oude
            GeneralFunctions.Fase = 36

            X = vbTab & vbTab
            ' WG(35) replaces WG(1) as the name only when, trimmed, it is longer than two
            ' characters. A trimmed value of one or two characters there is therefore ignored, and
            ' WG(1) is used.
            GeneralFunctions.Oude = Trim(GeneralFunctions.WG(1))
            Oude2 = Trim(GeneralFunctions.WG(35))
            If Len(Oude2) > 2 Then
                GeneralFunctions.Oude = Oude2
            End If
            Temp = ""
            ' Characters with codes 147 and 148 are removed before the name is cut to 200
            ' characters, so removing them leaves room for more of the name.
            For j = 1 To Len(GeneralFunctions.Oude)
                If Mid(GeneralFunctions.Oude, j, 1) = Chr(147) Then Continue For
                If Mid(GeneralFunctions.Oude, j, 1) = Chr(148) Then Continue For
                Temp = Temp & Mid(GeneralFunctions.Oude, j, 1)
            Next j
            GeneralFunctions.Oude = Temp
            If Len(GeneralFunctions.Oude) > 200 Then
                GeneralFunctions.Oude = Strings.Left(GeneralFunctions.Oude, 200)
            End If

            X = X & "<NmIP>" & GeneralFunctions.Oude & "</NmIP>"
            X = GeneralFunctions.TekenCheck(X, 200)
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            ' With JaarCorr True this routine writes nothing after the employer name: no period
            ' block, totals, correction saldos or TotGen.
            If JaarCorr = False Then
                GeneralFunctions.Fase = 38
                X = vbTab & vbTab
                If JopBel Then
                    X = X & "<TijdvakCorrectie>"
                Else
                    X = X & "<TijdvakAangifte>"
                End If
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                GeneralFunctions.Fase = 40
                ' Period dates are stored day first. The year is the last four characters, the
                ' month the two at positions 4 and 5, and the day the first two, so a dd-mm-yyyy
                ' value becomes yyyy-mm-dd and the separators at positions 3 and 6 are dropped.
                GeneralFunctions.Oude = Strings.Right(DatAanvTv, 4) & "-" & Mid(DatAanvTv, 4, 2) & "-" & Strings.Left(DatAanvTv, 2)
                X = vbTab & vbTab & vbTab
                X = X & "<DatAanvTv>" & GeneralFunctions.Oude & "</DatAanvTv>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                GeneralFunctions.Fase = 42
                GeneralFunctions.Oude = Strings.Right(DatEindTv, 4) & "-" & Mid(DatEindTv, 4, 2) & "-" & Strings.Left(DatEindTv, 2)
                X = vbTab & vbTab & vbTab
                X = X & "<DatEindTv>" & GeneralFunctions.Oude & "</DatEindTv>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                GeneralFunctions.Fase = 44
                ' The annual statement has neither element. For a return, a nonzero IntrekTeller
                ' for the current period turns a full return into a supplementary one. The note
                ' about this goes to LL whatever the value of LaSerie.
                If JopBel = False Then
                    X = vbTab & vbTab & vbTab
                    If IntrekTeller(AangifteTijdvak) = 0 Then
                        X = X & "<VolledigeAangifte>"
                    Else
                        LTe = "Dit wordt een aanvullende aangifte omdat er intrekkingen zijn"
                        LL.Items.Add(LTe)
                        X = X & "<AanvullendeAangifte>"
                    End If
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                End If

                GeneralFunctions.Fase = 46
                X = vbTab & vbTab & vbTab & vbTab
                ' The collective totals are opened one tab level deeper than the full or
                ' supplementary element written above.
                X = X & "<CollectieveAangifte>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                GeneralFunctions.Fase = 48

                X = vbTab & vbTab & vbTab & vbTab & vbTab
                ' Each total is read for the current period AangifteTijdvak, with first index 1
                ' and, where the array has one, second index 0. It is passed through Afkap with
                ' argument 0 and then DoubleToString.
                X = X & "<TotLnLbPh>" & GeneralFunctions.DoubleToString(GeneralFunctions.Afkap(LnLbPh(1, 0, AangifteTijdvak), 0)) & "</TotLnLbPh>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                GeneralFunctions.Fase = 50

                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotLnSV>" & GeneralFunctions.DoubleToString(GeneralFunctions.Afkap(LnSV(1, 0, AangifteTijdvak), 0)) & "</TotLnSV>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                GeneralFunctions.Fase = 58
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<PrLnUFO>" & GeneralFunctions.DoubleToString(GeneralFunctions.Afkap(GrUFO(1, 0, AangifteTijdvak), 0)) & "</PrLnUFO>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                GeneralFunctions.Fase = 62
                'Vermeerderingen
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<IngLbPh>" & GeneralFunctions.DoubleToString(GeneralFunctions.Afkap(IngLbPh(1, 0, AangifteTijdvak), 0)) & "</IngLbPh>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                GeneralFunctions.Fase = 63
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                ' These arrays take two indexes, 1 and the period, with no second index 0.
                X = X & "<EHPubUitk>" & GeneralFunctions.DoubleToString(GeneralFunctions.Afkap(EHPublUitk(1, AangifteTijdvak), 0)) & "</EHPubUitk>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                GeneralFunctions.Fase = 76
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<EHGebrAuto>" & GeneralFunctions.DoubleToString(GeneralFunctions.Afkap(EHGebrAuto(1, AangifteTijdvak), 0)) & "</EHGebrAuto>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                GeneralFunctions.Fase = 78
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<EHVUT>" & GeneralFunctions.DoubleToString(GeneralFunctions.Afkap(EHVUT(1, AangifteTijdvak), 0)) & "</EHVUT>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                GeneralFunctions.Fase = 80
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<EhOvsFrfWrkkstrg>" & GeneralFunctions.DoubleToString(GeneralFunctions.Afkap(EHwerk(1, AangifteTijdvak), 0)) & "</EhOvsFrfWrkkstrg>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                'Verminderingen
                ' en zeevaart zonder loonbelasting

                GeneralFunctions.Fase = 76

                GeneralFunctions.Fase = 84
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                ' The totals are written in a fixed order; the element order in the output is
                ' exactly the order of these blocks.
                X = X & "<AVZeev>" & GeneralFunctions.DoubleToString(GeneralFunctions.Afkap(AVZeev(1, AangifteTijdvak), 0)) & "</AVZeev>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                GeneralFunctions.Fase = 88
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<VrlAVSO>" & GeneralFunctions.DoubleToString(GeneralFunctions.Afkap(VrlAVSO(1, AangifteTijdvak), 0)) & "</VrlAVSO>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                GeneralFunctions.Fase = 90
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<PrWAOAof>" & GeneralFunctions.DoubleToString(GeneralFunctions.Afkap(PrWAOAof(1, 0, AangifteTijdvak), 0)) & "</PrWAOAof>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                ' The test compares Int values, and Int rounds down. A premium of 0.6 therefore
                ' counts as zero and raises nothing, while -0.4 becomes -1 and counts as nonzero.
                ' The same holds for the base.
                If Int(PrWAOAof(1, 0, AangifteTijdvak)) <> 0.0# And Int(GrWAOAof(1, 0, AangifteTijdvak)) = 0 Then
                    GeneralFunctions.Oude = "FATAAL: WaoAof premie > 0 maar grondslag =0 (L0026)"
                    FataalFout = True
                    LTe = "L3-xmlkop " & GeneralFunctions.Oude
                    If LaSerie = False Then
                        LL.Items.Add(GeneralFunctions.Oude)
                    End If
                    Pft = Pft + 1
                    If Pft <= 20 Then
                        PrFouten(Pft) = LTe
                    End If
                End If

                GeneralFunctions.Fase = 92
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotPrGediffWhk>" & GeneralFunctions.DoubleToString(GeneralFunctions.Afkap(PrWgaWhk(1, 0, AangifteTijdvak), 0)) & "</TotPrGediffWhk>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                GeneralFunctions.Fase = 93
                ' Same premium-without-base test as for WaoAof, applied to the Whk premium and
                ' base arrays.
                If Int(PrWgaWhk(1, 0, AangifteTijdvak)) <> 0.0# And Int(GrWgaWhk(1, 0, AangifteTijdvak)) = 0 Then
                    GeneralFunctions.Oude = "FATAAL: Whk premie > 0 maar grondslag =0 (L0028)"
                    FataalFout = True
                    LTe = "L3-xmlkop " & GeneralFunctions.Oude
                    If LaSerie = False Then
                        LL.Items.Add(GeneralFunctions.Oude)
                    End If
                    Pft = Pft + 1
                    If Pft <= 20 Then
                        PrFouten(Pft) = LTe
                    End If
                End If

                GeneralFunctions.Fase = 94
                ' These flags are reset for every call before the AWF and WGF choice below.
                NTdv = False
                Bst = False
                GeneralFunctions.Fase = 95
                TdvNieEen = False

                ' TdvNieEen becomes True when any of the five slots 0 to 4 of PrWgf for this
                ' period has an Int value above zero.
                If Int(PrWgf(1, 0, AangifteTijdvak, 0)) > 0 Or Int(PrWgf(1, 0, AangifteTijdvak, 1)) > 0 Or Int(PrWgf(1, 0, AangifteTijdvak, 2)) > 0 Or
                    Int(PrWgf(1, 0, AangifteTijdvak, 3)) > 0 Or Int(PrWgf(1, 0, AangifteTijdvak, 4)) > 0 Then
                    TdvNieEen = True
                End If

                GeneralFunctions.Fase = 96
                ' The first case that matches wins. A UFO premium writes PrUFO and skips AWF and
                ' WGF. ErIsEenVerz False with zero AWF and no WGF premium writes nothing. Zero
                ' AWF, zero WgfSrTeller and ErIsEenVerz True write PrAWF 0 and call WgfStagiaire.
                ' Any other zero WgfSrTeller is fatal. Otherwise PrAWF is written and WgfRubriek
                ' follows.
                If Int(PrUFO(1, 0, AangifteTijdvak)) > 0.0# Then
                    GeneralFunctions.Fase = 931
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X = X & "<PrUFO>" & GeneralFunctions.DoubleToString(GeneralFunctions.Afkap(PrUFO(1, 0, AangifteTijdvak), 0)) & "</PrUFO>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    GeneralFunctions.Oude = "UFO premie gesignaleerd. AWF en WGF worden overgeslagen!!!"
                    If LaSerie = False Then
                        LL.Items.Add(GeneralFunctions.Oude)
                    End If

                ElseIf ErIsEenVerz = False And Int(PrAwf(1, 0, AangifteTijdvak)) = 0.0# And TdvNieEen = False Then
                    GeneralFunctions.Oude = ""
                ElseIf Int(PrAwf(1, 0, AangifteTijdvak)) = 0.0# And WgfSrTeller = 0 And ErIsEenVerz Then
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X = X & "<PrAWF>0</PrAWF>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Bst = True
                    WgfStagiaire()
                ElseIf WgfSrTeller = 0 Then
                    GeneralFunctions.Fase = 933
                    LTe = "FATAAL: GEEN SECTOR/RISICOGROEP EN WEL PREMIE AWF (WE)."
                    If LaSerie = False Then LL.Items.Add(LTe)
                    FataalFout = True
                    Pft = Pft + 1
                    If Pft <= 20 Then
                        PrFouten(Pft) = LTe
                    End If
                    Refresh()
                Else
                    GeneralFunctions.Fase = 94
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X = X & "<PrAWF>" & GeneralFunctions.DoubleToString(GeneralFunctions.Afkap(PrAwf(1, 0, AangifteTijdvak), 0)) & "</PrAWF>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    GeneralFunctions.Fase = 96
                    NTdv = True
                    ' WgfRubriek is called only after PrAWF has been written, so its output
                    ' follows that element.
                    WgfRubriek()
                End If
                ' These AWF checks run after the chain whichever branch was taken, including the
                ' UFO branch, where no PrAWF was written.
                If Int(PrAwf(1, 0, AangifteTijdvak)) <> 0.0# And Int(GrAwf(1, 0, AangifteTijdvak)) = 0 Then
                    GeneralFunctions.Oude = "FATAAL: Awf premie > 0 maar grondslag =0 (L0030)"
                    FataalFout = True
                    LTe = "L3-xmlkop " & GeneralFunctions.Oude
                    If LaSerie = False Then
                        LL.Items.Add(GeneralFunctions.Oude)
                    End If
                    Pft = Pft + 1
                    If Pft <= 20 Then
                        PrFouten(Pft) = LTe
                    End If
                End If
                If Int(GrAwf(1, 0, AangifteTijdvak)) > 0.0# And Int(PrAwf(1, 0, AangifteTijdvak)) = 0.0# Then
                    GeneralFunctions.Oude = "FATAAL: Awf grondslag > 0 maar premie =0 (L0032)"
                    FataalFout = True
                    LTe = "L3-xmlkop " & GeneralFunctions.Oude
                    If LaSerie = False Then
                        LL.Items.Add(GeneralFunctions.Oude)
                    End If
                    Pft = Pft + 1
                    If Pft <= 20 Then
                        PrFouten(Pft) = LTe
                    End If
                End If

                ' The Zvw contribution and the Zvw base total follow the AWF part whatever branch
                ' was taken above.
                GeneralFunctions.Fase = 204
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<IngBijdrZvw>" & GeneralFunctions.DoubleToString(GeneralFunctions.Afkap(BijdrZvw(1, 0, AangifteTijdvak), 0)) & "</IngBijdrZvw>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                GeneralFunctions.Fase = 205
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotWghZvw>" & GeneralFunctions.DoubleToString(GeneralFunctions.Afkap(WghZvw(1, 0, AangifteTijdvak), 0)) & "</TotWghZvw>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                GeneralFunctions.Fase = 208
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                ' TotTeBet is indexed by 1 and the period only.
                X = X & "<TotTeBet>" & GeneralFunctions.DoubleToString(GeneralFunctions.Afkap(TotTeBet(1, AangifteTijdvak), 0)) & "</TotTeBet>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                GeneralFunctions.Fase = 300
                ' Each earlier period from 0 to AangifteTijdvak - 1 with a TeKorrigerenTV value
                ' above zero gets one saldo block. The block holds that period's start and end
                ' from LaTV(i, 0) and LaTV(i, 1), converted as above, and CorrSaldo(i). With
                ' AangifteTijdvak at 0 the loop does not run.
                For i = 0 To AangifteTijdvak - 1
                    If TeKorrigerenTV(i) > 0 Then
                        GeneralFunctions.Fase = 302
                        X = vbTab & vbTab & vbTab & vbTab & vbTab
                        X = X & "<SaldoCorrectiesVoorgaandTijdvak>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                        GeneralFunctions.Fase = 304
                        GeneralFunctions.Oude = Strings.Right(LaTV(i, 0), 4) & "-" & Mid(LaTV(i, 0), 4, 2) & "-" & Strings.Left(LaTV(i, 0), 2)
                        X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                        X = X & "<DatAanvTv>" & GeneralFunctions.Oude & "</DatAanvTv>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                        GeneralFunctions.Fase = 306
                        GeneralFunctions.Oude = Strings.Right(LaTV(i, 1), 4) & "-" & Mid(LaTV(i, 1), 4, 2) & "-" & Strings.Left(LaTV(i, 1), 2)
                        X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                        X = X & "<DatEindTv>" & GeneralFunctions.Oude & "</DatEindTv>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                        GeneralFunctions.Fase = 308
                        X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                        ' The saldo goes through the same Afkap and DoubleToString steps as the
                        ' totals.
                        X = X & "<Saldo>" & GeneralFunctions.DoubleToString(GeneralFunctions.Afkap(CorrSaldo(i), 0)) & "</Saldo>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                        GeneralFunctions.Fase = 310
                        X = vbTab & vbTab & vbTab & vbTab & vbTab
                        X = X & "</SaldoCorrectiesVoorgaandTijdvak>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                    End If
                Next
                GeneralFunctions.Fase = 320
                ' TotGen is written only in a return, formatted by MooiIntGetal, as the last
                ' element inside the collective totals.
                If JopBel = False Then
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X = X & "<TotGen>" & MooiIntGetal(TotGen) & "</TotGen>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                End If
                GeneralFunctions.Fase = 322

                X = vbTab & vbTab & vbTab & vbTab
                X = X & "</CollectieveAangifte>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

            End If
        Catch ex As Exception
            ' Any exception stops the writing at that point. Lines already written stay in the
            ' stream, so the XML can end part way through a section. The module text names this
            ' routine for the error report.
            GeneralFunctions.ErModule = "LA(dn) - FrmLog3 - Sub XmlKop"
            GeneralFunctions.ErPres()
        End Try
    End Sub

End Class
