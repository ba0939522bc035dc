Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports LogiSal

Module ModJournaal
    '===========================================================================================================
    '
    '   Naam module: ModJournaal.vb
    '   Gemaakt op 16 Nov 2018
    Public myHelpProvider As New HelpProvider                       '   Helpprovider speciaal voor de Help functies in dit programma.
    Public VBLdoen As Boolean
    Public VBLperiode As String                                     '   Periode doorgeven via Global variabelen
    Public VBLwg As String                                          '   Werkgever doorgeven via Global variabelen
    Public BackKlaar As Integer
    Public VanForm As String
    Public SchermOorspr As String
    Public DoelPad As String
    Public SamVoeg As Boolean
    Public Keuze As Integer                                         '   Of per periodenummer (=0) of per datum (= 1 )
    Public Aanv As Boolean
    Public Tel As Integer
    Public Koppeling As Integer
    Public Pvan As Integer
    Public Ptm As Integer
    Public DDvan As Date
    Public DDtm As Date
    Public Tek As Integer
    Public SpT As Integer
    Public Spec As Boolean
    Public Kpos As Integer
    Public Lpos As Integer
    Public Boeken As Boolean
    Public Bestand As Boolean
    Public Serie As Boolean = False                                 '   Of we grote serie bezig zijn.
    ''' <summary>
    ''' Indexed as (column, row, period). Each period holds a 100 by 100 grid of amounts, which is
    ''' one posting file's 10,000 values, filled column-first and then by row.
    ''' </summary>
    Public Aa(100, 100, 100) As Double                              '   Periode-arrays
    Public Specs(3, 3000) As String
    Public PerList(100) As String                                   '   Periode-datums in array (max. 100 perioden)
    Public index(1000) As String
    Public SubS(2000, 7) As String
    Public TVperiode As Integer
    Public Per As Integer
    Public JRNlaatste As Integer
    Public Klok As String                                           '   Datum en tijd boekprogramma
    Public VanOude As Boolean
    Public JRNbegin As Integer
    Public PaginaPerPeriode As Boolean
    Public EMto As String
    Public EMonderwerp As String
    Public EMstatus As String
    Public JPPop As Boolean
    Public GekozenEmp As String
    Public KomtVanOude As Boolean
    Public SubsT As Integer
    Public Vutheffing As Double                                     '   Totaal Vut.
    Public HistNr As String                                         '   Volgnummers v Hist. Journaalboekingen
    Public KomtVan As String                                        '   "Historisch" of "Actueel"
    Public OudListIndexNr As Integer
    Public PrintOpmAfdrV As Boolean
    Public LHplusEH(99) As Double                                   '   Meer Ek't Loon, plus Ek't Heffingen
    Public ExOnBkstNr As String                                     '   Nummer volgende Export onderneming bestand
    Public Analyse As Boolean                                       '   Analyse procesje
    Public AnaPop As Boolean                                        '   in procesje
    Public AnalyLaatste As Integer
    Public Analy(5, 100000) As String                               '   Meerdere Analyse Codes
    Public AnalG(1, 100000) As Double
    Public MailBnaam(2) As String
    Public MessKop As String                                        '   Melding 
    Public MessBody As String
    Public Antw As DialogResult                                     '   Antwoord nodig voor deze module
    Public InpBoxDefault As String
    Public InpBoxAntw As String
    Public PrintFormIsAlGestart As Boolean                          '   om te bepalen of PrintForm al een keer is gestart
    Public VanPag As Integer
    Public NaarPag As Integer
    ''' <summary>
    ''' Quote-stripped lines of the employer's GRT file, stored from index 1. AllesNulstellen clears
    ''' indexes 1 to 100.
    ''' </summary>
    Public grt(100) As String
    Public GT As Integer
    Public JournaalHistRij1() As String
    ''' <summary>
    ''' ScriptKop holds the first header line of each script, by script number 0 to 5. Scri holds
    ''' the header lines, then the matching employer codes, with ScriLa as their count.
    ''' </summary>
    Public ScriptKop(5) As String
    Public Scri(500) As String
    Public ScriLa As Integer
    Public NaamExportBestand As String
    Public TijdVakPerNr As Integer
    Public SerieBnaam As String                                     '   Serie werkt via meerdere procesjes, dus de namen, omm te onderscheiden, van de gegevens of de
    '                                       journaalboekingen die bij elkaar opgehaald of verwerkt moeten worden.
    Public OptBulkKeuze As Integer
    ''' <summary>
    ''' Series range values. AllesNulstellen copies them into Pvan, Ptm, DDvan, DDtm and TVperiode
    ''' while Serie is true.
    ''' </summary>
    Public SeriePvan As Integer
    Public seriePtm As Integer
    Public SerieDDvan As Date
    Public SerieDDtm As Date
    Public SerieTVperiode As Integer
    ''' <summary>
    ''' Integer values from the GRT2 ledger file, from index 1. A file of more than 25 lines ends in
    ''' the catch of LeesGrootboekTwee.
    ''' </summary>
    Public Grt2(25) As Integer
    Public ExtraMap As String                                       '   Directorien die de gebruiker maakt: zijn domweg subdir.
    Public DEZE As Integer
    Public WgNaam As String
    Public KomtVanHist As Boolean                                   '   Of we uit historisch bestand halen
    Public PrintIsGeboekt As Boolean
    Public PerNrAanvTijdvak As Boolean
    Public SubsidiesGeprint As Boolean                              '   if this master report has already printed subsidies.

    Public Sub RobReportPosition(frm As Form)
        Dim Hoogte, Pos, EindPos, Links As Integer
        Dim Instelling As String = ""
        Pos = 0
        EindPos = 0
        Dim Boven As Integer = 0
        Links = 0
        Hoogte = 0
        Dim Breedte As Integer = 0
        Dim Status As Integer
        Dim Schermen() As Screen
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 3
            ' The shared screen setting is the default. When multiUser equals the fixed value, the
            ' user's own setting replaces it, but only if that setting is not empty.
            Instelling = GeneralFunctions.instellingen.schermInstelling
            If GeneralFunctions.instellingen.multiUser = "199959" Then
                If String.IsNullOrEmpty(GeneralFunctions.gebruiker.schermInstelling) Then
                    Instelling = GeneralFunctions.instellingen.schermInstelling
                Else
                    Instelling = GeneralFunctions.gebruiker.schermInstelling
                End If
            End If
            GeneralFunctions.Fase = 5
            ' Strings shorter than 10 characters, including the empty default, are treated as
            ' "nothing saved", and the form keeps its designer position.
            If Instelling.Length < 10 Then
                Exit Sub
            End If
            GeneralFunctions.Fase = 7
            ' The character right after "@W" is the window state. A value of 2 means maximized,
            ' and any other digit means normal.
            Pos = Instelling.IndexOf("@W")
            If Pos <> -1 Then
                Status = Convert.ToInt16(Instelling.Substring(Pos + 2, 1))
                ' A maximized window ignores the saved top, left, height and width, so the routine
                ' returns here.
                If Status = 2 Then
                    frm.WindowState = FormWindowState.Maximized
                    Exit Sub
                End If
                frm.WindowState = FormWindowState.Normal
            End If
            GeneralFunctions.Fase = 9
            ' Each tag is searched from just after the previous tag's position, so the tags must
            ' appear in the order W, T, L, H, B. If a tag is missing, Pos becomes -1 and the next
            ' search starts again from the beginning.
            Pos = Instelling.IndexOf("@T", Pos + 1)
            If Pos <> -1 Then
                EindPos = Instelling.IndexOf("@", Pos + 1)
                ' The number runs from two characters past the tag up to the next "@". In
                ' "@W1@T50@L20@", "@T" is at 3 and the next "@" is at 7, so Substring(5, 2) gives
                ' "50".
                Boven = Convert.ToInt16(Instelling.Substring(Pos + 2, EindPos - Pos - 2))
                If Boven < 0 Then
                    Boven = 0
                End If
                frm.Top = Boven
            End If
            GeneralFunctions.Fase = 11
            Pos = Instelling.IndexOf("@L", Pos + 1)
            If Pos <> -1 Then
                EindPos = Instelling.IndexOf("@", Pos + 1)
                Links = Convert.ToInt16(Instelling.Substring(Pos + 2, EindPos - Pos - 2))
                Schermen = Screen.AllScreens
                ' With anything other than exactly two screens, a left edge within 100 pixels of
                ' the primary screen's right side, or beyond it, is reset to 10. On a 1920-wide
                ' screen, 1850 becomes 10 but 1800 is kept.
                If Schermen.Length <> 2 Then
                    If Links > Screen.PrimaryScreen.Bounds.Width - 100 Then
                        Links = 10
                    End If
                End If
                If Links < 0 Then
                    Links = 10
                End If
                frm.Left = Links
            End If
            GeneralFunctions.Fase = 13
            Pos = Instelling.IndexOf("@H", Pos + 1)
            If Pos <> -1 Then
                EindPos = Instelling.IndexOf("@", Pos + 1)
                Hoogte = Convert.ToInt16(Instelling.Substring(Pos + 2, EindPos - Pos - 2))
                frm.Height = Hoogte
            End If
            GeneralFunctions.Fase = 15
            Pos = Instelling.IndexOf("@B", Pos + 1)
            If Pos <> -1 Then
                EindPos = Instelling.IndexOf("@", Pos + 1)
                Breedte = Convert.ToInt16(Instelling.Substring(Pos + 2, EindPos - Pos - 2))
                frm.Width = Breedte
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "GeneralFunctions - GetReportPosition"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the module for use. In multi-user mode it copies the user's last-opened and
    ''' ordering choices, menu buttons and start-screen setting into the shared settings, which
    ''' SluitJournaal later copies back. It then resets the analysis codes.
    ''' </summary>
    Public Sub StartDezeModule()
        Try
            If GeneralFunctions.instellingen.multiUser = "199959" Then
                GeneralFunctions.instellingen.werkGeverLaatstGeopend = GeneralFunctions.gebruiker.werkGeverLaatstGeopend
                GeneralFunctions.instellingen.werkGeverVolgorde = GeneralFunctions.gebruiker.werkGeverVolgorde
                GeneralFunctions.instellingen.werkNemerLaatstGeopend = GeneralFunctions.gebruiker.werkNemerLaatstGeopend
                GeneralFunctions.instellingen.werkNemerVolgorde = GeneralFunctions.gebruiker.werkNemerVolgorde
                GeneralFunctions.instellingen.KnoppenHoofdmenu = GeneralFunctions.gebruiker.knoppenHoofdmenu
                GeneralFunctions.instellingen.StartSchermInstelling = GeneralFunctions.gebruiker.startschermInstelling
            End If
            ' Rows 1 to 5 are set to a space first. The loop that follows sets rows 0 and 1 to
            ' "0", so row 1 ends up holding "0". AllesNulstellen repeats the same two passes.
            For Rij As Integer = 1 To 5
                For Kolom As Integer = 1 To 100000
                    Analy(Rij, Kolom) = " "
                Next
            Next
            For Rij2 As Integer = 0 To 1
                For Kolom2 As Integer = 1 To 100000
                    Analy(Rij2, Kolom2) = "0"
                Next
            Next
            GeneralFunctions.quitingApplication = False
        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - ModJournaal - StartDezeModule"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the ledger lines for one employer into grt with their quotes removed. "MAS" reads the
    ''' master file MASGRT.FIX directly under Pad. Any other number n reads Pad &amp; n &amp; "\"
    ''' &amp; n &amp; "GRT.DAT", so "012" gives Pad &amp; "012\012GRT.DAT".
    ''' </summary>
    Public Sub LeesGrootboek(strLocWgNr As String)
        Dim Teller As Integer
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            If strLocWgNr = "MAS" Then
                GeneralFunctions.ErBnaam = GeneralFunctions.Pad & "MASGRT.FIX"
            Else
                GeneralFunctions.ErBnaam = GeneralFunctions.Pad & strLocWgNr & "\" & strLocWgNr & "GRT.DAT"
            End If
            ' Teller starts at 0, so the first line lands in grt(1). A file of more than 100 lines
            ' runs past the array and ends in the catch, with the earlier lines already stored.
            Using Lezer As New StreamReader(GeneralFunctions.ErBnaam)
                While Not Lezer.EndOfStream
                    Teller += 1
                    grt(Teller) = AanhalingstekensWeg(Lezer.ReadLine())
                End While
            End Using
        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - ModJournaal - LeesGrootboek"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the second ledger file into Grt2 from index 1. It uses the same path rule as
    ''' LeesGrootboek, but with GRT2 in the file name. Each line must convert to an integer, and
    ''' Grt2 holds at most 25 lines.
    ''' </summary>
    Public Sub LeesGrootboekTwee(strLocWgNr As String)
        Dim Teller As Integer
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            If strLocWgNr = "MAS" Then
                GeneralFunctions.ErBnaam = GeneralFunctions.Pad & "MASGRT2.FIX"
            Else
                GeneralFunctions.ErBnaam = GeneralFunctions.Pad & strLocWgNr & "\" & strLocWgNr & "GRT2.DAT"
            End If
            Using Lezer As New StreamReader(GeneralFunctions.ErBnaam)
                While Not Lezer.EndOfStream
                    Teller += 1
                    Grt2(Teller) = Convert.ToInt32(AanhalingstekensWeg(Lezer.ReadLine()))
                End While
            End Using
        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - ModJournaal - LeesGrootboek"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reads only the first line of a posting file into JournaalHistRij1. This gives the period
    ''' number, date, write time and Keuze without touching the amount grid.
    ''' </summary>
    Public Sub LeesJournaalKort(BoekingNaam As String)
        Try
            GeneralFunctions.Fase = 191
            GeneralFunctions.ErBnaam = BoekingNaam
            Using Parser As New TextFieldParser(BoekingNaam)
                Parser.TextFieldType = FieldType.Delimited
                Parser.SetDelimiters(",")
                JournaalHistRij1 = Parser.ReadFields()
            End Using
        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - ModJournaal - LeesJournaalKort"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Loads one posting file written by SchrijfJournaalBoeking. The file has a 10-field header
    ''' followed by 1000 lines of 10 amounts. The header sets PerList and Klok, and the amounts fill
    ''' the 100 by 100 grid of Aa for the header's period. jActie 1 adds each amount to the grid, 2
    ''' subtracts it, and any other value overwrites it, so several files can be combined into one
    ''' period.
    ''' </summary>
    Public Sub LeesJournaalBoeking(BoekingNaam As String, jActie As Integer)
        Dim Velden() As String
        Dim PerNr, Kolom, Rij, Regel As Integer
        Dim Regels() As String
        Dim Teller, Teller2 As Integer
        Try
            GeneralFunctions.Fase = 5
            GeneralFunctions.ErBnaam = BoekingNaam
            Using Parser As New TextFieldParser(GeneralFunctions.ErBnaam)
                GeneralFunctions.Fase = 6
                Kolom = 0
                Rij = 1
                ' Velden is used from index 1, so exactly the 10 header fields fit. A header with
                ' more fields overflows and ends in the catch.
                ReDim Velden(10)
                GeneralFunctions.Fase = 8
                With Parser
                    .TextFieldType = FieldType.Delimited
                    .Delimiters = New String() {","}
                    Regels = .ReadFields()
                    ' AanhalingstekensWeg clears Fase and ErBnaam, so the file name set just above
                    ' no longer stands in ErBnaam after this call.
                    Regels(1) = AanhalingstekensWeg(Regels(1))
                    Regels(2) = AanhalingstekensWeg(Regels(2))
                    GeneralFunctions.Fase = 11
                    For Teller = 0 To Regels.Length - 1
                        Kolom += 1
                        GeneralFunctions.ErBnaam = Kolom.ToString()
                        Velden(Kolom) = Regels(Teller)
                    Next
                    GeneralFunctions.Fase = 15
                    ' The period number from field 1 selects both the PerList slot and the third
                    ' index of Aa, so it must lie between 0 and 100.
                    PerNr = Convert.ToInt32(Velden(1))
                    PerList(PerNr) = Velden(2)
                    Klok = Velden(3)
                    GeneralFunctions.Fase = 19
                    Kolom = 0
                    Rij = 1
                    ' 1000 lines of 10 values give exactly 10,000 values, which is one 100 by 100
                    ' grid.
                    For Regel = 1 To 1000
                        GeneralFunctions.Fase = 191
                        Regels = .ReadFields()
                        GeneralFunctions.Fase = 192
                        For Teller2 = 0 To Regels.Length - 1
                            GeneralFunctions.Fase = Regel
                            If GeneralFunctions.Fase = 1000 Then
                                GeneralFunctions.Oude = ""
                            End If
                            Kolom += 1
                            If Kolom = 101 Then
                                Rij += 1
                                ' Oude is borrowed as a break flag. "aaa" stops both loops once
                                ' the grid is full.
                                If Rij > 100 Then
                                    GeneralFunctions.Oude = "aaa"
                                    Exit For
                                End If
                                Kolom = 1
                            End If
                            If jActie = 1 Then
                                ' The writer stores decimals with a point, which Val reads in any culture.
                                Aa(Kolom, Rij, PerNr) = Aa(Kolom, Rij, PerNr) + Val(Regels(Teller2))
                            ElseIf jActie = 2 Then
                                Aa(Kolom, Rij, PerNr) = Aa(Kolom, Rij, PerNr) - Val(Regels(Teller2))
                            Else
                                Aa(Kolom, Rij, PerNr) = Val(Regels(Teller2))
                            End If
                            ' Every cell is rounded to 2 decimals after each add, subtract or
                            ' overwrite, so sums of many files stay at cent precision.
                            Aa(Kolom, Rij, PerNr) = Math.Round(Aa(Kolom, Rij, PerNr), 2)
                            GeneralFunctions.ErBnaam = "LeesJournaalBoeking Midden  LY " & Rij.ToString() & " LT " & Kolom.ToString() & " P " & PerNr.ToString()
                        Next
                        If GeneralFunctions.Oude = "aaa" Then
                            Exit For
                        End If
                    Next
                    GeneralFunctions.Oude = Klok
                End With
            End Using
            ' Oude is cleared on a normal finish, so neither the break flag nor the write time
            ' carries into later routines that use it.
            GeneralFunctions.Oude = ""
        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - ModJournaal - LeesJournaalBoeking"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the grid of one period to a posting file in the layout that LeesJournaalBoeking
    ''' reads. The header is the period number, the quoted period date, the quoted current time,
    ''' Keuze and six zeros. It is followed by 1000 lines of 10 amounts, taken column-first from Aa.
    ''' </summary>
    Public Sub SchrijfJournaalBoeking(jbNaam As String, SJperiode As Integer)
        Dim Kolom, Rij, Teller, Regel As Integer
        Dim Lijn As String
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Kolom = 0
            Rij = 1
            Lijn = ""
            GeneralFunctions.Fase = 216
            GeneralFunctions.ErBnaam = jbNaam
            Using Schrijver As New StreamWriter(GeneralFunctions.ErBnaam)
                Lijn = SJperiode.ToString() & ","
                ' With Keuze 0 the header date is the period's PerList entry. Otherwise it is the
                ' end date DDtm.
                If Keuze = 0 Then
                    Lijn = Lijn & """" & PerList(SJperiode) & ""","
                Else
                    Lijn = Lijn & """" & CStr(DDtm) & ""","
                End If
                Lijn = Lijn & """" & FormatDateTime(Now, DateFormat.GeneralDate) & ""","
                Lijn = Lijn & Keuze.ToString() & ","
                Lijn &= "0,"
                Lijn &= "0,"
                Lijn &= "0,"
                Lijn &= "0,"
                Lijn &= "0,"
                Lijn &= "0"
                Schrijver.WriteLine(Lijn)
                GeneralFunctions.Fase = 238
                For Regel = 1 To 1000
                    Lijn = ""
                    For Teller = 1 To 9
                        Kolom += 1
                        ' Only the first nine values of a line need the wrap check. Each line adds
                        ' 10 columns, so the tenth value always lands on a multiple of 10, with
                        ' 100 at most, and never on 101.
                        If Kolom = 101 Then
                            Rij += 1
                            Kolom = 1
                        End If
                        ' The decimal separator is written as a point so that it cannot be
                        ' confused with the comma that separates fields.
                        Lijn = Lijn & Replace(Math.Round(Aa(Kolom, Rij, SJperiode), 2).ToString(), ",", ".") & ","
                    Next
                    Kolom += 1
                    Lijn &= Math.Round(Aa(Kolom, Rij, SJperiode), 2).ToString().Replace(",", ".")
                    Schrijver.WriteLine(Lijn)
                    Lijn = ""
                Next
            End Using
        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal - ModJournaal - SchrijfJournaalBoeking"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Public Sub DoeKopVoet()
        Dim Teller As Integer
        Try
            MsgBox("Doe Kop Voet zou niet meer gebruikt worden. Verander code. Meldt dit bij programmeurs.", MsgBoxStyle.OkOnly)
            ' The six header slots are blanked first, or filled with "DEMONSTRATIE" in the demo,
            ' and slots 2, 4 and 6 are then overwritten. Kpos and Lpos record which slots hold the
            ' office name and the program name.
            For Teller = 1 To 6
                GeneralFunctions.Kop(Teller) = " "
            Next
            If GeneralFunctions.DemoVersie Then
                For Teller = 1 To 6
                    GeneralFunctions.Kop(Teller) = "DEMONSTRATIE"
                Next
            End If
            GeneralFunctions.Kop(4) = "SelnoDor® Salaris"
            Lpos = 4
            GeneralFunctions.Kop(2) = GeneralFunctions.instellingen.naamKantoor
            Kpos = 2
            GeneralFunctions.Kop(6) = Date.Now.ToString()
        Catch ex As Exception
            GeneralFunctions.ErModule = "ModJournaal - DoeKopVoet"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Parses DatumIn through GeneralFunctions.CDatum with a dd/mm/yyyy mask and rebuilds it with
    ''' two-digit day and month. Formaat 1 to 7 picks the separator and the year length. Any other
    ''' value keeps the default ddmmyyyy. For day 5, month 3, year 2021, Formaat 4 gives "05-03-21"
    ''' and Formaat 5 gives "05/03/2021".
    ''' </summary>
    Public Function DatumConversie(DatumIn As String, Formaat As Integer) As String
        Dim Dag As String
        Dim Datum As Date
        Dim Jaar, Maand As String
        Try
            GeneralFunctions.Fase = 901
            Datum = GeneralFunctions.CDatum(DatumIn, "00/00/0000")
            GeneralFunctions.Fase = 2
            Dag = Datum.Day.ToString()
            If Len(Dag) = 1 Then
                Dag = "0" & Dag
            End If
            Maand = Datum.Month.ToString()
            If Len(Maand) = 1 Then
                Maand = "0" & Maand
            End If
            Jaar = Datum.Year.ToString()
            ' A Date year of two digits, such as 21, is taken as 2021.
            If Len(Jaar) = 2 Then
                Jaar = "20" & Jaar
            End If
            ' This default applies when Formaat is none of 1 to 7.
            DatumConversie = Dag & Maand & Jaar
            If Formaat = 1 Then
                DatumConversie = Dag & Maand & Jaar
            ElseIf Formaat = 2 Then
                DatumConversie = Dag & Maand & Right(Jaar, 2)
            ElseIf Formaat = 3 Then
                DatumConversie = Dag & "-" & Maand & "-" & Jaar
            ElseIf Formaat = 4 Then
                DatumConversie = Dag & "-" & Maand & "-" & Right(Jaar, 2)
            ElseIf Formaat = 5 Then
                DatumConversie = Dag & "/" & Maand & "/" & Jaar
            ElseIf Formaat = 6 Then
                DatumConversie = Dag & "/" & Maand & "/" & Right(Jaar, 2)
            ElseIf Formaat = 7 Then
                DatumConversie = Dag & "-" & Maand & "-" & Right(Jaar, 4)
            End If
        Catch ex As Exception
            DatumConversie = ""
            GeneralFunctions.ErModule = "Journaal - ModJournaal - Function DatumConversie"
            GeneralFunctions.ErPres()
        End Try
    End Function

    ''' <summary>
    ''' Returns the input with every double quote (character code 34) removed wherever it occurs.
    ''' For example, "\"A12\"" becomes A12.
    ''' </summary>
    Public Function AanhalingstekensWeg(Ruw As String) As String
        Dim Schoon As String
        Dim Teller As Integer
        Try
            ' Callers should note that this resets Fase and ErBnaam, which overwrites any markers
            ' they set before calling it.
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Schoon = ""
            GeneralFunctions.Fase = 41
            For Teller = 0 To Ruw.Length - 1
                If Asc(Ruw(Teller)) <> 34 Then
                    Schoon &= CStr(Ruw(Teller))
                End If
            Next
            AanhalingstekensWeg = Schoon
        Catch ex As Exception
            ' On any error, for example an input of Nothing, the input is returned unchanged
            ' instead of an empty string.
            AanhalingstekensWeg = Ruw
        End Try
    End Function

    ''' <summary>
    ''' Resets the module's working state and several GeneralFunctions arrays and counters before a
    ''' new run. When Serie is true, the period range and tax period are restored from the Serie
    ''' values instead of being zeroed, so each step of a series keeps the chosen range.
    ''' </summary>
    Public Sub AllesNulstellen()
        Try
            SubsidiesGeprint = False
            GeneralFunctions.TC = ""
            GeneralFunctions.Oude = ""
            DEZE = 0
            For Teller As Integer = 1 To 100
                grt(Teller) = ""
            Next
            For EmpTeller As Integer = 1 To 10000
                GeneralFunctions.EmpDex(EmpTeller) = ""
            Next
            Koppeling = 0
            GeneralFunctions.Bnaam = ""
            WgNaam = ""
            ' Clears all 101 x 101 x 101 cells, including index 0, so no amounts from an earlier
            ' employer or run remain when files are added with jActie 1 or 2.
            For X As Integer = 0 To 100
                For Y As Integer = 0 To 100
                    For Z As Integer = 0 To 100
                        Aa(X, Y, Z) = 0
                    Next
                Next
            Next
            GeneralFunctions.Fase = 661
            GeneralFunctions.Fase = 663
            GeneralFunctions.EmpLaatste = 0
            For SlRij As Integer = 1 To 150
                For SlKolom As Integer = 1 To 5
                    GeneralFunctions.SL(SlRij, SlKolom) = ""
                Next
            Next
            GeneralFunctions.Fase = 664
            Tel = 0
            For Grt2Teller As Integer = 1 To 25
                Grt2(Grt2Teller) = 0
            Next
            GeneralFunctions.Fase = 667
            GeneralFunctions.Getal = 0
            GT = 0
            Tek = 0
            For SpecRij As Integer = 1 To 3
                For SpecKolom As Integer = 1 To 3000
                    Specs(SpecRij, SpecKolom) = ""
                Next
            Next
            SpT = 0
            Spec = False
            Kpos = 0
            Lpos = 0
            For KopTeller As Integer = 1 To 6
                GeneralFunctions.Kop(KopTeller) = ""
            Next
            Boeken = False
            Bestand = False
            Per = 0
            For PerTeller As Integer = 1 To 100
                PerList(PerTeller) = ""
            Next
            SamVoeg = False
            JRNlaatste = 0
            GeneralFunctions.Fase = 669
            For IndexTeller As Integer = 1 To 1000
                index(IndexTeller) = ""
            Next
            Klok = ""
            VanOude = False
            JRNbegin = 0
            For AfdTeller As Integer = 1 To 100
                GeneralFunctions.Afd(AfdTeller) = ""
            Next
            PaginaPerPeriode = False
            GeneralFunctions.CBO = 0
            GeneralFunctions.Fase = 811
            EMto = ""
            EMonderwerp = ""
            For MailTeller As Integer = 1 To 2
                MailBnaam(MailTeller) = ""
            Next
            VanPag = 0
            NaarPag = 0
            EMstatus = ""
            JPPop = False
            Analyse = False
            AnaPop = False
            GekozenEmp = ""
            GeneralFunctions.EmpNaam = ""
            GeneralFunctions.Fase = 523
            GeneralFunctions.Fout = 0
            GeneralFunctions.emailGemaakt = False
            KomtVanOude = False
            For SubRij As Integer = 1 To 1000
                For SubKolom As Integer = 1 To 7
                    SubS(SubRij, SubKolom) = ""
                Next
            Next
            SubsT = 0
            Vutheffing = 0
            HistNr = ""
            KomtVan = ""
            OudListIndexNr = 0
            PrintOpmAfdrV = False
            GeneralFunctions.Fase = 525
            For LhTeller As Integer = 1 To 99
                LHplusEH(LhTeller) = 0
            Next
            GeneralFunctions.Fase = 527
            ExOnBkstNr = ""
            For SvTeller As Integer = 1 To 30
                GeneralFunctions.SV(SvTeller) = ""
            Next
            For AnaRij As Integer = 1 To 5
                For AnaKolom As Integer = 1 To 100000
                    Analy(AnaRij, AnaKolom) = " "
                Next
            Next
            For AnaRij2 As Integer = 0 To 1
                For AnaKolom2 As Integer = 1 To 100000
                    Analy(AnaRij2, AnaKolom2) = "0"
                Next
            Next
            AnalyLaatste = 0
            ' In a series, Aanv and Keuze are left as they were, and PerNrAanvTijdvak is forced
            ' true.
            If Serie Then
                PerNrAanvTijdvak = True
                Pvan = SeriePvan
                Ptm = seriePtm
                DDtm = SerieDDtm
                DDvan = SerieDDvan
                TVperiode = SerieTVperiode
                TijdVakPerNr = TVperiode
            Else
                ' Outside a series, the choice falls back to per period number (Keuze 0), with an
                ' empty range and no tax period.
                Aanv = False
                Keuze = 0
                Pvan = 0
                Ptm = 0
                PerNrAanvTijdvak = False
                TVperiode = 0
                TijdVakPerNr = 0
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - ModJournaal - AllesNulstellen"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Closes the module. It removes "Journaal" from the module list and, in multi-user mode,
    ''' copies the last-opened, ordering and start-screen settings back to the user record. It then
    ''' always writes the settings file with that user.
    ''' </summary>
    Public Sub SluitJournaal()
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.ModuleUitLijst("Journaal")
            If GeneralFunctions.instellingen.multiUser = "199959" Then
                GeneralFunctions.gebruiker.werkGeverLaatstGeopend = GeneralFunctions.instellingen.werkGeverLaatstGeopend
                GeneralFunctions.gebruiker.werkGeverVolgorde = GeneralFunctions.instellingen.werkGeverVolgorde
                GeneralFunctions.gebruiker.werkNemerLaatstGeopend = GeneralFunctions.instellingen.werkNemerLaatstGeopend
                GeneralFunctions.gebruiker.werkNemerVolgorde = GeneralFunctions.instellingen.werkNemerVolgorde
                GeneralFunctions.gebruiker.startschermInstelling = GeneralFunctions.instellingen.StartSchermInstelling
            End If
            GeneralFunctions.instellingen.WriteFile(GeneralFunctions.gebruiker)
        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - ModJournaal - SluitJournaal"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reads SCRIPT&lt;ScrNr&gt;.KOP from Pad, with quotes removed. The first four lines form the
    ''' header. The remaining lines are employer codes, and only those matching the first three
    ''' characters of a loaded WGdex entry are kept in Scri, counted by ScriLa.
    ''' </summary>
    Public Sub LeesScript(ScrNr As Integer)
        GeneralFunctions.Fase = 0
        GeneralFunctions.ErBnaam = ""
        Dim Teller, WgTeller, Laatste As Integer
        Dim Regels() As String
        Try
            GeneralFunctions.Fase = 2
            Laatste = 0
            ' Regels is used from index 1, so a script of more than 500 lines ends in the catch.
            ReDim Regels(500)
            GeneralFunctions.Fase = 4
            GeneralFunctions.ErBnaam = GeneralFunctions.Pad & "SCRIPT" & ScrNr.ToString() & ".KOP"
            Using Lezer As New StreamReader(GeneralFunctions.ErBnaam)
                While Not Lezer.EndOfStream
                    Laatste += 1
                    GeneralFunctions.Oude = Lezer.ReadLine()
                    Regels(Laatste) = AanhalingstekensWeg(GeneralFunctions.Oude)
                End While
            End Using
            GeneralFunctions.Fase = 8
            For Teller = 1 To 4
                Scri(Teller) = Regels(Teller)
                Regels(Teller) = ""
            Next
            ' The title must be saved from Scri(1) here, because the filter loop below overwrites
            ' Scri from index 1 with the matching codes.
            ScriptKop(ScrNr) = Scri(1)
            GeneralFunctions.Fase = 12
            ScriLa = 0
            For Teller = 5 To Laatste
                For WgTeller = 1 To GeneralFunctions.WGDexlaatste
                    ' Each code is kept at most once, at its first match, so a code listed twice
                    ' in the script appears twice in Scri.
                    If Left(GeneralFunctions.WGdex(WgTeller), 3) = Regels(Teller) Then
                        ScriLa += 1
                        Scri(ScriLa) = Regels(Teller)
                        Exit For
                    End If
                Next
                Regels(Teller) = ""
            Next
            GeneralFunctions.Fase = 16
            For Teller = Laatste To 500
                Regels(Teller) = ""
            Next
        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal - ModJournaal - LeesScript" & ScrNr.ToString()
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Loads everything for the employer in WgNr in a fixed order: master data, departments, pay
    ''' codes, then both ledger files. The ledger readers build their paths from WgNr and Pad.
    ''' </summary>
    Public Sub HaalWgStamAfd()
        Try
            GeneralFunctions.LeesWgStam()
            GeneralFunctions.LeesWgAfd()
            ' WG(43) is padded with trailing zeros to at least 9 characters, so "1234567" becomes
            ' "123456700".
            While Len(GeneralFunctions.WG(43)) < 9
                GeneralFunctions.WG(43) = GeneralFunctions.WG(43) & "0"
            End While
            GeneralFunctions.LeesLoonKode(GeneralFunctions.WgNr)
            LeesGrootboek(GeneralFunctions.WgNr)
            LeesGrootboekTwee(GeneralFunctions.WgNr)
        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - FrmWgKies - HaalWgStamAfd"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Formats a date with two-digit day and month. InPos 2 gives ddmmyyyy, 3 dd-mm-yy, 4
    ''' yyyy-mm-dd, 5 ddmmyy and 6 yyyymmdd. InPos 1 and any other value give dd-mm-yyyy. For day 7,
    ''' month 1, year 2024, InPos 4 gives "2024-01-07".
    ''' </summary>
    Public Function ConvertDateToString(Indate As Date, Optional InPos As Integer = 1) As String
        Dim Dag, Jaar, Maand As String
        Try
            GeneralFunctions.ErBnaam = "Datum = " & Indate.ToString()
            Dag = Indate.Day.ToString()
            If Dag.Length = 1 Then
                Dag = "0" & Dag
            End If
            Maand = Indate.Month.ToString()
            If Maand.Length = 1 Then
                Maand = "0" & Maand
            End If
            Jaar = Indate.Year.ToString()
            If InPos = 2 Then
                ConvertDateToString = Dag & Maand & Jaar
            ElseIf InPos = 3 Then
                ' Substring(2, 2) takes the last two digits of a four-digit year, so 2024 gives
                ' "24".
                ConvertDateToString = Dag & "-" & Maand & "-" & Jaar.Substring(2, 2)
            ElseIf InPos = 4 Then
                ConvertDateToString = Jaar & "-" & Maand & "-" & Dag
            ElseIf InPos = 5 Then
                ConvertDateToString = Dag & Maand & Jaar.Substring(2, 2)
            ElseIf InPos = 6 Then
                ConvertDateToString = Jaar & Maand & Dag
            Else
                ConvertDateToString = Dag & "-" & Maand & "-" & Jaar
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal(DN) - ModJournaal - ConvertDateTostring"
            GeneralFunctions.ErPres()
            ' On error the result is this fixed text rather than an empty string, which callers
            ' can check for.
            ConvertDateToString = "FoutConvertDateToString"
        End Try
    End Function

End Module
