Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Xml.Serialization
Imports LogiSal
Imports LogiSal.GeneralFunctions

''' <summary>
''' Runs a full reorganisation of the data folder under Pad. Reorganiseren drives it: Fase1 clears
''' temporary zip folders and lists the employer folders. Then, for each folder, Fase2 reads its
''' file names, Fase3 marks a folder without an employer file as "XXX", and Fase4 and Fase6 restore
''' missing files from .fix templates. Fase5 and Fase7 collect and validate the employees and
''' rewrite the employee index, and Fase8 scans booking amounts when the checkbox is ticked. The
''' phases share state through fields (bestanden, werkNemers with werknemerLaatste, and WGdirs), and
''' Fase20 finally adds names to WGdirs and writes the employer index. Findings go to lst_Logboek,
''' and foutenGevonden decides which closing message StartReorganiseren or the Activated handler
''' shows.
''' </summary>
Public Class frm_Reorg

#Region "Private declarations"

    ''' <summary>
    ''' Built in Reorganiseren from "1" and the characters at positions 6, 12, 18 and 22 of
    ''' instellingen.sleutel; the shown code only assigns it.
    ''' </summary>
    Private licentieNummer As String
    ''' <summary>
    ''' First four characters of instellingen.versieNummer, set in Reorganiseren; the shown code
    ''' only assigns it.
    ''' </summary>
    Private licentieJaar As String
    ''' <summary>
    ''' Employer folder names, used from index 1. A slot set to "XXX" by Fase3 marks a folder that
    ''' every later phase skips, and Fase20 turns each slot into "number name". More than 1000
    ''' folders makes Fase1 index past the array and fail into its Catch.
    ''' </summary>
    Private WGdirs(1000) As String
    ''' <summary>
    ''' Upper-case file names of the employer folder being processed, filled from index 0 by Fase2.
    ''' Entries at bestandLaatste and beyond may still hold names from an earlier folder, so every
    ''' scan stops at bestandLaatste - 1.
    ''' </summary>
    Private bestanden(100000) As String
    ''' <summary>
    ''' Number of valid entries in bestanden for the current folder.
    ''' </summary>
    Private bestandLaatste As Integer
    Private EersteWG As Boolean
    ''' <summary>
    ''' Set by any phase that finds or repairs a problem; Reorganiseren clears it at the start, and
    ''' both closing messages choose their text from it.
    ''' </summary>
    Private foutenGevonden As Boolean
    ''' <summary>
    ''' Indexed by the employer number converted to an integer; Fase4 sets a slot when that folder
    ''' holds a file whose name ends in XLH.
    ''' </summary>
    Private aangifteTrue(1000) As Boolean
    ''' <summary>
    ''' Employee numbers of the current employer from index 1, four characters each as taken by
    ''' Fase5. Fase7 replaces each valid entry with "number name" for the index file. Fase5 clears
    ''' the whole array per employer, so a Nothing follows the last entry.
    ''' </summary>
    Private werkNemers(10000) As String
    ''' <summary>
    ''' Count of entries in werkNemers; DeleteWerknemer lowers it when an employee is dropped.
    ''' </summary>
    Private werknemerLaatste As Integer
    ''' <summary>
    ''' Set once the first employee found has been stored as werkNemerLaatstGeopend; the shown code
    ''' never resets it, so later runs in the same form leave that setting alone.
    ''' </summary>
    Private werknemerEerste As Boolean
    ''' <summary>
    ''' Sum of werknemerLaatste over the employers of a run, reset at the start of Reorganiseren.
    ''' </summary>
    Private werknemerTotaal As Integer
    ''' <summary>
    ''' Largest employee count found in one employer folder, reported through instellingen.leeg13.
    ''' </summary>
    Private werkgeverGrootste As Integer
    ''' <summary>
    ''' Together with messageboxDone this lets the Activated handler show the result of a run
    ''' started from Load exactly once: the run sets reorganiserenVoltooid, and whichever handler
    ''' shows a message sets messageboxDone.
    ''' </summary>
    Private reorganiserenVoltooid As Boolean = False
    Private messageboxDone As Boolean = False
    ''' <summary>
    ''' Employees counted by Fase5 and employers written by SchrijfWgDir (wgsTeller); both feed the
    ''' closing message and instellingen.leeg13.
    ''' </summary>
    Private werknemersTeller As Integer
    Private wgsTeller As Integer
    ''' <summary>
    ''' Set by Ctrl-R: skips the confirmation question in Reorganiseren and lets StartReorganiseren
    ''' end the program at once when nothing was found.
    ''' </summary>
    Private SnelSluit As Boolean = False

#End Region

#Region "Afsluiten"

    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        EindeKlik()
    End Sub
    ''' <summary>
    ''' Resets the shared error context, closes the form so FormClosing saves the settings, and then
    ''' ends the whole process with End.
    ''' </summary>
    Sub EindeKlik()
        Try
            ' Fase and ErBnaam are shared values updated as each step proceeds; every Catch here
            ' sets ErModule and calls ErPres, so these values name the place that failed.
            Fase = 0

            ErBnaam = ""

            Me.Close()
            End
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Sub EindeKlik"
            ErPres()
        End Try
    End Sub
#End Region

#Region "Start dit Programma"

    Private Sub cmd_Start_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Start.Click
        StartReorganiseren()
    End Sub

    ''' <summary>
    ''' Runs a full reorganisation and reports the totals, except after a Ctrl-R run that found
    ''' nothing, which ends the program without a message.
    ''' </summary>
    Sub StartReorganiseren()
        Try
            Fase = 0

            ErBnaam = ""

            ' We berichten de uitkomst
            Reorganiseren()
            Dim message As String
            If foutenGevonden Then
                message = "Reorganiseren is voltooid." & Environment.NewLine &
                        "Werkgevers: " & wgsTeller.ToString &
                        ". Werknemers: " & werknemersTeller.ToString &
                        "." & Environment.NewLine &
                        "Er zijn bijzonderheden." & Environment.NewLine &
                        "Klik op OK en bekijk de regels met HOOFDLETTERS."
            Else
                message = "Reorganiseren is voltooid." & Environment.NewLine &
                        "Werkgevers: " & wgsTeller.ToString &
                        ". Werknemers: " & werknemersTeller.ToString &
                        "." & Environment.NewLine &
                        "Er zijn geen bijzonderheden."
            End If
            Dim vandaag As String
            vandaag = Date.Today.ToString("dd/MM/yyyy")
            ' Stores the summary as employers*employees*largest*date: 3 employers, 45 employees
            ' and at most 20 in one folder give "3*45*20*" followed by today's date. The "/" in
            ' the format is replaced by the culture's date separator.
            instellingen.leeg13 = wgsTeller.ToString & "*" & werknemersTeller.ToString & "*" & werkgeverGrootste.ToString & "*" & vandaag

            ' Set before the message box so the Activated handler, which runs again when the box
            ' closes and the form regains focus, does not show a second result message.
            messageboxDone = True
            ' Not binds tighter than And, so this reads (Not foutenGevonden) And SnelSluit.
            If Not foutenGevonden And SnelSluit Then
                EindeKlik()
                Exit Sub
            End If
            MessageBox.Show(message, "LogiSal Reorganiseren", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Start Reorganiseren"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Berichten dat het voltooid is"

    ''' <summary>
    ''' Shows the result of a run that finished outside StartReorganiseren, such as the automatic
    ''' run from Load, once the form becomes active.
    ''' </summary>
    Private Sub frm_Reorg_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            Fase = 0

            ErBnaam = ""
            If (messageboxDone = False AndAlso reorganiserenVoltooid = True) Then
                Dim message As String
                If foutenGevonden Then
                    message = "Reorganiseren is voltooid." & Environment.NewLine &
                        "Er zijn bijzonderheden." & Environment.NewLine &
                        "Klik op OK en bekijk de regels met HOOFDLETTERS."
                Else
                    message = "Reorganiseren is voltooid. Er zijn geen bijzonderheden."
                    ' For a run without findings QuitApplication is called before messageboxDone
                    ' is set and the message is shown.
                    QuitApplication()
                End If
                messageboxDone = True
                MessageBox.Show(message, "LogiSal Reorganiseren", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - frm_Reorg_Activated"
            ErPres()
        End Try

    End Sub

#End Region

#Region "Formclosing"

    ''' <summary>
    ''' Saves the settings on every close. The menu choice and SlipIDPrinten are cleared; when
    ''' instellingen.multiUser equals the tested value, the last opened employer and employee and
    ''' their orders are also copied from instellingen to gebruiker. Then instellingen.WriteFile
    ''' stores them.
    ''' </summary>
    Private Sub frm_Reorg_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0

            ErBnaam = ""
            instellingen.keuzeMenu = ""
            instellingen.SlipIDPrinten = ""
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
            End If
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - frm_Reorg_FormClosing"
            ErPres()
        End Try
    End Sub

#End Region

#Region "KeyEvents"

    ''' <summary>
    ''' The designer sets KeyPreview, so these keys reach the form before the focused control. Enter
    ''' moves focus as Tab does, F1 and F2 open help, and Ctrl-R starts a run that may close the
    ''' program. Exceptions here are swallowed without a report.
    ''' </summary>
    Private Sub frm_Reorg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0

            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                'F1, F2: help
                Help.ShowHelp(Me, "https://www.helpdesk.example/html/helpdesk/Reorganiseren_1.htm")
            ElseIf ((e.KeyCode And Keys.KeyCode) = Keys.R) AndAlso e.Control Then
                ' ctrl-R: Reorganize files
                SnelSluit = True
                StartReorganiseren()
            End If
        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "Formload"

    Private Sub frm_Reorg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 0

            ErBnaam = ""
            InstellingenAlgemeen.SetToolTips(Me)
            Application.EnableVisualStyles()

            ' A user whose alleenToegangTot is three characters with a value from 1 to 999 does
            ' not get the employer list: "012" gives Val 12 and length 3, so the list is hidden,
            ' while "" gives Val 0 and it stays visible.
            If instellingen.multiUser = "199959" Then
                If Val(gebruiker.alleenToegangTot) > 0 And Val(gebruiker.alleenToegangTot) < 1000 AndAlso gebruiker.alleenToegangTot.Length = 3 Then
                    lst_Werkgevers.Visible = False
                    lbl_Werkgevers.Visible = False
                End If
            End If

            ' With keuzeMenu "VanJaarX" the form is shown and painted first, and keuzeMenu is
            ' cleared so it cannot trigger again. The run then starts straight from Load, and its
            ' result message is left to the Activated handler because messageboxDone stays False.
            If instellingen.keuzeMenu = "VanJaarX" Then
                Me.Refresh()
                Me.Show()
                Pause(1)
                Me.Refresh()
                Me.Show()
                instellingen.keuzeMenu = ""
                Reorganiseren()
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - frm_Reorg_Load"
            ErPres()
        End Try

    End Sub

#End Region

#Region "Reorganiseren"

    ''' <summary>
    ''' Sets the first line of each listed user file to "0". The first ten lines of userlist.kop,
    ''' without quotes, go into userstring(1..10), and each entry of exactly five characters names a
    ''' file user&lt;entry&gt;.kop. If userlist.kop has fewer than ten lines, ReadLine returns
    ''' Nothing and Replace throws, so the Catch returns False.
    ''' </summary>
    Private Function UsersToInactief() As Boolean
        ' USERLIST verwijderen
        Dim userstring(10) As String
        Dim getalLetterAls As Integer = 1
        Dim userArray(30) As String
        Dim tempArray(30) As String

        Try
            Fase = 10
            ErBnaam = Pad & "userlist.kop"

            Using sr As New StreamReader(ErBnaam)
                For ref = 1 To 10 Step 1
                    userstring(ref) = sr.ReadLine().Replace("""", "")
                Next
            End Using

            Fase = 20
            For teller = 1 To 10
                If userstring(teller).Length = 5 Then
                    ErBnaam = Pad & "user" & userstring(teller) & ".kop"
                    tempArray = File.ReadAllLines(ErBnaam)
                    ' Only the first line is replaced; all other lines are written back unchanged.
                    tempArray(0) = "0"
                    File.WriteAllLines(ErBnaam, tempArray)
                End If
            Next

            Return True

        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - UsersToInactief"
            ErPres()
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Lists the employer folders. It first deletes every subfolder of Pad whose path contains
    ''' "tezippenmap" in any case, then enumerates the subfolders again so deleted ones are not
    ''' listed. A False result makes Reorganiseren skip all per-employer phases and Fase20.
    ''' </summary>
    Private Function Fase1() As Boolean
        Dim index As Integer = 1

        Try
            Fase = 120

            lst_Logboek.Items.Add("Map = " & Pad)
            lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
            Me.Refresh()

            ' Important: Reorganiseren verwijdert zip mappen: remove those first
            Dim delTeller As Integer = 0
            ' Collected from index 1; collection stops at 1000 entries, so later folders are not
            ' checked for deletion.
            Dim delfiles(1000) As String
            For Each foundFile As String In Directory.GetDirectories(Pad)
                delTeller += 1
                delfiles(delTeller) = foundFile
                If delTeller = 1000 Then
                    Exit For
                End If
            Next
            Fase = 125
            For teller = 1 To delTeller
                If InStr(delfiles(teller).ToLower, "tezippenmap") > 0 Then
                    Directory.Delete(delfiles(teller), True)
                    lst_Logboek.Items.Add("Verwijderd " & delfiles(teller))
                    lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                    Me.Refresh()
                End If
            Next

            Pause(1)
            Dim currentDirStr As String
            currentDirStr = Pad

            ' Select All Dirs from root
            Fase = 101
            Dim di = New List(Of String)(Directory.EnumerateDirectories(currentDirStr))
            Fase = 103
            For Each d In di
                ' Only the last path segment is kept, e.g. "...\001" gives "001". Later phases
                ' rebuild paths as Pad & name & "\", so Pad has to end with a backslash.
                WGdirs(index) = Path.GetFileName(d)
                lst_Logboek.Items.Add(Path.GetFileName(d))
                lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                Me.Refresh()
                index += 1
            Next

            Fase = 105

            ' index ends one past the last folder, so WgDirectorylaatste is the count plus one,
            ' and every loop over employers runs 1 To WgDirectorylaatste - 1: three folders give
            ' index 4 and loops over 1 to 3.
            InstellingenAlgemeen.WgDirectorylaatste = index
            Fase = 107

            If InstellingenAlgemeen.WgDirectorylaatste = 1 Then
                MessageBox.Show("Er zijn geen directories met werkgevers aangetroffen.", "LogiSal Reorganiseren", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            Fase = 109

            For index = 1 To InstellingenAlgemeen.WgDirectorylaatste - 1
                lst_Werkgevers.Items.Add(WGdirs(index))
            Next
            Return True

        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Fase1"
            ErPres()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Loads the file names of one employer folder into bestanden, path removed and upper-cased,
    ''' e.g. "...\001\001wg.dat" becomes "001WG.DAT". bestandTeller starts at 0 on each call,
    ''' overwriting the previous folder's names. Fase3 to Fase6 read this listing, so files they
    ''' create during the run are not in it.
    ''' </summary>
    Private Sub Fase2(ByVal index As Integer)

        Dim bestandTeller As Integer
        Dim wgPad As String
        Dim dirs() As String
        Dim dr As String

        Try
            Fase = 0

            ErBnaam = ""
            Fase = 201

            lst_Logboek.Items.Add(WGdirs(index) & " Fase 2 Ophalen bestanden")
            lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
            Me.Refresh()

            Fase = 203

            wgPad = Pad & WGdirs(index) & "\"
            ErBnaam = wgPad
            ' gather all file listings - erasing existing ones from previous loop
            Fase = 205

            dirs = Directory.GetFiles(wgPad)
            For Each dr In dirs
                Fase = 207
                bestanden(bestandTeller) = Path.GetFileName(dr).ToUpper
                bestandTeller += 1
            Next
            Fase = 209
            bestandLaatste = bestandTeller
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Fase2"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Requires a file whose first three characters equal the folder name and whose next two are
    ''' WG, e.g. "001WG.DAT" in folder 001. Without one, the folder is logged as fatal and
    ''' WGdirs(index) becomes "XXX", which makes Fase4 to Fase8 skip it and SchrijfWgDir leave it
    ''' out of the employer index.
    ''' </summary>
    Private Sub Fase3(ByVal index As Integer)

        Dim bestandWG As Boolean

        Try
            Fase = 0

            ErBnaam = ""
            lst_Logboek.Items.Add(WGdirs(index) & " Fase 3 Vaststellen bestaansrecht")
            lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
            Me.Refresh()

            Fase = 10

            bestandWG = False
            For teller = 0 To bestandLaatste - 1
                ' Names of four characters or fewer are skipped because the Substring calls need
                ' at least five.
                If bestanden(teller).Length > 4 Then
                    If bestanden(teller).Substring(3, 2).ToUpper = "WG" And bestanden(teller).Substring(0, 3).ToUpper = WGdirs(index).ToUpper Then bestandWG = True
                    If bestandWG Then Exit For
                End If
            Next
            If bestandWG = False Then
                Fase = 30

                'We kunnen geen bestaan aantonen van de werkgever: een van de indispensables
                foutenGevonden = True
                lst_Logboek.Items.Add(WGdirs(index) & " FATAAL: WERKGEVERSBESTAND ONTBREEKT")
                lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                Me.Refresh()
                WGdirs(index) = "XXX"
                Exit Sub
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Fase3"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Checks the employer-level files after the three-character employer number in each listed
    ''' name. Missing GRT, GRT2, LK and RESER files are copied from the .fix templates in Pad, and a
    ''' missing AFD file is generated. Afterwards, zip files are reported and temporary subfolders
    ''' deleted.
    ''' </summary>
    Private Sub Fase4(ByVal index As Integer)

        Dim bestandGRT As Boolean

        Try
            Fase = 0

            ErBnaam = ""
            If WGdirs(index) = "XXX" Then Exit Sub
            lst_Logboek.Items.Add(WGdirs(index) & " Fase 4 Controle bestaan grootboek en looncodes")
            lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
            Me.Refresh()
            Fase = 10

            bestandGRT = False
            For teller = 0 To bestandLaatste - 1
                If bestanden(teller).Length > 4 Then
                    ' Any file ending in XLH marks this employer in aangifteTrue, at the slot
                    ' given by the employer number as an integer.
                    If bestanden(teller).Substring(bestanden(teller).Length - 3, 3) = "XLH" Then
                        Me.aangifteTrue(ConvertToInt32(WGdirs(index))) = True
                        Exit For
                    End If
                End If
            Next

            Fase = 20

            bestandGRT = False
            For teller = 0 To bestandLaatste - 1
                If bestanden(teller).Length > 5 Then
                    ' A name with GRT2 after the number also passes this test, since it holds GRT
                    ' at the same place, so a folder with only the GRT2 file gets no new GRT file.
                    If bestanden(teller).Substring(3, 3) = "GRT" And bestanden(teller).Substring(0, 3) = WGdirs(index) Then bestandGRT = True
                    If bestandGRT Then Exit For
                End If
            Next
            If bestandGRT = False Then
                ' We creëren een GRT file
                Fase = 30
                foutenGevonden = True

                Dim bestaand As String = Pad & "masgrt.fix"
                ' The copy is named employer number plus grt.dat inside the employer folder, e.g.
                ' 001\001grt.dat.
                File.Copy(bestaand, Pad & WGdirs(index) & "\" & WGdirs(index) & "grt.dat")

                lst_Logboek.Items.Add(WGdirs(index) & " GROOTBOEKBESTAND ONTBREEKT.")
                lst_Logboek.Items.Add("Er is een nieuw (standaard) grootboekschema ingelezen.")
                lst_Logboek.Items.Add("UW OPDRACHT: Pas dit schema indien gewenst aan.")
                lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                Me.Refresh()
            End If

            Fase = 40

            bestandGRT = False
            For teller = 0 To bestandLaatste - 1
                If bestanden(teller).Length > 6 Then
                    If bestanden(teller).Substring(3, 4) = "GRT2" And bestanden(teller).Substring(0, 3) = WGdirs(index) Then bestandGRT = True
                    If bestandGRT Then Exit For
                End If
            Next
            ' Unlike the GRT case, a missing GRT2 or RESER file is restored and logged without
            ' setting foutenGevonden.
            If bestandGRT = False Then
                ' We creëren een GRT2 file
                Fase = 50

                Dim bestaand As String = Pad & "masgrt2.fix"
                File.Copy(bestaand, Pad & WGdirs(index) & "\" & WGdirs(index) & "grt2.dat")

                lst_Logboek.Items.Add(WGdirs(index) & " GROOTBOEK-2-BESTAND ONTBREEKT.")
                lst_Logboek.Items.Add("Er is een nieuw (standaard) grootboekschema ingelezen.")
                lst_Logboek.Items.Add("UW OPDRACHT: Pas dit schema indien gewenst aan.")
                lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                Me.Refresh()
            End If

            Fase = 60

            bestandGRT = False
            For teller = 0 To bestandLaatste - 1
                If bestanden(teller).Length > 4 Then
                    ' Per-employee pay code files are named employer & "LK" & employee number, so
                    ' any one of them also satisfies this employer-level test.
                    If bestanden(teller).Substring(3, 2) = "LK" And bestanden(teller).Substring(0, 3) = WGdirs(index) Then bestandGRT = True
                    If bestandGRT Then Exit For
                End If
            Next
            If bestandGRT = False Then
                ' We creëren een LK file
                Fase = 70

                Dim bestaand As String = Pad & "maslk.fix"
                File.Copy(bestaand, Pad & WGdirs(index) & "\" & WGdirs(index) & "lk.dat")

                lst_Logboek.Items.Add(WGdirs(index) & " LOONCODE BESTAND ONTBREEKT.")
                lst_Logboek.Items.Add("Er is een nieuw (standaard) looncodebestand ingelezen.")
                lst_Logboek.Items.Add("UW OPDRACHT: Pas de looncodes indien gewenst aan.")
                lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                Me.Refresh()
            End If

            Fase = 80

            bestandGRT = False
            For teller = 0 To bestandLaatste - 1
                If bestanden(teller).Length > 5 Then
                    If bestanden(teller).Substring(3, 3) = "AFD" And bestanden(teller).Substring(0, 3) = WGdirs(index) Then bestandGRT = True
                    If bestandGRT Then Exit For
                End If
            Next
            If bestandGRT = False Then
                ' The department file is generated by CreateBestandAfdelingen rather than copied
                ' from a template.
                Fase = 90

                lst_Logboek.Items.Add(WGdirs(index) & " BESTAND AFDELINGEN EN EXPORT ONTBREEKT.")
                lst_Logboek.Items.Add("Er is een nieuw (standaard) bestand afdelingen gemaakt.")
                lst_Logboek.Items.Add("UW OPDRACHT: Pas de namen van de afdelingen (zie WG) indien gewenst aan.")
                lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                Me.Refresh()
                CreateBestandAfdelingen(WGdirs(index))
            End If
            Fase = 100
            bestandGRT = False
            For teller = 0 To bestandLaatste - 1
                If bestanden(teller).Length > 7 Then
                    If bestanden(teller).Substring(3, 5) = "RESER" And bestanden(teller).Substring(0, 3) = WGdirs(index) Then bestandGRT = True
                    If bestandGRT Then Exit For
                End If
            Next
            Fase = 105

            If bestandGRT = False Then
                lst_Logboek.Items.Add(WGdirs(index) & " BESTAND RESERVERINGEN ONTBREEKT.")
                lst_Logboek.Items.Add("Er is een nieuw (standaard) bestand reserveringen gemaakt.")
                lst_Logboek.Items.Add("UW OPDRACHT: Richt RESERVERINGEN opnieuw in.")
                lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                Me.Refresh()
                Dim bestaand As String = Pad & "masreser.fix"
                File.Copy(bestaand, Pad & WGdirs(index) & "\" & WGdirs(index) & "reser.dat")

            End If

            lst_Logboek.Items.Add("Controle op zipmappen die weg kunnen")

            Fase = 110

            ' Zip files are only reported here; only subfolders are deleted below.
            For teller = 0 To bestandLaatste - 1
                If bestanden(teller).IndexOf("ZIP") <> -1 Then
                    lst_Logboek.Items.Add("ZIPFILE " & bestanden(teller) & " GEVONDEN IN MAP: " & WGdirs(index) & " SVP VERWIJDEREN.")
                    lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                    Me.Refresh()
                End If
            Next

            Fase = 130

            Dim subdelTeller As Integer = 0
            Dim subdelfiles(100) As String
            ' Up to 100 subfolders of the employer folder are collected from index 1; those whose
            ' path contains "tezippenmap" or "esstemp", in any case, are deleted with their
            ' contents.
            For Each subFoundFile As String In Directory.GetDirectories(Pad & WGdirs(index) & "\")
                subdelTeller += 1
                subdelfiles(subdelTeller) = subFoundFile
                If subdelTeller = 100 Then
                    Exit For
                End If
            Next
            Fase = 135
            For subTeller = 1 To subdelTeller
                If InStr(subdelfiles(subTeller).ToLower, "tezippenmap") > 0 Then
                    Directory.Delete(subdelfiles(subTeller), True)
                    lst_Logboek.Items.Add("Verwijderd " & subdelfiles(subTeller))
                    lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                    lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                    Me.Refresh()
                ElseIf InStr(subdelfiles(subTeller).ToLower, "esstemp") > 0 Then
                    Directory.Delete(subdelfiles(subTeller), True)
                    lst_Logboek.Items.Add("Verwijderd " & subdelfiles(subTeller))
                    lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                    lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                    Me.Refresh()
                End If
            Next
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Fase4"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Builds the employee list of one employer from the listing. Names containing CONFLICT are
    ''' logged as problems. Names containing employer &amp; "EM" but not DEX yield the four
    ''' characters from position 5, e.g. "001EM0042.DAT" gives "0042", while the index
    ''' "001EMDEX.DAT" is skipped.
    ''' </summary>
    Private Sub Fase5(ByVal index As Integer)
        Dim werknemerTeller As Integer = 1

        Try
            Fase = 0

            ErBnaam = ""

            '---------------------------------------------------------------------
            ' Fase 5: Organiseer
            '---------------------------------------------------------------------
            Fase = 3
            If WGdirs(index) = "XXX" Then Exit Sub
            Fase = 5
            lst_Logboek.Items.Add(WGdirs(index) & " Fase 5 Indexeren werknemers")
            lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
            Me.Refresh()

            Fase = 6

            ' Clearing the whole array matters for Fase7, which stops at the first Nothing after
            ' employees are removed.
            Array.Clear(werkNemers, 0, 10000)

            Fase = 8

            For teller = 0 To bestandLaatste - 1
                If bestanden(teller).IndexOf("CONFLICT") <> -1 Then
                    ' Conflictbestand opgespoord
                    foutenGevonden = True
                    lst_Logboek.Items.Add("CONFLICT " & Pad & WGdirs(index) & "\" & bestanden(teller))
                    lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                    Me.Refresh()
                ElseIf ((bestanden(teller).IndexOf(WGdirs(index) & "EM") <> -1) And (bestanden(teller).IndexOf("DEX") = -1)) Then
                    ' Werknemerindex
                    werkNemers(werknemerTeller) = bestanden(teller).Substring(5, 4)
                    werknemerTeller += 1
                    werknemersTeller += 1
                End If
            Next

            Fase = 11

            ' werknemerTeller started at 1, so the count is one less: two employee files leave it
            ' at 3 and werknemerLaatste at 2.
            werknemerLaatste = werknemerTeller - 1
            werknemerTotaal = werknemerTotaal + werknemerLaatste

            Fase = 15

            If werknemerLaatste > werkgeverGrootste Then
                werkgeverGrootste = werknemerLaatste
            End If

            Fase = 17

            ' With no employees, Fase6 and Fase7 still run; their loops do nothing, and Fase7
            ' writes an empty index file.
            If werknemerLaatste = 0 Then
                lst_Logboek.Items.Add(WGdirs(index) & " ER ZIJN GEEN WERKNEMERS")
                lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                Me.Refresh()
                Exit Sub
            End If

            Fase = 21
            ' Only the first employee of the first employer with employees becomes
            ' werkNemerLaatstGeopend, which FormClosing may copy to gebruiker.
            If Not werknemerEerste Then
                ' This must be afterwards for check in werkblad 
                instellingen.werkNemerLaatstGeopend = werkNemers(1)
                werknemerEerste = True
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Fase5"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' For each employee from Fase5, looks in the listing for employer &amp; "LK" &amp; number and
    ''' employer &amp; "TE" &amp; number. A missing LK file is created empty and a missing TE file
    ''' is copied from MASRTB.FIX in Pad, both setting foutenGevonden. Matching is by substring, so
    ''' any extension is accepted.
    ''' </summary>
    Private Sub Fase6(ByVal index As Integer)


        Dim bestandWben As Boolean = False
        Dim i As Integer
        Dim teller As Integer

        Try
            Fase = 0

            ErBnaam = ""
            If WGdirs(index) = "XXX" Then Exit Sub
            lst_Logboek.Items.Add(WGdirs(index) & " Fase 6 Controle werknemerbestanden")
            lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
            Me.Refresh()

            ' Controle WN bestanden
            For i = 1 To werknemerLaatste

                ' Fase carries the employee position for the error report: 10 + i during the LK
                ' check and 120 + i during the TE check.
                Fase = 10 + i

                ' Controleer aanwezigheid LK WN
                bestandWben = False
                For teller = 0 To bestandLaatste - 1
                    If bestanden(teller).IndexOf(WGdirs(index) & "LK" & werkNemers(i)) <> -1 Then
                        bestandWben = True
                        Exit For
                    End If
                Next
                If bestandWben = False Then

                    foutenGevonden = True

                    lst_Logboek.Items.Add(WGdirs(index) & " WN " & werkNemers(i) & " LOONCODEBESTAND ONTBREEKT.")
                    lst_Logboek.Items.Add("Er is een nieuw (leeg) looncodebestand voor deze werknemer ingelezen.")
                    lst_Logboek.Items.Add("UW OPDRACHT: Maak nieuwe looncodes voor deze werknemer aan.")
                    lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                    Me.Refresh()
                    File.Create(Pad & WGdirs(index) & "\" & WGdirs(index) & "LK" & werkNemers(i) & ".dat").Close()

                End If

                Fase = 120 + i

                ' Controleer aanwezigheid WBEN X
                bestandWben = False
                For teller = 0 To bestandLaatste - 1
                    If bestanden(teller).IndexOf(WGdirs(index) & "TE" & werkNemers(i)) <> -1 Then
                        bestandWben = True
                        Exit For
                    End If
                Next
                If bestandWben = False Then

                    foutenGevonden = True

                    lst_Logboek.Items.Add(WGdirs(index) & " WN " & werkNemers(i) & " RTB ONTBREEKT.")
                    lst_Logboek.Items.Add("Er is een nieuw (leeg) boodschapveld voor deze werknemer ingelezen.")
                    lst_Logboek.Items.Add("UW OPDRACHT: geen (niet belangrijk).")
                    lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                    Me.Refresh()
                    Dim bestaand As String = Pad & "MASRTB.FIX"
                    File.Copy(bestaand, Pad & WGdirs(index) & "\" & WGdirs(index) & "TE" & werkNemers(i) & ".dat")
                End If
            Next
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Fase6"
            ErPres()
        End Try

    End Sub

    Private Sub CreateBestandAfdelingen(ByVal wgNummer As String)
        Dim afdelingen(150) As String
        Dim teller As Integer

        Try
            Fase = 0

            ErBnaam = Pad & wgNummer & "\" & wgNummer & "afd.dat"
            Fase = 10

            For teller = 1 To 100
                afdelingen(teller - 1) = "Afdeling " & teller
            Next
            afdelingen(100) = "Geen"
            afdelingen(101) = "c:\temp\JpLogi"
            afdelingen(102) = "4"
            For teller = 103 To 150
                afdelingen(teller) = "0"
            Next
            Fase = 20
            File.WriteAllLines(ErBnaam, afdelingen)

        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - CreateBestandAfdelingen"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Validates each employee with CheckGeboorteDatum, which also turns valid entries into "number
    ''' name" lines, drops failing ones from werkNemers, and writes what remains with
    ''' WegschrijvenIndex.
    ''' </summary>
    Private Sub Fase7(ByVal index As Integer)

        Dim teller As Integer

        Try
            Fase = 0

            ErBnaam = ""
            If WGdirs(index) = "XXX" Then Exit Sub
            lst_Logboek.Items.Add(WGdirs(index) & " Fase 7 Index maken van de werknemers")
            lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
            Me.Refresh()

            ' Gaat verder dan Fatfix: verwijdert EM en WB bestanden zonder geldige geboortedatum
            ' Dit is echter een gevolg van het niet goed verwijderen van WN in ontstaansCode
            For teller = 1 To werknemerLaatste
                Fase = 10 + teller

                ' The For limit was fixed when the loop began, so after removals the loop runs
                ' past the shortened list; the Nothing that DeleteWerknemer shifts into the last
                ' slot ends it.
                If IsNothing(werkNemers(teller)) Then Exit For
                If Not (CheckGeboorteDatum(WGdirs(index), werkNemers(teller), teller)) Then
                    foutenGevonden = True

                    lst_Logboek.Items.Add(WGdirs(index) & " Geboortedatum bestaat niet. WERKNEMER " & werkNemers(teller) & " WORDT NIET OPGENOMEN IN INDEX.")
                    lst_Logboek.Items.Add("OPDRACHT: Wij adviseren u dit bestand te verwijderen.")
                    lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                    Me.Refresh()
                    DeleteWerknemer(werkNemers(teller))
                    ' Stepping teller back makes the next pass check the entry shifted into this
                    ' slot. With 0001, 0002, 0003 and 0002 failing, the list becomes 0001 (already
                    ' converted), 0003, Nothing. teller returns to 2 to check 0003, and at 3 the
                    ' Nothing exits.
                    teller -= 1
                End If
            Next

            WegschrijvenIndex(WGdirs(index))


        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Fase7"
            ErPres()
        End Try

    End Sub

    ' Controls if werknemer bestand is present and has a valid date of birth
    Private Function CheckGeboorteDatum(ByVal werkgeverNummer As String, ByVal werknemerNummer As String, ByVal werknemerIndex As Integer) As Boolean
        Dim reguliereDatum As Date
        Dim empRegels As String
        Dim empArray() As String

        Try

            Fase = 0

            ' The employee file is employer & "EM" & employee in the employer folder, e.g.
            ' 001\001EM0042.dat.
            ErBnaam = Pad & werkgeverNummer & "\" & werkgeverNummer & "EM" & werknemerNummer & ".dat"

            If Not File.Exists(ErBnaam) Then
                'no EM file
                Return False
            End If
            empArray = File.ReadAllLines(ErBnaam)
            ' The date is read from index 9, the tenth line, so a file with fewer than ten lines
            ' is rejected here.
            If empArray.Count < 10 Then
                'corrupted EM file
                Return False
            End If

            empRegels = empArray(9).Replace("""", "")

            ' Only when ConvertToDate reports True is the entry rewritten to "number name";
            ' otherwise Fase7 drops the employee. If CreateEmpDexNaam returns Nothing, & treats it
            ' as empty, and the entry becomes the number and a space.
            If ConvertToDate(empRegels, reguliereDatum, "00/00/0000", False, "") Then
                'generate empdex records
                werkNemers(werknemerIndex) = werknemerNummer & " " & CreateEmpDexNaam(empArray)
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - CheckGeboorteDatum"
            ErPres()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Removes the first entry equal to werknemerNummer by shifting every later entry down one
    ''' slot, including the slot after werknemerLaatste, and lowers werknemerLaatste by one.
    ''' Converted "number name" entries are at least five characters, so they cannot equal a
    ''' four-character number. Without a match nothing changes.
    ''' </summary>
    Private Sub DeleteWerknemer(ByVal werknemerNummer As String)

        Try
            Fase = 0

            ErBnaam = ""

            For teller = 1 To werknemerLaatste
                If werkNemers(teller) = werknemerNummer Then
                    For tel = teller To werknemerLaatste
                        werkNemers(tel) = werkNemers(tel + 1)
                    Next
                    werknemerLaatste -= 1
                    Exit Sub
                End If
            Next

        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - DeleteWerknemer"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Writes werkNemers(1..werknemerLaatste), each in double quotes, to employer &amp; "emdex.dat"
    ''' in the employer folder, replacing the old index, e.g. a line "0042 X, ABCDEFGHIJ". Using
    ''' disposes the writer even if a write throws.
    ''' </summary>
    Private Sub WegschrijvenIndex(ByVal werkgeverNummer As String)

        Dim swIndex As StreamWriter
        Dim teller As Integer

        Try
            Fase = 0

            ErBnaam = Pad & werkgeverNummer & "\" & werkgeverNummer & "emdex.dat"

            swIndex = New StreamWriter(ErBnaam)

            Using swIndex
                For teller = 1 To werknemerLaatste
                    swIndex.WriteLine("""" & werkNemers(teller) & """")
                Next teller
                swIndex.Flush()
            End Using

        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - WegschrijvenIndex"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Logs booking amounts with more than one decimal point for every employee in the index and
    ''' changes no file. It sets the shared WgNr and EmpNr and reads through LeesEmpDex,
    ''' LeesSlipFile and LeesBoeking. It loops over werknemerLaatste as Fase7 leaves it, so it has
    ''' to run after Fase7.
    ''' </summary>
    Private Sub Fase8(ByVal index As Integer)
        ' Controle of veldwaarden meer dan één punt bevatten
        Dim Wn As Integer
        Dim Pb As Integer
        Dim L As Integer
        Dim i As Integer

        Try
            Fase = 0

            ErBnaam = ""
            If WGdirs(index) = "XXX" Then Exit Sub
            lst_Logboek.Items.Add(WGdirs(index) & " Fase 8 Controleren boekingsbestanden")
            WgNr = WGdirs(index)
            LeesEmpDex()
            For Wn = 1 To werknemerLaatste
                ' The first four characters of an index entry are the employee number, as Fase7
                ' writes it.
                EmpNr = EmpDex(Wn).Substring(0, 4)
                LeesSlipFile(WGdirs(index), EmpNr)
                For Pb = 1 To lsfLaatste
                    L = 0
                    Do While BoeknEind = False
                        L = L + 1

                        Fase = 5670
                        LeesBoeking(L)

                        Fase = 5680
                        ' A first field of "LEEG" ends the booking loop for this file.
                        If SL(1, 1) = "LEEG" Then
                            BoeknEind = True
                        Else
                            ' SL rows are checked from 20 upward until the next row holds
                            ' "EINDESLIP"; only rows whose first field has a numeric value from
                            ' 100 up to, but not including, 200 are tested, in columns 2, 3 and 4.
                            i = 20
                            Do While SL(i + 1, 1) <> "EINDESLIP"
                                If Val(SL(i, 1)) >= 100 And Val(SL(i, 1)) < 200 Then
                                    ' Controle loonbedragen
                                    If CheckTweePunten(SL(i, 2)) Then
                                        lst_Logboek.Items.Add("TweePunten: Emp " & EmpNr & " Periode " & SL(1, 2) & " Looncode " & SL(i, 1) & " Bedrag " & SL(i, 2))
                                    End If
                                    ' Controle werkgevers bijdrage
                                    If CheckTweePunten(SL(i, 3)) Then
                                        lst_Logboek.Items.Add("TweePunten: Emp " & EmpNr & " Periode " & SL(1, 2) & " Looncode " & SL(i, 1) & " Bedrag " & SL(i, 3))
                                    End If
                                    If CheckTweePunten(SL(i, 4)) Then
                                        lst_Logboek.Items.Add("TweePunten: Emp " & EmpNr & " Periode " & SL(1, 2) & " Looncode " & SL(i, 1) & " Bedrag " & SL(i, 4))
                                    End If
                                End If
                                i += 1
                            Loop
                        End If
                    Loop
                Next Pb
            Next
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Fase8"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the text holds more than one '.', by comparing the first and last
    ''' position: "1.234.56" has them at 1 and 5 and gives True, "12.50" gives False. Text without a
    ''' dot, empty or Nothing gives False because InStr returns 0.
    ''' </summary>
    Private Function CheckTweePunten(ByVal ffS As String) As Boolean
        Dim indexShow As Integer

        CheckTweePunten = False

        Try

            indexShow = InStr(ffS, ".")
            If indexShow > 0 Then
                'meer dan één punt?
                If (ffS.IndexOf(".") <> ffS.LastIndexOf(".")) Then CheckTweePunten = True
            End If

        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - CheckTweePunten"
            ErPres()
        End Try

    End Function

    ''' <summary>
    ''' Runs after all employers. It appends each employer's display name to WGdirs, e.g. "001
    ''' Name", refills lst_Werkgevers and writes the employer index. It comes last because the
    ''' per-employer phases build paths from WGdirs and would break on the appended name. A folder
    ''' marked "XXX" gets an empty name and becomes "XXX ".
    ''' </summary>
    Private Sub Fase20()
        Dim index As Integer
        Dim werkgeverNaam As String

        Try
            Fase = 0

            ErBnaam = ""
            lst_Logboek.Items.Add("Fase 20 Index Werkgevers maken")
            lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
            Me.Refresh()

            ' Recreate the INDEXwg file
            lst_Werkgevers.Items.Clear()
            For index = 1 To InstellingenAlgemeen.WgDirectorylaatste - 1
                ' Determine Werkgever name
                werkgeverNaam = GetWerkgeverNaam(WGdirs(index))
                WGdirs(index) = WGdirs(index) & " " & werkgeverNaam
                lst_Werkgevers.Items.Add(WGdirs(index))
            Next

            SchrijfWgDir()
        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Fase20"
            ErPres()
        End Try

    End Sub

    Private Function GetWerkgeverNaam(ByVal werkgeverNummer As String) As String

        Dim wgArray() As String
        Dim wgNaam As String
        Dim roepNaam As String

        Try
            Fase = 0

            ErBnaam = Pad & werkgeverNummer & "\" & werkgeverNummer & "wg.dat"
            If werkgeverNummer = "XXX" Then
                Return ""
            End If
            wgArray = File.ReadAllLines(ErBnaam)

            wgNaam = wgArray(0).Replace("""", "").Trim

            ' see fatfix, line 3870
            roepNaam = wgArray(31).Replace("""", "").Trim

            If roepNaam.Length > 0 Then
                If roepNaam.Length > 20 Then roepNaam = roepNaam.Substring(0, 20)
                Return roepNaam
            End If

            Return wgNaam

        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - GetWerkgeverNaam"
            ErPres()
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Writes each employer entry in double quotes to dexwg.kop in Pad, replacing the file, and
    ''' counts the written entries in wgsTeller.
    ''' </summary>
    Private Sub SchrijfWgDir()

        Dim swWgDex As StreamWriter
        Dim index As Integer

        Try

            Fase = 0

            ErBnaam = Pad & "dexwg.kop"

            swWgDex = New StreamWriter(ErBnaam)

            Using swWgDex
                For index = 1 To InstellingenAlgemeen.WgDirectorylaatste - 1
                    ' Skip disbarred dirs
                    If WGdirs(index).Trim <> "XXX" Then
                        swWgDex.WriteLine("""" & WGdirs(index) & """")
                        wgsTeller += 1
                    End If
                Next
                swWgDex.Flush()
            End Using

        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - SchrijfWgDir"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Drives one complete run: it resets the run state and both lists and asks for confirmation
    ''' unless started by Ctrl-R. It then marks users inactive, calls SchrijfOpenBestandenFix, runs
    ''' the phases per employer, and finishes with Fase20 and LeegOpenBestandModule.
    ''' reorganiserenVoltooid is set only when the end is reached without an exception.
    ''' </summary>
    Private Sub Reorganiseren()
        Dim index As Integer

        Try
            Fase = 0

            ErBnaam = ""
            messageboxDone = False
            reorganiserenVoltooid = False

            lst_Logboek.Items.Clear()
            lst_Werkgevers.Items.Clear()
            foutenGevonden = False
            werknemerLaatste = 0
            werknemerTotaal = 0
            werknemersTeller = 0
            wgsTeller = 0
            werkgeverGrootste = 0
            Me.Refresh()

            If instellingen.multiUser = "199959" And SnelSluit = False Then
                Fase = 10
                ' Answering No sets quitingApplication, calls QuitApplication and leaves without
                ' setting reorganiserenVoltooid, so no result message follows.
                If MessageBox.Show("Er mogen geen andere gebruikers werken met LogiSal. Wilt u doorgaan?", "Reorganiseren", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    quitingApplication = True
                    QuitApplication()
                    Exit Sub
                End If
            End If

            ' Substring throws when sleutel has 22 characters or fewer, ending the run in the
            ' Catch before any folder is touched.
            licentieNummer = "1" & instellingen.sleutel.Substring(6, 1) & instellingen.sleutel.Substring(12, 1) & instellingen.sleutel.Substring(18, 1) & instellingen.sleutel.Substring(22, 1)
            licentieJaar = instellingen.versieNummer.Substring(0, 4)

            If instellingen.multiUser = "199959" Then
                Fase = 40
                If UsersToInactief() Then
                    lst_Logboek.Items.Add("Users op inactief gezet.")
                Else
                    lst_Logboek.Items.Add("Users op inactief zetten NIET gelukt. Niet echt een probleem.")
                End If
                lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
                Me.Refresh()
            End If

            Fase = 50

            SchrijfOpenBestandenFix(True, False)
            lst_Logboek.Items.Add("Openbest.fix leeggemaakt")
            lst_Logboek.SelectedIndex = lst_Logboek.Items.Count - 1
            Me.Refresh()

            ' Fase 1
            If Fase1() Then

                ' Order matters: Fase2 fills bestanden for Fase3 to Fase6, and Fase3 may mark the
                ' folder "XXX" so the rest skip it. Fase5 fills werkNemers for Fase6 and Fase7,
                ' and Fase8 uses werknemerLaatste as Fase7 leaves it.
                For index = 1 To InstellingenAlgemeen.WgDirectorylaatste - 1
                    ' read all filenames into memory of each individual werkgever
                    Fase2(index)

                    '-------------------------------------------
                    ' Fase 3: Vaststellen bestaansrecht werkgever
                    '-------------------------------------------
                    Fase3(index)

                    '-------------------------------------------
                    ' Fase 4: Controle bts tov WG
                    '-------------------------------------------
                    Fase4(index)

                    '---------------------------------------------------------------------
                    ' Fase 5: Organiseer
                    '---------------------------------------------------------------------
                    Fase5(index)

                    '-----------------------------------------------------------------------
                    ' Fase 6: Controleer bestanden
                    '-----------------------------------------------------------------------
                    Fase6(index)

                    '----------------------------------------------------
                    ' Fase 7: Maak werknemer index opnieuw aan en skip foute werknemers
                    '----------------------------------------------------
                    Fase7(index)

                    '-------------------------------------------------------------------------------------------------------
                    ' Een van de noodzakelijke correcties van de landelijke file: controle of veldwaarden meer dan één
                    ' punt bevatten
                    '-------------------------------------------------------------------------------------------------------
                    If chk_SlipFilesCheck.Checked Then
                        Fase8(index)
                    End If

                Next

                Fase20()
            End If

            LeegOpenBestandModule()

            ' Also reached when Fase1 returned False, so the Activated handler still reports that
            ' run.
            reorganiserenVoltooid = True

        Catch ex As Exception
            ErModule = "Instellingen - frm_Reorg - Reorganiseren"
            ErPres()
        End Try

    End Sub

    Private Function CreateEmpDexNaam(ByVal regels() As String) As String
        Dim empDexNaam As String

        Try
            'these lines are also in GeneralFunctions

            empDexNaam = regels(0).Replace("""", "").Trim & ", "
            If regels(29).Replace("""", "").Trim.Length > 0 Then
                empDexNaam = empDexNaam & regels(29).Replace("""", "").Trim
            ElseIf regels(1).Replace("""", "").Length >= 10 Then
                empDexNaam = empDexNaam & regels(1).Replace("""", "").Substring(0, 10).Trim
            End If
            If regels(1).Replace("""", "").Trim.Length > 10 Then
                empDexNaam = empDexNaam & " " & regels(1).Replace("""", "").Substring(10).Trim
            End If
            Return empDexNaam
        Catch ex As Exception
            ErModule = "instellingen - frm_Reorg - CreateEmpDexNaam"
            ErPres()
            Return Nothing
        End Try

    End Function
#End Region

End Class
