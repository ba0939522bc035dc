Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Hulp voor de tests: een eigen programmamap als Pad, en het beantwoorden van MessageBoxen en andere modale
''' vensters, zodat geen test blijft hangen.
''' </summary>
Public Module TestHelpers
    Public Beantwoord As New List(Of String)

    ''' <summary>Het control naam van frm, op welke diepte ook.</summary>
    Public Function Veld(Of T As Control)(frm As Form, naam As String) As T
        Return CType(frm.Controls.Find(naam, True)(0), T)
    End Function

    ''' <summary>Alle controls binnen c, op elke diepte.</summary>
    Public Function Alle(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(k) {k}.Concat(Alle(k)))
    End Function

    ''' <summary>Maakt een lege programmamap, zet Pad en de instellingen (één gebruiker, geen sleutel).</summary>
    Public Function NieuwePad() As String
        Dim map As String = Path.Combine(Path.GetTempPath(), "ls" & Guid.NewGuid.ToString("N").Substring(0, 8)) & "/"
        Directory.CreateDirectory(map)
        Pad = map.TrimEnd("/"c) & "\"
        instellingen = New objInstellingen With {.boekJaar = "2026", .opties = "11111111", .werkGeverVolgorde = "0", .werkNemerVolgorde = "0"}
        gebruiker = New objUser
        StarterAlGedaan = True
        OntslagenWgMeenemen = True
        Return map
    End Function

    ''' <summary>
    ''' Voert actie uit op een eigen STA-draad; elk modaal venster dat opengaat, wordt met antwoord gesloten en
    ''' zijn tekst bewaard in Beantwoord. Krijgt invullen het venster eerst en geeft het True, dan heeft invullen het
    ''' zelf ingevuld en afgehandeld.
    ''' </summary>
    Public Sub MetAntwoord(ByVal actie As Action, Optional ByVal antwoord As DialogResult = DialogResult.OK, Optional ByVal invullen As Func(Of Form, Boolean) = Nothing)
        Dim fout As Exception = Nothing
        Dim t As New Thread(Sub()
                                Dim timer As New System.Windows.Forms.Timer With {.Interval = 150}
                                AddHandler timer.Tick, Sub()
                                                           For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                               If f.Modal AndAlso (invullen Is Nothing OrElse Not invullen(f)) Then
                                                                   Dim tekst = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                                                   Beantwoord.Add(f.Text & ": " & If(tekst IsNot Nothing, tekst.GetValue(f), "") & " " & String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                                                   f.DialogResult = antwoord
                                                                   f.Close()
                                                               End If
                                                           Next
                                                       End Sub
                                timer.Start()
                                Try
                                    actie()
                                Catch ex As Exception
                                    fout = ex
                                Finally
                                    timer.Stop()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        f.Dispose()
                                    Next
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        If Not t.Join(TimeSpan.FromMinutes(2)) Then Throw New TimeoutException("Test bleef hangen")
        If fout IsNot Nothing Then Throw New Exception("Actie faalde", fout)
    End Sub
End Module
