Imports C1.C1Preview
Imports LogiSal.GeneralFunctions

Partial Public Class Frm_05PrJourn
   Inherits System.Windows.Forms.Form

#Region "Variabelen, alleen op formulierniveau herkend."
#End Region

#Region "Subs"
   ''' <summary>
   ''' Appends three objects to CP: a heading for period PerPr, a one-column legend of wage-code
   ''' ranges, and a grid of postings taken from Analy and AnalG for indexes 1 to AnalyLaatste. Any
   ''' exception goes to ErPres with this method's name in ErModule.
   ''' </summary>
   Private Sub PrintAnalyse()
      Dim A As Integer
      Dim i As Integer
      Dim Z As Integer

      Dim Regel0 As RenderText
      Dim R As Integer
      Dim r1 As RenderTable
      Dim r2 As RenderTable
      Dim C As Integer
      Dim Kol As Integer
      Dim X(,) As String
      Dim Y(,) As String
      Dim moErr As Exception
      Try
         ' Fase is raised stage by stage, so its value when an exception reaches the Catch shows
         ' the last stage that was entered.
         Fase = 0
         ErBnaam = ""

         Fase = 3
         ' For example, PerPr 3 gives ErBnaam "1003".
         ErBnaam = CStr(1000 + PerPr)
         Fase = 5
         AfdT = 0

         Fase = 11

         'afdeling omliggend ombouwen-------------
         Oude = ""

         Fase = 22
         'Periode weergeven
         Regel0 = New RenderText(CP)
         ' The heading sits 10mm below the previous object and joins WgNr, Wg(1), the period and
         ' its date from PerList(PerPr).
         With Regel0
            .Y = "prev.bottom + 10mm"
            .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
            .X = "20mm"
            .Style.FontBold = True
            ' Oude was cleared just above, so it adds no text to the heading here.
            .Text = WgNr & " " & Wg(1) & Oude & " Periode: " & IntegerToString(PerPr) & _
                    ".  Datum: " & PerList(PerPr) & "."
         End With
         CP.Body.Children.Add(Regel0)

         Fase = 25
         'Looncode verklaren
         r1 = New RenderTable(CP)
         ' The first index of X is the table row and the second the column, so Kol 7 and R 0 give
         ' eight rows of one cell each.
         Kol = 7
         R = 0
         ReDim X(Kol, R)
         X(0, 0) = "Verklaring looncode:"
         X(1, 0) = "100-199 = Gewone looncode"
         X(2, 0) = "200-299 = Inhouding werknemersdeel gewoon loon"
         X(3, 0) = "300-399 = Inhouding werknemersdeel bijzonder loon"
         X(4, 0) = "400-499 = Loonheffing"
         X(5, 0) = "700-799 = Werkgeversdeel gewoon loon"
         X(6, 0) = "800-899 = Werkgeversdeel bijzonder loon"
         X(7, 0) = "900-999 = LB en reserveringen"
         With r1
            ' The page break after the legend makes the postings grid start on a fresh page.
            .BreakAfter = BreakEnum.Page
            .X = "20mm"
            .Y = "prev.bottom + 7mm"
            .Style.Font = New Font(CP.Style.Font.FontFamily, 6)
            .Style.TextAlignVert = AlignVertEnum.Center
            .Style.TextAlignHorz = AlignHorzEnum.Left

            ' The first row is shaded unless the 17th character of Wg(40) is "1".
            If Not (Mid$(Wg(40), 17, 1) = "1") Then
               .Rows(0).Style.BackColor = Color.LightGray
            End If
            .CellStyle.Padding.All = "1mm"   'afstand van tekst tot celrand bovenal
            .RowSizingMode = TableSizingModeEnum.Auto
            .Width = Unit.Auto  'tabel expandeert naar recht tot aan kantlijn
            .Cols(0).Width = "70mm"

            'Laat de kopregel op elke pagina repeteren (=headerregel)
            .RowGroups(0, 1).Header = TableHeaderEnum.Page
            'Vul de table-cellen met de teksten uit de matrix
            For A = 0 To Kol
               ' Copies X into Cells(row, column), which makes the legend text appear one line per
               ' row.
               For Z = 0 To R
                  .Cells(A, Z).Text = X(A, Z)
               Next
            Next
         End With
         CP.Body.Children.Add(r1)
         Fase = 30

         'Posten langs columns mbv table
         r2 = New RenderTable(CP)

         Fase = 33
         ' Rows run from 0 to AnalyLaatste + 1: row 0 is the header and rows 1 to AnalyLaatste
         ' hold postings. For example, AnalyLaatste 4 sizes Y to rows 0 to 6, and rows 0 to 5 are
         ' copied, with row 5 left without text.
         Kol = AnalyLaatste + 1
         R = 6

         Fase = 42
         ReDim Y(Kol + 1, R)
         Y(0, 0) = "Rekeningnr. en naam"
         Y(0, 1) = "looncode"
         Y(0, 2) = "per"
         Y(0, 3) = "afd"
         Y(0, 4) = "werknemer"
         Y(0, 5) = "bedrag"
         Y(0, 6) = "telling"

         Fase = 52
         For i = 1 To AnalyLaatste

            ' Column 0 shows the account number from Analy(1, i), then " = ", then the trimmed grt
            ' entry found under that number converted to Int32. A non-numeric Analy(1, i)
            ' therefore throws into the Catch.
            Y(i, 0) = Analy(1, i) & " = " & Trim(grt(Convert.ToInt32(Analy(1, i))))
            Y(i, 1) = Analy(2, i)
            Y(i, 2) = Analy(3, i)
            Y(i, 3) = Analy(4, i)
            Y(i, 4) = Analy(5, i)

            ' The amount in AnalG(0, i) is always shown. The count in AnalG(1, i) is shown only
            ' when it is nonzero, so a zero count leaves its cell empty.
            Y(i, 5) = FormatNumber(AnalG(0, i), 2, False, False, False, 0)
            If AnalG(1, i) <> 0 Then
               Y(i, 6) = FormatNumber(AnalG(1, i), 2, False, False, False, 0)
            End If
         Next

         Fase = 65
         With r2
            .BreakAfter = BreakEnum.Page
            .X = "20mm"
            .Y = "prev.bottom + 7mm"
            .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
            .Style.TextAlignVert = AlignVertEnum.Center
            ' All cells are right-aligned for the amounts, and then column 0 is set back to left
            ' for the account text.
            .Style.TextAlignHorz = AlignHorzEnum.Right
            .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left
            .CellStyle.Padding.All = "1mm"   'afstand van tekst tot celrand bovenal
            .RowSizingMode = TableSizingModeEnum.Auto
            .Width = Unit.Auto  'tabel expandeert naar recht tot aan kantlijn
            .Cols(0).Width = "60mm"
            .Cols(1).Width = "15mm"
            .Cols(2).Width = "10mm"
            .Cols(3).Width = "10mm"
            .Cols(4).Width = "19mm"
            .Cols(5).Width = "19mm"
            .Cols(6).Width = "19mm"
            .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
            'Laat de kopregel op elke pagina repeteren (=headerregel)
            .RowGroups(0, 1).Header = TableHeaderEnum.Page

            Fase = 71
            ' Copies Y into the grid after all styling, with C as the row and Z as the column.
            For C = 0 To Kol
               For Z = 0 To R
                  .Cells(C, Z).Text = Y(C, Z)
               Next
            Next
         End With


         Fase = 101
         CP.Body.Children.Add(r2)


      Catch moErr
         ErModule = "Journaal - FrmPrJourn - PrintAnalyse"
         ErPres()
      End Try

   End Sub
   ''' <summary>
   ''' Adds blank vertical space to CP: a RenderText holding only a carriage return, placed Milm
   ''' millimetres below the previous object. For example, Milm 5 gives Y "prev.bottom + 5mm".
   ''' </summary>
   Private Sub PrintLegeHoogteMM(ByVal Milm As Integer)

      Try
         Fase = 0
         ErBnaam = ""


         Dim regel0 As RenderText

         regel0 = New RenderText(CP)
         With regel0
            .Y = "prev.bottom + " & Milm.ToString & "mm"
            .X = "20mm"
            .Text = Chr(13)
         End With
         CP.Body.Children.Add(regel0)

      Catch moErr As Exception
         ErModule = "Journaal - FrmPrJourn - PrintLegeHoogteMM"
         ErPres()
      End Try

   End Sub
   ''' <summary>
   ''' Prints CP as it has been built. The button is disabled and the form refreshed first, so the
   ''' wait cursor and disabled state show before the blocking Print call; both are restored only
   ''' after Print returns.
   ''' </summary>
   Private Sub cmdPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Print.Click

      Try
         Fase = 0
         ErBnaam = ""

         Me.Cursor = Cursors.WaitCursor
         cmd_Print.Enabled = False
         Me.Refresh()


         CP.Print()

         Me.Cursor = Cursors.Default
         cmd_Print.Enabled = True

      Catch moErr As Exception
         ErModule = "Journaal - FrmPrJourn - CmdPrint"
         ErPres()
      End Try

   End Sub
   ''' <summary>
   ''' Books the journal. If needed it first asks which period to use, then for a non-supplementary
   ''' journal warns about periods that already have a booked entry, and only then calls Vastleggen.
   ''' Any No answer or invalid period exits before anything is written.
   ''' </summary>
   Private Sub CmdBoek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBoek.Click
      Dim moErr As Exception
      Dim TVP As Integer
      Dim Zoek As Integer
      Try
         Fase = 0
         ErBnaam = ""

         PrintIsGeboekt = True
         SubsidiesGeprint = False

         ' The button stays hidden from here on, so this screen can start booking only once.
         CmdBoek.Visible = False

         PerPr = 0

         Fase = 5
         ' A selection by time span with Keuze 1 is reduced to one period entered by the user;
         ' Pvan and Ptm both become that period, so only that period is booked below.
         If PerNrAanvTijdvak = False Then
            If Keuze = 1 Then
               Oude = "Geboekte journaalposten dienen altijd te worden toegewezen aan een periode."
               Oude = Oude & Environment.NewLine
               Oude = Oude & "U wenst een selectie op basis van tijdvak."
               Oude = Oude & Environment.NewLine
               Oude = Oude & "Geef hieronder de PERIODE waarin deze boeking gedaan moet worden."
               MessBody = Oude
               MessKop = "Journaalpost toekennen aan een periode"
               InpBoxDefault = "1"
               InpBoxAntw = InputBox(MessBody, MessKop, InpBoxDefault, -1, -1) 'Met 2 - na default staat->x- en y-positie in twips, kan ook negatief zijn
               ' An empty answer falls back to the default period "1".
               If InpBoxAntw = "" Then InpBoxAntw = InpBoxDefault
               ' Val of text that is not a number is 0, so an answer such as "abc" or "0" falls
               ' outside 1 to 99 and ends the booking.
               If (Val(InpBoxAntw) < 1) Or (Val(InpBoxAntw) > 99) Then
                  Exit Sub
               End If
               TVperiode = Convert.ToInt32(InpBoxAntw)
               Pvan = TVperiode
               Ptm = TVperiode
            End If
         End If


         Fase = 15
         'Alle betreffende perioden midden uit het tijdvak
         For TVP = Pvan To Ptm
            PerPr = TVP

            Fase = PerPr

            If Not Aanv Then
               Fout = 0
               For Zoek = 1 To JRNlaatste
                  ' Entries shorter than 7 characters cannot hold a period and are skipped;
                  ' characters 7 and 8 are read as the period number, so "xxxxxx05" matches period
                  ' 5.
                  If Len(index(Zoek)) < 7 Then Continue For

                  If Convert.ToInt32(Mid$(index(Zoek), 7, 2)) = PerPr Then
                     Fout = 1
                     Exit For
                  End If
               Next

               If Fout = 1 Then
                  Oude = "Er is al een geboekte jp van deze periode."
                  Oude = Oude & Environment.NewLine
                  Oude = Oude & "U heeft niet gekozen voor AANVULLENDE jp in het vorige scherm dus dit is jp van alle boekingen in deze periode."
                  Oude = Oude & Environment.NewLine
                  Oude = Oude & "Wij adviseren niet te boeken en een aanvullende jp te maken of eerst via Historie te kijken wat er al geboekt is."
                  Oude = Oude & Environment.NewLine
                  Oude = Oude & "U kunt ook kiezen voor WEL boeken en hierna via Historie de eerdere boeking(en) verwijderen."
                  Oude = Oude & Environment.NewLine
                  Oude = Oude & "Weet u zeker dat u wilt boeken?"
                  MessKop = "LogiSal Journaal"
                  MessBody = Oude
                  Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                  ' Answering No here leaves the sub before Vastleggen, so no journal file has
                  ' been written.
                  If Antw = DialogResult.No Then Exit Sub
               End If

            End If

         Next

         Fase = 77
         Vastleggen()

         Fase = 99
         Oude = "Journaal is geboekt. U kunt het journaal inzien/verwijderen via Historie."
         MessKop = "LogiSal Journaal"
         MessBody = Oude
         Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)

         PrintIsGeboekt = False
      Catch moErr
         ErModule = "Journaal - FrmPrJourn - CmdBoekClick"
         ErPres()
      End Try

   End Sub

   ''' <summary>
   ''' Writes one .JRN file through SchrijfJournaalBoeking for every period from Pvan to Ptm that
   ''' has a date in PerList and at least one nonzero cell in Aa(1..100, 1..100, period). Periods
   ''' with no amounts produce no file.
   ''' </summary>
   Public Sub Vastleggen()
      Dim AantalRekeningenMetBedrag As Integer
      Dim Periode As Integer
      Dim Regel As Integer
      Dim Kolom As Integer
      Dim moErr As Exception
      Try
         Fase = 0
         ErBnaam = ""

         Fase = 2

         Fase = 3
         ' JRNbegin keeps the counter's starting value so it can be put back after the loop.
         JRNbegin = JRNlaatste

         'Lus voor alle perioden
         For Periode = 1 To 100
            PerPr = Periode
            Fase = PerPr
            If PerList(PerPr) = "" Then Continue For
            If PerPr < Pvan Or PerPr > Ptm Then Continue For

            AantalRekeningenMetBedrag = 0
            For Kolom = 1 To 100
               For Regel = 1 To 100
                  If Aa(Regel, Kolom, PerPr) <> 0 Then
                     AantalRekeningenMetBedrag = 1
                  End If
               Next
            Next

            ' An Integer used as a condition is True when nonzero, that is when any cell of this
            ' period holds an amount.
            If AantalRekeningenMetBedrag Then
               JRNlaatste = JRNlaatste + 1
               ' Each file found gets the next sequence number; adding 1000 before taking the
               ' rightmost three characters pads it to three digits.
               Oude = DoubleToString(CDbl(JRNlaatste + 1000))
               Oude = Strings.Right(Oude, 3)
               'naam van de nieuwe jp
               Bnaam = Pad & WgNr & "\" & WgNr & Oude
               ' The period is padded the same way: for example, PerPr 3 gives 103, of which "03"
               ' is kept, so the name ends in ...03.JRN.
               Oude = IntegerToString(100 + PerPr)
               Oude = Strings.Right(Oude, 2)
               Bnaam = Bnaam & Oude & ".JRN"
               SchrijfJournaalBoeking(Bnaam, Periode)
            End If
         Next

         ' JRNlaatste goes back to its value on entry, so the increments above serve only to
         ' number the files written in this run.
         JRNlaatste = JRNbegin

         MeldingNietGeboekt = True
      Catch moErr
         ErModule = "Journaal - FrmPrJourn - Vastleggen"
         ErPres()
      End Try
   End Sub
   ''' <summary>
   ''' Closes the screen. In journal mode, when the screen was not reached from an old journal and
   ''' nothing has been booked, it asks first, and No keeps the form open.
   ''' </summary>
   Private Sub CmdEinde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cmd_Einde.Click


      Try
         Fase = 0
         ErBnaam = ""

         If Analyse = False Then
            If KomtVanOude = False Then
               If MeldingNietGeboekt = False Then
                  Oude = "U heeft deze journaalpost niet geboekt."
                  Oude = Oude & Environment.NewLine
                  Oude = Oude & "Als u deze wel boekt dan kunt u later (bij wijzigingen) een aanvullende journaalpost maken."
                  Oude = Oude & Environment.NewLine
                  Oude = Oude & "Wilt u afsluiten zonder deze te boeken?"
                  MessKop = "Journaal niet geboekt"
                  MessBody = Oude
                  Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                  If Antw = DialogResult.No Then Exit Sub
               End If
            End If
         End If

         CmdEindeGeklikt = True

         Me.Close()
      Catch moErr As Exception
         ErModule = "Journaal - FrmPrJourn - CmdEinde Click"
         ErPres()

         End Try

   End Sub
   ''' <summary>
   ''' Exports the amounts in Aa for periods Pvan to Ptm to the file named in BHP(2); that file is
   ''' created or overwritten. When BHP(7) converts to 0, every nonzero cell is sent through
   ''' XPakketkeus on its own. Otherwise each column is totalled and sent once. A closing part
   ''' chosen by the package name in BHP(1) follows.
   ''' </summary>
   Public Sub XBoekHoudPakketExport()

      'Aanpassen aan boekhoudpakket -   XML : eExact online  1-8-2016

      Dim BestemmingsBestand As String = ""
      Dim Regel As String = ""
      Dim Bedrg As Double
      Dim Bewaard As Double
      Dim J As Int32
      Dim A As Integer
      Dim Colo As Integer
      Dim Z As Integer
      Dim F As IO.StreamWriter
      Dim moErr As Exception
      Try
         Fase = 0
         ErBnaam = ""

         Fase = 2

         'SO LET OP Mailfiles kunnen gevuld zijn op verzoek van de gebruiker

         Fase = 4
         JRNbegin = JRNlaatste

         EersteKeer = True

         Fase = 6
         'Eigen journaal aanleggen
         BestemmingsBestand = BHP(2)

         ' InStr returns 0 when the text is absent, so any target name containing GRT.DAT, in any
         ' letter case, stops the export before a file is created.
         A = InStr(UCase(BestemmingsBestand), "GRT.DAT")
         If A > 0 Then
            MessageBox.Show("Naam van het bestand " & BestemmingsBestand & " is niet toegestaan. Bewerking wordt afgebroken. ")
            Exit Sub
         End If
         ErBnaam = BestemmingsBestand
         MailBnaam(1) = BestemmingsBestand
         NaamExportBestand = BestemmingsBestand
         F = IO.File.CreateText(BestemmingsBestand)

         Fase = 8
         'boeken  (doknr,interne code, grootboeknr, bedrag, bedrijf, afdeling, periode , werknemer, sub)-------------

         'Dit boekt voor alle goede perioden

         Fase = 10
         For J = 1 To 100
            Fase = 12
            'Mag deze periode meetellen na te hebben geverifieerd
            If PerList(J) = "" Then Continue For

            Fase = 14
            'Controle ok dus meetellen
            If (J < Pvan) Or (J > Ptm) Then Continue For

            Fase = 16
            A = 0
            For Colo = 1 To 100
               For Z = 1 To 100
                  ' A nonzero Double is True as a condition, so A becomes 1 as soon as this period
                  ' holds any amount.
                  If Aa(Z, Colo, J) Then A = 1
               Next
            Next
            Fase = 18
            If A Then


               Fase = 20
               JRNlaatste = JRNlaatste + 1

               Fase = 22


               For Colo = 1 To 100
                  If ConvertToInt32(BHP(7)) = 0 Then
                     For Z = 1 To 100
                        If Aa(Z, Colo, J) Then
                           XPakketkeus(J, Colo, Z)

                           If UCase(BHP(1)) <> "INFORMER ONLINE" Then
                              F.WriteLine(ExpRegel)
                           End If

                        End If
                     Next
                  Else
                     Bedrg = 0
                     Fase = 24
                     For Z = 1 To 100
                        Bedrg = Bedrg + Aa(Z, Colo, J)
                     Next
                     Fase = 26
                     ' A column whose amounts cancel out, for example 10 and -10, has a total of 0
                     ' and is not exported.
                     If Bedrg Then
                        Z = 1
                        ' The column total is stored in row 1 so XPakketkeus, which gets only
                        ' indexes, picks it up; for example, 10, -4 and 0 make Aa(1, Colo, J) 6.
                        ' Row 1 gets its own value back afterwards, so Aa is left as it was.
                        Bewaard = Aa(Z, Colo, J)
                        Aa(Z, Colo, J) = Bedrg
                        XPakketkeus(J, Colo, Z)
                        Aa(Z, Colo, J) = Bewaard

                        If UCase(BHP(1)) <> "INFORMER ONLINE" Then
                           F.WriteLine(ExpRegel)
                        End If
                     End If
                  End If
               Next
            End If
         Next

         Fase = 50
         If UCase(BHP(1)) = "KING" Then
            ' A KING export ends with ExactNr + 1 on a line of its own.
            F.WriteLine((ExactNr + 1).ToString)
         ElseIf UCase(BHP(1)) = "EXACT-ONLINE" Then
            Fase = 13
            ' An EXACT-ONLINE export is finished by closing GLTransaction, then GLTransactions,
            ' adding an empty Messages element and closing the eExact root, in that order.
            Regel = vbTab & vbTab
            Regel = Regel & "</GLTransaction>"
            F.WriteLine(Regel)

            Fase = 15
            Regel = vbTab
            Regel = Regel & "</GLTransactions>"
            F.WriteLine(Regel)

            Fase = 17
            Regel = vbTab
            Regel = Regel & "<Messages />"
            F.WriteLine(Regel)

            Fase = 19
            Regel = "</eExact>"
            F.WriteLine(Regel)
         ElseIf UCase(BHP(1)) = "INFORMER ONLINE" Then
            Fase = 21
            ' An INFORMER ONLINE export writes nothing per line; only the ExpRegel left by the
            ' last XPakketkeus call is written, here.
            F.WriteLine(ExpRegel)
         End If

         'journaal weer sluiten

         Fase = 60
         F.Flush()
         F.Close()

         ' Restores the counter raised per exported period, as in Vastleggen.
         JRNlaatste = JRNbegin

      Catch moErr
         ErModule = "Journaal - FrmPrJourn - XBoekHoudPakketExport"
         ErPres()
      End Try

   End Sub
   ''' <summary>
   ''' Cuts the first BHP(3) characters off the input and trims the rest. For example, with BHP(3)
   ''' "4", "1234 Loon" becomes "Loon". Input no longer than BHP(3) is only trimmed, and any
   ''' exception returns "".
   ''' </summary>
   Public Function MaakOmschrijving(ByVal moInvoer As String) As String

      Try
         Fase = 0
         ErBnaam = ""

         Fase = 6125
         MaakOmschrijving = ""
         'omschrijving samenstellen
         If Len(moInvoer) > Convert.ToInt32(BHP(3)) Then
            MaakOmschrijving = Trim(Strings.Right(moInvoer, Len(moInvoer) - Convert.ToInt32(BHP(3))))
         Else
            MaakOmschrijving = Trim(moInvoer)
         End If

         Exit Function

      Catch moErr As Exception
         MaakOmschrijving = ""
         ErModule = "Journaal - FrmPrJourn - Function Maakomschrijving"
         ErPres()
      End Try

   End Function
#End Region


End Class
