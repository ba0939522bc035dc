''' <summary>
''' Kop- en voetteksten van de rapporten en de schermpositie van de printformulieren.
''' </summary>
Partial Public Module GeneralFunctions
    ''' <summary>Kop(1..3) boven elke pagina (links, midden, rechts), Kop(4..6) onder.</summary>
    Public Kop(6) As String

    ''' <summary>Vult de kop- en voetteksten: kantoor, programma en datum/tijd; een tekst als extra komt links boven.</summary>
    Public Sub GetHeaderFooterGegevens(ByVal teksten() As String, ByVal extra As Object)
        Try
            Fase = 0
            For i = 1 To 6
                teksten(i) = ""
            Next
            If TypeOf extra Is String Then teksten(1) = extra
            teksten(2) = instellingen.naamKantoor
            teksten(4) = applicationTitle
            teksten(6) = Now.ToString
        Catch ex As Exception
            ErModule = "GeneralFunctions - GetHeaderFooterGegevens"
            ErPres()
        End Try
    End Sub

    ''' <summary>Zet het formulier op de plaats uit schermInstelling ("@W2@" = gemaximaliseerd, anders
    ''' "@W0@T&lt;boven&gt;@L&lt;links&gt;@H&lt;hoogte&gt;@B&lt;breedte&gt;@"); bij meerdere gebruikers die van de gebruiker.</summary>
    Public Sub GetReportPosition(ByVal frm As Form)
        Try
            Fase = 0
            Dim instelling = instellingen.schermInstelling
            If instellingen.multiUser = "199959" AndAlso Not String.IsNullOrEmpty(gebruiker.schermInstelling) Then instelling = gebruiker.schermInstelling
            If instelling Is Nothing OrElse instelling.Length < 10 Then Exit Sub
            Fase = 3
            If PositieWaarde(instelling, "@W") = 2 Then
                frm.WindowState = FormWindowState.Maximized
                Exit Sub
            End If
            frm.WindowState = FormWindowState.Normal
            frm.Top = Math.Max(0, PositieWaarde(instelling, "@T"))
            Dim links = PositieWaarde(instelling, "@L")
            If links < 0 OrElse (Screen.AllScreens.Length <> 2 AndAlso links > Screen.PrimaryScreen.Bounds.Width - 100) Then links = 10
            frm.Left = links
            If PositieWaarde(instelling, "@H") > 0 Then frm.Height = PositieWaarde(instelling, "@H")
            If PositieWaarde(instelling, "@B") > 0 Then frm.Width = PositieWaarde(instelling, "@B")
        Catch ex As Exception
            ErModule = "GeneralFunctions - GetReportPosition"
            ErPres()
        End Try
    End Sub

    ''' <summary>Bewaart de plaats van het formulier in schermInstelling; weggeschreven wordt met instellingen.WriteFile.</summary>
    Public Sub SetReportPosition(ByVal frm As Form)
        Try
            Fase = 0
            Dim vak = If(frm.WindowState = FormWindowState.Normal, frm.Bounds, frm.RestoreBounds)
            Dim instelling = "@W" & CInt(frm.WindowState) & "@T" & vak.Top & "@L" & vak.Left & "@H" & vak.Height & "@B" & vak.Width & "@"
            If instellingen.multiUser = "199959" Then
                gebruiker.schermInstelling = instelling
            Else
                instellingen.schermInstelling = instelling
            End If
        Catch ex As Exception
            ErModule = "GeneralFunctions - SetReportPosition"
            ErPres()
        End Try
    End Sub

    Private Function PositieWaarde(ByVal instelling As String, ByVal label As String) As Integer
        Dim pos = instelling.IndexOf(label)
        If pos = -1 Then Return 0
        Dim eind = instelling.IndexOf("@", pos + 2)
        Return ConvertToInt32(instelling.Substring(pos + 2, If(eind = -1, instelling.Length, eind) - pos - 2))
    End Function
End Module
