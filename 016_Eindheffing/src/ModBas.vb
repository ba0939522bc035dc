Imports System.IO
Imports LogiSal
Imports LogiSal.GeneralFunctions
Imports LogiSal.objInstellingen

''' <summary>
''' Holds the shared state for the levy and subsidy screens, plus the routines that start the
''' module, load data and close it. StartDezeModule must run first: it picks the help page, loads
''' the general rates and sets ditJaar from them. EindheffingenHalen and SubsidiesHalen each read
''' one comma-separated file per employer, found under Pad and WgNr, into the EHB or SB table. Rows
''' start at index 1, and EHBLaatste or SBlaatste holds the row count. SluitEindHeffingen writes the
''' selection settings back for the user. ErBnaam and Fase are updated along the way so the error
''' handlers can see how far a step got.
''' </summary>
Module ModBas

    Public MessKop As String
    Public MessBody As String
    Public Antw As System.Windows.Forms.DialogResult
    Public EmoluStoppen As Boolean

    Public EmpSel(10000) As String
    Public InpBoxDefault As String
    Public InpBoxAntw As String
    Public AW As Integer
    Public WGnaam As String
    ''' <summary>
    ''' Loaded rows use indexes 1 to 1000 and fields use 1 to 15, so row 0 and column 0 are never
    ''' filled by EindheffingenHalen.
    ''' </summary>
    Public EHB(1000, 15) As String
    Public EFix(70, 7) As Double
    Public EfixJan(70, 7) As Double
    Public EfixApril(70, 7) As Double
    Public EfixJuli(70, 7) As Double
    ''' <summary>
    ''' Filled like EHB, but only fields 1 to 5 fit.
    ''' </summary>
    Public SB(1000, 5) As String

    Public ETel As Integer
    Public InhNr As Integer
    Public SoortOptie As Integer
    Public CBO As Integer
    Public ByzOT As Double
    Public ByzLH As Double

    Public LFase As Boolean
    Public EHBLaatste As Integer

    Public Volg As Integer
    Public EmpSelLaatste As Integer

    Public PerDatum As String
    Public Leeftijd As Integer

    Public Jaarloon As Double

    Public OTp(20) As Double
    Public LHp(14, 8) As Double
    Public GHp(6, 12) As Double

    Public EN(100) As String
    Public DDnu As String
    Public SBlaatste As Integer

    Public KeuzeEH As Boolean

    Public VanPag As Integer
    Public NaarPag As Integer

    Public DemoVersie As Boolean
    Public AowRechtPD As Boolean

    Public VorigeEmp As String
    Public VorigeWG As String = ""
    ''' <summary>De volledige werknemersindex zoals LeesEmpDex hem net las; VulListWerknemer filtert daarna EmpDex.</summary>
    Public ReadOnly Property OrigEDex As String()
        Get
            Return EmpDex
        End Get
    End Property
    Public ReadOnly Property OEDlaatste As Integer
        Get
            Return EmpLaatste
        End Get
    End Property

    Public myHelpProvider As New HelpProvider
    Public HelpAdres As String
    Public HelpContextID As String

    Sub StartDezeModule()
        Try

            ' Menu choice "20" selects the wage-tax reduction help page; any other value gets the
            ' final-levy page.
            If instellingen.keuzeMenu = "20" Then
                HelpAdres = "Afdrachtvermindering_II.htm"
                HelpContextID = "8240"
            Else
                HelpAdres = "Eindheffing.htm"
                HelpContextID = "8230"
            End If

            ErBnaam = "leesAlgpercFix"
            LeesAlgpercFix()
            ' AP must already be filled by LeesAlgpercFix; a non-numeric AP(33) throws and is
            ' reported through ErPres.
            ditJaar = Convert.ToInt32(AP(33))
            If instellingen.multiUser = "199959" Then 'werkgever name and werknemer name management
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If


        Catch ex As Exception
            ErModule = "EindHeffingen - ModBas- StartDezeModule"
            ErPres()
        End Try

    End Sub

    Sub EindheffingenHalen()
        Try
            Fase = 1


            ' 1001 × 16 = 16016 elements, so the whole table is blanked and rows from a previously
            ' loaded employer cannot remain.
            Array.Clear(EHB, 0, 16016) 'maximum is de lege in module ModBacv() : Public EHB(1000, 15) As String

            EHBLaatste = 0

            ErBnaam = Pad & WgNr & "\" & WgNr & "EINDH.DAT"

            Fase = 3

            ' A missing file means no levies booked yet: EHBLaatste stays 0 without a message. A
            ' file that can't be read lands in the Catch and is reported through ErPres.
            If Not File.Exists(ErBnaam) Then Exit Sub
            Using sr As StreamReader = New StreamReader(ErBnaam)
                Dim A As String
                Dim B() As String
                Dim Tellery As Integer = 0
                Dim Tellert As Integer = 0
                While Not sr.EndOfStream
                    ' Quotes are stripped before splitting, so a field must not contain a comma or
                    ' it will spill into the next column.
                    A = sr.ReadLine.Replace(ControlChars.Quote, "")

                    B = A.Split(","c)

                    Tellery = Tellery + 1
                    Tellert = 0

                    For TIJ = 0 To B.Length - 1
                        Tellert = Tellert + 1
                        ErBnaam = "ly " & Tellery.ToString & "  lt " & Tellert.ToString
                        ' A 16th field on a line, or a 1001st line, is out of range; the Catch
                        ' then sets EHBLaatste to 0 even though earlier rows stay filled.
                        EHB(Tellery, Tellert) = B(TIJ)

                    Next
                    Fase = 103
                    ' Updated after every line, so it always equals the number of lines read; an
                    ' empty file leaves it at 0.
                    EHBLaatste = Tellery
                End While
            End Using

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - Eindheffingenhalen"
            EHBLaatste = 0
            ErPres()
            Err().Clear()
        End Try
    End Sub

    Sub SubsidiesHalen()
        Try
            Fase = 1

            SBlaatste = 0

            ErBnaam = Pad & WgNr & "\" & WgNr & "SUBS.DAT"

            Fase = 3

            ' SB is not cleared first, so rows past the new SBlaatste may still hold an earlier
            ' employer's data; callers must stop at SBlaatste.
            Using sr As StreamReader = New StreamReader(ErBnaam)
                Dim A As String
                Dim B() As String
                Dim Tellery As Integer = 0
                Dim Tellert As Integer = 0
                While Not sr.EndOfStream
                    A = sr.ReadLine.Replace(ControlChars.Quote, "")
                    B = A.Split(","c)
                    Tellery = Tellery + 1
                    Tellert = 0
                    For TIJ = 0 To B.Length - 1
                        Tellert = Tellert + 1
                        ErBnaam = "ly " & Tellery.ToString & "  lt " & Tellert.ToString
                        ' More than 5 fields on a line, or more than 1000 lines, throws and resets
                        ' SBlaatste to 0.
                        SB(Tellery, Tellert) = B(TIJ)
                    Next
                    Fase = 103
                    SBlaatste = Tellery
                End While
            End Using

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - Subsidieshalen"
            SBlaatste = 0
            ErPres()
            Err().Clear()
        End Try
    End Sub

    Sub SluitEindHeffingen()
        Try
            Fase = 0
            ErBnaam = ""
            If instellingen.multiUser = "199959" Then 'werkgever name and werknemer name management
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If

            ' Runs in both single- and multi-user mode; in multi-user mode KnoppenHoofdmenu is not
            ' copied back to gebruiker above.
            instellingen.WriteFile(gebruiker)

        Catch ex As Exception
            ErModule = "EindHeffingen - ModBas- SluitEindHeffingen"
            ErPres()
        End Try

    End Sub



End Module
