<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lst_LoonHeffingTijdvak3 As System.Windows.Forms.ListBox
    Friend WithEvents lst_LoonHeffingTijdvak2 As System.Windows.Forms.ListBox
    Friend WithEvents chk_JongGehandicapteKorting As System.Windows.Forms.CheckBox
    Friend WithEvents grb_VakantieBonnen As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' With the default AutoCheck, radio buttons that share a parent container are mutually
    ''' exclusive. If these three sit together, at most one is checked, and before anything is set,
    ''' none may be.
    ''' </summary>
    Friend WithEvents rdb_VakantieDagenPlus20 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_VakantieDagenMin20 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_VakantieNormaleTabel As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_ArtiestGage As System.Windows.Forms.Label
    ''' <summary>
    ''' Unlike radio buttons, these special-category checkboxes are independent. Any combination,
    ''' including contradictory ones, can be ticked unless handler code rules it out.
    ''' </summary>
    Friend WithEvents chk_ArtiestBuitenland As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ArtiestBinnenland As System.Windows.Forms.CheckBox
    Friend WithEvents chk_SporterBuitenland As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Afkoop As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ProstitutieRegeling As System.Windows.Forms.CheckBox
    Friend WithEvents chk_GemoedsBezwaarde As System.Windows.Forms.CheckBox
    Friend WithEvents chk_AnoniemTarief As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Nedeco As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Student As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_SporterBuitenlandGage As System.Windows.Forms.Label
    Friend WithEvents chk_RegelingSV As System.Windows.Forms.CheckBox
    Friend WithEvents chk_RegelingLH As System.Windows.Forms.CheckBox
    Friend WithEvents chk_GeenLoonheffing As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Wajong As System.Windows.Forms.CheckBox
    Friend WithEvents chk_AowAlleenstaandeOuder As System.Windows.Forms.CheckBox
    Friend WithEvents chk_PersoneelsLening As System.Windows.Forms.CheckBox
    Friend WithEvents chk_CarpoolOud As System.Windows.Forms.CheckBox
    Friend WithEvents chk_VervoerWerkGever As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_InkomensCode As System.Windows.Forms.Label
    Friend WithEvents lbl_FiscaleVragen As System.Windows.Forms.Label
    Friend WithEvents lst_AutoVanDeZaak As System.Windows.Forms.ListBox
    Friend WithEvents lbl_AutoVanDeZaak As System.Windows.Forms.Label
    ''' <summary>
    ''' The reservation options are plain checkboxes plus two LogiSal number boxes,
    ''' lgs_ReserveringPB and lgs_ReserveringBegin. They show whichever reservation is selected only
    ''' if code reloads them when the selection changes.
    ''' </summary>
    Friend WithEvents grb_ReserveringenOpties As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_ReserveringBegin As System.Windows.Forms.Label
    Friend WithEvents lbl_ReserveringPB As System.Windows.Forms.Label
    Friend WithEvents lbl_LoonCodeBouwL As System.Windows.Forms.Label
    Friend WithEvents lbl_VastJaarLoon As System.Windows.Forms.Label
    Friend WithEvents lbl_AfwijkendNettoUurLoon As System.Windows.Forms.Label
    Friend WithEvents lbl_AfwijkendBrutoUurLoon As System.Windows.Forms.Label
    Friend WithEvents cmd_Rooster As System.Windows.Forms.Button
    ''' <summary>
    ''' pnl_LoonVergoedingen is a Panel. Hiding it or disabling it hides or disables every control
    ''' it contains in one step.
    ''' </summary>
    Friend WithEvents pnl_LoonVergoedingen As System.Windows.Forms.Panel
    Friend WithEvents lbl_LoonCodeUitleg As System.Windows.Forms.Label
    Friend WithEvents cmd_LoonCodeCancel As System.Windows.Forms.Button
    Friend WithEvents cmd_LoonCodeUitvoeren As System.Windows.Forms.Button
    Friend WithEvents lbl_UrenWeek As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lbl_SchaalSalarisVolTijd As System.Windows.Forms.Label
    Friend WithEvents lbl_TabelPeriode As System.Windows.Forms.Label
    Friend WithEvents cmd_LoonCodeWijzigen As System.Windows.Forms.Button
    Friend WithEvents cmd_LoonCodeVerwijderen As System.Windows.Forms.Button
    Friend WithEvents cmd_VastLoon As System.Windows.Forms.Button
    ''' <summary>
    ''' The file dialogs return a DialogResult, and their FileName is only meaningful after the
    ''' result is OK. On Cancel the previous or empty name stays in place. sfd_EdmExport is a
    ''' SaveFileDialog, so it picks a target to write rather than an existing file to read.
    ''' </summary>
    Friend WithEvents ofd_Import As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmd_Cumulatieven As System.Windows.Forms.Button
    Friend WithEvents cmd_TweedeContract As System.Windows.Forms.Button
    Friend WithEvents cmd_VpmMsvExport As System.Windows.Forms.Button
    Friend WithEvents cmd_VpmExport As System.Windows.Forms.Button
    Friend WithEvents cmd_StamKaart As System.Windows.Forms.Button
    Friend WithEvents cmd_MsvPrint As System.Windows.Forms.Button
    Friend WithEvents lgs_HistorischInDienst As LogiSal.LogiSalDateBox
    Friend WithEvents lbl_LessUpdate As Label
    Friend WithEvents btn_LessDelete As Button
    ''' <summary>
    ''' These column fields belong to dgv_LoonCodes. Because each is a field, it can be hidden,
    ''' resized or read by reference, and reordering the columns does not change which field points
    ''' at which column.
    ''' </summary>
    Friend WithEvents col_LoonCodeNr As DataGridViewTextBoxColumn
    Friend WithEvents col_Omschrijving As DataGridViewTextBoxColumn
    Friend WithEvents col_Bedrag As DataGridViewTextBoxColumn
    Friend WithEvents dummy As DataGridViewTextBoxColumn
    Friend WithEvents Cmd0BestjeWg As Button
    Friend WithEvents cd1 As OpenFileDialog
    Friend WithEvents chk_BBL As CheckBox
    ''' <summary>
    ''' On the subsidy page, chkLkvOuderen, chkLkvGehandicapt, chkLkvBanenafspraak and
    ''' chkLkvHerplaatsAgh are independent checkboxes. Several can be ticked at once unless code
    ''' prevents it.
    ''' </summary>
    Friend WithEvents tpg_Subsidie As TabPage
    Friend WithEvents chkLkvHerplaatsAgh As CheckBox
    Friend WithEvents chkLkvBanenafspraak As CheckBox
    Friend WithEvents chkLkvGehandicapt As CheckBox
    Friend WithEvents chkLkvOuderen As CheckBox
    ''' <summary>
    ''' lbl_Uurloon and lbl_RekenUL are labels, so the user cannot type into them. Any value they
    ''' show is output written by code, not input to be read back.
    ''' </summary>
    Friend WithEvents lbl_Uurloon As Label
    Friend WithEvents lbl_RekenUL As Label
    Friend WithEvents btnLBverklaring As Button
    Friend WithEvents lblLeeftijd As Label
    ''' <summary>
    ''' ChkInwEu and ChkInwNL are checkboxes, not radio buttons, so both can be checked at the same
    ''' time unless a handler clears one when the other is ticked.
    ''' </summary>
    Friend WithEvents ChkInwEu As CheckBox
    Friend WithEvents ChkInwNL As CheckBox
    ''' <summary>
    ''' GrpWw, BtnMail and txtWwPdfSpec follow a naming style without underscores. Code that locates
    ''' controls by the underscore prefixes used elsewhere on this form will not match them.
    ''' </summary>
    Friend WithEvents GrpWw As GroupBox
    Friend WithEvents BtnMail As Button
    Friend WithEvents txtWwPdfSpec As TextBox
    Friend WithEvents chkZeevarende As CheckBox

    ''' <summary>
    ''' As a Boolean field, Changed starts False for every new instance of the form. It reads True
    ''' only after code sets it.
    ''' </summary>
    Private Changed As Boolean 'Werknemergegevens gewijzigd
    ''' <summary>
    ''' FormLoad is a plain Boolean, separate from the Form's Load event. It starts False and
    ''' changes only where code assigns it.
    ''' </summary>
    Private FormLoad As Boolean

    Private P1 As Integer 'Behouden van de proportie tussen lst_Reserveringen en lbl_ReserverinNamen
    Private P2 As Integer 'Behouden van de proportie tussen lst_Reserveringen en lbl_ReserverinNamen

    Private achterNaam As String 'De achternaam mag punten bevetten eg V.O.F.
    Private voorLetters As String 'Om meer voor namen te kunnen hebben
    Private voorVoegsel As String
    ''' <summary>
    ''' getypteLoonCode starts as Nothing until assigned. Code comparing it to text should allow for
    ''' Nothing as well as for an empty string.
    ''' </summary>
    Private getypteLoonCode As String

    ''' <summary>
    ''' bicNummers, of type LogiSal.objBicNummer, and navigationToolTip both start as Nothing. Any
    ''' member access on them before they are created raises a NullReferenceException.
    ''' </summary>
    Private bicNummers As LogiSal.objBicNummer
    Private navigationToolTip As ToolTip

    ''' <summary>
    ''' VanBankKnop is a String that starts as Nothing until assigned.
    ''' </summary>
    Private VanBankKnop As String
    ''' <summary>
    ''' The four layout integers controlDistance, laatsteLabelLeft, laatsteControlLeft and
    ''' laatsteControlTop start at 0. A position of 0 is the container's left or top edge, so it is
    ''' a real coordinate, not a sign that nothing is set.
    ''' </summary>
    Private controlDistance As Integer
    Private laatsteLabelLeft As Integer
    Private laatsteControlLeft As Integer
    Private laatsteControlTop As Integer

    ' Variebelen voor bouw
    ''' <summary>
    ''' looncodeActie, of type loonCodeActies, likewise starts at its type's default value until
    ''' code assigns it.
    ''' </summary>
    Private looncodeActie As loonCodeActies

End Class
