''' <summary>
''' De keuze die Frm_KeuzePer aan Frm_PrintPaww doorgeeft (dezelfde namen als in 013's ModJournaal).
''' </summary>
Module ModSpaww
    Public Keuze As Integer                                         '   Of per periodenummer (=0) of per datum (= 1 )
    Public Pvan As Integer
    Public Ptm As Integer
    Public DDvan As Date
    Public DDtm As Date
    Public Klok As String
    Public SamVoeg As Boolean
    Public TVperiode As Integer
    Public TijdVakPerNr As Integer
    Public PerNrAanvTijdvak As Boolean
    Public MessKop As String
    Public MessBody As String
    Public Antw As DialogResult
End Module
