Imports LogiSalClasses
Imports LogiSal.GeneralFunctions
Imports LogiSalDataClasses
Partial Public Class Frm2Log1
    Inherits System.Windows.Forms.Form

    Public Sub Eindheffingen6()
        Dim EHindex, EHX, tmpEH As Integer
        Dim EHElem, EHrecord As Integer
        Dim EHbuffer() As String
        Dim EHc As Integer
        Try
            '*****************************
            Fase = 310
            '*****************************
            EHBlaatste = 0
            '**********************************************************
            '****** eindheffing 103 totaliteiten op 0 zetten **********
            '**********************************************************
            For EHindex = 1 To 10
                Twee(EHindex) = 0
            Next
            ' For WgNr "123" this builds Pad followed by folder 123 and the file 123EINDH.DAT.
            ErBnaam = Pad & WgNr & "\" & WgNr & "EINDH.DAT"
            '***********************************
            Fase = 801
            '***********************************
            Using EHFile As New Microsoft.VisualBasic.FileIO.TextFieldParser(ErBnaam)
                '***********************************
                Fase = 6
                '***********************************
                With EHFile
                    .TextFieldType = FileIO.FieldType.Delimited
                    .Delimiters = New String() {","}
                    Try
                        While Not EHFile.EndOfData
                            ' ReadFields splits the line on commas, and each field is stored
                            ' 1-based, so field 0 of record 1 lands in EHB(1, 1) after passing
                            ' through AanhalingstekensWeg.
                            EHbuffer = .ReadFields
                            EHrecord = EHrecord + 1
                            For EHc = 0 To EHbuffer.Length - 1
                                EHElem += 1
                                ' ErBnaam is overwritten with "column= record" so that an error
                                ' report points at the last field read, and from here on it no
                                ' longer holds the file name.
                                ErBnaam = EHElem.ToString + "= " + EHrecord.ToString
                                Oude = EHbuffer(EHc)
                                EHB(EHrecord, EHElem) = AanhalingstekensWeg(Oude)
                            Next
                            ' Resets the column counter so that the next record starts again at
                            ' column 1.
                            EHElem = 0
                        End While
                    Catch ex As FileIO.MalformedLineException
                        ' A malformed line stops the reading and is reported, but the records read
                        ' before it are kept, because EHBlaatste is still set from EHrecord below.
                        ErBnaam = ErBnaam + " malformed"
                        ErPres()
                    Catch ex As Exception
                        ErPres()
                    End Try
                End With
                ' The number of records read bounds the processing loop, and it stays 0 if the
                ' file is empty.
                EHBlaatste = EHrecord
            End Using
            '*******************************
            Fase = 313
            '*******************************
            '***********************************************************
            '*verwerken eindheffingen e_on
            '***********************************************************
            For EHX = 1 To EHBlaatste
                Fase = 4053
                ' Finds the first of the 13 periods (0 to 12) whose start LaTV(i, 0) and end
                ' LaTV(i, 1) both include the record date in column 2, with both bounds inclusive.
                ' For example, a period from 01/03 to 31/03 and a date of 31/03 give tmpEH = 30
                ' and Getal = 0, so TN is set to that period. If no period matches, TN keeps its
                ' earlier value.
                For EHindex = 0 To 12
                    tmpEH = ConvertToInt32(DateDiff("d", CDatum(LaTV(EHindex, 0), "00/00/0000"), CDatum(EHB(EHX, 2), "00/00/0000"))) 'E_op > LaSaldJaar.Timennenf
                    Getal = DateDiff("d", CDatum(EHB(EHX, 2), "00/00/0000"), CDatum(LaTV(EHindex, 1), "00/00/0000")) 'E_on <=LaSaldJaar.Timennent

                    If (tmpEH >= 0 And Getal >= 0) Then
                        TN = EHindex : Exit For
                    End If
                Next
                Fase = 4061
                ' The category comes from the first two characters of column 6 and is
                ' case-sensitive here. The amount in column 13 goes through Val, so "12.5abc" adds
                ' 12.5 and text that is not a number adds 0.
                If Strings.Left(EHB(EHX, 6), 2) = "2G" Then
                    EHPublUitk(1, TN) = EHPublUitk(1, TN) + Val(EHB(EHX, 13))
                ElseIf Strings.Left(EHB(EHX, 6), 2) = "2I" Then
                    EHVUT(1, TN) = EHVUT(1, TN) + Val(EHB(EHX, 13))
                ElseIf Strings.Left(EHB(EHX, 6), 2) = "2L" Then
                    EHwerk(1, TN) = EHwerk(1, TN) + Val(EHB(EHX, 13))
                ElseIf Strings.Left(EHB(EHX, 6), 2) = "2K" Then
                    EHGebrAuto(1, TN) = EHGebrAuto(1, TN) + Val(EHB(EHX, 13))
                Else
                    ' The warning is skipped in series mode, and the record is passed over so the
                    ' remaining records are still processed.
                    If Not LaSerie Then
                        MessageBox.Show("EINDHEFFING " + EHB(EHX, 6) + " KAN NIET WORDEN TOEGEKEND. WAARSCHUW RENVOFEN.")
                    End If
                    Continue For
                End If
            Next
            '*****************************
            Fase = 500
            '*****************************
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog1 - SubEindheffingen6"
            ' Fase 801 means the file could not be opened, so the method returns without a report,
            ' leaving the totals cleared and EHBlaatste at 0.
            If Fase = 801 Then
                Err.Clear()
                Exit Sub
            End If
            ErPres()
            Exit Sub
        End Try
    End Sub
    Public Sub Afdrachtverminderingen6()
        Dim TimeN, ATV, VATV, SBX As Integer
        Dim SBElem, SBrecord As Integer
        Dim SBbuffer() As String
        Dim SBc As Integer
        Try
            '*****************************
            Fase = 350
            '*****************************
            SBlaatste = 0
            '*****************************
            '* alle totaliteiten op 0 zetten *
            '*****************************
            For ATV = 1 To 15
                Drie(ATV) = 0
            Next
            '*****************************
            '* SubsidieBestand bellen*
            '*****************************
            ErBnaam = Pad & WgNr & "\" & WgNr & "SUBS.DAT"
            '***********************************
            Fase = 801
            '***********************************
            Using SBFile As New Microsoft.VisualBasic.FileIO.TextFieldParser(ErBnaam)
                '***********************************
                Fase = 6
                '***********************************
                With SBFile
                    .TextFieldType = FileIO.FieldType.Delimited
                    .Delimiters = New String() {","}
                    Try
                        While Not SBFile.EndOfData
                            ' Stores the fields the same way as the levy reader, 1-based in SB by
                            ' record and column.
                            SBbuffer = .ReadFields
                            SBrecord = SBrecord + 1
                            For SBc = 0 To SBbuffer.Length - 1
                                SBElem += 1
                                ErBnaam = SBElem.ToString + "= " + SBrecord.ToString
                                Oude = SBbuffer(SBc)
                                SB(SBrecord, SBElem) = AanhalingstekensWeg(Oude)
                            Next
                            SBElem = 0
                        End While
                    Catch ex As FileIO.MalformedLineException
                        ErBnaam = ErBnaam + " malformed"
                        ErPres()
                    Catch ex As Exception
                        ' Any error other than a malformed line is reported, and the records read
                        ' before it are kept, as SBlaatste is still set below.
                        ErPres()
                    End Try
                End With
                SBlaatste = SBrecord
            End Using
            '*****************************
            Fase = 364
            '*****************************
            For SBX = 1 To SBlaatste
                For TimeN = 0 To 12
                    ' Uses the same inclusive period lookup as the levy records, on the date in
                    ' column 2.
                    VATV = ConvertToInt32(DateDiff("d", CDatum(LaTV(TimeN, 0), "00/00/0000"), CDatum(SB(SBX, 2), "00/00/0000")))
                    Getal = DateDiff("d", CDatum(SB(SBX, 2), "00/00/0000"), CDatum(LaTV(TimeN, 1), "00/00/0000"))
                    If (VATV >= 0 And Getal >= 0) Then
                        TN = TimeN : Exit For
                    End If
                Next
                ' The code in column 3 is upper-cased first, so "3h" also matches. The amount
                ' comes from column 4.
                If UCase(Strings.Left(SB(SBX, 3), 2)) = "3H" Then
                    AVZeev(1, TN) = AVZeev(1, TN) + Val(SB(SBX, 4))
                ElseIf UCase(Strings.Left(SB(SBX, 3), 2)) = "3M" Then
                    VrlAVSO(1, TN) = VrlAVSO(1, TN) + Val(SB(SBX, 4))
                Else
                    ' An unknown subsidy code only shows a warning with the last "column= record"
                    ' text and moves on to the next record, like the levy codes.
                    MessageBox.Show("AFDRACHTVERM " + SB(SBX, 3) + " KAN NIET WORDEN TOEGEKEND. WAARSCHUW RENVOFEN." + ErBnaam)
                End If
            Next
            '*****************************
            Fase = 464
            '*****************************

        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog1 - SubAfdrachtverminderingen6"
            If Fase = 801 Then
                Err.Clear()
                Exit Sub
            End If
            ErPres()
            Exit Sub
        End Try
    End Sub
    Private Sub cmdX_Click(sender As Object, e As EventArgs) Handles cmdX.Click
        '--------------------------------------------------------------------------
        ' Router Base Exit
        '--------------------------------------------------------------------------
        Try
            ' Called before QuitApplication, because nothing after the quit can be relied on to
            ' run.
            SchrijfOpenModuleFix(False, "LoonAangifte" + gebruiker.loginNaam)
            QuitApplication()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog1 - cmdX_click"
            ErPres()
            Exit Sub
        End Try
    End Sub
    Private Sub cmdTusPrint_Click(sender As Object, e As EventArgs) Handles cmdTusPrint.Click
        '--------------------------------------------------------------------------
        ' Verder met eerste blad
        '--------------------------------------------------------------------------
        Try
            ErBnaam = ""
            Fase = 0
            '*****************************************************
            ToolStripStatusLabel1.Visible = True
            ' Disables every button and sets the wait cursor, and Refresh repaints the form before
            ' the next form loads, so no second click is taken while it switches.
            cmdOK.Enabled = False
            cmdTusPrint.Enabled = False
            cmdX.Enabled = False
            CmdTerug.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Me.Refresh()
            '*****************************************************
            If JaarCorr Then
                Frm3Log2.Show()
            ElseIf AllTheWay Then
                Frm3Log2.Show()
            Else
                cmdTusPrint.Text = "Moment"
                Me.Refresh()
                '******************************
                FrmPr1.Show()
            End If
            Me.Close()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog1 - cmdTusPrint_click"
            ErPres()
            Exit Sub
        End Try
    End Sub

    Private Sub CmdTerug_Click(sender As Object, e As EventArgs) Handles CmdTerug.Click
        '--------------------------------------------------------------------------
        ' Verder met eerste blad
        '--------------------------------------------------------------------------
        Try
            Fase = 0
            ErBnaam = ""
            '***************************************************
            AlleVarLeeg()
            Frm0WgKies.Show()
            Close()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog1 - cmdTusPrint_click"
            ErPres()
            Exit Sub
        End Try
    End Sub

    Private Sub Frm2Log1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Puts the controls back into their normal state and repaints before Log1Actief runs,
            ' so the form is visible while that work is done.
            ToolStripStatusLabel1.Visible = False
            cmdOK.Enabled = True
            cmdTusPrint.Enabled = True
            cmdX.Enabled = True
            CmdTerug.Enabled = True
            Me.Refresh()
            If Act1Gedaan = False Then
                Act1Gedaan = True
                Log1Actief()
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog1 - Form_Shown"
            ErPres()
            Exit Sub
        End Try
    End Sub
End Class
