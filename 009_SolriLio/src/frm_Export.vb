Imports System.IO
Imports LogiSal.GeneralFunctions

''' <summary>
''' Export window that receives the employee list through ExportGegevens and writes it in one of
''' four formats chosen by radio buttons. cmd_Export_Click picks the format and file, then hands the
''' path to one export routine; each routine reads the separator from the shared Veldscheider. The
''' form exchanges status with other code through shared values such as Fase, ErBnaam, ErModule and
''' Oude, and shows frm_SorteringOpties again when it closes.
''' </summary>
Public Class frm_Export
    ''' <summary>
    ''' Employees to export. The list starts empty, so an export run before ExportGegevens is set
    ''' writes only the header lines.
    ''' </summary>
    Dim werknemerList As New List(Of objWerkNemerForPrint)

    ''' <summary>
    ''' Write-only hand-over of the selection. The caller must set it before the user presses
    ''' Export, because every export routine iterates werknemerList and nothing else fills it.
    ''' </summary>
    Public WriteOnly Property ExportGegevens As List(Of objWerkNemerForPrint)
        Set(value As List(Of objWerkNemerForPrint))
            ' The list reference is stored as given, so changes the caller makes to that same list
            ' before exporting show up in the file.
            werknemerList = value
        End Set
    End Property

    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            ' Fase and ErBnaam are reset at the start of every handler so context from an earlier
            ' step does not carry into this one.
            Fase = 0 : ErBnaam = ""
            QuitApplication()
        Catch ex As Exception
            ' ErModule names the failing handler before ErPres runs; the same pattern closes every
            ' method in this class.
            ErModule = "PrintWerkNemerGegevens - frm_Export - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_Terug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' Closing raises FormClosing below, which makes the sorting window visible again.
            Me.Close()
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Export - cmd_Terug_Click"
            ErPres()
        End Try
    End Sub
    Private Sub frm_Export_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            Fase = 0 : ErBnaam = ""
            ' When the whole application is quitting, the sorting window stays hidden. Otherwise
            ' it is looked up by name among the open forms, so it must still be open, or the
            ' lookup yields Nothing and the Visible assignment throws into the handler below.
            If quitingApplication = False Then
                Application.OpenForms("frm_SorteringOpties").Visible = True
            End If
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Export - frm_Export_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_Export_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            ' KeyPreview is set on the form, so this sees keys before the focused control. Enter
            ' is turned into Tab, which moves focus to the next control instead of pressing a
            ' button.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://www.selnodor.nl/html/helpdesk/lijst_werknemers_diverse_sorteringen__verjaardag_lijst_.htm")
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Export - FrmKeyDown"
            ErPres()
        End Try
    End Sub
    Private Sub frm_Export_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            Me.Text = applicationTitle & " - Gegevens exporteren"
            lbl_FormTitle.Text = "Exporteren van de gegevens"
            ' Semicolon is the default separator every time the window loads.
            rdb_ScheidPuntkomma.Checked = True
            ' Oude starts as the sector id; a failing export later sets Oude to "fout" to tell
            ' cmd_Export_Click to stop.
            Oude = SectorID
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Export - frm_Export_Load"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Disables all three buttons so no second export or close can start while a file is written.
    ''' KnoppenZien undoes this and runs on every exit path of cmd_Export_Click.
    ''' </summary>
    Public Sub KnoppenWeg()
        cmd_Export.Enabled = False : cmd_Terug.Enabled = False : cmd_Einde.Enabled = False
    End Sub
    Public Sub KnoppenZien()
        cmd_Export.Enabled = True : cmd_Terug.Enabled = True : cmd_Einde.Enabled = True
    End Sub

    Private Sub cmd_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Export.Click
        ' A new dialog is made per click; its filter and default name depend on the chosen format.
        Dim ExpDial As New SaveFileDialog
        Try
            Fase = 0 : ErBnaam = ""
            ' The separator goes into the shared Veldscheider before any export runs, since each
            ' routine copies it into its own sDelimiter.
            If rdb_ScheidKomma.Checked Then Veldscheider = "," Else Veldscheider = ";"
            ' Both layout CSV options share one dialog setup and the default name werknemers plus
            ' WgNr. Word export proposes a .doc name and the wage-code export a Verloongegevens
            ' name. Example: WgNr "12" gives "werknemers12.csv".
            If rdb_ExpExc2018.Checked Or rdb_ExpExc2017.Checked Then
                ExpDial.Filter = "CSV bestanden (*.CSV)|*.csv"
                ExpDial.FilterIndex = 1
                ExpDial.InitialDirectory = WG(36)
                ExpDial.FileName = "werknemers" & WgNr & ".csv"
            ElseIf rdb_ExportToWord.Checked Then
                ExpDial.Filter = "Word bestanden (*.doc)|*.doc"
                ExpDial.FilterIndex = 1
                ExpDial.InitialDirectory = WG(36)
                ExpDial.FileName = "werknemers" & WgNr & ".doc"
            ElseIf rdb_ExportToVerloning.Checked Then
                ExpDial.Filter = "CSV bestanden (*.CSV)|*.csv"
                ExpDial.FilterIndex = 1
                ExpDial.InitialDirectory = WG(36)
                ExpDial.FileName = "Verloongegevens" & WgNr & ".csv"
            Else
                ' With no format chosen the dialog never opens and the buttons stay enabled.
                MessageBox.Show("Geef aan hoe de gegevens geëxporteerd moeten worden.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Cancelling the dialog skips the export and goes straight to re-enabling the buttons.
            If ExpDial.ShowDialog = DialogResult.OK Then
                ' Refresh repaints the disabled buttons before the long export blocks the UI
                ' thread.
                KnoppenWeg() : Me.Refresh()
                Dim FileNaam As String = ExpDial.FileName
                If rdb_ExpExc2018.Checked Then
                    PB.Minimum = 0
                    ' Steps taken: one here, one after the layout is read, one per employee, one
                    ' after the export returns and two after the branch. PerformStep stops at
                    ' Maximum, so extra steps cannot push the value past it.
                    PB.Maximum = EmpLaatste + 4
                    PB.Step = 1
                    PB.PerformStep()
                    PB.Visible = True
                    Me.Refresh()
                    ExportToExcel2018(FileNaam)
                    PB.PerformStep()
                    Me.Refresh()
                ElseIf rdb_ExpExc2017.Checked Then
                    ExportToExcelOud(FileNaam)
                ElseIf rdb_ExportToWord.Checked Then
                    ExportToWord(FileNaam)
                ElseIf rdb_ExportToVerloning.Checked Then
                    ExportVerloning(FileNaam)
                End If
                ' In this single-line If, everything after Then runs only when the export set
                ' Oude to "fout". In that case the flag is cleared, the buttons are enabled
                ' and the success prompt is skipped.
                If Oude = "fout" Then Oude = "" : KnoppenZien() : Exit Sub
                ' Two more steps for every format. For the other formats the bar is not made
                ' visible here, so these steps only change its value.
                PB.PerformStep() : PB.PerformStep()
                If MessageBox.Show("Gegevens zijn geëxporteerd. Bestand openen?", applicationTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                    ' Process.Start with a file path opens the file in the program associated with
                    ' its extension.
                    System.Diagnostics.Process.Start(FileNaam)
                End If
            End If
            KnoppenZien()
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Export - cmd_Export_Click"
            ' Buttons are re-enabled before ErPres so the window is usable again after an error.
            KnoppenZien()
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a CSV whose columns come from the layout file ExpEmpLayout.kop. Each layout line
    ''' describes one column, and the same list is walked once for the header line and once per
    ''' employee. Every line, header included, ends with the word EINDE.
    ''' </summary>
    Private Sub ExportToExcel2018(fileName As String)
        Dim sDelimiter As String = Veldscheider
        Try
            Fase = 1
            ' Rows 1 to 1000 hold layout lines and columns 1 to 26 hold their fields; row 0 and
            ' column 0 are never filled. A layout longer than 1000 lines runs past the array and
            ' ends in the catch below.
            Dim EmpGegevens(1000, 26) As String
            Fase = 3
            ' Without the layout file nothing is written, and Oude = "fout" makes the caller skip
            ' its success prompt.
            If File.Exists(Pad & "ExpEmpLayout.kop") = False Then
                Fase = 30
                MessKop = "Fout" : MessBody = "Bestand ExpEmpLayout.kop niet gevonden. Raadpleeg de helpdesk voor een exemplaar."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Oude = "fout"
                Exit Sub
            End If

            Fase = 5
            ' A previous output file is removed first. If it cannot be deleted, the export stops
            ' with "fout" and the progress bar is reset and hidden.
            If File.Exists(fileName) Then
                Try
                    File.Delete(fileName)
                Catch
                    MessKop = "Fout" : MessBody = "Bestand vermoedelijk in gebruik door een ander proces. "
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Oude = "fout" : PB.Value = 0 : PB.Visible = False
                    Err.Clear()
                    Exit Sub
                End Try
            End If
            Fase = 10 : Bnaam = Pad & "ExpEmpLayout.kop"
            Dim Wlk1 As String
            Dim maxKolom As Integer = 0
            Dim maxRegel As Integer = 0 ' Bevat uiteindelijk de laatste gebruikte regel
            Dim Regel As Integer = 0
            Dim j As Integer = 0
            Fase = 20
            ' Reads the layout line by line; each line becomes one row of EmpGegevens, starting at
            ' row 1.
            Using reader As StreamReader = New StreamReader(Bnaam)
                Do While Not reader.EndOfStream
                    Wlk1 = reader.ReadLine()
                    ErBnaam = Wlk1

                    Fase = 22
                    ' Layout fields are always split on semicolons, whatever separator was chosen
                    ' for the output.
                    Dim TxtArray() As String = Wlk1.Split(";"c)         ' Swith de exp-bestand tekstregel in de int-bestand tekstregel met "enters"
                    Dim TxtArray1(25) As String                             ' Een array van alle gesplitste veldwaardes
                    Dim i As Integer = 0
                    ' Copies the first 26 fields. On a short line, reading a missing index throws
                    ' and the catch stores "" instead, so every slot holds a string. Example: a
                    ' line with 14 fields leaves slots 14 to 25 empty.
                    Do
                        Try
                            TxtArray1(i) = TxtArray(i)
                        Catch
                            TxtArray1(i) = ""
                        End Try
                        i = i + 1
                    Loop While i <= 25
                    Fase = 24
                    Regel = Regel + 1
                    Dim kol As Integer = 0
                    ' Field k goes to column k + 1, so layout field 2 is read below as column 3,
                    ' and so on.
                    Do
                        EmpGegevens(Regel, kol + 1) = TxtArray1(kol)
                        kol = kol + 1
                    Loop While kol <= 25
                Loop
            End Using
            ' maxRegel is the number of layout lines. Rows 1 to maxRegel are fully filled with
            ' non-Nothing strings, which the ToUpper calls below depend on.
            maxRegel = Regel

            PB.PerformStep() : Me.Refresh()
            Fase = 100
            Fase = 150
            Dim uitvoerString As String = ""
            ' Because the loop starts at 3 and increments first, the header covers rows 4 to
            ' maxRegel; rows 1 to 3 never reach the output.
            Regel = 3
            Do While Regel < maxRegel ' Doorlopen de patronen 1 voor 1
                Regel = Regel + 1
                ' A row becomes a column only when its title in column 3 is not VRIJ (case
                ' ignored) and column 4 is "1".
                If EmpGegevens(Regel, 3).ToUpper <> "VRIJ" And EmpGegevens(Regel, 4) = "1" Then ' Zet geen velden die door Agra-klanten niet gebruikt worden
                    Dim NietVoor As Boolean = False
                    ' Column 2 can restrict a row to certain sectors; for example, a BOUW row is
                    ' kept only for SectorID 003, 006 or 056 to 060. The same tests appear in the
                    ' employee loop and must stay identical, or the header and data columns shift
                    ' apart.
                    If EmpGegevens(Regel, 2).ToUpper = "AGRA" And SectorID <> "001" Then NietVoor = True
                    If EmpGegevens(Regel, 2).ToUpper = "BOUW" And SectorID <> "003" And SectorID <> "006" And SectorID <> "056" And SectorID <> "057" And SectorID <> "058" And SectorID <> "059" And SectorID <> "060" Then NietVoor = True
                    If EmpGegevens(Regel, 2).ToUpper = "DETAIL" And SectorID <> "017" Then NietVoor = True
                    If EmpGegevens(Regel, 2).ToUpper = "ZORG" And SectorID <> "035" Then NietVoor = True
                    If EmpGegevens(Regel, 2).ToUpper = "SCHOON" And SectorID <> "018" Then NietVoor = True
                    If EmpGegevens(Regel, 2).ToUpper = "UITZEND" And SectorID <> "052" Then NietVoor = True
                    ' The header cell is the title from column 3, followed by the separator.
                    If NietVoor = False Then uitvoerString += EmpGegevens(Regel, 3) + sDelimiter
                End If
            Loop
            ' The header line thus reads title, separator, title, separator and so on, closed by
            ' EINDE.
            uitvoerString += "EINDE"
            uitvoerString += Environment.NewLine
            Fase = 180 : ErBnaam = fileName
            ' Creates the file with only the header; each employee line is appended below it.
            Using outputter As StreamWriter = New StreamWriter(fileName)
                outputter.Write(uitvoerString)
            End Using

            Fase = 200 : ErBnaam = "werknemers"
            For Each werknemer In werknemerList
                Fase = 210
                Oude = WgNr
                Dim werknemerNr As Integer = ConvertToInt32(werknemer.nummer)
                ' EmpNr is assigned before LeesEmpStam and LeesEmployeeLoonCodes, which are called
                ' without arguments; Emp and Wlk are read afterwards for this employee.
                EmpNr = werknemer.nummer : ErBnaam = "Emp " & EmpNr
                LeesEmpStam()
                LeesEmployeeLoonCodes()
                ' Replaces Nothing entries in Wlk(0..4, 0..30) with "" so the values copied from
                ' it are strings.
                For i = 0 To 4
                    For j = 0 To 30
                        If Wlk(i, j) = Nothing Then Wlk(i, j) = ""
                    Next
                Next
                Fase = 210
                ' Each data line starts with the employee number, which fills the column headed by
                ' row 4's title when row 4 passes the filter.
                uitvoerString = EmpNr & sDelimiter ' Zet EmpNr in string
                Fase = 220
                ' Data rows start at row 5 because row 4's column already holds EmpNr.
                Regel = 4
                Do While Regel < maxRegel ' Doorlopen de patronen 1 voor 1
                    Fase = 230
                    Regel = Regel + 1
                    If Regel = 8 Then Fase = 123
                    ' This is the same filter as in the header loop, so each value lines up under
                    ' its title.
                    If EmpGegevens(Regel, 3).ToUpper <> "VRIJ" And EmpGegevens(Regel, 4) = "1" Then ' Zet geen velden die door Agra-klanten niet gebruikt worden
                        Dim NietVoor As Boolean = False
                        If EmpGegevens(Regel, 2).ToUpper = "AGRA" And SectorID <> "001" Then NietVoor = True
                        If EmpGegevens(Regel, 2).ToUpper = "BOUW" And SectorID <> "003" And SectorID <> "006" And SectorID <> "056" And SectorID <> "057" And SectorID <> "058" And SectorID <> "059" And SectorID <> "060" Then NietVoor = True
                        If EmpGegevens(Regel, 2).ToUpper = "DETAIL" And SectorID <> "017" Then NietVoor = True
                        If EmpGegevens(Regel, 2).ToUpper = "ZORG" And SectorID <> "035" Then NietVoor = True
                        If EmpGegevens(Regel, 2).ToUpper = "SCHOON" And SectorID <> "018" Then NietVoor = True
                        If EmpGegevens(Regel, 2).ToUpper = "UITZEND" And SectorID <> "052" Then NietVoor = True
                        If NietVoor = False Then
                            Fase = 240
                            Dim vluit As String = ""
                            ' LC rows take their value from Wlk, with column 10 as the first index
                            ' and column 9 as the second; column 13 does not change the outcome.
                            ' Example: column 10 = "1" and column 9 = "7" give Wlk(1, 7).
                            If EmpGegevens(Regel, 2).ToUpper = "LC" Then ' Verwerk alle velden met Loon of lhk codes
                                Fase = 241
                                ErBnaam = "Looncode " + EmpGegevens(Regel, 10) & EmpGegevens(Regel, 9)
                                Dim ikl As Integer = ConvertToInt32(EmpGegevens(Regel, 10)) ' Het laag-cijfer waar de kolomwaarde in staat
                                Dim ikh As Integer = ConvertToInt32(EmpGegevens(Regel, 9))
                                Fase = 243
                                If EmpGegevens(Regel, 13).Trim.ToUpper = "G" Then
                                    vluit = Wlk(ikl, ikh)
                                Else
                                    vluit = Wlk(ikl, ikh)
                                End If
                                Fase = 249
                            Else
                                ' Other rows read Emp at the index in column 9, then cut out a
                                ' part according to columns 10 to 12.
                                Fase = 242
                                ErBnaam = EmpGegevens(Regel, 4) + "  " + Emp(ConvertToInt32(EmpGegevens(Regel, 9)))
                                Dim TxtDeel As String = ""
                                ' 1. Verwijder eeventuele start-tekst uit het emp-string
                                If EmpGegevens(Regel, 11) <> "" Then ' Er is sprake van een "sub-string"
                                    ' Column 11 gives the start and column 12 the length of a
                                    ' substring.
                                    Fase = 246
                                    Dim iK1 As Integer = ConvertToInt32(EmpGegevens(Regel, 11))
                                    Dim iK2 As Integer = ConvertToInt32(EmpGegevens(Regel, 12))
                                    ' With start 0, a field no longer than the length is taken
                                    ' whole; otherwise only its first iK2 characters are used.
                                    ' Example: "Amsterdam" with length 4 gives "Amst", and with
                                    ' length 12 the whole word.
                                    If iK1 = 0 Then
                                        If Emp(ConvertToInt32(EmpGegevens(Regel, 9))).Length >= 0 And Emp(ConvertToInt32(EmpGegevens(Regel, 9))).Length <= iK2 Then
                                            Fase = 2461
                                            TxtDeel = Emp(ConvertToInt32(EmpGegevens(Regel, 9))).Substring(iK1).Trim
                                        Else
                                            Fase = 2462
                                            TxtDeel = Emp(ConvertToInt32(EmpGegevens(Regel, 9))).Substring(iK1, iK2).Trim
                                        End If
                                    Else
                                        ' A start at or past the end of the field gives an empty
                                        ' value, and a length of 0 takes everything from the
                                        ' start. Start plus length must stay within the field, or
                                        ' Substring throws and the catch ends the whole export.
                                        If Emp(ConvertToInt32(EmpGegevens(Regel, 9))).Length <= iK1 Then
                                            Fase = 2463
                                            TxtDeel = ""
                                        Else
                                            Fase = 2464
                                            If iK2 = 0 Then
                                                TxtDeel = Emp(ConvertToInt32(EmpGegevens(Regel, 9))).Substring(iK1).Trim
                                            Else
                                                TxtDeel = Emp(ConvertToInt32(EmpGegevens(Regel, 9))).Substring(iK1, iK2).Trim
                                            End If
                                        End If
                                    End If
                                ElseIf EmpGegevens(Regel, 10) <> "" Then ' Er wordt een ";" - delimiter gebruikt
                                    ' Without a substring, column 10 gives a 1-based position in
                                    ' the field split on semicolons. Example: "a;b;c" with column
                                    ' 10 = "2" gives "b".
                                    Fase = 250
                                    Dim TxtArray() As String = Emp(ConvertToInt32(EmpGegevens(Regel, 9))).Split(";"c) ' Het te bewerken Empstring
                                    Dim ikl As Integer = ConvertToInt32(EmpGegevens(Regel, 10)) ' Positie in de array
                                    Oude = TxtArray(0) : If TxtArray.Length > 1 Then Oude = TxtArray(1) ' Het na gesplitste deel
                                    If ikl <= TxtArray.Length Then TxtDeel = TxtArray(ikl - 1) ' loon tegen arrayplaats 1 aan want array begint bij 0
                                Else
                                    ' When neither column 11 nor column 10 is set, the whole Emp
                                    ' field is used.
                                    Fase = 260
                                    TxtDeel = Emp(ConvertToInt32(EmpGegevens(Regel, 9)))
                                End If
                                Fase = 270
                                ' A Nothing field becomes "" so the Trim below cannot fail.
                                If TxtDeel = Nothing Then TxtDeel = ""
                                TxtDeel = TxtDeel.Trim
                                If EmpGegevens(Regel, 13).Trim.ToUpper = "G" Then ' Getal
                                    vluit = TxtDeel
                                Else ' "A" AlphaNumeriek
                                    vluit = TxtDeel
                                End If
                                Fase = 280
                                ' LIST, LIST0 and LIST1 rows translate a number into text. With
                                ' column 14 empty, the text comes from columns 15 to 19, and LIST0
                                ' counts from 0, so a stored 0 maps to column 15. Example: LIST0
                                ' with "2" gives iL = 3 and column 17. Numbers outside 1 to 5 keep
                                ' the raw value.
                                If EmpGegevens(Regel, 13).ToUpper = "LIST0" Or EmpGegevens(Regel, 13).ToUpper = "LIST1" Or EmpGegevens(Regel, 13).ToUpper = "LIST" Then
                                    If EmpGegevens(Regel, 14).Trim = "" Then ' Zet vanuit lijst TxtDeel om naar Text
                                        Fase = 280
                                        Dim iL As Integer = ConvertToInt32(TxtDeel)
                                        If EmpGegevens(Regel, 13).ToUpper = "LIST0" Then iL = iL + 1
                                        If iL = 1 Then
                                            vluit = EmpGegevens(Regel, 15)
                                        ElseIf iL = 2 Then
                                            vluit = EmpGegevens(Regel, 16)
                                        ElseIf iL = 3 Then
                                            vluit = EmpGegevens(Regel, 17)
                                        ElseIf iL = 4 Then
                                            vluit = EmpGegevens(Regel, 18)
                                        ElseIf iL = 5 Then
                                            vluit = EmpGegevens(Regel, 19)
                                        End If
                                    Else
                                        ' With column 14 set, it names one of the shared lists and
                                        ' the number is the index into it. A negative number gives
                                        ' "", an unknown name keeps the raw value, and an index
                                        ' past the end of the list throws into the catch below.
                                        Fase = 290
                                        Dim listNum As Integer = 0 'Waarde die in vluit zit
                                        listNum = ConvertToInt32(vluit)
                                        If listNum >= 0 Then
                                            Select Case EmpGegevens(Regel, 14).Trim.ToUpper
                                                Case "DIENSTVERBAND"
                                                    ErBnaam = "Dienstverband " + listNum.ToString
                                                    vluit = lstDienstVerband(listNum)
                                                Case "BIJTELLING"
                                                    ErBnaam = "Bijtelling " + listNum.ToString
                                                    vluit = lstBijtelling(listNum)
                                                Case "INVLOED"
                                                    ErBnaam = "Invloed " + listNum.ToString
                                                    vluit = lstInvloed(listNum)
                                                Case "LAGERLOON"
                                                    ErBnaam = "Lagerloon " + listNum.ToString
                                                    vluit = lstLagerLoon(listNum)
                                                Case "EINDEFLEX"
                                                    ErBnaam = "EindeFlex " + listNum.ToString
                                                    vluit = lstEindeFlex(listNum)
                                                Case "FASEFZ"
                                                    ErBnaam = "Fasefz " + listNum.ToString
                                                    vluit = lstFaseFZ(listNum)
                                                Case "BYZCAT"
                                                    ErBnaam = "Byzcat " + listNum.ToString
                                                    vluit = lstByzCat(listNum)
                                            End Select
                                        Else
                                            vluit = ""
                                        End If
                                    End If
                                End If
                            End If
                            Fase = 295
                            ' An empty value still adds a separator, so the later values stay in
                            ' their columns.
                            uitvoerString += vluit + sDelimiter
                        End If
                    End If
                Loop
                Fase = 299
                ' Data lines end with EINDE, like the header.
                uitvoerString += "EINDE"
                uitvoerString += Environment.NewLine
                Fase = 320 : ErBnaam = fileName
                ' Append mode reopens the file for each employee and adds one line after the lines
                ' already written.
                Using outputter As StreamWriter = New StreamWriter(fileName, True)
                    outputter.Write(uitvoerString)
                End Using

                PB.PerformStep()
                Me.Refresh()
                Me.Refresh()
                Pause(1)
            Next
            Fase = 1000
        Catch ex As Exception
            ' Oude receives the last context stored in ErBnaam (layout line, employee, field or
            ' file name) before the error is reported.
            Oude = ErBnaam
            ErModule = "PrintWerkNemerGegevens - frm_Export - ExportToExcel2018"
            ErPres()
            Oude = "fout"
        End Try
    End Sub
    ''' <summary>
    ''' Writes a fixed-column CSV straight from the werknemer objects, building the whole file as
    ''' one string in memory and writing it out at the end.
    ''' </summary>
    Private Sub ExportToExcelOud(fileName As String)
        Dim sDelimiter As String = Veldscheider
        Try
            Fase = 0
            Dim uitvoerString As String = "Nummer" & sDelimiter & "Achternaam" & sDelimiter & "Voornaam" & sDelimiter _
                & "Voorletters" & sDelimiter & "Tussen" & sDelimiter & "Straat" & sDelimiter & "Nr" & sDelimiter _
                & "Postc" & sDelimiter & "Plaats" & sDelimiter & "Land" & sDelimiter & "Telnr" & sDelimiter & "Bsn" & sDelimiter _
                & "Geboren" & sDelimiter & "Burg staat" & sDelimiter & "M/V" & sDelimiter & "Beroep" & sDelimiter _
                & "In dienst" & sDelimiter & "Hist in dienst" & sDelimiter & "Contract t/m" & sDelimiter & "Bankreknr" & sDelimiter _
                & "Afdeling" & sDelimiter & "Ontslag" & sDelimiter & "Uit dienst" & sDelimiter & "E-mailadres" & sDelimiter _
                & "Identiteit" & sDelimiter & "Dienstverband" & sDelimiter & "DGA" & sDelimiter & "Duur" & sDelimiter _
                & "LhK1" & sDelimiter & "Datum" & sDelimiter & "LhK2" & sDelimiter & "Datum" & sDelimiter _
                & "LhK3" & sDelimiter & "Datum" & sDelimiter & "Tabel" & sDelimiter & "Tijdvak" & sDelimiter _
                & "Ink.code" & sDelimiter & "Byz.Cat." & sDelimiter & "Art.Bin." & sDelimiter & "Art.Kostenaftr." & sDelimiter _
                & "Aannemer" & sDelimiter & "Art.Buit." & sDelimiter & "BeroepsSp.Bin." & sDelimiter _
                & "BeroepsSp.Buit." & sDelimiter & "BeroepsSp.Kostenaftr." & sDelimiter & "VermOnd" & sDelimiter _
                & "Schaalsalaris" & sDelimiter & "VOL" & sDelimiter & "Dag p week" & sDelimiter & "Uur p week" & sDelimiter & "VerzZW" & sDelimiter _
                & "Afw. Br.Uurl." & sDelimiter & "Afw. NetUurl." & sDelimiter & "Omschr VV" & sDelimiter & "Inhoud VV" & sDelimiter _
                & "LoonLH vorig jaar" & sDelimiter

            ' For SectorID 017 or 035 one extra column appears both here and in each row, through
            ' the If near the end of the row, so header and data stay aligned.
            If SectorID = "017" Or SectorID = "035" Then uitvoerString += "Code Beroep Zorg/Detam" & sDelimiter
            ' The last header cell covers all wage codes. Each row continues with as many
            ' code/amount pairs as that employee has, so rows can differ in length.
            uitvoerString += "Looncodes en bedragen" & Environment.NewLine

            For Each werknemer In werknemerList

                ' The field order must match the header string above, cell for cell.
                uitvoerString += werknemer.nummer & sDelimiter _
                    & werknemer.achterNaam & sDelimiter _
                    & werknemer.voorNaam & sDelimiter _
                    & werknemer.voorLetters & sDelimiter _
                    & werknemer.tussenVoegsel & sDelimiter _
                    & werknemer.straat & sDelimiter _
                    & werknemer.huisNummer & sDelimiter _
                    & werknemer.postCode & sDelimiter _
                    & werknemer.plaats & sDelimiter _
                    & werknemer.nationaliteit & sDelimiter _
                    & werknemer.telefoonNummer & sDelimiter _
                    & werknemer.bsn & sDelimiter _
                    & werknemer.geboorteDatum & sDelimiter _
                    & werknemer.burgerlijkeStaat & sDelimiter _
                    & werknemer.manVrouw & sDelimiter _
                    & werknemer.beroep & sDelimiter _
                    & werknemer.inDienst & sDelimiter _
                    & werknemer.inDienstHistorisch & sDelimiter _
                    & werknemer.eindeContract & sDelimiter _
                    & werknemer.bankRekeningNr & sDelimiter _
                    & werknemer.afdeling & sDelimiter _
                    & werknemer.ontslagJaNee & sDelimiter _
                    & werknemer.uitDienst & sDelimiter _
                    & werknemer.email & sDelimiter _
                    & werknemer.identiteitsBewijs & sDelimiter _
                    & werknemer.dienstVerband & sDelimiter _
                    & werknemer.dgaJaNee & sDelimiter _
                    & werknemer.arbeidsContractDuur & sDelimiter _
                    & werknemer.loonHeffingsCode1 & sDelimiter _
                    & werknemer.LoonHeffingsCode1Datum & sDelimiter _
                    & werknemer.loonHeffingsCode2 & sDelimiter _
                    & werknemer.LoonHeffingsCode2Datum & sDelimiter _
                    & werknemer.loonHeffingsCode3 & sDelimiter _
                    & werknemer.LoonHeffingsCode3Datum & sDelimiter _
                    & werknemer.loonTabel & sDelimiter _
                    & werknemer.loonTijdvak & sDelimiter _
                    & werknemer.inkomensCode & sDelimiter _
                    & werknemer.bijzondereCategorie & sDelimiter _
                    & werknemer.artiestBinnenlandJaNee & sDelimiter _
                    & werknemer.artiestKostenAftrek & sDelimiter _
                    & werknemer.aannemerJaNee & sDelimiter _
                    & werknemer.artiestBuitenlandJaNee & sDelimiter _
                    & werknemer.beroepsSporterBinnenlandJaNee & sDelimiter _
                    & werknemer.beroepsSporterBuitenlandJaNee & sDelimiter _
                    & werknemer.beroepsSporterKostenAftrek & sDelimiter _
                    & werknemer.verminderingOnderwijs & sDelimiter _
                    & werknemer.schaalSalaris & sDelimiter _
                    & werknemer.vastOvereengekomenLoon & sDelimiter _
                    & werknemer.dagenPerWeek & sDelimiter _
                    & werknemer.urenPerWeek & sDelimiter _
                    & werknemer.verzekerdVoorZW & sDelimiter _
                    & werknemer.brutoUurloonAfwijkend & sDelimiter _
                    & werknemer.nettoUurloonAfwijkend & sDelimiter _
                    & werknemer.vrijVeldSalarisSpecOmschrijving & sDelimiter _
                    & werknemer.vrijVeldSalarisSpecWaarde & sDelimiter _
                    & werknemer.loonLHVorigJaar & sDelimiter _
                    & If(SectorID = "017" Or SectorID = "035", werknemer.codeBeroepZorg & sDelimiter, Nothing) _
                    & GetLoonCodes(werknemer) _
                    & Environment.NewLine
            Next

            ErBnaam = fileName
            ' StreamWriter with a path creates the file or overwrites an existing one.
            Using outputter As StreamWriter = New StreamWriter(ErBnaam)
                outputter.Write(uitvoerString)
            End Using
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Export - ExportToExcelOud"
            ErPres()
            Oude = "fout"
        End Try
    End Sub
    ''' <summary>
    ''' Writes a tab-separated address list and ignores the separator choice. The .doc name does not
    ''' change the content, which is plain text.
    ''' </summary>
    Private Sub ExportToWord(fileName As String)
        Try
            Fase = 0
            ErBnaam = fileName
            If File.Exists(ErBnaam) Then File.Delete(ErBnaam)
            Using Writer As StreamWriter = New StreamWriter(ErBnaam)
                ' Number and name share the first column with a space between them, as do street
                ' and house number in the second.
                Writer.WriteLine("Nummer Naam" & vbTab & "Straat" & vbTab & "Postcode" & vbTab & "Plaats" & vbTab & "Land")
                For Each werknemer In werknemerList
                    Writer.Write(werknemer.nummer & " " & werknemer.volledigeNaam & vbTab & werknemer.straat & " " & werknemer.huisNummer & vbTab _
                                 & werknemer.postCode & vbTab & werknemer.plaats & vbTab & werknemer.nationaliteit & Environment.NewLine)
                Next
            End Using

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Export - ExportToWord"
            ErPres()
            Oude = "fout"
        End Try
    End Sub
    ''' <summary>
    ''' Writes number, name and employment dates, followed by the wage-code pairs.
    ''' </summary>
    Private Sub ExportVerloning(fileName As String)
        Dim sDelimiter As String = Veldscheider
        Try
            Fase = 0
            ErBnaam = fileName
            If File.Exists(ErBnaam) Then File.Delete(ErBnaam)
            Using outputter As StreamWriter = New StreamWriter(ErBnaam)
                ' The header names four code/amount pairs; employees with more pairs run past it,
                ' and those with fewer leave cells empty. Unlike the data lines, the header has no
                ' trailing separator.
                outputter.Write("Nummer" & sDelimiter & "Naam" & sDelimiter & "In dienst" & sDelimiter & "Uit dienst" & sDelimiter _
                                & "LK" & sDelimiter & "Bedrag" & sDelimiter & "LK" & sDelimiter & "Bedrag" & sDelimiter _
                                & "LK" & sDelimiter & "Bedrag" & sDelimiter & "LK" & sDelimiter & "Bedrag" & Environment.NewLine)
                For Each werknemer In werknemerList
                    outputter.Write(werknemer.nummer & sDelimiter _
                                    & werknemer.volledigeNaam & sDelimiter _
                                    & werknemer.inDienst & sDelimiter _
                                    & werknemer.uitDienst & sDelimiter _
                                    & GetLoonCodes(werknemer) _
                                    & Environment.NewLine)
                Next
            End Using
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Export - ExportVerloning"
            ErPres()
            Oude = "fout"
        End Try
    End Sub

    ''' <summary>
    ''' Returns code, separator, amount, separator for each wage code. Example: code "100" with
    ''' amount "12,50" and ";" gives "100;12.50;". An employee without codes gives "".
    ''' </summary>
    Private Function GetLoonCodes(ByVal werkNemer As objWerkNemerForPrint) As String
        Dim loonCodes As String = ""
        Dim sDelimiter As String = Veldscheider
        Try
            Fase = 0 : ErBnaam = ""
            For Each loonCode In werkNemer.loonCodesList
                ' Decimal commas become points, so an amount stays in one cell even when comma is
                ' the separator.
                loonCodes += loonCode.code & sDelimiter & loonCode.bedrag.Replace(",", ".") & sDelimiter
            Next
            Return loonCodes
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_Export - GetLoonCodes"
            ErPres()
            ' After an error the row is still written, just without wage codes.
            Return ""
        End Try
    End Function

End Class
