Imports LogiSal.GeneralFunctions
Public Class FrmEH
    ''' <summary>
    ''' Set to True when the user agrees to book without selecting employees; CmdOpen_Click then
    ''' takes the lump-sum branch and writes one record with the entered amount in place of a
    ''' per-employee levy.
    ''' </summary>
    Dim LumpSum As Boolean
    ''' <summary>
    ''' Filled by FillListWerkgevers from the employer file and sorted. List1 shows the entries in
    ''' the same order, so a list position matches a position in this list.
    ''' </summary>
    Dim listWerkGevers As New List(Of LogiSal.objListWerkGever)
    ''' <summary>
    ''' Digits typed while List1 has focus are collected here by List1_KeyPress. List1_KeyUp uses
    ''' them once at least three have been typed.
    ''' </summary>
    Private searchFor As String
    ''' <summary>
    ''' Set by List1_KeyDown on every key. Navigation keys set it False, so moving through List1
    ''' with arrows, paging, Home or End does not trigger the digit search in List1_KeyUp.
    ''' </summary>
    Dim useSearch As Boolean = False

    ''' <summary>
    ''' Reads the rate tables into the shared arrays EFix, EfixJan, EfixApril and EfixJuli. The base
    ''' file fills all four, then the April and July files replace their own copies. CmdOpen_Click
    ''' later copies one of them back into EFix, chosen by the period date.
    ''' </summary>
    Private Sub EHFixHaal()
        Try
            Fase = 1
            Dim Aantal As Integer
            ' Holds one file as text: the row number comes from the line count and the column from
            ' the field position, both starting at 1. Row 0 and column 0 are never written, so Val
            ' turns them into 0.
            Dim Fix(70, 7) As String, Teller As Integer
            Dim Lijn As String
            Dim tmp() As String
            ' ErBnaam always holds the file or position being worked on, so ErPres can report
            ' where a failure happened.
            ErBnaam = Pad & "eindhef.fix"

            Fase = 3
            Using rdr As New System.IO.StreamReader(ErBnaam)
                While Not rdr.EndOfStream

                    ' Double quotes are removed before splitting, so a line such as "12";"5" gives
                    ' the fields 12 and 5.
                    Lijn = rdr.ReadLine.Replace(Chr(34), "")
                    tmp = Lijn.Split(";"c)
                    Teller = Teller + 1
                    Aantal = 0
                    For X = 0 To tmp.Length - 1
                        Aantal = Aantal + 1
                        ' The current row and column are recorded first, so an index error from a
                        ' line with more than seven fields, or a file with more than 70 lines, is
                        ' reported with its position.
                        ErBnaam = "ly " & Teller.ToString & "  lt " & Aantal.ToString
                        Fix(Teller, Aantal) = tmp(X)
                    Next
                    Fase = 103
                End While
            End Using

            Fase = 200

            ' Val accepts only a period as the decimal separator and stops at the first character
            ' it can't read, so an empty cell becomes 0 and "10,5" becomes 10.
            For Aantal = 0 To 70
                For Teller = 0 To 7
                    EFix(Aantal, Teller) = Val(Fix(Aantal, Teller))
                    EfixJan(Aantal, Teller) = Val(Fix(Aantal, Teller))
                    EfixApril(Aantal, Teller) = Val(Fix(Aantal, Teller))
                    EfixJuli(Aantal, Teller) = Val(Fix(Aantal, Teller))
                Next
            Next

            ' Blanks the grid before the April file is read, so a cell the April file leaves out
            ' becomes 0 in EfixApril instead of keeping the base value.
            For Aantal = 0 To 70
                For Teller = 0 To 7
                    Fix(Aantal, Teller) = ""
                Next
            Next

            Fase = 400
            ' If the April file is missing or can't be read, the exception is swallowed and the
            ' method returns here. The assignment below is then skipped and the July file is never
            ' read, so EfixApril and EfixJuli keep the base-file values.
            Try
                ErBnaam = Pad & "eindhefap.fix"
                Fase = 403
                Teller = 0
                Using rdr As New System.IO.StreamReader(ErBnaam)
                    While Not rdr.EndOfStream

                        Lijn = rdr.ReadLine.Replace(Chr(34), "")
                        tmp = Lijn.Split(";"c)
                        Teller = Teller + 1
                        Aantal = 0
                        For x = 0 To tmp.Length - 1
                            Aantal = Aantal + 1
                            ErBnaam = "ly " & Teller.ToString & "  lt " & Aantal.ToString
                            Fix(Teller, Aantal) = tmp(x)
                        Next
                        Fase = 103
                    End While

                End Using
                Fase = 409
                ' Replaces the whole April table, including cells the file did not supply, which
                ' are 0 after the blanking above.
                For Aantal = 0 To 70
                    For Teller = 0 To 7
                        EfixApril(Aantal, Teller) = Val(Fix(Aantal, Teller))
                    Next
                Next
            Catch ex As Exception
                Err.Clear()
                Exit Sub
            End Try

            Fase = 500
            ' Fix is not blanked before this read, so a cell the July file leaves out keeps the
            ' value read from the April file. A failure here returns quietly and leaves EfixJuli
            ' as the base copy.
            Try
                ErBnaam = Pad & "eindhefju.fix"
                Fase = 503
                Teller = 0
                Using rdr As New System.IO.StreamReader(ErBnaam)
                    While Not rdr.EndOfStream

                        Lijn = rdr.ReadLine.Replace(Chr(34), "")
                        tmp = Lijn.Split(";"c)
                        Teller = Teller + 1
                        Aantal = 0
                        For x = 0 To tmp.Length - 1
                            Aantal = Aantal + 1
                            ErBnaam = "ly " & Teller.ToString & "  lt " & Aantal.ToString
                            Fix(Teller, Aantal) = tmp(x)
                        Next
5:                      Fase = 504
                    End While

                End Using
                Fase = 509
                For Aantal = 0 To 70
                    For Teller = 0 To 7
                        EfixJuli(Aantal, Teller) = Val(Fix(Aantal, Teller))
                    Next
                Next
            Catch ex As Exception
                Err.Clear()
                Exit Sub
            End Try

            Fase = 599
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - EHFixHaal"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Both order buttons route to OptNrAkties. CheckedChanged fires on the button that is cleared
    ''' and on the one that is set, so one click on the other option refreshes the employer list
    ''' twice.
    ''' </summary>
    Private Sub OptNr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptNr0.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            OptNrAkties()
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - OptNr_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub OptNr1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptNr1.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            OptNrAkties()
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - OptNr1_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the chosen employer order in the settings as "0" or "1", then rebuilds List1 in that
    ''' order.
    ''' </summary>
    Private Sub OptNrAkties()
        Try
            Fase = 64
            ErBnaam = "OptNrAkties"

            If OptNr0.Checked = True Then
                instellingen.werkGeverVolgorde = "0" 'sortering op nummer
            Else
                instellingen.werkGeverVolgorde = "1" 'sortering op naam
            End If
            FillListWerkgevers()
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - OptNrAkties"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the employers into listWerkGevers, sorts them by number when OptNr0 is checked (by
    ''' name otherwise) and fills List1 with "number name" lines. It then reselects the employer
    ''' that was last opened and loads that employer's data.
    ''' </summary>
    Private Sub FillListWerkgevers()
        Try
            Fase = 0
            ErBnaam = ""
            List1.Items.Clear()
            Dim counter As Integer
            Dim selectedIndex As Integer
            Dim werkGever As New LogiSal.objListWerkGever
            listWerkGevers = werkGever.ReadFile(instellingen, gebruiker, "")
            werkGever.Sorteer(listWerkGevers, OptNr0.Checked)
            For Each wg As LogiSal.objListWerkGever In listWerkGevers
                counter += 1
                ' Every item must begin with the three-character employer number, because the rest
                ' of the class takes Substring(0, 3) of the list text as WgNr. An item "012 Name"
                ' gives "012".
                List1.Items.Add(wg.nummer & " " & wg.naam)
                If wg.nummer = instellingen.werkGeverLaatstGeopend Then
                    selectedIndex = counter - 1
                End If

            Next
            ' With no match, selectedIndex stays 0 and the first employer is chosen. An empty list
            ' makes this assignment throw, and ErPres handles it. When the index changes, this
            ' assignment runs List1_SelectedIndexChanged first, which fills the employee list,
            ' before List1_Click below loads the employer master data.
            List1.SelectedIndex = selectedIndex
            List1_Click()
        Catch ex As Exception
            ErModule = "Eindheffing - frmEH - FillListWerkgevers"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the chosen employer's master record, employee index and wage codes. The reads run only
    ''' when the number differs from VorigeWG, so clicking the same employer again does not reread
    ''' the files.
    ''' </summary>
    Private Sub List1_Click() Handles List1.Click
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 2
            ' Under the multi-user setting tested here, the employer number is compared with the
            ' four blocked administrations of the current user. A match shows a message and
            ' returns before WgNr changes.
            If instellingen.multiUser = "199959" Then
                Dim toegang As Boolean = True
                ' Substring(0, 3) throws when the list text is shorter than three characters, for
                ' example when nothing is selected. The Catch passes that to ErPres.
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked1 Then toegang = False
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked2 Then toegang = False
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked3 Then toegang = False
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked4 Then toegang = False
                'lees administraties
                If toegang = False Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Refresh()
                    Exit Sub
                End If
            End If
            Fase = 4
            WgNr = List1.Text.Substring(0, 3)
            instellingen.werkGeverLaatstGeopend = WgNr
            Fase = 7
            If VorigeWG <> WgNr Then
                LeesWgStam()
                LeesEmpDex()
                LeesLoonKode(WgNr)
                VorigeWG = WgNr
            End If

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - List1-Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds EmpDex from the full index in OrigEDex, keeps only employees of the department in
    ''' txtAfd when one is given, sorts the result and fills LstEmp. It then selects the employee
    ''' that was last opened or last worked on.
    ''' </summary>
    Private Sub VulListWerknemer()
        Try
            Fase = 0
            ErBnaam = ""

            LeesEmpDex()
            Dim I As Integer
            Fase = 1
            Dim J As Integer = 0
            ' Copies the 1-based entries one for one, so EmpLaatste ends equal to OEDlaatste.
            For I = 1 To OEDlaatste
                J = J + 1
                EmpDex(J) = OrigEDex(I)
            Next I
            EmpLaatste = J
            Fase = 11
            Dim xLaatste As Integer
            Fase = 44
            ' The filter below stores at most 10000 entries, in slots 1 to 10000.
            Dim TmpDex(10000) As String

            Fase = 46
            ' The filter runs only for a nonzero department. Each entry's first four characters
            ' are the employee number. LeesEmpStam loads that employee into Emp, and Emp(17) is
            ' compared with Val, so a department typed as "3" matches "03".
            If Val(Me.txtAfd.Text) <> 0 Then
                Fase = 110
                xLaatste = EmpLaatste
                EmpLaatste = 0
                Fase = 112
                For I = 1 To xLaatste
                    Fase = 114
                    EmpNr = EmpDex(I).Substring(0, 4)
                    Fase = 116
                    LeesEmpStam()
                    Fase = 721
                    Dim Doorgaan As Boolean = True
                    If Val(Me.txtAfd.Text) <> 0 AndAlso Val(Me.txtAfd.Text) <> Val(Emp(17)) Then Doorgaan = False
                    If Doorgaan = True Then
                        Fase = 134
                        EmpLaatste = EmpLaatste + 1
                        TmpDex(EmpLaatste) = EmpDex(I)
                    End If
                Next I
                Fase = 40
                ' All 10000 slots are blanked before the filtered entries are copied back. For
                ' example, with 40 employees of whom 12 are in the department, slots 13 to 40
                ' would otherwise keep entries outside the department.
                For I = 1 To 10000
                    EmpDex(I) = ""
                Next I
                For I = 1 To EmpLaatste
                    EmpDex(I) = TmpDex(I)
                Next I
            End If
            ' The sort flag and the stored order follow the same radio button, so the setting
            ' always matches what is shown.
            If OptEV0.Checked = True Then
                WerkNemerSorteer(True) 'sortering op nummer
                instellingen.werkNemerVolgorde = "0" 'sortering op nummer
            Else
                WerkNemerSorteer(False) 'sortering op naam
                instellingen.werkNemerVolgorde = "1" 'sortering op naam
            End If
            LstEmp.Items.Clear()
            ' selIndex counts from 1 inside the loop. A later matching entry overwrites an earlier
            ' one, and within one entry the VorigeEmp match is tested last. Without any match,
            ' selIndex stays 1 and the first employee is chosen.
            Dim selIndex As Integer = 1
            For I = 1 To EmpLaatste
                LstEmp.Items.Add(EmpDex(I))
                If EmpDex(I).Substring(0, 4) = instellingen.werkNemerLaatstGeopend Then
                    selIndex = I
                End If
                If Val(VorigeEmp) > 0 AndAlso Val(EmpDex(I).Substring(0, 4)) = Val(VorigeEmp) Then
                    selIndex = I
                End If

            Next
            ' When no employee was stored as last opened, the selection falls back to the first
            ' entry even if VorigeEmp matched.
            If Val(instellingen.werkNemerLaatstGeopend) = 0 Then selIndex = 0
            ' Leaves before selecting, because setting SelectedIndex on an empty LstEmp would
            ' throw.
            If EmpLaatste = 0 Then Exit Sub
            ' Turns the 1-based position into a list index: a match on the third entry gives
            ' selIndex 3 and SelectedIndex 2.
            If selIndex > 0 Then selIndex = selIndex - 1
            LstEmp.SelectedIndex = selIndex
            selIndex = 0

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - VulListWerknemer"
            ErPres()
        End Try
    End Sub

    Private Sub List1_KeyDown(sender As Object, e As KeyEventArgs) Handles List1.KeyDown
        Try
            Fase = 0
            ErBnaam = ""

            ' Navigation keys turn the digit search off and every other key turns it on. KeyDown
            ' fires before KeyPress and KeyUp, so the flag is ready when KeyUp tests it.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - List1_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub List1_KeyPress(ByVal sender As Object, e As KeyPressEventArgs) Handles List1.KeyPress
        Try
            Fase = 0
            ErBnaam = ""

            ' Digits are appended to searchFor and marked handled, so the ListBox's own jump to an
            ' item by its first character does not also run.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor += e.KeyChar
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - List1_KeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub List1_KeyUp(sender As Object, e As KeyEventArgs) Handles List1.KeyUp
        Try
            ' Until a digit has been typed, searchFor is Nothing, so Length throws and the empty
            ' Catch ignores it. The length 3 passed to SelectItem matches the three-character
            ' employer numbers.
            If searchFor.Length >= 3 And useSearch Then SelectItem(List1, searchFor, 3)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs whenever the employer selection changes. It applies the same access test as
    ''' List1_Click, clears the employee index, restores the stored employee order, refills and
    ''' sorts LstEmp, calls EindheffingenHalen and sets WGnaam.
    ''' </summary>
    Private Sub List1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles List1.SelectedIndexChanged
        Try
            Fase = 0
            ErBnaam = ""

            If instellingen.multiUser = "199959" Then

                Dim toegang As Boolean = True
                Dim Adm As String
                ' The loop does not use NR, so every pass tests the same four blocked
                ' administrations against the same employer number.
                For NR = 6 To 9
                    Adm = List1.Text.Substring(0, 3)
                    If Adm = gebruiker.administratieBlocked1 Or Adm = gebruiker.administratieBlocked2 Or Adm = gebruiker.administratieBlocked3 Or Adm = gebruiker.administratieBlocked4 Then toegang = False
                Next
                'lees administraties
                If toegang = False Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Exit Sub
                End If
            End If

            WgNr = List1.Text.Substring(0, 3)
            instellingen.werkGeverLaatstGeopend = WgNr
            ' Blanks EmpDex from slot 1 up. Slot 0 is left as it is, matching the 1-based use
            ' elsewhere.
            For NX = 1 To EmpDex.GetLength(0) - 1
                EmpDex(NX) = ""
            Next
            LstEmp.Items.Clear()
            ' Setting the radio button here only restores the stored order. OptEV0's own handler
            ' does nothing, and VulListWerknemer below applies the order.
            If Val(instellingen.werkNemerVolgorde) = 0 Then
                OptEV0.Checked = True
            Else
                OptEV1.Checked = True
            End If

            VulListWerknemer()

            WerkNemerSorteer(OptEV0.Checked)
            EindheffingenHalen()
            ' WGdex is read one position above the list index, so list entry 0 maps to WGdex(1).
            WGnaam = WGdex(List1.SelectedIndex + 1)
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - list1_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the employee order, writes the settings file and rebuilds LstEmp. The rebuild also
    ''' applies the department typed in txtAfd, so this button sets both the order and the filter.
    ''' </summary>
    Private Sub CmdSortEmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSortEmp.Click
        Try
            Fase = 0
            ErBnaam = ""

            If OptEV0.Checked = True Then
                instellingen.werkNemerVolgorde = "0" 'sortering op nummer
            Else
                instellingen.werkNemerVolgorde = "1" 'sortering op naam
            End If

            instellingen.WriteFile(gebruiker)

            VulListWerknemer()
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - CmdSortEmp_click"
            ErPres()
        End Try
    End Sub

    Private Sub LstEmp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstEmp.SelectedIndexChanged
        Try
            ' Zeros are appended before taking four characters, so an empty selection gives
            ' "0000".
            EmpNr = Strings.Left(LstEmp.Text & "0000", 4)
            ' Clearing Oude also ends the "FrmAct" marker that FormLaad2 leaves behind. After
            ' that, LstCat_SelectedIndexChanged stops skipping its checks.
            Oude = ""
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - LstEmp_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' This method has no Handles clause, so nothing in this class attaches it to txtAfd.
    ''' </summary>
    Private Sub txtAfd_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Fase = 0
            ErBnaam = ""
            txtAfd.SelectAll()
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - txtAfd_GotFocus"
            ErPres()
        End Try
    End Sub

    Private Sub txtAfd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            Fase = 0
            ErBnaam = ""
            ' Allows digits, control keys and a single comma. Control keys such as Backspace
            ' always pass. Any other allowed key is refused once the text holds two characters, so
            ' at most two characters can be typed. Like txtAfd_GotFocus, this method has no
            ' Handles clause.
            If Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Or (e.KeyChar = "," And txtAfd.Text.IndexOf(",") = -1) Then
                If Char.IsControl(e.KeyChar) Then
                    Exit Sub
                Else
                    If txtAfd.Text.Length >= 2 Then e.Handled = True
                    Exit Sub
                End If
            Else
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - txtAfd_KeyPress"
            ErPres()
        End Try
    End Sub

    Private Sub Cmdeind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmdeind.Click
        Try
            Fase = 0
            ErBnaam = ""
            QuitApplication()
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - Cmdeind_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Checks the input, copies the rate table that fits the period date into EFix, and writes one
    ''' or more records through RegelNaarBestand. Each record is built in the shared EHB row Volg,
    ''' one past EHBLaatste.
    ''' </summary>
    Private Sub CmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOpen.Click
        Try
            Fase = 0
            ErBnaam = ""
            Dim I As Integer
            Dim J As Integer

            I = 0
            J = 0

            ' LL is a hidden list that collects the intermediate values (employee, age, tax-credit
            ' value, annual wage, rate kind, percentage, amount) as each employee is processed.
            LL.Items.Clear()
            LumpSum = False


            Fase = 1
            ' When the book year is last year, the period date must be 01-01. After OK the date is
            ' set to that value; Cancel stops the booking. Gboekjaar_LostFocus applies the same
            ' rule.
            If Val(Gboekjaar.Text) = ditJaar - 1 AndAlso MebPerDatum.Text <> "01-01" Then
                MessKop = "Boeking vorig jaar"
                MessBody = "Als u WKR wilt boeken van vorig jaar dan dient de datum 01/01 te zijn. Dit wordt nu aangepast. "
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                If Antw = DialogResult.Cancel Then Exit Sub
                MebPerDatum.Text = "01-01"
            End If
            Fase = 2

            ' Categories at list positions 1, 2 and 6 are refused here, before any other check.
            If LstCat.SelectedIndex = 2 Then
                MessKop = "Spaarpremie"
                MessBody = "Optie niet meer beschikbaar"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If LstCat.SelectedIndex = 1 Then
                MessKop = "2C"
                MessBody = "Optie niet meer beschikbaar"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If LstCat.SelectedIndex = 6 Then
                MessKop = "2H"
                MessBody = "Optie niet meer beschikbaar"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Fase = 4
            ' Position 0 is the "select a category" placeholder that FormLaad2 adds first.
            If LstCat.SelectedIndex = 0 Then
                MessKop = "Gegevens niet compleet"
                MessBody = "Selecteer een categorie."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Try
                    LstCat.Focus()
                    Exit Sub
                Catch ex As Exception
                    Exit Sub
                End Try
            End If
            Fase = 6
            If Trim(TxtOmschr.Text) = "" Then
                MessKop = "Gegevens niet compleet"
                MessBody = "Geef een omschrijving."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Try
                    TxtOmschr.Focus()
                    Exit Sub
                Catch ex As Exception
                    Exit Sub
                End Try
            End If
            Fase = 8
            ' Val of an empty text is 0, so a blank amount is refused as well. Only the message
            ' changes with the category.
            If Val(GGrondslag.Text) = 0 Then
                If LstCat.SelectedIndex = 9 Then
                    MessKop = "Gegevens niet compleet"
                    MessBody = "Geef het bedrag van de eindheffing voor de auto's."
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                If LstCat.SelectedIndex = 10 Or LstCat.SelectedIndex = 11 Then
                    MessKop = "Gegevens niet compleet"
                    MessBody = "Geef het bedrag van alle geschenken aan alle personen."
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                Else
                    MessKop = "Gegevens niet compleet"
                    MessBody = "Geef het bedrag voor de grondslag."
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End If

            Fase = 17
            If Val(GPeriode.Text) = 0 Then
                MessKop = "Gegevens niet compleet"
                MessBody = "Geef het Periodenummer in."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GPeriode.Focus()
                Exit Sub
            End If

            Fase = 19
            ' A period date that can't be read as a date stops the booking, with the focus sent to
            ' the period field.
            If IsDate(MebPerDatum.Text) Then
            Else
                MessKop = "Gegevens niet compleet"
                MessBody = "Geef het Periodenummer in."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GPeriode.Focus()
                Exit Sub
            End If

            ' Builds the full period date from the day and month plus ditJaar. "15-03" becomes
            ' "15/03/" followed by the year, and text that already uses slashes passes through
            ' unchanged.
            PerDatum = MebPerDatum.Text.Replace("-", "/") & "/" & ditJaar.ToString


            Fase = 30
            ' AndAlso binds tighter than Or, so this reads (index <> 13 AndAlso index < 7) Or
            ' index = 14. Position 0 was refused above, so only positions 1 to 6 and 14 ask for
            ' selected employees.
            If LstCat.SelectedIndex <> 13 AndAlso LstCat.SelectedIndex < 7 Or LstCat.SelectedIndex = 14 Then
                Fase = 35
                J = 0
                ' EmpSel is filled from 1 with the first four characters of each selected entry,
                ' which is the employee number.
                For Each Itm In LstEmp.SelectedItems
                    J = J + 1
                    EmpSel(J) = Itm.ToString.Substring(0, 4)
                Next
                EmpSelLaatste = J
                Fase = 39
                ' The text is shown by MessageBox. The answer in Antw decides between booking a
                ' lump sum and returning to the employee list.
                If EmpSelLaatste = 0 Then
                    Oude = "U heeft geen werknemers geselecteerd."
                    Oude = Oude + Chr(13)
                    Oude = Oude + "Het is ook mogelijk om gewoon een lumpsum te boeken."
                    Oude = Oude + Chr(13)
                    Oude = Oude + "Dit bedrag wordt dan rechtstreeks opgenomen in de eindheffing."
                    Oude = Oude + Chr(13)
                    Oude = Oude + "Dus het bedrag wat u ingeeft wordt afgedragen."
                    Oude = Oude + Chr(13)
                    Oude = Oude + "Wilt u dit bedrag als lupsum boeken."
                    MessKop = "Let op !!!!"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                    If Antw = DialogResult.Yes Then
                        LumpSum = True
                    Else
                        LstEmp.Focus()
                        Exit Sub
                    End If
                End If
            End If

            Fase = 51
            ' Picks the rate table from the period month. A date before April uses EfixJan, a date
            ' before July uses EfixApril, and anything later uses EfixJuli. For 20/06, the first
            ' DateDiff gives 2 and the second gives -1, so the April table is used.
            DDnu = "01/04/" & ditJaar.ToString
            Dim xDiff As Integer = DateDiff("m", CDatum(DDnu, "00/00/0000"), CDatum(MebPerDatum.Text & "/" & ditJaar.ToString, "00/00/0000"))
            If xDiff < 0 Then
                ' Only rows 1 to 50 and columns 1 to 7 are copied. Rows 51 to 70 and row 0 keep
                ' whatever EFix already held.
                For I = 1 To 50
                    For J = 1 To 7
                        EFix(I, J) = EfixJan(I, J)
                    Next
                Next
            Else
                DDnu = "01/07/" & ditJaar.ToString
                xDiff = DateDiff("m", CDatum(DDnu, "00/00/0000"), CDatum(MebPerDatum.Text & "/" & ditJaar.ToString, "00/00/0000"))
                If xDiff < 0 Then
                    For I = 1 To 50
                        For J = 1 To 7
                            EFix(I, J) = EfixApril(I, J)
                        Next
                    Next
                Else
                    For I = 1 To 50
                        For J = 1 To 7
                            EFix(I, J) = EfixJuli(I, J)
                        Next
                    Next
                End If
            End If

            Fase = 62
            ' WgNr is read again from List1, so the file written by RegelNaarBestand belongs to
            ' the employer shown as selected.
            WgNr = Strings.Left(List1.Text, 3)

            Fase = 70
            ' A lump sum gives one record with no employee and rate "0", and the amount is the
            ' entered base. Unlike the other branches, field 1 receives the period date instead of
            ' the period number.
            If LumpSum = True Then
                Fase = 71
                Volg = EHBLaatste + 1
                EHB(Volg, 6) = LstCat.Text
                ' Commas are removed from the description so that it cannot add a field separator
                ' to the comma-separated line.
                EHB(Volg, 4) = TxtOmschr.Text.Replace(",", "")
                EHB(Volg, 5) = GGrondslag.Text
                EHB(Volg, 1) = MebPerDatum.Text.Replace("-", "/") & "/" & ditJaar.ToString
                EHB(Volg, 2) = PerDatum
                EHB(Volg, 3) = ""
                EHB(Volg, 7) = ""
                EHB(Volg, 8) = ""
                EHB(Volg, 9) = ""
                EHB(Volg, 10) = ""
                EHB(Volg, 11) = ""
                EHB(Volg, 12) = "0"
                ' CStr follows the current culture and may produce a decimal comma, so commas
                ' become periods. Under such a culture, 1234.567 rounds to 1234.57, is written
                ' "1234,57" and is stored as "1234.57".
                EHB(Volg, 13) = CStr(Math.Round(Val(GGrondslag.Text), 2)).Replace(",", ".")
                Fase = 77
                RegelNaarBestand()
            ElseIf LstCat.SelectedIndex = 7 Then
                Fase = 200
                Volg = EHBLaatste + 1
                EHB(Volg, 6) = LstCat.Text
                EHB(Volg, 4) = TxtOmschr.Text.Replace(",", "")
                EHB(Volg, 5) = GGrondslag.Text
                EHB(Volg, 1) = GPeriode.Text
                EHB(Volg, 2) = PerDatum
                EHB(Volg, 3) = ""
                EHB(Volg, 7) = ""
                EHB(Volg, 8) = ""
                EHB(Volg, 9) = ""
                EHB(Volg, 10) = ""
                EHB(Volg, 11) = ""
                EHB(Volg, 12) = "52"
                EHB(Volg, 13) = CStr(Math.Round(Val(GGrondslag.Text) * 0.52, 2)).Replace(",", ".")
                RegelNaarBestand()
            ElseIf LstCat.SelectedIndex = 8 Then
                Fase = 300
                Volg = EHBLaatste + 1
                EHB(Volg, 6) = LstCat.Text
                EHB(Volg, 4) = TxtOmschr.Text.Replace(",", "")
                EHB(Volg, 5) = GGrondslag.Text
                EHB(Volg, 1) = GPeriode.Text
                EHB(Volg, 2) = PerDatum
                EHB(Volg, 3) = ""
                EHB(Volg, 7) = ""
                EHB(Volg, 8) = ""
                EHB(Volg, 9) = ""
                EHB(Volg, 10) = ""
                EHB(Volg, 12) = ""
                EHB(Volg, 11) = ""
                EHB(Volg, 13) = GGrondslag.Text.Replace(",", ".")
                RegelNaarBestand()
            ElseIf LstCat.SelectedIndex = 9 Then
                Fase = 400
                Volg = EHBLaatste + 1
                EHB(Volg, 6) = LstCat.Text
                EHB(Volg, 4) = TxtOmschr.Text.Replace(",", "")
                EHB(Volg, 5) = GGrondslag.Text
                EHB(Volg, 1) = GPeriode.Text
                EHB(Volg, 2) = PerDatum
                EHB(Volg, 3) = ""
                EHB(Volg, 7) = ""
                EHB(Volg, 8) = ""
                EHB(Volg, 9) = ""
                EHB(Volg, 10) = ""
                EHB(Volg, 11) = ""
                EHB(Volg, 12) = "45"
                EHB(Volg, 13) = CStr(Math.Round(Val(GGrondslag.Text) * 0.45, 2)).Replace(",", ".")
                RegelNaarBestand()
            ElseIf LstCat.SelectedIndex = 10 Then
                Fase = 500
                Volg = EHBLaatste + 1
                EHB(Volg, 6) = LstCat.Text
                EHB(Volg, 4) = TxtOmschr.Text.Replace(",", "")
                EHB(Volg, 5) = GGrondslag.Text
                EHB(Volg, 1) = GPeriode.Text
                EHB(Volg, 2) = PerDatum
                EHB(Volg, 3) = ""
                EHB(Volg, 7) = ""
                EHB(Volg, 8) = ""
                EHB(Volg, 9) = ""
                EHB(Volg, 10) = ""
                EHB(Volg, 11) = ""
                EHB(Volg, 12) = "75"
                EHB(Volg, 13) = CStr(Math.Round(Val(GGrondslag.Text) * 0.75, 2)).Replace(",", ".")
                RegelNaarBestand()
            ElseIf LstCat.SelectedIndex = 11 Then
                Fase = 600
                Volg = EHBLaatste + 1
                EHB(Volg, 6) = LstCat.Text
                EHB(Volg, 4) = TxtOmschr.Text.Replace(",", "")
                EHB(Volg, 5) = GGrondslag.Text
                EHB(Volg, 1) = GPeriode.Text
                EHB(Volg, 2) = PerDatum
                EHB(Volg, 3) = ""
                EHB(Volg, 7) = ""
                EHB(Volg, 8) = ""
                EHB(Volg, 9) = ""
                EHB(Volg, 10) = ""
                EHB(Volg, 11) = ""
                EHB(Volg, 12) = "52"
                EHB(Volg, 13) = CStr(Math.Round(Val(GGrondslag.Text) * 0.52, 2)).Replace(",", ".")
                RegelNaarBestand()
            ElseIf LstCat.SelectedIndex = 12 Then
                Fase = 700
                MsgBox("Spaarloon bestaat in 2012 niet meer")
                Exit Sub
            ElseIf LstCat.SelectedIndex = 13 Then
                Fase = 800
                Volg = EHBLaatste + 1
                EHB(Volg, 6) = LstCat.Text
                EHB(Volg, 4) = TxtOmschr.Text.Replace(",", "")
                EHB(Volg, 5) = GGrondslag.Text
                EHB(Volg, 1) = GPeriode.Text
                EHB(Volg, 2) = PerDatum
                EHB(Volg, 3) = ""
                EHB(Volg, 7) = ""
                EHB(Volg, 8) = ""
                EHB(Volg, 9) = ""
                EHB(Volg, 10) = ""
                EHB(Volg, 11) = ""
                EHB(Volg, 12) = "80"
                EHB(Volg, 13) = CStr(Math.Round(Val(GGrondslag.Text) * 0.8, 2)).Replace(",", ".")

                EHB(Volg, 15) = Gboekjaar.Text

                RegelNaarBestand()
            Else
                Fase = 30
                For I = 1 To EmpSelLaatste
                    Volg = EHBLaatste + 1
                    Fase = 31
                    EHB(Volg, 6) = LstCat.Text
                    EHB(Volg, 4) = TxtOmschr.Text.Replace(",", "")
                    EHB(Volg, 5) = GGrondslag.Text
                    EHB(Volg, 1) = GPeriode.Text
                    EHB(Volg, 2) = PerDatum
                    Fase = 32
                    LL.Items.Add(EmpSel(I))
                    EmpNr = Strings.Left(EmpSel(I), 4)
                    EHB(Volg, 3) = EmpNr

                    ' Bnaam is set to the employee's data file, named after the employer and the
                    ' four-digit employee number, before the employee reads below run.
                    Bnaam = Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat"

                    Fase = 34
                    LeesEmpStam()

                    Fase = 36
                    LeesEmployeeLoonCodes()

                    Fase = 50
                    ' Position 14 gets a fixed 16 percent. Other categories that reach the final
                    ' Else get the full calculation: a value in field 8, the age and pension-age
                    ' flag, the tax-credit value and annual wage, the rate kind, and then the
                    ' percentage from the table.
                    If LstCat.SelectedIndex = 0 Then
                        MsgBox("Categorie niet gevonden.", vbOKOnly, "Onderbroken.")
                        Exit Sub
                    ElseIf LstCat.SelectedIndex = 1 Then
                        EHB(Volg, 12) = Str(EFix(41, 1)) '2C
                        EHB(Volg, 11) = "Nvt"
                    ElseIf LstCat.SelectedIndex = 13 Then
                        EHB(Volg, 12) = Str(EFix(41, 2)) '2I
                        EHB(Volg, 11) = "Nvt"
                    ElseIf LstCat.SelectedIndex = 14 Then
                        EHB(Volg, 12) = "16" '2L
                        EHB(Volg, 11) = "Nvt"
                    ElseIf LstCat.SelectedIndex = 7 Then
                        EHB(Volg, 12) = Str(EFix(42, 1))
                        EHB(Volg, 11) = "Nvt"
                    Else
                        Fase = 40
                        DoeZfw()

                        Fase = 42
                        ' DoeLeeftijd has to run before DoeTabel, because DoeTabel reads the
                        ' AowRechtPD flag that it sets.
                        DoeLeeftijd()

                        Fase = 44
                        DoeTG()
                        If OptTarief0.Checked = True Then
                            EHB(Volg, 11) = "Tabel"
                        Else
                            EHB(Volg, 11) = "Enkel"
                        End If
                        DoeTabel()
                    End If

                    LL.Items.Add("Tarief " & EHB(Volg, 11))
                    LL.Items.Add("%% " & EHB(Volg, 12))

                    ' The levy is the percentage times the base, with Int dropping the fraction.
                    ' For example, 37.1 percent of 1500 is 556.5, stored as 556.
                    Getal = (Val(EHB(Volg, 12)) / 100) * Val(EHB(Volg, 5))
                    Getal = Int(Getal)
                    EHB(Volg, 13) = CStr(Getal).Replace(",", ".")
                    LL.Items.Add("Bedrag " & EHB(Volg, 13))
                    RegelNaarBestand()
                Next I
            End If
            MessKop = "Eindheffing"
            MessBody = "Boekingen zijn gedaan."
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - CmdOpenClick"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Accepts periods 1 to 99. When the employer keeps a per-period date table, the period date is
    ''' taken from it. The period is then saved in the employer master record. Invalid input returns
    ''' before anything is saved.
    ''' </summary>
    Private Sub GPeriode_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GPeriode.LostFocus
        Try
            If Val(GPeriode.Text) = 0 Then
                MessKop = "Periode invoer geweigerd."
                MessBody = "Periode 1 t/m 99 is geldig."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GPeriode.Focus()
                Exit Sub
            ElseIf Val(GPeriode.Text) > 99 Then
                MessKop = "Periode invoer geweigerd."
                MessBody = "U heeft maximaal 99 perioden."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GPeriode.Focus()
                Exit Sub
            ElseIf Len(GPeriode.Text) > 2 Then
                MessKop = "Periode invoer geweigerd."
                MessBody = "U heeft maximaal 99 perioden en 2 posities."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                GPeriode.Focus()
                Exit Sub
            End If

            Fase = 879
            Fout = 0
            ' A "1" as the sixth character of WG(43) turns on the date lookup. The dates sit in
            ' WG(21) as ten-character slots, and five characters are taken at position 7 + (period
            ' - 1) * 10. Period 3 reads WG(21) from position 27.
            If Mid(WG(43), 6, 1) = "1" Then
                If Len(WG(21)) > 130 Then
                    Dim Periode As Integer = ConvertToInt32(GPeriode.Text) - 1
                    Oude = Mid(WG(21), 7 + (Periode * 10), 5)
                    ' A slot that begins with "00" holds no date, and the current period date is
                    ' left unchanged.
                    If Strings.Left(Oude, 2) <> "00" AndAlso Fout = 0 Then
                        PerDatum = Oude.Replace("-", "/") & "/" & ditJaar.ToString
                        MebPerDatum.Text = Oude
                        WG(28) = PerDatum
                        ' Setting the picker fires DtpPerDatum_ValueChanged, if that handler is
                        ' attached, which writes the date back into MebPerDatum as day and month
                        ' with a slash.
                        DtpPerDatum.Value = CDatum(PerDatum, "00/00/0000")
                    End If
                End If
            End If
            Fout = 0
            Fase = 37
            WG(27) = GPeriode.Text
            SchrijfWgStam()
        Catch ex As Exception
            ErModule = "Eindheffing DN - FrmEH - GPeriodeLostfocus"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the booking history for the selected employer. The same access test as
    ''' List1_SelectionChanged runs first; then the employer master is loaded and WGnaam is set for
    ''' the history form.
    ''' </summary>
    Private Sub CmdHist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdHist.Click
        Try
            Fase = 0
            ErBnaam = ""

            If instellingen.multiUser = "199959" Then

                Dim toegang As Boolean = True
                Dim Adm As String
                For NR = 6 To 9
                    Adm = List1.Text.Substring(0, 3)
                    If Adm = gebruiker.administratieBlocked1 Or Adm = gebruiker.administratieBlocked2 Or Adm = gebruiker.administratieBlocked3 Or Adm = gebruiker.administratieBlocked4 Then toegang = False
                Next
                'lees administraties
                If toegang = False Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Exit Sub
                End If
            End If

            ' Reading Items(SelectedIndex) throws when nothing is selected (index -1), and ErPres
            ' handles it.
            WgNr = List1.Items(List1.SelectedIndex).ToString.Substring(0, 3)

            instellingen.werkGeverLaatstGeopend = WgNr
            LeesWgStam()
            For NX = 1 To EmpDex.GetLength(0) - 1
                EmpDex(NX) = ""
            Next
            LstEmp.Items.Clear()
            WGnaam = WGdex(List1.SelectedIndex + 1)


            ' This form is only hidden, not closed, so its state and selections are still there
            ' when it is shown again.
            My.Forms.FrmEHhist.Show()
            Me.Hide()

        Catch ex As Exception
            ErModule = "Eindheffing DN - FrmEH - CmdHistClick"
            ErPres()
        End Try

    End Sub



    ''' <summary>
    ''' Saves the last employer, last employee and both list orders in the settings object, then
    ''' calls SluitEindHeffingen.
    ''' </summary>
    Private Sub FrmEH_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try
            Fase = 0
            ErBnaam = ""

            If List1.SelectedItems.Count <> 0 Then instellingen.werkGeverLaatstGeopend = List1.SelectedItem.ToString.Substring(0, 3)
            If LstEmp.SelectedItems.Count <> 0 Then instellingen.werkNemerLaatstGeopend = LstEmp.SelectedItem.ToString.Substring(0, 4)
            If OptNr0.Checked = True Then
                instellingen.werkGeverVolgorde = "0" 'sortering op nummer
            Else
                instellingen.werkGeverVolgorde = "1" 'sortering op naam
            End If
            If OptEV0.Checked = True Then
                instellingen.werkNemerVolgorde = "0" 'sortering op nummer
            Else
                instellingen.werkNemerVolgorde = "1" 'sortering op naam
            End If
            SluitEindHeffingen()

        Catch ex As Exception
            ErModule = "Eindheffing DN - FrmEH - FrmEH_FormClosed"
            ErPres()
        End Try

    End Sub

    Private Sub FrmEH_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try
            Fase = 0
            ErBnaam = ""
            ' KeyPreview is on, so the form sees keys before its controls. Enter is sent on as Tab
            ' to move to the next field, and F1 or F2 opens the help page named by HelpAdres.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://www.helpdesk.example/html/helpdesk/" + HelpAdres)
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - FrmEH_KeyDown"
            ErPres()
        End Try

    End Sub

    Private Sub FrmEH_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            ' StarterAlGedaan makes the start-up routines run only the first time the form loads.
            If StarterAlGedaan = False Then
                StartAltijd()
                StartDezeModule()
                StarterAlGedaan = True
            End If

            ' Setting these buttons can fire the employer-order handlers and fill the employer
            ' list. FormLaad2 fills it once more through OptNrAkties.
            If instellingen.werkGeverVolgorde = "0" Then 'sortering op nummer
                OptNr0.Checked = True
                OptNr1.Checked = False
            Else  'sortering op naam
                OptNr0.Checked = False
                OptNr1.Checked = True
            End If
            If instellingen.werkNemerVolgorde = "0" Then 'sortering op nummer
                OptEV0.Checked = True
            Else  'sortering op naam
                OptEV1.Checked = True
            End If
            GPeriode.Text = "1"
            ' Defaults to period 1 and 1 January of ditJaar. The picker change also fills
            ' MebPerDatum through DtpPerDatum_ValueChanged.
            DtpPerDatum.Value = CDatum("01-01-" & ditJaar.ToString, "00/00/0000")
            Gboekjaar.Text = ditJaar.ToString

            FormLaad2()
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - Frmload"
            ErPres()
        End Try
    End Sub

    Private Sub FormLaad2()
        Try
            ' When the settings choose menu "21", FrmSubs is shown and this form closes before
            ' anything is loaded.
            If instellingen.keuzeMenu = "21" Then
                My.Forms.FrmSubs.Show()
                Me.Close()
                Exit Sub
            End If
            Oude = "Vul alle gegevens in. Vergeet de periode en periodedatum en eventueel het tarief niet. "
            Oude = Oude + "Kies een werkgever. Selecteer 1 of meer werknemers. Klik op OK als u klaar bent en de eindheffing wordt geboekt. "
            Oude = Oude + Chr(13)
            Oude = Oude + "Kies voor HISTORIE als u de reeds geboekte eindheffing wilt zien/printen."
            lblKop.Text = Oude
            Oude = ""
            ' The rate tables are loaded before the categories and lists are filled, so they are
            ' ready before any booking.
            EHFixHaal()
            ' "FrmAct" makes LstCat_SelectedIndexChanged return at once while the list is filled
            ' and position 0 is selected below. The marker stays until Oude is changed elsewhere,
            ' for example by LstEmp_SelectedIndexChanged.
            Oude = "FrmAct"

            ' CmdOpen_Click and LstCat_SelectedIndexChanged test these entries by position, not by
            ' text, so inserting or moving an entry changes which rate and branch apply.
            LstCat.Items.Clear()
            LstCat.Items.Add("Selecteer een categorie")
            LstCat.Items.Add("2C Vrij ")
            LstCat.Items.Add("2D Vrij")
            LstCat.Items.Add("2E Vrij ")
            LstCat.Items.Add("2F Vrij")
            LstCat.Items.Add("2G Tijdelijke knelpunten")
            LstCat.Items.Add("2H Vrij")
            LstCat.Items.Add("2I Pseudo-eindheffing RVU")
            LstCat.Items.Add("2K Bestelauto's 300 per stuk")
            LstCat.Items.Add("2G Geschenken derden 45%")
            LstCat.Items.Add("2G Geschenken derden 75%")
            LstCat.Items.Add("2I Pensioen-regeling 52%")
            LstCat.Items.Add("2B Vrij")
            LstCat.Items.Add("2L Werkkostenregeling")
            LstCat.Items.Add("2M Vrij ")
            LstCat.SelectedIndex = 0

            If instellingen.werkGeverVolgorde = "0" Then 'sortering op nummer
                OptNr0.Checked = True
                OptNr1.Checked = False
            Else  'sortering op naam
                OptNr0.Checked = False
                OptNr1.Checked = True
            End If
            If instellingen.werkNemerVolgorde = "0" Then 'sortering op nummer
                OptEV0.Checked = True
            Else  'sortering op naam
                OptEV1.Checked = True
            End If

            ' Fills the employer list. Selecting an employer there also fills the employee list.
            OptNrAkties()

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - FormLaad2"
            ErPres()
        End Try
    End Sub

    Public Sub DoeZfw()
        Try
            Fase = 0
            ErBnaam = ""
            Dim I As Integer
            Dim J As Integer

            J = 0
            I = 0
            Fase = 2
            ' Writes "B" into field 8 of the current row Volg, which CmdOpen_Click has set before
            ' calling.
            EHB(Volg, 8) = "B"

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - DoeZfw"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Works out the tax-credit value for field 9 and the annual wage for field 10, and leaves the
    ''' annual wage in Jaarloon for DoeTabel.
    ''' </summary>
    Public Sub DoeTG()
        Try

            Fase = 0
            ErBnaam = ""
            Dim I As Integer
            Dim J As Integer

            Fase = 2
            ' Starts from Emp(60). When Emp(63) holds a day and month that lies before the period
            ' date, Emp(62) replaces it; Emp(65) and Emp(64) are tested after that, so the later
            ' change wins. DateDiff in minutes is above 0 only when PerDatum falls after the
            ' change date.
            J = Val(Emp(60))
            If IsDate(Emp(63)) Then
                Getal = DateDiff("n", CDatum(Emp(63) & "/" & ditJaar.ToString, "00/00/0000"), CDatum(PerDatum, "00/00/0000"))
                If Getal > 0 Then
                    J = Val(Emp(62))
                End If
            End If
            Fase = 4
            If IsDate(Emp(65)) Then
                Getal = DateDiff("n", CDatum(Emp(65) & "/" & ditJaar.ToString, "00/00/0000"), CDatum(PerDatum, "00/00/0000"))
                If Getal > 0 Then
                    J = Val(Emp(64))
                End If
            End If
            EHB(Volg, 9) = J
            LL.Items.Add("LHkorting " & EHB(Volg, 9))

            Fase = 6
            Jaarloon = 0
            I = 0

            DDnu = "01/01/" & AP(33)
            If IsDate(Emp(14)) Then
                I = DateDiff("m", CDatum(DDnu, "00/00/0000"), CDatum(Emp(14), "00/00/0000")) * -1
            End If

            ' Emp(108) is used as the annual wage only when the Emp(14) date is at least ten
            ' months back.
            If I >= 10 And Val(Emp(108)) > 0 Then
                Jaarloon = Val(Emp(108))
            ElseIf Val(Emp(91)) > 0 And Val(WG(18)) > 0 Then
                ' The amount is Emp(91) times Emp(93) divided by WG(18), scaled by the Emp(90)
                ' code (0 times 12, 1 times 52, 2 times 13, 3 times 4, 4 once) and then times
                ' 1.08. Example: 2000 * 1 / 1 with code 0 gives 2000 * 12 * 1.08 = 25920.
                Jaarloon = (Val(Emp(91)) * Val(Emp(93)) / Val(WG(18)))
                If Val(Emp(90)) = 0 Then
                    Jaarloon = Jaarloon * 12 * 1.08
                ElseIf Val(Emp(90)) = 1 Then
                    Jaarloon = Jaarloon * 52 * 1.08
                ElseIf Val(Emp(90)) = 2 Then
                    Jaarloon = Jaarloon * 13 * 1.08
                ElseIf Val(Emp(90)) = 3 Then
                    Jaarloon = Jaarloon * 4 * 1.08
                ElseIf Val(Emp(90)) = 4 Then
                    Jaarloon = Jaarloon * 1.08
                End If
            Else
                Fase = 10
                For J = 1 To WlkLaatste
                    ' Adds the wage amounts whose code, less 100, points to an LK entry with "1"
                    ' as its fifth character and "J" as its eleventh.
                    If Mid(LK(4, Val(Wlk(1, J)) - 100), 5, 1) = "1" And Mid(LK(4, Val(Wlk(1, J)) - 100), 11, 1) = "J" Then
                        Jaarloon = Jaarloon + Val(Wlk(2, J))
                    End If
                Next
                Fase = 12

                ' The sum is scaled by the Emp(90) code (code 4 times 260). A result under 100 is
                ' set to 0, and a positive one is raised by 1.08. Example: 500 with code 1 gives
                ' 26000, then 28080.
                If Jaarloon > 0 Then
                    If Val(Emp(90)) = 0 Then
                        Jaarloon = Jaarloon * 12
                    End If
                    If Val(Emp(90)) = 1 Then
                        Jaarloon = Jaarloon * 52
                    End If
                    If Val(Emp(90)) = 2 Then
                        Jaarloon = Jaarloon * 13
                    End If
                    If Val(Emp(90)) = 3 Then
                        Jaarloon = Jaarloon * 4
                    End If
                    If Val(Emp(90)) = 4 Then
                        Jaarloon = Jaarloon * 260
                    End If
                    If Jaarloon < 100 Then
                        Jaarloon = 0
                    End If
                    If Jaarloon > 0 Then
                        Jaarloon = Jaarloon * 1.08
                    End If
                Else
                    Fase = 20
                    For J = 1 To WlkLaatste
                        ' When nothing matched, the wage codes flagged "J" at the twelfth
                        ' character are summed instead. The sum is multiplied by Emp(93) and 52,
                        ' without the 1.08 step: 20 * 38 * 52 = 39520.
                        If Mid(LK(4, Val(Wlk(1, J)) - 100), 5, 1) = "1" And Mid(LK(4, Val(Wlk(1, J)) - 100), 12, 1) = "J" Then
                            Jaarloon = Jaarloon + Val(Wlk(2, J))
                        End If
                    Next

                    Fase = 22
                    Jaarloon = Jaarloon * Val(Emp(93)) * 52
                    If Jaarloon < 100 Then
                        Jaarloon = 0
                    End If
                End If
            End If
            ' An annual wage below 10 falls back to Emp(108) when that is positive. Int then drops
            ' the fraction.
            If Jaarloon < 10 And Val(Emp(108)) > 0 Then Jaarloon = Val(Emp(108))
            Jaarloon = Int(Jaarloon)
            EHB(Volg, 10) = Jaarloon
            LL.Items.Add("jaarloon " & Jaarloon)

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - DoeTG"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the levy percentage for the current employee in EFix. It needs Jaarloon from DoeTG,
    ''' the rate kind in field 11, AowRechtPD from DoeLeeftijd, and the tax-credit value in field 9.
    ''' </summary>
    Public Sub DoeTabel()
        Try
            Fase = 0
            ErBnaam = ""
            Dim I As Integer
            Dim J As Integer

            Fase = 2
            J = 0
            Dim X As Integer
            X = Int(Val(EHB(Volg, 9)))

            Fase = 4
            ' The starting row depends on the rate kind and the pension flag: 6 for Tabel, 14 for
            ' Enkel, 24 or 34 with the flag set. 30 more rows are added when the last four
            ' characters of Emp(10) equal the year tested here.
            If EHB(Volg, 11) = "Tabel" Then
                If AowRechtPD = False Then
                    I = 6
                Else
                    I = 24
                    If Strings.Right(Emp(10), 4) = "1946" Then  'dispensatieregels bij geboortedatum vanaf 01-01-1946
                        I = I + 30
                    End If
                End If
            Else
                If AowRechtPD = False Then
                    I = 14
                Else
                    I = 34
                    If Strings.Right(Emp(10), 4) = "1946" Then  'dispensatieregels bij geboortedatum vanaf 01-01-1946
                        I = I + 30
                    End If
                End If
            End If

            Fase = 6
            ' Moves up the table until a row's column-1 bound is not above Jaarloon, so the bounds
            ' must rise with the row number. For example, with bounds 0, 10000, 20000 in rows 1 to
            ' 3, a wage of 15000 starting at row 3 stops at row 2. Row 0 is always 0, so a wage of
            ' zero or more stops there at the latest.
            Do While Jaarloon < EFix(I, 1)
                I = I - 1
            Loop

            Fase = 8
            ' J is set to 0 above and not changed, so a value of 0 in field 9 takes column 3 and a
            ' value of 1 takes column 5.
            If X = 0 And J = 1 Then
                EHB(Volg, 12) = EFix(I, 2)
            ElseIf X = 0 And J = 0 Then
                EHB(Volg, 12) = EFix(I, 3)
            ElseIf X = 1 And J = 1 Then
                EHB(Volg, 12) = EFix(I, 4)
            ElseIf X = 1 And J = 0 Then
                EHB(Volg, 12) = EFix(I, 5)
            End If

            ' Emp(71) codes 1 or 7 take column 6 and codes 2 or 8 take column 7, overriding the
            ' choice above.
            If Val(Emp(71)) = 1 Or Val(Emp(71)) = 7 Then
                EHB(Volg, 12) = EFix(I, 6)
            ElseIf Val(Emp(71)) = 2 Or Val(Emp(71)) = 8 Then
                EHB(Volg, 12) = EFix(I, 7)
            End If
            ' The Double in EFix is turned into text by the current culture, so a decimal comma
            ' becomes a period. That lets Val read "37.1" as 37.1 in CmdOpen_Click.
            EHB(Volg, 12) = EHB(Volg, 12).Replace(",", ".")
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - DoeTabel"
            ErPres()
        End Try
    End Sub

    Public Sub DoeLeeftijd()
        Try
            Fase = 0
            ErBnaam = ""
            ' Field 7 holds the age on the period date.
            Leeftijd = LeeftijdOpDatum(Emp(10), PerDatum)
            EHB(Volg, 7) = Leeftijd
            LL.Items.Add("Leeftijd " & EHB(Volg, 7))
            AowRechtPD = False
            ' The pension-age flag is the age on a date AP(4) months before the period date,
            ' compared with AP(3). The flag therefore turns on AP(4) months after the birthday on
            ' which AP(3) is reached. For example, with AP(4) = 8, it turns on eight months after
            ' that birthday.
            Dim xAowMnd As Long = AP(4)
            Dim AowDatum As String = DateAdd(DateInterval.Month, -xAowMnd, CDatum(PerDatum, "00/00/0000")).ToString
            Dim Lftd As Integer = LeeftijdOpDatum(Emp(10), AowDatum)
            If Lftd >= ConvertToInt32(AP(3)) Then AowRechtPD = True
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - DoeLeeftijd"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes row Volg of EHB as one line of 15 quoted, comma-separated fields, for example
    ''' "3","15/03/…",…,"" with field 15 last and no trailing comma. The line goes to the employer's
    ''' EINDH.DAT file under Pad, and the file is created when it does not exist yet.
    ''' </summary>
    Public Sub RegelNaarBestand()
        Try
            Fase = 0
            ErBnaam = ""
            Dim ResultStr As String
            Dim APnt As Integer
            Dim sWriter As IO.StreamWriter
            ResultStr = ""

            Fase = 200
            For APnt = 1 To 14
                ResultStr = ResultStr & Chr(34) & EHB(Volg, APnt) & Chr(34) & ","
            Next

            ResultStr = ResultStr & Chr(34) & EHB(Volg, 15) & Chr(34)

            Fase = 222
            ErBnaam = Pad & WgNr & "\" & WgNr & "EINDH.DAT"
            Fase = 224
            If Not System.IO.File.Exists(ErBnaam) Then
                sWriter = System.IO.File.CreateText(ErBnaam)
            Else
                sWriter = System.IO.File.AppendText(ErBnaam)
            End If
            sWriter.WriteLine(ResultStr)
            sWriter.Flush()
            sWriter.Close()
            Fase = 89
            ' EHBLaatste is raised only after a successful write. After a failure, the next
            ' booking reuses the same row.
            EHBLaatste = EHBLaatste + 1
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - RegelNaarBestand"
            ErPres()
        End Try
    End Sub

    Private Sub LstCat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstCat.SelectedIndexChanged
        Try
            ' Returns at once while FormLaad2 has left "FrmAct" in Oude, so filling the list shows
            ' no messages.
            If Oude = "FrmAct" Then Exit Sub
            LblBoekjaar.Visible = False
            Gboekjaar.Visible = False
            ' These positions show a message and return before the tariff, labels and employee
            ' list below are set, so those controls keep the settings of the previous category.
            Select Case LstCat.SelectedIndex
                Case 2, 3, 4, 7, 15
                    MsgBox("Optie is niet meer beschikbaar", vbOKOnly, "U kiest voor Vrij")
                    Exit Sub
            End Select

            If LstCat.SelectedIndex = 0 Then
                MsgBox("U moet een categorie kiezen.", vbOKOnly, "Categorie")
            ElseIf LstCat.SelectedIndex = 14 Then
                FrmTarief.Enabled = False
                OptTarief0.Enabled = False
                OptTarief1.Enabled = True
                OptTarief1.Checked = True
            ElseIf LstCat.SelectedIndex = 1 Or LstCat.SelectedIndex = 7 Or LstCat.SelectedIndex = 8 Or LstCat.SelectedIndex = 9 Then
                FrmTarief.Enabled = False
                OptTarief0.Enabled = False
                OptTarief1.Enabled = False
            Else
                FrmTarief.Enabled = True
                OptTarief0.Enabled = True
                OptTarief1.Enabled = True
            End If
            ' The radio button is set even while the frame is disabled. CmdOpen_Click reads
            ' OptTarief0 to decide between "Tabel" and "Enkel".
            If LstCat.SelectedIndex = 4 Or LstCat.SelectedIndex = 6 Or LstCat.SelectedIndex = 13 Or LstCat.SelectedIndex = 14 Then
                OptTarief1.Checked = True
            Else
                OptTarief0.Checked = True
            End If
            If LstCat.SelectedIndex = 3 Then
                Oude = "Ingesteld wordt op tabeltarief."
                Oude = Oude + Chr(13)
                Oude = Oude + "Voor sommige vormen van loon in natura kan het enkelvoudig tarief toegepast worden."
                Oude = Oude + Chr(13)
                Oude = Oude + "Raadpleeg de almanak of handleiding van de belastingdienst."
                MsgBox(Oude, vbOKOnly, "Loon in natura.")
            End If
            ' Categories booked as totals disable the employee list and change the amount prompt.
            ' Position 13 also shows the book-year field that CmdOpen_Click stores in field 15.
            If LstCat.SelectedIndex = 7 Or LstCat.SelectedIndex = 11 Then
                lblVraag.Text = "Totale bedrag "
                LstEmp.Enabled = False
            ElseIf LstCat.SelectedIndex = 8 Then 'auto's bestelwagens
                lblVraag.Text = "Geef het bedrag dat u wilt bijtellen (300 per auto per jaar)"
                LstEmp.Enabled = False
            ElseIf LstCat.SelectedIndex = 9 Or LstCat.SelectedIndex = 10 Then 'geschenken meerdere personen
                lblVraag.Text = "Totale bedrag van alle geschenken aan alle personen"
                LstEmp.Enabled = False
            ElseIf LstCat.SelectedIndex = 13 Then 'werkkostenregeling
                lblVraag.Text = "Bedrag van de overschrijding vrije ruimte per periode."
                LstEmp.Enabled = False
                LblBoekjaar.Visible = True
                Gboekjaar.Visible = True
            ElseIf LstCat.SelectedIndex = 14 Then
                lblVraag.Text = "Bedrag van het loon boven de grens (150.000)."
                LstEmp.Enabled = True
            Else
                lblVraag.Text = "Bedrag van de grondslag per persoon"
                LstEmp.Enabled = True
            End If
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - LstCat_SelectedIndexChanged"
            ErPres()
        End Try

    End Sub

    Private Sub DtpPerDatum_CloseUp(sender As Object, e As EventArgs) Handles DtpPerDatum.CloseUp
        Try
            ' Applies the date once when the calendar closes and attaches the value handler again,
            ' because DtpPerDatum_DropDown detached it while the calendar was open.
            DtpPerDatum_ValueChanged(sender, EventArgs.Empty)
            AddHandler DtpPerDatum.ValueChanged, AddressOf DtpPerDatum_ValueChanged
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - DtpPerDatum_CloseUp"
            ErPres()
        End Try

    End Sub

    Private Sub DtpPerDatum_DropDown(sender As Object, e As EventArgs) Handles DtpPerDatum.DropDown
        Try
            ' Detaching the handler stops every month step in the open calendar from rewriting
            ' MebPerDatum.
            RemoveHandler DtpPerDatum.ValueChanged, AddressOf DtpPerDatum_ValueChanged
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - DtpPerDatum_DropDown"
            ErPres()
        End Try
    End Sub

    Private Sub DtpPerDatum_ValueChanged(sender As Object, e As EventArgs) Handles DtpPerDatum.ValueChanged
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 1

            ErBnaam = DtpPerDatum.Text

            Fase = 3
            Dim datum As DateTime = DtpPerDatum.Value

            Fase = 5
            ' Writes the picked date as two-digit day and month: 5 March becomes "05/03".
            Dim dag As String = Format(datum.Day, "00")
            Dim maand As String = Format(datum.Month, "00")
            Oude = dag & "/" & maand
            Fase = 7
            MebPerDatum.Text = Oude
        Catch ex As Exception
            ErModule = "EH-DN - FrmEH - DTPPerDatum.ValueChanged"
            ErPres()
        End Try

    End Sub

    Private Sub TxtOmschr_TextChanged(sender As Object, e As EventArgs) Handles TxtOmschr.TextChanged

    End Sub

    ''' <summary>
    ''' Changing the employee order has no immediate effect here. The list is re-sorted when
    ''' CmdSortEmp or a change of employer rebuilds it.
    ''' </summary>
    Private Sub OptEV0_CheckedChanged(sender As Object, e As EventArgs) Handles OptEV0.CheckedChanged

    End Sub

    Private Sub Gboekjaar_LostFocus(sender As Object, e As EventArgs) Handles Gboekjaar.LostFocus
        Try
            ' A booking for last year must use 01-01 as its date, the same rule that CmdOpen_Click
            ' enforces.
            If Val(Gboekjaar.Text) = ditJaar - 1 Then MebPerDatum.Text = "01-01"

        Catch ex As Exception
            ErModule = "EH-DN - FrmEH - Gboekjaar_LostFocus"
            ErPres()
        End Try
    End Sub

    Private Sub Gboekjaar_TextChanged(sender As Object, e As EventArgs) Handles Gboekjaar.TextChanged

    End Sub
End Class
