Imports LogiSal.GeneralFunctions

Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form

#Region "Functies"

    Public Sub XXSyntess(xPerPr As Integer, xT As Integer, xY As Integer)
        Try
            Fase = 0 : ErBnaam = ""
            Dim Res As String, ResR As String
            ResR = ""
            ' The account text is cut to the length given in BHP(3); a non-numeric BHP(3) throws
            ' and goes to the handler.
            Fase = 6 : ResR = ResR & Strings.Left(grt(xT), Convert.ToInt32(BHP(3))) : ResR = ResR & ","               'grootboekrekening
            Fase = 8 : Oude = xY.ToString : ResR = ResR & Oude & ","           'jaartal
            Fase = 10 '------- Maand --------------------------- dd-mm-jjjj
            ' Keuze 0 takes the date for period xPerPr from PerList; any other value uses the
            ' single date DDtm.
            If Keuze = 0 Then
                Oude = ConvertDateToString(PerList(xPerPr), 2)
            Else
                Oude = ConvertDateToString(DDtm, 2)
            End If
            ResR = ResR & Oude & ","

            ' An empty or "0" BHP(6) derives the text from the account, "1" gives fixed text, and
            ' anything else is written as is.
            Fase = 14 : If BHP(6) = "0" Or BHP(6) = "" Then Fase = 1025 : Oude = MaakOmschrijving(grt(xT)) Else If BHP(6) = "1" Then Fase = 1030 : Oude = "Salaris LogiSal" Else Fase = 1031 : Oude = BHP(6)
            ResR = ResR & Oude & "," 'naam of omschrijving
            Fase = 16 : Getal = Aa(xY, xT, xPerPr) : Oude = Bedrag(Getal)
            Res = Oude  'alleen getal
            ' The amount is written with a point as the decimal separator and no minus sign, so
            ' "-1234,50" becomes "1234.50".
            ResR = ResR & Oude.Replace(",", ".").Replace("-", "") & ","  'reden tegen Punt bij zonder duizend tekeng
            ' The sign is carried here instead: negative gives C, and zero or positive gives D.
            Fase = 18 : If Aa(xY, xT, xPerPr) < 0 Then Oude = "C" Else Oude = "D"
            ResR = ResR & Oude & "," 'C of D
            ResR = ResR & "" 'toelichting
            ExpRegel = ResR
            ResR = "" : Fase = 99
        Catch ex As Exception
            ' ExpRegel is set only after every step succeeds, so on an error it keeps its previous
            ' value.
            ErModule = "Journaal - FrmPrJourn - XXSyntess" : ErPres()
        End Try
    End Sub

#End Region

End Class
