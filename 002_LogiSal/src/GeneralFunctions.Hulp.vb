Imports System.Globalization

''' <summary>Kleine hulpfuncties bij de gegevens: datums, opvullen en getallen als tekst.</summary>
Partial Public Module GeneralFunctions
    ''' <summary>Waar AddCharToString de tekens zet: Behind en LeftPlaceValue ervoor, de andere erachter.</summary>
    Public Enum StartPosition
        Left
        Right
        Behind
        Begin
        Start
        LeftPlaceValue
    End Enum

    ''' <summary>Leest "dd/mm/jjjj", "dd-mm-jjjj", "dd/mm/jj" of "jjjj-mm-dd" (een tijd erachter mag).</summary>
    Private Function LeesDatum(ByVal tekst As String, ByRef datum As Date) As Boolean
        If tekst Is Nothing OrElse tekst.Trim = "" Then Return False
        Dim d() As String = tekst.Trim.Split(" "c)(0).Replace("-", "/").Split("/"c)
        If d.Length = 3 AndAlso d(0).Length = 4 Then d = {d(2), d(1), d(0)}
        Dim dag, maand, jaar As Integer
        If d.Length = 3 AndAlso Integer.TryParse(d(0), dag) AndAlso Integer.TryParse(d(1), maand) AndAlso Integer.TryParse(d(2), jaar) Then
            If d(2).Length = 2 Then jaar += 2000
            If jaar > 0 AndAlso maand >= 1 AndAlso maand <= 12 AndAlso dag >= 1 AndAlso dag <= Date.DaysInMonth(jaar, maand) Then
                datum = New Date(jaar, maand, dag)
                Return True
            End If
        End If
        Return tekst.Contains(":") AndAlso Date.TryParse(tekst, datum)
    End Function

    Public Function IsDatum(ByVal tekst As String) As Boolean
        Return LeesDatum(tekst, Nothing)
    End Function

    ''' <summary>De datum in tekst; een lege of foute datum (zoals het masker "00/00/0000") geeft Nothing.</summary>
    Public Function CDatum(ByVal tekst As String, ByVal leeg As String) As Date
        Dim datum As Date
        If tekst <> leeg AndAlso LeesDatum(tekst, datum) Then Return datum
        Return Nothing
    End Function

    ''' <summary>De leeftijd in hele jaren op peildatum; 0 als een van de datums fout is.</summary>
    Public Function LeeftijdOpDatum(ByVal geboorteDatum As String, ByVal peilDatum As String) As Integer
        Dim geboren, peil As Date
        If Not LeesDatum(geboorteDatum, geboren) OrElse Not LeesDatum(peilDatum, peil) Then Return 0
        Dim leeftijd As Integer = peil.Year - geboren.Year
        If peil < geboren.AddYears(leeftijd) Then leeftijd -= 1
        Return leeftijd
    End Function

    ''' <summary>Heeft de werknemer (Emp(10) geboren) op peildatum (leeg: in dienst, Emp(14)) de AOW-leeftijd AP(3) jaar + AP(4) maanden?</summary>
    Public Function AowerBijInDienst(ByVal peilDatum As String) As Boolean
        Dim geboren, peil As Date
        If peilDatum = "" Then peilDatum = Emp(14)
        If Not LeesDatum(Emp(10), geboren) OrElse Not LeesDatum(peilDatum, peil) Then Return False
        Return peil >= geboren.AddYears(CInt(Val(AP(3)))).AddMonths(CInt(Val(AP(4))))
    End Function

    ''' <summary>Vult tekst met teken aan tot lengte (Behind/LeftPlaceValue vooraan, anders achteraan) en kapt af op lengte.</summary>
    Public Function AddCharToString(ByVal tekst As String, ByVal teken As String, ByVal lengte As Integer, Optional ByVal positie As StartPosition = StartPosition.Right, Optional ByVal extra As Integer = 0) As String
        If tekst Is Nothing Then tekst = ""
        If positie = StartPosition.Behind OrElse positie = StartPosition.LeftPlaceValue Then
            tekst = tekst.PadLeft(lengte, teken(0))
        Else
            tekst = tekst.PadRight(lengte, teken(0))
        End If
        Return tekst.Substring(0, lengte)
    End Function

    ''' <summary>Vervangt in tekst vanaf positie (1 = eerste teken) zoveel tekens als nieuw lang is.</summary>
    Public Function VervangDeelString(ByVal tekst As String, ByVal positie As Integer, ByVal nieuw As String) As String
        tekst = If(tekst, "").PadRight(positie - 1 + nieuw.Length)
        Return tekst.Substring(0, positie - 1) & nieuw & tekst.Substring(positie - 1 + nieuw.Length)
    End Function

    ''' <summary>Een getal zoals het in de bestanden staat: met een punt en zonder opmaak.</summary>
    Public Function DoubleToString(ByVal getal As Double) As String
        Return getal.ToString(CultureInfo.InvariantCulture)
    End Function

    Public Function IntegerToString(ByVal getal As Integer) As String
        Return getal.ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Een getal met aantal decimalen en een punt, zoals "1234.50".</summary>
    Public Function DoubleToDecs(ByVal getal As Double, ByVal aantal As Integer) As String
        Return getal.ToString("F" & aantal, CultureInfo.InvariantCulture)
    End Function

    Public Function Mooigetal(ByVal getal As Double) As String
        Return DoubleToDecs(getal, 2)
    End Function

    Public Function MooiIntGetal(ByVal getal As Double) As String
        Return AfrondXDec(getal, 0).ToString(CultureInfo.InvariantCulture)
    End Function

    Public Function AfrondXDec(ByVal getal As Double, ByVal aantal As Integer) As Double
        Return Math.Round(getal, aantal, MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>Kapt getal af (naar nul toe) op aantal decimalen.</summary>
    Public Function Afkap(ByVal getal As Double, ByVal aantal As Integer) As Double
        Dim factor As Double = 10 ^ aantal
        Return Math.Truncate(Math.Round(getal * factor, 6)) / factor
    End Function

    ''' <summary>
    ''' Een getal (of tekst uit de bestanden, met een punt) met decimalen in de notatie van de gebruiker,
    ''' met scheiding van duizendtallen alleen als groeperen.
    ''' </summary>
    Public Function FormatNumber(ByVal getal As Object, ByVal decimalen As Integer, Optional ByVal voorloopNul As Boolean = True, Optional ByVal haakjes As Boolean = False, Optional ByVal groeperen As Boolean = False, Optional ByVal extra As Integer = 0) As String
        Dim waarde As Double
        If getal Is Nothing OrElse TypeOf getal Is String Then
            Dim tekst As String = CStr(getal)
            waarde = Val(If(tekst.Contains("."), tekst, tekst.Replace(",", ".")))
        Else
            waarde = CDbl(getal)
        End If
        Return waarde.ToString(If(groeperen, "N", "F") & decimalen)
    End Function

    ''' <summary>Controleert een IBAN met de 97-proef; spaties tellen niet mee.</summary>
    Public Function CheckIban(ByVal iban As String, ByVal spatiesWeg As Boolean) As Boolean
        iban = If(iban, "").ToUpper
        If spatiesWeg Then iban = iban.Replace(" ", "")
        If iban.Length < 15 OrElse iban.Length > 34 OrElse Not iban.All(Function(c) Char.IsLetterOrDigit(c)) Then Return False
        Dim rest As Integer
        For Each c As Char In iban.Substring(4) & iban.Substring(0, 4)
            For Each cijfer As Char In If(Char.IsDigit(c), c.ToString, (Asc(c) - 55).ToString)
                rest = (rest * 10 + Asc(cijfer) - 48) Mod 97
            Next
        Next
        Return rest = 1
    End Function

    Public Function CheckEmail(ByVal email As String, ByVal melden As Boolean) As Boolean
        Dim goed As Boolean = Text.RegularExpressions.Regex.IsMatch(If(email, "").Trim, "^[^@\s;]+@[^@\s;]+\.[^@\s;]+(\s*;\s*[^@\s;]+@[^@\s;]+\.[^@\s;]+)*;?$")
        If Not goed AndAlso melden Then MessageBox.Show("Het e-mailadres '" & email & "' is niet juist.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return goed
    End Function

    ''' <summary>Wacht seconden, terwijl het scherm bijgewerkt blijft.</summary>
    Public Sub Pause(ByVal seconden As Integer)
        Dim einde As Date = Now.AddSeconds(seconden)
        Do While Now < einde
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Selecteert in lijst de eerste regel die begint met de laatste lengte tekens van zoek.</summary>
    Public Sub SelectItem(ByVal lijst As ListBox, ByVal zoek As String, ByVal lengte As Integer)
        Dim sleutel As String = Right(zoek, lengte)
        For i As Integer = 0 To lijst.Items.Count - 1
            If lijst.Items(i).ToString.StartsWith(sleutel) Then
                lijst.SelectedIndex = i
                Exit For
            End If
        Next
    End Sub

    Public Sub SelectAll(ByVal lijst As ListView)
        For Each regel As ListViewItem In lijst.Items
            regel.Selected = True
        Next
    End Sub
End Module
