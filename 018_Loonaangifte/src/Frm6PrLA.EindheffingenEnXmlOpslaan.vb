Imports System.IO
Imports LogiSal.GeneralFunctions
Imports System.Windows.Forms

Partial Public Class Frm6PrLA
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' EindhTellen totals the range XrB..XrE, which is kept in TA1/TA2. The sub then builds a
   ''' two-column table from the (0, 0) totals: a header row plus one row for each nonzero amount.
   ''' </summary>
   Private Sub PrintTabelEindHefAfdVerm(XrB%, XrE%) 'niet versheet
      Try
         TA1 = XrB
         TA2 = XrE
         EindhTellen(TA1, TA2, 0)
         '3. jaarbedragen
         Dim Ta3 As New C1.C1Preview.RenderTable(CP)
         Fase = 26
         Dim Xrijen% = 0
         ' Xrijen counts the same six conditions that fill the table below. The two must stay
         ' identical, because Xrijen sizes Xtabel and bounds the output loop.
         If EHPublUitk(0, 0) <> 0 Then Xrijen = Xrijen + 1
         If EHVUT(0, 0) <> 0 Then Xrijen = Xrijen + 1
         If EHwerk(0, 0) <> 0 Then Xrijen = Xrijen + 1
         If EHGebrAuto(0, 0) <> 0 Then Xrijen = Xrijen + 1
         If AVZeev(0, 0) <> 0 Then Xrijen = Xrijen + 1
         If VrlAVSO(0, 0) <> 0 Then Xrijen = Xrijen + 1

         Dim Xcols% = 1
         ' When all six totals are zero, the sub leaves before the array exists, and Ta3 is never
         ' added to the document.
         If Xrijen = 0 Then Exit Sub

         ' VB array bounds are upper bounds, so Xtabel has Xrijen + 1 rows, with row 0 as the
         ' header. For example, two nonzero totals give Xrijen = 2 and rows 0..2.
         Dim Xtabel(Xrijen, Xcols) As String 'string, () = (rijen, cols)
         Xtabel(0, 0) = "Eindheffing en Afdrachtvermindering"
         Xtabel(0, 1) = "Euro"
         ' i points at the last filled row, so row order follows the order of these If blocks. The
         ' output loop below reuses i.
         Dim i% = 0
         If EHPublUitk(0, 0) <> 0 Then
            i = i + 1
            Xtabel(i, 0) = "Eindh Publ Uitk"
            Xtabel(i, 1) = DoubleToString(EHPublUitk(0, 0))
         End If
         If EHVUT(0, 0) <> 0 Then
            i = i + 1
            Xtabel(i, 0) = "Eindh VUT"
            Xtabel(i, 1) = DoubleToString(EHVUT(0, 0))
         End If
         If EHwerk(0, 0) <> 0 Then
            i = i + 1
            Xtabel(i, 0) = "Eindh WKR"
            Xtabel(i, 1) = DoubleToString(EHwerk(0, 0))
         End If
         If EHGebrAuto(0, 0) <> 0 Then
            i = i + 1
            Xtabel(i, 0) = "Eindh Prive Gebr Auto"
            Xtabel(i, 1) = DoubleToString(EHGebrAuto(0, 0))
         End If
         If AVZeev(0, 0) <> 0 Then
            i = i + 1
            Xtabel(i, 0) = "Afdrachtverm Zeevaart"
            Xtabel(i, 1) = DoubleToString(AVZeev(0, 0))
         End If
         If VrlAVSO(0, 0) <> 0 Then
            i = i + 1
            Xtabel(i, 0) = "Afdrachtverm SenO"
            Xtabel(i, 1) = DoubleToString(VrlAVSO(0, 0))
         End If

         With Ta3   'tabel
            .BreakAfter = C1.C1Preview.BreakEnum.Line
            .X = "20mm"
            .Y = "prev.bottom + 7mm"
            .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
            .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
            .Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
            .Cols(1).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
            .CellStyle.Padding.All = "1mm"
            ' Mid is 1-based and reads the 17th character of WG(40). The header row is shaded grey
            ' unless that character is "1".
            If Mid(WG(40), 17, 1) <> "1" Then 'M0004
               .Rows(0).Style.BackColor = Color.LightGray
            End If
            .RowSizingMode = C1.C1Preview.TableSizingModeEnum.Auto
            .Width = C1.C1Preview.Unit.Auto
            .Cols(0).Width = "60mm"
            .Cols(1).Width = "20mm"
            .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
            ' Marks row 0 as a header, so it repeats on every page the table spans.
            .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page
            For i = 0 To Xrijen
               For j As Integer = 0 To Xcols
                  .Cells(i, j).Text = Xtabel(i, j)
               Next j
            Next i
         End With
         ' The Y of "prev.bottom + 7mm" places the table 7 mm below whatever was added to the body
         ' before it.
         CP.Body.Children.Add(Ta3)
      Catch ex As Exception
         ' ErModule is set before ErPres so the error report names this routine.
         ErModule = "LA(dn) - FrmPrLa - Sub PrintTabelEindHefAfdVerm"
         ErPres()
      End Try
   End Sub

   Private Sub cmdCentraal_Click(sender As Object, _
                                 e As EventArgs) Handles cmdCentraal.Click
      Try
         ' LicGeg(18) is passed as the preferred folder for the XML file.
         XmlOpslaanOpSchijf(LicGeg(18))
      Catch ex As Exception
         ErModule = "LA(dn) - FrmPrLa - cmdCentraal_Click"
         ErPres()
      End Try

   End Sub

   Public Sub XmlOpslaanOpSchijf(XmlOpslagPlaats$)
      Try
         Dim Fx%, Fy%
         Dim P% = 0
         ' A folder that does not exist falls back to "C:\".
         If Directory.Exists(XmlOpslagPlaats$) Then
         Else
            XmlOpslagPlaats$ = "C:\"
         End If

         ' From history, the reference XKenmerk is taken from the stored file name. The loop
         ' leaves Fy just after the last backslash, then the last four characters are cut. For
         ' example, with "D:\a\LA123.xml", Fy ends at 6; Right keeps "LA123.xml" and Left gives
         ' "LA123".
         If VanHist Then
            Oude = AangifteZien
            Fx = 0
            Fy = 0
            Do
               Fy = Fx + 1
               Fx = InStr(Fy, Oude, "\")
            Loop Until Fx <= 0
            Oude = Strings.Right(Oude, Len(Oude) - Fy + 1)
            Oude = Strings.Left(Oude, Len(Oude) - 4)
            XKenmerk = Oude
         End If

         ' Demo and NUL versions stop here, before buttons are hidden or any file is copied.
         If DemoVersie Or NULversie Then
            Oude = "U kunt met de demoversie loonaangiften niet echt indienen."
            MessKop = "SelnoDor Loonaangifte"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
         End If
         ' The flag is cleared before asking, so this warning appears once for each time
         ' VermoedFout is set.
         If VermoedFout Then
            VermoedFout = False
            Oude = "Weet u zeker dat u de fouten niet wilt herstellen en de loonaangifte zo wilt maken?"
            MessKop = "SelnoDor LA"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Antw = DialogResult.No Then Exit Sub
         End If

         ' Buttons stay hidden until a later KnoppenZien call on each normal exit path.
         KnoppenNietZichtbaar()
         Fase = 956
         If Strings.Right(Xom, 1) <> "\" Then Xom = Xom & "\"
         If Strings.Right(XmlOpslagPlaats, 1) <> "\" Then XmlOpslagPlaats = XmlOpslagPlaats & "\"
         Fase = 958
         ' InStr is 1-based, so Substring(0, P - 1) is the text before "LA" and Substring(P + 1)
         ' is the text after those two letters. With "XLA9" and choice 72, the result is "X" &
         ' "TKPREC" & WgNr & "9". Other choices leave XKenmerk unchanged.
         P = InStr(XKenmerk, "LA")
         If P > 0 Then
            If LaPaKeuze = "72" Then
               XKenmerk = XKenmerk.Substring(0, P - 1) & "TKPREC" & WgNr & XKenmerk.Substring(P + 1)
            ElseIf LaPaKeuze = "73" Then
               XKenmerk = XKenmerk.Substring(0, P - 1) & "TKPBAK" & WgNr & XKenmerk.Substring(P + 1)
            End If
         End If
         Fase = 959
         SaveFileDialog1.Title = "XML-loonaangifte opslaan als"
         SaveFileDialog1.InitialDirectory = XmlOpslagPlaats$
         SaveFileDialog1.FileName = XKenmerk
         SaveFileDialog1.Filter = "XML bestanden (*.xml)|*.xml"
         SaveFileDialog1.FilterIndex = 1

         ' A history return is copied as it stands from AangifteZien. No name check or XLH copy
         ' applies, and a cancelled dialog just restores the buttons.
         If VanHist = True Then
            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
               ' Apostrophes are stripped from the chosen path before it is used.
               XMLopslag = SaveFileDialog1.FileName.Replace("'", "")
               ErBnaam = "Kopieer " & AangifteZien & " naar " & XMLopslag
               FileIO.FileSystem.CopyFile(AangifteZien, XMLopslag, True)
               MessKop = "Loonaangifte"
               MessBody = "Loonaangifte is opgeslagen :" & XMLopslag
               Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
            KnoppenZien()
            Exit Sub
         End If

         ' When JopBel is set, no dialog is shown: the target is built from the folder and the
         ' reference.
         If JopBel = True Then
            XMLopslag = XmlOpslagPlaats & "\" & XKenmerk & ".xml"
         Else
            ' The dialog repeats while Fout = 1. Cancelling leaves Fout at 0, so the loop ends
            ' with an empty XMLopslag.
            Do
               Fout = 0
               If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                  Oude = SaveFileDialog1.FileName
                  Fx = 0
                  Do
                     Fy = Fx + 1
                     Fx = InStr(Fy, Oude, "\")
                  Loop Until Fx <= 0
                  Oude = Strings.Right(Oude, Len(Oude) - Fy + 1)

                  ' The exact name XKenmerk & ".XML" is accepted (a case-sensitive comparison). A
                  ' name longer than 22 characters that starts with "LOGI" in any case is checked
                  ' further. With 32 or more characters, it passes only if its first 32 characters
                  ' equal XKenmerk. With fewer, it is rejected when its first 18 characters match
                  ' those of XKenmerk & ".XML". All other names pass.
                  If Oude <> XKenmerk & ".XML" Then
                     If Len(Oude) > 22 AndAlso UCase(Strings.Left(Oude, 4)) = "LOGI" Then
                        If Len(Oude) >= 32 Then
                           If Strings.Left(Oude, 32) = XKenmerk Then
                              Fout = 0
                           Else
                              Fout = 1
                           End If
                        Else
                           If Strings.Left(Oude, 18) = Strings.Left(XKenmerk & ".XML", 18) Then Fout = 1
                        End If
                        If Fout = 1 Then
                           Oude = "Deze naam lijkt te veel op een bestandsnaam van een reeds ingediende aangifte en wordt niet toegestaan"
                           MessKop = "Bestandsnaam niet goed"
                           MessBody = Oude
                           Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                           ' Fy - 1 characters end at the last backslash, so the retry opens in
                           ' the folder of the rejected name, with the default name restored.
                           SaveFileDialog1.InitialDirectory = Strings.Left(SaveFileDialog1.FileName, Fy - 1)
                           SaveFileDialog1.FileName = XKenmerk
                        End If
                     End If
                  End If
                  ' A rejected name is still stored here, but the loop repeats and overwrites it,
                  ' or clears it on cancel.
                  XMLopslag = SaveFileDialog1.FileName.Replace("'", "")
               Else
                  XMLopslag = ""
               End If
            Loop Until Fout = 0
         End If

         Fase = 959
         If XMLopslag <> "" Then
            Fase = 958
            ' XLHmaken keeps the .XLH history copy in the employer folder before the export copy
            ' is made. The pause separates the two copies.
            If Not VanHist Then
               XLHmaken()
               Call Pause(1)
            End If
            ErBnaam = "Kopieer " & Pad & WgNr & "\tempxml.tmp naar " & XMLopslag
            ' The exported content always comes from tempxml.tmp in the folder Pad & WgNr, and an
            ' existing target file is overwritten.
            FileIO.FileSystem.CopyFile(Pad & WgNr & "\tempxml.tmp", XMLopslag, True)
            ErBnaam = ""
            Fase = 961
            ' For a year-end statement, only the last employer (JopWgLaatste = 1) gets its own
            ' message. Otherwise the form is closed, and the general message below still follows.
            If JopBel = True Then
               If JopWgLaatste = 1 Then
                  MessageBox.Show("De jaarloonopgaaf is opgeslagen: " & XMLopslag)
                  KnoppenZien()
               Else
                  Close()
               End If
            End If
            Oude = "Loonaangifte is opgeslagen :" & XMLopslag
            Oude &= vbCr
            Oude &= "U zorgt zelf voor indiening."
            MessKop = "Loonaangifte"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
         Else
            MessKop = "Loonaangifte"
            MessBody = "Loonaangifte is NIET opgeslagen."
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
         End If
         KnoppenZien()
      Catch ex As Exception
         ErModule = "LA(dn) - FrmPrLa - XmlOpslaanOpSchijf"
         ErPres()
         KnoppenZien()
      End Try
   End Sub

   ''' <summary>
   ''' Copies tempxml.tmp into the employer folder as an .XLH file. A normal return uses XKenmerk as
   ''' the name. A year correction uses XJaarCorrKenmerk and also stores the correction period's
   ''' temporary file as LACorr&lt;period&gt;.DAT. History returns are skipped.
   ''' </summary>
   Public Sub XLHmaken()
      Try
         ErBnaam = ""
         Fase = 0
         If VanHist = True Then Exit Sub
         Fase = 577
         If JaarCorr = False Then
            ErBnaam = "Kopieer " & Pad & WgNr & "\tempxml.tmp naar " & Pad & WgNr & "\" & XKenmerk & ".XLH"
            FileIO.FileSystem.CopyFile(Pad & WgNr & "\tempxml.tmp", Pad & WgNr & "\" & XKenmerk & ".XLH", True)
         Else
            ErBnaam = "Kopieer " & Pad & WgNr & "\tempxml.tmp naar " & Pad & WgNr & "\" & XJaarCorrKenmerk & ".XLH"
            FileIO.FileSystem.CopyFile(Pad & WgNr & "\tempxml.tmp", Pad & WgNr & "\" & XJaarCorrKenmerk & ".XLH", True)
            ' The pause separates the two copies of a correction.
            Call Pause(2)
            ErBnaam = "Kopieer " & Pad & WgNr & "\TEMPCORR" & XmlAangTijdvakCorr & ".TMP naar " & Pad & WgNr & "\LACorr" + XmlAangTijdvakCorr + ".DAT"
            FileIO.FileSystem.CopyFile(Pad & WgNr & "\TEMPCORR" & XmlAangTijdvakCorr & ".TMP", Pad & WgNr & "\LACorr" + XmlAangTijdvakCorr + ".DAT", True)
         End If
         ' Reached only when every copy succeeded, because an exception jumps to the handler and
         ' leaves LaXmlGemaakt unchanged.
         LaXmlGemaakt = True
      Catch ex As Exception
         ErModule = "LA(dn) - FrmPrLa - Sub XLHmaken"
         ErPres()
      End Try
   End Sub

End Class
