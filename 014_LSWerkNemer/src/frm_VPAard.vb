''' <summary>Kiest de aard van de melding sociale verzekering voor VPmeld/Plato: VPCodeAard 1, 2 of 3.</summary>
Public Class frm_VPAard

    Private Sub frm_VPAard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lst_Aard.SelectedIndex = If(VPCodeAard >= 1 And VPCodeAard <= 3, VPCodeAard - 1, 0)
    End Sub

    Private Sub cmd_Ok_Click(sender As Object, e As EventArgs) Handles cmd_Ok.Click, lst_Aard.DoubleClick
        VPCodeAard = lst_Aard.SelectedIndex + 1
        DialogResult = DialogResult.OK
    End Sub
End Class
