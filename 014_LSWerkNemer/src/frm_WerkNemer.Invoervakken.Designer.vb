Imports LogiSal

Partial Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    Friend WithEvents lgs_DatumEindContract As LogiSalDateBox
    Friend WithEvents lgs_DatumUitDienst As LogiSalDateBox
    Friend WithEvents lgs_LoonHeffingTijdvak1 As LogiSalDateBox
    Friend WithEvents lgs_LoonHeffingTijdvak2 As LogiSalDateBox
    Friend WithEvents lgs_LoonHeffingTijdvak3 As LogiSalDateBox
    Friend WithEvents lgs_LoonLHVorigJaar As LogiSalNumberBox
    Friend WithEvents lgs_BijzonderTariefPercentage As LogiSalNumberBox
    Friend WithEvents lgs_ArtiestGage As LogiSalNumberBox
    Friend WithEvents lgs_SporterBuitenlandGage As LogiSalNumberBox
    Friend WithEvents lgs_ReserveringPB As LogiSalNumberBox
    Friend WithEvents lgs_ReserveringBegin As LogiSalNumberBox
    Friend WithEvents lgs_SchaalSalarisVoltijd As LogiSalNumberBox
    Friend WithEvents lgs_LoonDagenWeek As LogiSalNumberBox
    Friend WithEvents lgs_UrenWeek As LogiSalNumberBox
    Friend WithEvents lgs_AfwijkendBrutoUurLoon As LogiSalNumberBox
    Friend WithEvents lgs_AfwijkendNettoUurLoon As LogiSalNumberBox
    Friend WithEvents lgs_VastJaarLoon As LogiSalNumberBox
    Friend WithEvents lgs_LoonCodeBedrag As LogiSalNumberBox
    Friend WithEvents lgs_GeboorteDatum As LogiSalDateBox
    Friend WithEvents sfd_EdmExport As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cbo_Woonland As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_Nationaliteit As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents chk_Aannemer As System.Windows.Forms.CheckBox
    Friend WithEvents cmd_Edm As System.Windows.Forms.Button
    Friend WithEvents cms_SubMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents WijzigenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerwijderenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToevoegenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnnuleerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chk_GeenWerkBonus As System.Windows.Forms.CheckBox
    Friend WithEvents cmd_Bestand As System.Windows.Forms.Button
    Friend WithEvents lbl_ToevoegenInfo As System.Windows.Forms.Label
    Friend WithEvents lbl_GeenReservering As System.Windows.Forms.Label
    Friend WithEvents Cmd_Vorige As System.Windows.Forms.Button
    Friend WithEvents Cmd_Volgende As System.Windows.Forms.Button
    Friend WithEvents txt_Postcode As System.Windows.Forms.MaskedTextBox
    Friend WithEvents tpg_BankenBankSpaar As System.Windows.Forms.TabPage
    Friend WithEvents txt_BankSpaarWoonplaats As System.Windows.Forms.TextBox
    Friend WithEvents txt_BankSpaarBegunstigde As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chk_BankSpaarPrinten As System.Windows.Forms.CheckBox
    Friend WithEvents txt_BankSpaarOmschrijving As System.Windows.Forms.TextBox
    Friend WithEvents txt_BankSpaarBic As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chk_ZwVerzekerd As System.Windows.Forms.CheckBox
    Friend WithEvents lgs_Netto1RekNr As LogiSalIbanBox
    Friend WithEvents lgs_Netto2RekNr As LogiSalIbanBox
    Friend WithEvents lgs_Netto3RekNr As LogiSalIbanBox
    Friend WithEvents lgs_ReserveRekNr As LogiSalIbanBox
    Friend WithEvents lgs_LevensloopRekNr As LogiSalIbanBox
    Friend WithEvents lgs_BankSpaarRekNr As LogiSalIbanBox
    Friend WithEvents cbo_InkomensCode As ComboBox
    Friend WithEvents lgs_InkomstenVerhoudingNummer As LogiSalNumberBox
End Class
