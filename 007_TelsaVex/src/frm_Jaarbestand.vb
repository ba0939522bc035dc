Imports System.Windows.Forms
Imports LogiSal
Imports TelsaVex.InstellingenAlgemeen


Public Class frm_JaarBestand

    ''' <summary>
    ''' Booking year read once at load. Koppelgegevens appends it to a day/month prefix before
    ''' IsDate, so it must be set before Start is clicked.
    ''' </summary>
    Private boekJaar As String
    ''' <summary>
    ''' Application.Exit closes the whole application, not only this form. Fase and ErBnaam are
    ''' cleared first, as in every handler here.
    ''' </summary>
    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            Application.Exit()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_Jaarbestand - cmd_Einde_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_JaarBestand_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Application.EnableVisualStyles()

            ' Funds are read once per form session, before any employer is processed. Each Start
            ' click reuses what was read here.
            InstellingenAlgemeen.LeesFondsen()

            boekJaar = InstellingenAlgemeen.GetBoekJaar()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_Jaarbestand - frm_JaarBestand_Load"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Start needs the steps below in this order: load the index, narrow it to one employer for
    ''' restricted users, then load, update and save each employer in turn.
    ''' </summary>
    Private Sub cmd_Start_Click(sender As Object, e As EventArgs) Handles cmd_Start.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            GeneralFunctions.LeesWgDex()

            ' The restriction applies only when the multiUser setting equals this exact value.
            ' Otherwise every indexed employer is processed.
            If GeneralFunctions.instellingen.multiUser = "199959" Then
                ' The access value must be numeric between 1 and 999 and exactly three characters
                ' long. So "007" passes, while "7" fails the length check even though its value is
                ' in range.
                If Val(GeneralFunctions.gebruiker.alleenToegangTot) > 0 And Val(GeneralFunctions.gebruiker.alleenToegangTot) < 1000 Then
                    If Len(GeneralFunctions.gebruiker.alleenToegangTot) = 3 Then
                        GeneralFunctions.Oude = ""
                        ' The first index entry whose first three characters equal the access
                        ' value wins. Later duplicates are ignored.
                        For i = 1 To GeneralFunctions.WGDexlaatste
                            If GeneralFunctions.WGdex(i).Substring(0, 3) = GeneralFunctions.gebruiker.alleenToegangTot Then
                                GeneralFunctions.Oude = GeneralFunctions.WGdex(i)
                                Exit For
                            End If
                        Next
                        ' On a match, slot 1 is overwritten and the count is set to 1, so the loop
                        ' below handles only that employer. With no match, the count is set to 0 and
                        ' no employer is processed.
                        If GeneralFunctions.Oude <> "" Then
                            GeneralFunctions.WGdex(1) = GeneralFunctions.Oude
                            GeneralFunctions.WGDexlaatste = 1
                        Else
                            GeneralFunctions.WGDexlaatste = 0
                        End If
                    End If
                End If
            End If

            ' For each employer, the first three characters of its index entry become WgNr.
            ' LeesWgStam loads that employer, Koppelgegevens rewrites it, and SchrijfWgStam saves
            ' it. Koppelgegevens catches its own errors, so a record is still written after a
            ' partial update.
            For i = 1 To GeneralFunctions.WGDexlaatste
                lst_DoorBerekeningen.Items.Add(GeneralFunctions.WGdex(i))
                GeneralFunctions.WgNr = GeneralFunctions.WGdex(i).Substring(0, 3)
                GeneralFunctions.LeesWgStam()
                Call Koppelgegevens()
                GeneralFunctions.SchrijfWgStam()
            Next i
            ' "Klaar" is added only after every employer has been handled. An exception jumps to
            ' the catch block, so the list then shows how far the run got.
            lst_DoorBerekeningen.Items.Add("Klaar")
            Call MessageBox.Show("Koppelen alle werkgevers gedaan.", GeneralFunctions.applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_Jaarbestand - cmd_Start_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Each of the 30 fund positions uses a block of WG slots at apIndex*30 plus an offset from 22
    ''' to 48. Adjacent blocks never overlap. For apIndex = 2, the fund number is read from slot 103
    ''' and results go to slots 82 through 108. Values of "*" from lvp6 mean "leave the stored value
    ''' as it is".
    ''' </summary>
    Private Sub Koppelgegevens()
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            Dim i As Integer
            Dim AP As Integer
            For apIndex = 1 To 30
                AP = GeneralFunctions.ConvertToInt32(GeneralFunctions.WG(apIndex * 30 + 43))
                ' A fund number of zero means no fund is linked at this position, so the whole
                ' block is left untouched.
                If AP = 0 Then GoTo volgende
                GeneralFunctions.Fase = 10
                ' The three builders below return an empty string after an error, and that empty
                ' string is stored in the slot.
                GeneralFunctions.WG(apIndex * 30 + 23) = GetFranchiseRegel(AP) '=geldig franchise regel
                GeneralFunctions.WG(apIndex * 30 + 24) = GetMaxDagLoonRegel(AP) '= geldig maxdagg regel
                GeneralFunctions.WG(apIndex * 30 + 36) = GetMinLoonRegel(AP) '=geldig minloon regel
                GeneralFunctions.Fase = 20
                GeneralFunctions.WG(apIndex * 30 + 25) = GeneralFunctions.lvp6(AP, 7) 'ploegnaam ingangsdatum tabel = geldig
                GeneralFunctions.WG(apIndex * 30 + 26) = GeneralFunctions.lvp6(AP, 8) 'ploegnaam einddatum tabel = geldig
                GeneralFunctions.Fase = 30
                ' BD, BU1, BU2, BK and BJ go to offset 27. Any other value except "*" goes to
                ' offset 37 instead, leaving offset 27 unchanged.
                If GeneralFunctions.lvp6(AP, 10) <> "*" Then
                    If GeneralFunctions.lvp6(AP, 10) = "BD" Then GeneralFunctions.WG(apIndex * 30 + 27) = GeneralFunctions.lvp6(AP, 10)
                    If GeneralFunctions.lvp6(AP, 10) = "BU1" Then GeneralFunctions.WG(apIndex * 30 + 27) = GeneralFunctions.lvp6(AP, 10)
                    If GeneralFunctions.lvp6(AP, 10) = "BU2" Then GeneralFunctions.WG(apIndex * 30 + 27) = GeneralFunctions.lvp6(AP, 10)
                    If GeneralFunctions.lvp6(AP, 10) = "BK" Then GeneralFunctions.WG(apIndex * 30 + 27) = GeneralFunctions.lvp6(AP, 10)
                    If GeneralFunctions.lvp6(AP, 10) = "BJ" Then GeneralFunctions.WG(apIndex * 30 + 27) = GeneralFunctions.lvp6(AP, 10)
                    If GeneralFunctions.lvp6(AP, 10) <> "BD" And GeneralFunctions.lvp6(AP, 10) <> "BU1" And
                                GeneralFunctions.lvp6(AP, 10) <> "BU2" And GeneralFunctions.lvp6(AP, 10) <> "BK" _
                                And GeneralFunctions.lvp6(AP, 10) <> "BJ" Then
                        GeneralFunctions.WG(apIndex * 30 + 37) = GeneralFunctions.lvp6(AP, 10) ' alsnog oude waarde bewaren
                    End If
                    'ploegbasisdagloon = geldig
                End If
                GeneralFunctions.Fase = 9
                If GeneralFunctions.lvp6(AP, 11) <> "*" Then ' ploegsoort cao = geldig
                    ' The first ten characters go to offset 38 and the last ten to offset 39, so a
                    ' 20-character value is split in half. A value shorter than ten characters
                    ' throws, which ends the loop for all remaining funds of this employer.
                    GeneralFunctions.WG(apIndex * 30 + 38) = GeneralFunctions.lvp6(AP, 11).ToString.Substring(0, 10)
                    GeneralFunctions.WG(apIndex * 30 + 39) = GeneralFunctions.lvp6(AP, 11).ToString.Substring(GeneralFunctions.lvp6(AP, 11).ToString.Length - 10)
                End If
                GeneralFunctions.Fase = 10
                If GeneralFunctions.lvp6(AP, 12) <> "*" Then
                    GeneralFunctions.WG(apIndex * 30 + 33) = GeneralFunctions.lvp6(AP, 12) 'fnvpuntcode = geldig
                End If
                If GeneralFunctions.lvp6(AP, 19) <> "*" Then 'verhoging vakbond = geldig
                    GeneralFunctions.WG(apIndex * 30 + 34) = GeneralFunctions.lvp6(AP, 19)
                End If
                GeneralFunctions.Fase = 11
                GeneralFunctions.WG(apIndex * 30 + 35) = GeneralFunctions.lvp6(AP, 13) ' regelnummer cao = geldig
                ' The fourth character of the rule number decides offset 32. C or V gives "C", D
                ' or P gives "P", and M gives "M". Any other character leaves the stored value.
                If GeneralFunctions.lvp6(AP, 13).Substring(3, 1) = "C" Or GeneralFunctions.lvp6(AP, 13).Substring(3, 1) = "V" Then
                    GeneralFunctions.WG(apIndex * 30 + 32) = "C" ' arbeider of bediende? = geldig
                ElseIf GeneralFunctions.lvp6(AP, 13).Substring(3, 1) = "D" Then
                    GeneralFunctions.WG(apIndex * 30 + 32) = "P" ' arbeider of bediende? = geldig
                ElseIf GeneralFunctions.lvp6(AP, 13).Substring(3, 1) = "P" Then
                    GeneralFunctions.WG(apIndex * 30 + 32) = "P" ' arbeider of bediende? = geldig
                ElseIf GeneralFunctions.lvp6(AP, 13).Substring(3, 1) = "M" Then
                    GeneralFunctions.WG(apIndex * 30 + 32) = "M" ' arbeider of bediende? = geldig
                End If
                GeneralFunctions.Fase = 12
                GeneralFunctions.WG(apIndex * 30 + 31) = GeneralFunctions.lvp6(AP, 14) ' taalcode = geldig
                GeneralFunctions.Fase = 13
                GeneralFunctions.WG(apIndex * 30 + 22) = GeneralFunctions.lvp6(AP, 4) '= aangepaste loontandcodes
                GeneralFunctions.Fase = 14
                ' A value of at least 20 characters is copied only if its first five characters,
                ' as day/month plus "/" and the booking year, form a valid date. Otherwise the
                ' slot keeps its old value. A shorter value is replaced by the fixed empty
                ' pattern.
                If GeneralFunctions.lvp6(AP, 17).ToString.Length >= 20 Then 'oude tabel heeft nog ingangs en einddatum
                    If IsDate(GeneralFunctions.lvp6(AP, 17).ToString.Substring(0, 5) + "/" + boekJaar) Then
                        GeneralFunctions.WG(apIndex * 30 + 46) = GeneralFunctions.lvp6(AP, 17) ' = ingangsdatum oude lonen
                    End If
                Else
                    GeneralFunctions.WG(apIndex * 30 + 46) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000" 'ingangsdatum oude lonen
                End If
                GeneralFunctions.Fase = 15
                If GeneralFunctions.lvp6(AP, 18).ToString.Length >= 20 Then 'oude tabel heeft nog ingangs en einddatum
                    If IsDate(GeneralFunctions.lvp6(AP, 18).ToString.Substring(0, 5) + "/" + boekJaar) Then
                        GeneralFunctions.WG(apIndex * 30 + 47) = GeneralFunctions.lvp6(AP, 18) ' = einddatum oude lonen
                    End If
                Else
                    GeneralFunctions.WG(apIndex * 30 + 47) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000" ' = einddatum oude lonen
                End If

                ' These checks run after offsets 22 to 24 are written above. A match replaces the
                ' threshold rules built by GetFranchiseRegel and GetMaxDagLoonRegel with values
                ' from GeneralFunctions.AP. Only the first matching branch applies. The "*" is
                ' part of the searched text, not a wildcard.
                GeneralFunctions.Fase = 16
                'diffloon
                If GeneralFunctions.WG(apIndex * 30 + 22).IndexOf("WNSWA*") <> -1 Then
                    GeneralFunctions.WG(apIndex * 30 + 23) = GeneralFunctions.AP(90).ToString
                    GeneralFunctions.WG(apIndex * 30 + 24) = GeneralFunctions.AP(95).ToString
                ElseIf GeneralFunctions.WG(apIndex * 30 + 22).IndexOf("WNSWAO*") <> -1 Then
                    GeneralFunctions.WG(apIndex * 30 + 23) = GeneralFunctions.AP(120).ToString
                    GeneralFunctions.WG(apIndex * 30 + 24) = GeneralFunctions.AP(125).ToString
                ElseIf GeneralFunctions.WG(apIndex * 30 + 22).IndexOf("WNSWAODIFF*") <> -1 Then
                    GeneralFunctions.WG(apIndex * 30 + 23) = GeneralFunctions.AP(120).ToString
                    GeneralFunctions.WG(apIndex * 30 + 24) = GeneralFunctions.AP(125).ToString
                ElseIf GeneralFunctions.WG(apIndex * 30 + 22).IndexOf("WNSWE*") <> -1 Then
                    GeneralFunctions.WG(apIndex * 30 + 23) = GeneralFunctions.AP(100).ToString
                    GeneralFunctions.WG(apIndex * 30 + 24) = GeneralFunctions.AP(105).ToString
                ElseIf GeneralFunctions.WG(apIndex * 30 + 22).IndexOf("WNSZVW*") <> -1 Then
                    GeneralFunctions.WG(apIndex * 30 + 23) = GeneralFunctions.AP(110).ToString
                    GeneralFunctions.WG(apIndex * 30 + 24) = GeneralFunctions.AP(115).ToString
                ElseIf GeneralFunctions.WG(apIndex * 30 + 22).IndexOf("WNSZVWV*") <> -1 Then
                    GeneralFunctions.WG(apIndex * 30 + 23) = GeneralFunctions.AP(110).ToString
                    GeneralFunctions.WG(apIndex * 30 + 24) = GeneralFunctions.AP(115).ToString
                End If

                GeneralFunctions.Fase = 17
                'Sr-code
                Dim HH As Integer
                ' Both lookups match "SR=" without regard to case and store the five characters
                ' after it. For a value containing "sr=12345", offset 48 becomes "SRCODE=12345".
                ' With no marker, offset 48 keeps its value.
                HH = InStr(UCase(GeneralFunctions.lvp6(AP, 15)), "SR=")
                If HH > 0 Then
                    GeneralFunctions.WG(apIndex * 30 + 48) = "SRCODE=" + Mid(GeneralFunctions.lvp6(AP, 15), HH + 3, 5)
                End If
                i = GeneralFunctions.lvp6(AP, 15).ToString.ToUpper.IndexOf("SR=")
                If i <> -1 Then
                    GeneralFunctions.WG(apIndex * 30 + 48) = "SRCODE=" & GeneralFunctions.lvp6(AP, 15).ToString.Substring(i + 3, 5)
                End If
                GeneralFunctions.Fase = 18
                'extra premie
                If GeneralFunctions.lvp6(AP, 16) = "J" Then
                    GeneralFunctions.WG(apIndex * 30 + 41) = "1"
                ElseIf GeneralFunctions.lvp6(AP, 16) = "N" Then
                    GeneralFunctions.WG(apIndex * 30 + 41) = "0"
                End If

volgende:
            Next
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_Jaarbestand - Koppelgegevens"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a rule string with a two-character code followed by two ten-character parts. A
    ''' one-character code is doubled, so "M" becomes "MM", which then becomes "TT". Any other
    ''' length gives "NN". A zero, negative or non-numeric amount makes Val return 0 or less, and
    ''' the code is then followed by twenty zeros.
    ''' </summary>
    Private Function GetFranchiseRegel(ByVal getal As Integer) As String
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            Dim ramp As String
            Dim result As String
            Dim i As Integer
            If GeneralFunctions.lvp6(getal, 9).ToString.Length = 1 Then
                ramp = GeneralFunctions.lvp6(getal, 9) + GeneralFunctions.lvp6(getal, 9)
            ElseIf GeneralFunctions.lvp6(getal, 9).ToString.Length = 2 Then
                ramp = GeneralFunctions.lvp6(getal, 9)
            Else
                ramp = "NN"
            End If
            If ramp = "MM" Then ramp = "TT" 'multipliceer= toename
            If Val(GeneralFunctions.lvp6(getal, 5)) <= 0 Then
                result = ramp + "00000000000000000000"
            Else
                result = ramp
                result = result + GeneralFunctions.AddCharToString(GeneralFunctions.lvp6(getal, 5), "0", 10, GeneralFunctions.StartPosition.Behind, i) 'bedrag conventioneel
                If GeneralFunctions.lvp6(getal, 21) = "*" Then
                    result = result + "0000000000"
                Else
                    ' The percentage is converted to an integer and multiplied by 100 before
                    ' padding. For example, "5" becomes "500", then is brought to ten characters
                    ' with "0".
                    result = result + GeneralFunctions.AddCharToString((GeneralFunctions.ConvertToInt32((GeneralFunctions.lvp6(getal, 21))) * 100).ToString, "0", 10, GeneralFunctions.StartPosition.Behind, i) 'bedrag percentage
                End If
            End If
            GetFranchiseRegel = result
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_Jaarbestand - GetFranchiseRegel"
            GeneralFunctions.ErPres()
            GetFranchiseRegel = ""
        End Try
    End Function

    ''' <summary>
    ''' Works like GetFranchiseRegel but reads its amount, code and percentage from fields 6, 20 and
    ''' 22. A "*" code becomes "DD". The non-positive case always starts with "NN", whatever the
    ''' code field holds.
    ''' </summary>
    Private Function GetMaxDagLoonRegel(ByVal getal As Integer) As String
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            Dim result As String = ""
            Dim i As Integer
            If Val(GeneralFunctions.lvp6(getal, 6)) <= 0 Then
                result = "NN00000000000000000000"
            Else
                If GeneralFunctions.lvp6(getal, 20) = "*" Then
                    result = "DD"
                ElseIf GeneralFunctions.lvp6(getal, 20).ToString.Length = 1 Then
                    result = GeneralFunctions.lvp6(getal, 20) + GeneralFunctions.lvp6(getal, 20)
                ElseIf GeneralFunctions.lvp6(getal, 20).ToString.Length = 2 Then
                    result = GeneralFunctions.lvp6(getal, 20)
                Else
                    result = "NN"
                End If
                If result = "MM" Then result = "TT" 'multipliceer= toename
                result = result + GeneralFunctions.AddCharToString(GeneralFunctions.lvp6(getal, 6), "0", 10, GeneralFunctions.StartPosition.Behind, i) 'bedrag conventioneel
                If GeneralFunctions.lvp6(getal, 22) = "*" Then
                    result = result + "0000000000"
                Else
                    result = result + GeneralFunctions.AddCharToString((GeneralFunctions.ConvertToInt32((GeneralFunctions.lvp6(getal, 22))) * 100).ToString, "0", 10, GeneralFunctions.StartPosition.Behind, i) 'bedrag percentage
                End If
            End If
            GetMaxDagLoonRegel = result
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_Jaarbestand - GetMaxDagLoonRegel"
            GeneralFunctions.ErPres()
            GetMaxDagLoonRegel = ""
        End Try
    End Function

    ''' <summary>
    ''' Reads amount and code from fields 23 and 24. There is no MM-to-TT substitution and no
    ''' percentage part, so a positive amount gives a two-character code plus the padded amount,
    ''' while the non-positive case gives "NN" plus twenty zeros.
    ''' </summary>
    Private Function GetMinLoonRegel(ByVal getal As Integer) As String
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            Dim result As String = ""
            Dim i As Integer
            If Val(GeneralFunctions.lvp6(getal, 23)) <= 0 Then
                result = "NN00000000000000000000"
            Else
                If GeneralFunctions.lvp6(getal, 24) = "*" Then
                    result = "DD"
                ElseIf GeneralFunctions.lvp6(getal, 24).ToString.Length = 1 Then
                    result = GeneralFunctions.lvp6(getal, 24) + GeneralFunctions.lvp6(getal, 24)
                ElseIf GeneralFunctions.lvp6(getal, 24).ToString.Length = 2 Then
                    result = GeneralFunctions.lvp6(getal, 24)
                Else
                    result = "NN"
                End If
                result = result + GeneralFunctions.AddCharToString(GeneralFunctions.lvp6(getal, 23), "0", 10, GeneralFunctions.StartPosition.Behind, i) 'bedrag=minloon
            End If
            GetMinLoonRegel = result
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_Jaarbestand - GetMinLoonRegel"
            GeneralFunctions.ErPres()
            GetMinLoonRegel = ""
        End Try
    End Function

    ''' <summary>
    ''' The overview form is filled from GetJaarBestandGegevens and shown without blocking this
    ''' form. The wait cursor is reset on both the success and error paths.
    ''' </summary>
    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Cursor = Cursors.WaitCursor

            Dim frm As New frm_JaarBestandPrint
            frm.SetPrintgegevens = InstellingenAlgemeen.GetJaarBestandGegevens()
            frm.Show()

            Cursor = Cursors.Default
        Catch ex As Exception
            GeneralFunctions.ErModule = "Instellingen - frm_Jaarbestand - cmd_Print_Click"
            GeneralFunctions.ErPres()
            Cursor = Cursors.Default
        End Try
    End Sub
End Class
