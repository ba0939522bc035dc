Imports C1.Win.C1Report
Imports System.Math
Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Members take values by position starting at zero, so sectorBouw is 0, sectorOverig is 5 and
    ''' sectorArchitect is 7; inserting a member anywhere but the end renumbers every later member,
    ''' which matters wherever these values are stored or compared as numbers.
    ''' </summary>
    Private Enum eSector
        sectorBouw
        sectorSchoonmaak
        sectorDetailHandel
        sectorAgrarisch
        sectorUitzend
        sectorOverig
        ''' <summary>
        ''' sectorBouwAfbouw comes after sectorOverig, so its value is 6 and is not next to
        ''' sectorBouw's 0.
        ''' </summary>
        sectorBouwAfbouw
        sectorArchitect
    End Enum

    ''' <summary>
    ''' toevoegen is 0 and bewerken is 1, so a variable of this type left at its default value reads
    ''' as toevoegen.
    ''' </summary>
    Private Enum loonCodeActies
        toevoegen
        bewerken
    End Enum


    ''' <summary>
    ''' Compares a single character to the period and returns True only for that exact character, so
    ''' a comma or any other culture's decimal separator gives False.
    ''' </summary>
    Private Shared Function IsDotChar(ByVal x As Char) As Boolean
        Return x = "."
    End Function

    ''' <summary>
    ''' Gives the same answer as IsDotChar for every input, because both compare against the same
    ''' period character; a change to one does not carry over to the other.
    ''' </summary>
    Private Shared Function IsPeriodChar(ByVal x As Char) As Boolean
        Return x = "."
    End Function

    ''' <summary>
    ''' SelectAll highlights the whole current text of txt_Straat, so the next keystroke replaces
    ''' the street instead of being inserted into it; an empty box leaves nothing selected.
    ''' </summary>
    Private Sub SelectStreet()
        txt_Straat.SelectAll()
    End Sub

    Private Sub SelectPrefix()
        txt_VoorVoegsel.SelectAll()
    End Sub

    Private Sub SelectHouseNumber()
        txt_HuisNummer.SelectAll()
    End Sub

    Private Sub SelectCity()
        txt_PlaatsNaam.SelectAll()
    End Sub

    ''' <summary>
    ''' On a combo box SelectAll selects only the typed or shown text of cbo_Woonland, leaving the
    ''' chosen list item unchanged until new text replaces it.
    ''' </summary>
    Private Sub SelectCountry()
        cbo_Woonland.SelectAll()
    End Sub

    Private Sub SelectEmail()
        txt_Email.SelectAll()
    End Sub

    Private Sub SelectPhoneNumber()
        txt_TelefoonNummer.SelectAll()
    End Sub

    Private Sub SelectNationality()
        cbo_Nationaliteit.SelectAll()
    End Sub

    Private Sub SelectIdentityProof()
        txt_IdentiteitsBewijs.SelectAll()
    End Sub

    Private Sub SelectMaritalStatus()
        cbo_BurgerlijkeStaat.SelectAll()
    End Sub

    ''' <summary>
    ''' Same pattern as the other combo box selectors, applied to cbo_MV.
    ''' </summary>
    Private Sub SelectGender()
        cbo_MV.SelectAll()
    End Sub

    Private Sub SelectOccupation()
        txt_Beroep.SelectAll()
    End Sub

    Private Sub SelectDepartment()
        cbo_Afdeling.SelectAll()
    End Sub

    Private Sub SelectGuaranteeDescription()
        txt_BGOmschrijving.SelectAll()
    End Sub

    ''' <summary>
    ''' Selecting the whole guarantee value lets a new amount overwrite the old one in one go,
    ''' rather than digits being mixed into the existing number.
    ''' </summary>
    Private Sub SelectGuaranteeValue()
        txt_BGWaarde.SelectAll()
    End Sub

    Private Sub SelectMessage()
        txt_Boodschap.SelectAll()
    End Sub

    Private Sub SelectMessageSlip()
        txt_BoodschapSlip.SelectAll()
    End Sub

    Private Sub SelectCareOccupationCode()
        txt_CodeBeroepZorg.SelectAll()
    End Sub

    ''' <summary>
    ''' The four Levensloop selectors cover beneficiary, BIC, description and city of that payment
    ''' block, each selecting its own box only.
    ''' </summary>
    Private Sub SelectLifeCourseBeneficiary()
        txt_LevensloopBegunstigde.SelectAll()
    End Sub

    Private Sub SelectLifeCourseBic()
        txt_LevensloopBic.SelectAll()
    End Sub

    Private Sub SelectLifeCourseDescription()
        txt_LevensloopOmschrijving.SelectAll()
    End Sub

    Private Sub SelectLifeCourseCity()
        txt_LevensloopWoonplaats.SelectAll()
    End Sub

    ''' <summary>
    ''' The Netto1, Netto2 and Netto3 groups repeat one pattern per block: beneficiary, description
    ''' and city, each selecting only its own box.
    ''' </summary>
    Private Sub SelectNet1Beneficiary()
        txt_Netto1Begunstigde.SelectAll()
    End Sub

    Private Sub SelectNet1Description()
        txt_Netto1Omschrijving.SelectAll()
    End Sub

    Private Sub SelectNet1City()
        txt_Netto1Woonplaats.SelectAll()
    End Sub

    Private Sub SelectNet2Beneficiary()
        txt_Netto2Begunstigde.SelectAll()
    End Sub

    Private Sub SelectNet2Description()
        txt_Netto2Omschrijving.SelectAll()
    End Sub

    Private Sub SelectNet2City()
        txt_Netto2Woonplaats.SelectAll()
    End Sub

    Private Sub SelectNet3Beneficiary()
        txt_Netto3Begunstigde.SelectAll()
    End Sub

    Private Sub SelectNet3Description()
        txt_Netto3Omschrijving.SelectAll()
    End Sub

    Private Sub SelectNet3City()
        txt_Netto3Woonplaats.SelectAll()
    End Sub

    Private Sub SelectPolicyNumber()
        txt_PolisNummer.SelectAll()
    End Sub

    ''' <summary>
    ''' The Reserve group follows the same pattern and adds a BIC box next to beneficiary,
    ''' description and city.
    ''' </summary>
    Private Sub SelectReserveBeneficiary()
        txt_ReserveBegunstigde.SelectAll()
    End Sub

    Private Sub SelectReserveBic()
        txt_ReserveBic.SelectAll()
    End Sub

    Private Sub SelectReserveDescription()
        txt_ReserveOmschrijving.SelectAll()
    End Sub

    Private Sub SelectReserveCity()
        txt_ReserveWoonplaats.SelectAll()
    End Sub

    Private Sub SelectInsurerZfw()
        txt_VerzekeraarZfw.SelectAll()
    End Sub

    ''' <summary>
    ''' Selects the whole text of the postal code box so that typing overwrites the full code at
    ''' once.
    ''' </summary>
    Private Sub SelectPostalCode()
        txt_Postcode.SelectAll()
    End Sub

    ''' <summary>
    ''' The BankSpaar group mirrors the Reserve group: BIC, description, beneficiary and city, each
    ''' selecting only its own box.
    ''' </summary>
    Private Sub SelectSavingsBic()
        txt_BankSpaarBic.SelectAll()
    End Sub

    Private Sub SelectSavingsDescription()
        txt_BankSpaarOmschrijving.SelectAll()
    End Sub

    Private Sub SelectSavingsBeneficiary()
        txt_BankSpaarBegunstigde.SelectAll()
    End Sub

    Private Sub SelectSavingsCity()
        txt_BankSpaarWoonplaats.SelectAll()
    End Sub

    ''' <summary>
    ''' Same pattern for txtWwPdfSpec, whose name has no underscore unlike the other text box
    ''' fields.
    ''' </summary>
    Private Sub SelectWwPdfSpec()
        txtWwPdfSpec.SelectAll()
    End Sub

End Class

Namespace My.Resources

    ''' <summary>
    '''   A strongly-typed resource class, for looking up localized strings, etc.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        ''' <summary>
        ''' Starts as Nothing and is filled on the first read of ResourceManager; every later lookup
        ''' reuses that same instance.
        ''' </summary>
        Private resourceMan As Global.System.Resources.ResourceManager

        ''' <summary>
        ''' Left as Nothing unless Culture is set; passing Nothing to GetObject makes the lookup use
        ''' the thread's current UI culture.
        ''' </summary>
        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''   Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                ' The base name must match the embedded resource LS_WerkNemer.Resources in this
                ' module's assembly, or GetObject calls fail with
                ' MissingManifestResourceException.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("LS_WerkNemer.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''   Overrides the current thread's CurrentUICulture property for all
        '''   resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        ''' <summary>
        ''' GetObject returns Nothing when no resource has this name, and CType then also gives
        ''' Nothing; an object of another type makes CType throw InvalidCastException. Every bitmap
        ''' property below works the same way and differs only in the name string.
        ''' </summary>
        Friend ReadOnly Property ArrowLinksBlauw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ArrowLinksBlauw", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ArrowRechtsBlauw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ArrowRechtsBlauw", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Einde50() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Einde50", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Email50() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Email50", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        ''' Each read performs a fresh lookup through ResourceManager; the bitmap itself is not kept
        ''' in a field here.
        ''' </summary>
        Friend ReadOnly Property LogoBoven() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LogoBoven", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Pdf50() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pdf50", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PijlTerug2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PijlTerug2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PijlTerug50() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PijlTerug50", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Printer50() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Printer50", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Printervraag37() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Printervraag37", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Save50() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Save50", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace

Namespace My

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "12.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Created once when the class is first used; Synchronized wraps it so reads and writes
        ''' from different threads go through one lock.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
        ''' <summary>
        ''' Records whether AutoSaveSettings is already attached to the application's Shutdown
        ''' event, so it is attached at most once.
        ''' </summary>
        Private Shared addedHandler As Boolean

        ''' <summary>
        ''' Lock object that guards the test and update of addedHandler.
        ''' </summary>
        Private Shared addedHandlerLockObject As New Object

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            ' Settings are saved at shutdown only if the application's SaveMySettingsOnExit flag
            ' is set; otherwise changes made during the run are not written here.
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub
#End If
#End Region

        Public Shared ReadOnly Property [Default]() As MySettings
            Get

#If _MyType = "WindowsForms" Then
                   ' The outer test avoids taking the lock on every read, and the inner test under
                   ' the lock stops two threads that both passed the outer test from attaching the
                   ' handler twice.
                   If Not addedHandler Then
                        SyncLock addedHandlerLockObject
                            If Not addedHandler Then
                                AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                                addedHandler = True
                            End If
                        End SyncLock
                    End If
#End If
                ' Returns the same instance on every call, whichever thread asks.
                Return defaultInstance
            End Get
        End Property
    End Class
End Namespace

Namespace My
    
    ''' <summary>
    ''' Exposes MySettings.Default as My.Settings; HideModuleName lets callers write My.Settings
    ''' without naming this module.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.LS_WerkNemer.My.MySettings
            Get
                ' Reading My.Settings therefore also attaches the shutdown save handler the first
                ' time it is used.
                Return Global.LS_WerkNemer.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
