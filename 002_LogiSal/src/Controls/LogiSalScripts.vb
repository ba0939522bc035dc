Imports System.IO
''' <summary>
''' Edits the series scripts Pad &amp; "SCRIPT1.KOP" .. "SCRIPT5.KOP" that 013 and 018 read: one quoted
''' value per line; line 1 is the title, lines 2-4 the rest of the header (kept as they are), then one
''' employer number per line. The employers are ticked in a list; Opslaan writes the chosen script.
''' Numbers this login cannot see in the list are kept.
''' </summary>
Public Class LogiSalScripts
    Inherits UserControl

    Public Property Pad As String
    Private ReadOnly cbo_Script As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(12, 12), .Width = 120}
    Private ReadOnly txt_Titel As New TextBox With {.Location = New Point(144, 12), .Width = 300}
    Private ReadOnly clb_WerkGevers As New CheckedListBox With {.Location = New Point(12, 44), .Size = New Size(432, 400), .CheckOnClick = True}
    Private ReadOnly cmd_Opslaan As New Button With {.Text = "&Opslaan", .Location = New Point(456, 10), .Width = 95}
    Private kop(2) As String
    Private overige As New List(Of String)

    Public Sub New()
        Controls.AddRange({cbo_Script, txt_Titel, clb_WerkGevers, cmd_Opslaan})
        cbo_Script.Items.AddRange({"Script 1", "Script 2", "Script 3", "Script 4", "Script 5"})
        AddHandler cbo_Script.SelectedIndexChanged, AddressOf LeesScript
        AddHandler cmd_Opslaan.Click, AddressOf SchrijfScript
        ' The hosting form handles the control's KeyDown (Enter as Tab, F1 help): pass the keys of its fields on.
        For Each veld As Control In Controls
            AddHandler veld.KeyDown, Sub(s, e) OnKeyDown(e)
        Next
    End Sub

    Private Function ScriptBestand() As String
        Return Pad & "SCRIPT" & (cbo_Script.SelectedIndex + 1).ToString & ".KOP"
    End Function

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Try
            Fase = 0
            ErBnaam = ""
            Dim lijst As New objListWerkGever
            Dim werkGevers As List(Of objListWerkGever) = lijst.ReadFile(instellingen, gebruiker, "")
            lijst.Sorteer(werkGevers, True)
            For Each w As objListWerkGever In werkGevers
                clb_WerkGevers.Items.Add(w.nummer & " " & w.naam)
            Next
            cbo_Script.SelectedIndex = 0
        Catch ex As Exception
            ErModule = "LogiSal - LogiSalScripts - OnLoad"
            ErPres()
        End Try
    End Sub

    Private Sub LeesScript(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Fase = 0
            ErBnaam = ScriptBestand()
            Dim regels As New List(Of String)
            If File.Exists(ErBnaam) Then regels = File.ReadAllLines(ErBnaam).Select(Function(r) r.Replace(Chr(34), "").Trim).ToList
            Do While regels.Count < 4
                regels.Add("")
            Loop
            txt_Titel.Text = regels(0)
            regels.CopyTo(1, kop, 0, 3)
            Dim codes As List(Of String) = regels.Skip(4).ToList
            overige.Clear()
            For i As Integer = 0 To clb_WerkGevers.Items.Count - 1
                clb_WerkGevers.SetItemChecked(i, codes.Contains(clb_WerkGevers.Items(i).ToString.Substring(0, 3)))
            Next
            overige = codes.FindAll(Function(c) c <> "" AndAlso Not clb_WerkGevers.Items.Cast(Of String).Any(Function(w) w.StartsWith(c & " ")))
        Catch ex As Exception
            ErModule = "LogiSal - LogiSalScripts - LeesScript"
            ErPres()
        End Try
    End Sub

    Private Sub SchrijfScript(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Fase = 0
            ErBnaam = ScriptBestand()
            Dim regels As New List(Of String) From {txt_Titel.Text.Trim}
            regels.AddRange(kop)
            regels.AddRange(clb_WerkGevers.CheckedItems.Cast(Of String).Select(Function(w) w.Substring(0, 3)))
            regels.AddRange(overige)
            File.WriteAllLines(ErBnaam, regels.Select(Function(r) Chr(34) & r & Chr(34)))
        Catch ex As Exception
            ErModule = "LogiSal - LogiSalScripts - SchrijfScript"
            ErPres()
        End Try
    End Sub
End Class
