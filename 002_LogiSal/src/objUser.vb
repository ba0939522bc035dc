' Loads and saves one user's settings as a plain text file with one quoted value per line, stored
' at a path built from the login name. ReadFile resolves the user name from its argument, then the
' command line, then the settings object, and fills the public fields in a fixed line order.
' WriteFile writes those fields back in the same order, or writes a default template for a new
' user. Both methods report failures through the shared Fase, ErBnaam and ErModule fields and
' ErPres rather than throwing.
Imports LogiSal.GeneralFunctions
Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' Each public field holds one line of the user file with its surrounding quotes removed;
''' layOutCode and slipIdPrinten are not read or written by these methods.
''' </summary>
Public Class objUser
    Public ingelogdJaNee As String
    Public ingelogdLaatst As String
    Public volledigeNaam As String
    Public wachtWoord As String
    Public rechten As String
    Public administratieBlocked1 As String
    Public administratieBlocked2 As String
    Public administratieBlocked3 As String
    Public administratieBlocked4 As String
    Public werkGeverVolgorde As String
    Public werkGeverLaatstGeopend As String
    Public werkNemerVolgorde As String
    Public werkNemerLaatstGeopend As String
    Public directoryForZip As String
    Public alleenToegangTot As String
    Public knoppenHoofdmenu As String
    Public startschermInstelling As String
    Public schermInstelling As String
    Public naamInLoonAangifte As String
    Public telInLoonAangifte As String
    Public EmailGebruiker As String
    ''' <summary>
    ''' Not stored in the file: it is set from the user name and is used by WriteFile to find the
    ''' file again.
    ''' </summary>
    Public loginNaam As String
    Public slipIdPrinten As String
    Public layOutCode As Integer

    ''' <summary>
    ''' Reads nothing unless instellingen.multiUser equals the fixed code below; an explicit
    ''' userName skips the command line and settings lookup.
    ''' </summary>
    Public Sub ReadFile(ByRef instellingen As objInstellingen, Optional ByVal userName As String = "")

        Try
            Fase = 0
            ErBnaam = ""
            If instellingen.multiUser = "199959" Then
                ' Fallback order: a command-line argument first, then instellingen.currentUser,
                ' and if both are empty the application exits instead of returning.
                If userName.Length = 0 Then
                    If Not GetUsernameThroughCommandLine(userName) Then
                        userName = instellingen.currentUser
                        If userName = vbNullString Then
                            MessageBox.Show("U kunt logiSal alleen starten via het hoofdmenu. Het programma wordt afgesloten.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Environment.Exit(0)
                        End If
                    End If
                End If
                loginNaam = userName
                ErBnaam = UserFilePath(userName)
                ' Lines are read strictly in file order, so the order here must match WriteFile.
                ' If the file has fewer lines, ReadLine returns Nothing and the call to Replace
                ' throws; the outer Catch then reports it, and fields read before that point keep
                ' their new values.
                Using reader As StreamReader = New StreamReader(ErBnaam)
                    ' Replace strips every double quote, not only the outer pair, so a value with
                    ' embedded quotes comes back without them.
                    ingelogdJaNee = reader.ReadLine().Replace("""", "").Trim()
                    ingelogdLaatst = reader.ReadLine().Replace("""", "").Trim()
                    volledigeNaam = reader.ReadLine().Replace("""", "").Trim()
                    wachtWoord = reader.ReadLine().Replace("""", "").Trim()
                    rechten = reader.ReadLine().Replace("""", "").Trim()
                    administratieBlocked1 = reader.ReadLine().Replace("""", "").Trim()
                    administratieBlocked2 = reader.ReadLine().Replace("""", "").Trim()
                    administratieBlocked3 = reader.ReadLine().Replace("""", "").Trim()
                    administratieBlocked4 = reader.ReadLine().Replace("""", "").Trim()
                    werkGeverVolgorde = reader.ReadLine().Replace("""", "").Trim()
                    werkGeverLaatstGeopend = reader.ReadLine().Replace("""", "").Trim()
                    werkNemerVolgorde = reader.ReadLine().Replace("""", "").Trim()
                    werkNemerLaatstGeopend = reader.ReadLine().Replace("""", "").Trim()
                    directoryForZip = reader.ReadLine().Replace("""", "").Trim()
                    alleenToegangTot = reader.ReadLine().Replace("""", "").Trim()
                    knoppenHoofdmenu = reader.ReadLine().Replace("""", "").Trim()
                    startschermInstelling = reader.ReadLine().Replace("""", "").Trim()
                    schermInstelling = reader.ReadLine().Replace("""", "").Trim()
                    naamInLoonAangifte = reader.ReadLine().Replace("""", "").Trim()
                    telInLoonAangifte = reader.ReadLine().Replace("""", "").Trim()
                    ' The inner Try lets a file that ends after the twentieth value still load,
                    ' with the e-mail set to empty.
                    Try
                        EmailGebruiker = reader.ReadLine().Replace("""", "").Trim()      'Voorkomen dat oudere user files problemen opleveren
                    Catch ex As Exception
                        EmailGebruiker = ""
                    End Try
                End Using
            End If
        Catch ex As Exception
            ErModule = "DataClasses - User - ReadFile"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' With nieuweGebruiker set, the current field values are ignored and a default file is written
    ''' for loginNaam, so loginNaam must be set before the call.
    ''' </summary>
    Public Sub WriteFile(Optional ByVal nieuweGebruiker As Boolean = False)
        Try
            Fase = 0
            ErBnaam = UserFilePath(loginNaam)
            If nieuweGebruiker Then
                Using writer As StreamWriter = New StreamWriter(ErBnaam)
                    ' Writes 21 quoted lines in the same order ReadFile expects, so a new file
                    ' reads back with an empty e-mail value.
                    writer.WriteLine("""0""" & System.Environment.NewLine &
"""00/00/0000""" & System.Environment.NewLine &
"""""" & System.Environment.NewLine &
"""""" & System.Environment.NewLine &
"""00000000000000000000000000000000000000000000000000""" & System.Environment.NewLine &
"""""" & System.Environment.NewLine &
"""""" & System.Environment.NewLine &
"""""" & System.Environment.NewLine &
"""""" & System.Environment.NewLine &
"""""" & System.Environment.NewLine &
"""""" & System.Environment.NewLine &
"""""" & System.Environment.NewLine &
"""""" & System.Environment.NewLine &
"""""" & System.Environment.NewLine &
"""""" & System.Environment.NewLine &
"""H100/B100/BER255/PRI42495/EUR8894686/WKR3329434/LOA15453831/JOU11829830/WGE13382297/EMP2330219/LCO2237106/DEL9470064/HLP9157775/END17919/KNO4194304/""" & System.Environment.NewLine &
"""SM=0/SH=179/SB=1232/ST=81/SL=137/""" & System.Environment.NewLine &
"""""" & System.Environment.NewLine &
"""""" & System.Environment.NewLine &
"""""" & System.Environment.NewLine &
"""""")
                End Using
                Exit Sub
            End If
            ' In Visual Basic, comparing to vbNullString is true for both Nothing and an empty
            ' string, so nothing is written when any of these three values is missing.
            If wachtWoord = vbNullString Or loginNaam = vbNullString Or rechten = vbNullString Then
                Exit Sub
            End If
            Using writer As StreamWriter = New StreamWriter(ErBnaam)
                ' Each value is wrapped in quotes and ends with a newline, one per line, matching
                ' the order ReadFile uses; the file is overwritten, not appended.
                writer.Write("""" & ingelogdJaNee & """" & System.Environment.NewLine &
                    """" & ingelogdLaatst & """" & System.Environment.NewLine &
                    """" & volledigeNaam & """" & System.Environment.NewLine &
                    """" & wachtWoord & """" & System.Environment.NewLine &
                    """" & rechten & """" & System.Environment.NewLine &
                    """" & administratieBlocked1 & """" & System.Environment.NewLine &
                    """" & administratieBlocked2 & """" & System.Environment.NewLine &
                    """" & administratieBlocked3 & """" & System.Environment.NewLine &
                    """" & administratieBlocked4 & """" & System.Environment.NewLine &
                    """" & werkGeverVolgorde & """" & System.Environment.NewLine &
                    """" & werkGeverLaatstGeopend & """" & System.Environment.NewLine &
                    """" & werkNemerVolgorde & """" & System.Environment.NewLine &
                    """" & werkNemerLaatstGeopend & """" & System.Environment.NewLine &
                    """" & directoryForZip & """" & System.Environment.NewLine &
                    """" & alleenToegangTot & """" & System.Environment.NewLine &
                    """" & knoppenHoofdmenu & """" & System.Environment.NewLine &
                    """" & startschermInstelling & """" & System.Environment.NewLine &
                    """" & schermInstelling & """" & System.Environment.NewLine &
                    """" & naamInLoonAangifte & """" & System.Environment.NewLine &
                    """" & telInLoonAangifte & """" & System.Environment.NewLine &
                    """" & EmailGebruiker & """" & System.Environment.NewLine)
            End Using
        Catch ex As Exception
            ErModule = "DataClasses - User - WriteFile"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the file path from Pad and the name, with no separator added, so Pad must already end
    ''' in one: for example, naam "jan" gives Pad &amp; "userjan.kop".
    ''' </summary>
    Private Shared Function UserFilePath(ByVal naam As String) As String
        ' Rejecting invalid file name characters also rejects path separators, so the name cannot
        ' point outside Pad; Nothing passes this check and yields "user.kop".
        If naam IsNot Nothing AndAlso naam.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then
            Throw New ArgumentException("Ongeldige gebruikersnaam: " & naam)
        End If
        Return Pad & "user" & naam & ".kop"
    End Function

    ''' <summary>
    ''' Sets userName to the first command-line argument and returns True only when at least one
    ''' argument was given.
    ''' </summary>
    Private Function GetUsernameThroughCommandLine(ByRef userName As String) As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            ' Element 0 of GetCommandLineArgs is the program path, so the user name is element 1;
            ' Command() returns only the arguments, so a non-empty result means element 1 exists.
            Dim commandLine = Environment.GetCommandLineArgs()
            If Command().Length > 0 Then

                userName = commandLine(1)
                Return True
            End If
            Return False
        Catch ex As Exception
            ErModule = "DataClasses - User - WriteFile"
            ErPres()
            Return False
        End Try

    End Function
End Class
