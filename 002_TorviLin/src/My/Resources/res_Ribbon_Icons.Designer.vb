Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class res_Ribbon_Icons

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("TorviLin.res_Ribbon_Icons", GetType(res_Ribbon_Icons).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property _New() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_New", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property _New1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_New1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property _New2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_New2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property _or() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_or", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property _or1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_or1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property _or2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_or2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Abbrechen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Abbrechen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Abbrechen1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Abbrechen1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Abbrechen2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Abbrechen2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Abschluss_Transfer() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Abschluss_Transfer", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Abschluss_Transfer1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Abschluss_Transfer1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Abschluss_Transfer2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Abschluss_Transfer2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property action() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("action", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property action1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("action1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property action2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("action2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property AddUser() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AddUser", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property AddUser1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AddUser1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property AddUser2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AddUser2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Aendern() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Aendern", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Aendern1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Aendern1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Aendern2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Aendern2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Alle_Polter_anzeigen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Alle_Polter_anzeigen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Alle_Polter_anzeigen1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Alle_Polter_anzeigen1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Alle_Polter_anzeigen2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Alle_Polter_anzeigen2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Angebot() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Angebot", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Angebot1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Angebot1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Angebot2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Angebot2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Anhang_loeschen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Anhang_loeschen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Anhang_loeschen1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Anhang_loeschen1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Anhang_loeschen2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Anhang_loeschen2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Anhang_neuer() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Anhang_neuer", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Anhang_neuer1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Anhang_neuer1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Anhang_Neuer2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Anhang_Neuer2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Anhang_oeffnen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Anhang_oeffnen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Anhang_oeffnen1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Anhang_oeffnen1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Anhang_oeffnen2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Anhang_oeffnen2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property anrufen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("anrufen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property anrufen1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("anrufen1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property anrufen2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("anrufen2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Artikelauswahl() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Artikelauswahl", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Artikelauswahl1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Artikelauswahl1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Artikelauswahl2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Artikelauswahl2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Artikelrechnung() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Artikelrechnung", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Artikelrechnung1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Artikelrechnung1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Artikelrechnung2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Artikelrechnung2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Assistent_Abbrechen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Assistent_Abbrechen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Assistent_Abbrechen1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Assistent_Abbrechen1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Assistent_Abbrechen2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Assistent_Abbrechen2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Assistent_Vor() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Assistent_Vor", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Assistent_Vor1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Assistent_Vor1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Assistent_Vor2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Assistent_Vor2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Assistent_Zurueck() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Assistent_Zurueck", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Assistent_Zurueck1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Assistent_Zurueck1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Assistent_Zurueck2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Assistent_Zurueck2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property auflegen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("auflegen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property auflegen1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("auflegen1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property auflegen2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("auflegen2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Auswertung() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Auswertung", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Auswertung1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Auswertung1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Auswertung2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Auswertung2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Baumeintraege_bottom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Baumeintraege_bottom", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Baumeintraege_bottom1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Baumeintraege_bottom1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Baumeintraege_bottom2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Baumeintraege_bottom2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Baumeintraege_left() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Baumeintraege_left", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Baumeintraege_left1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Baumeintraege_left1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Baumeintraege_left2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Baumeintraege_left2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Baumeintraege_right() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Baumeintraege_right", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Baumeintraege_right1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Baumeintraege_right1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Baumeintraege_right2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Baumeintraege_right2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property bearbeiten_neu() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bearbeiten_neu", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property bearbeiten_neu1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bearbeiten_neu1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property bearbeiten_neu2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bearbeiten_neu2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Berechnen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Berechnen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Berechnen1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Berechnen1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Berechnen2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Berechnen2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Berichts_Ausdruck() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Berichts_Ausdruck", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Berichts_Ausdruck1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Berichts_Ausdruck1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Berichts_Ausdruck2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Berichts_Ausdruck2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Bezahltsetzen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Bezahltsetzen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Bezahltsetzen1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Bezahltsetzen1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Bezahltsetzen2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Bezahltsetzen2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Calendar_Reminder() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Calendar_Reminder", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Calendar_Reminder1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Calendar_Reminder1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Calendar_Reminder2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Calendar_Reminder2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Choose() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Choose", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Choose1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Choose1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Choose2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Choose2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property CreateUser() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CreateUser", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property CreateUser1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CreateUser1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property CreateUser2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CreateUser2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property delete() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("delete", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property delete_line() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("delete_line", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property delete_line1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("delete_line1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property delete_line2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("delete_line2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property delete1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("delete1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property delete2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("delete2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property dialog_ok() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dialog_ok", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property dialog_ok1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dialog_ok1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property dialog_ok2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dialog_ok2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property document_open() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("document_open", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property document_open1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("document_open1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property document_open2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("document_open2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Dokument_per_Mail() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dokument_per_Mail", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Dokument_per_Mail1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dokument_per_Mail1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Dokument_per_Mail2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dokument_per_Mail2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Druck() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Druck", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Druck1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Druck1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Druck2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Druck2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property edit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("edit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Edit_Report() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Edit_Report", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Edit_Report1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Edit_Report1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Edit_Report2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Edit_Report2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property edit1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("edit1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property edit2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("edit2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Einzelstammverfolgung() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Einzelstammverfolgung", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Einzelstammverfolgung1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Einzelstammverfolgung1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Einzelstammverfolgung2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Einzelstammverfolgung2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Eldat_export() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Eldat_export", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Eldat_export1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Eldat_export1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Eldat_export2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Eldat_export2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Eldat_import() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Eldat_import", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Eldat_import1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Eldat_import1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Eldat_import2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Eldat_import2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Endpunkt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Endpunkt", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Endpunkt1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Endpunkt1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Endpunkt2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Endpunkt2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Export() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Export", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Export_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Export_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Export_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Export_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Export_file() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Export_file", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Export_file1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Export_file1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Export_file2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Export_file2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Export1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Export1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Export2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Export2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportToExcel_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExportToExcel_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportToExcel_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExportToExcel_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportToHTML_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExportToHTML_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportToHTML_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExportToHTML_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportToIMG_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExportToIMG_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportToIMG_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExportToIMG_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportToMHT_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExportToMHT_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportToMHT_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExportToMHT_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportToPDF_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExportToPDF_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportToPDF_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExportToPDF_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportToRTF_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExportToRTF_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportToRTF_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExportToRTF_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportToTXT_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExportToTXT_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportToTXT_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExportToTXT_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportToXML_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExportToXML_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportToXML_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExportToXML_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Filter_speichern() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Filter_speichern", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Filter_speichern1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Filter_speichern1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Filter_speichern2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Filter_speichern2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property FullTextSearch() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FullTextSearch", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property FullTextSearch1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FullTextSearch1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property FullTextSearch2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FullTextSearch2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Gis_online() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Gis_online", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Gis_online1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Gis_online1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Gis_online2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Gis_online2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_bottom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_bottom", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_bottom1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_bottom1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_bottom2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_bottom2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_down() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_down", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_down1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_down1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_down2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_down2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_first() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_first", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_first1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_first1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_first2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_first2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_last() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_last", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_last1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_last1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_last2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_last2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_next() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_next", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_next1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_next1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_next2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_next2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_previous() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_previous", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_previous1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_previous1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_previous2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_previous2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_top() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_top", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_top1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_top1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_top2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_top2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_up() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_up", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_up1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_up1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property go_up2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("go_up2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property GPX_Format() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GPX_Format", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property GPX_Format1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GPX_Format1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property GPX_Format2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GPX_Format2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property HAB() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HAB", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property HAB1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HAB1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property HAB2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HAB2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Havester() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Havester", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Havester1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Havester1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Havester2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Havester2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property help_about() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("help_about", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property help_about1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("help_about1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property help_about2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("help_about2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Holz_und_Artikelrechnung() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Holz_und_Artikelrechnung", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Holz_und_Artikelrechnung1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Holz_und_Artikelrechnung1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Holz_und_Artikelrechnung2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Holz_und_Artikelrechnung2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Holzauswahl() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Holzauswahl", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Holzauswahl1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Holzauswahl1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Holzauswahl2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Holzauswahl2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Holzrechnung() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Holzrechnung", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Holzrechnung1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Holzrechnung1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Holzrechnung2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Holzrechnung2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Import_file() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Import_file", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Import_file1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Import_file1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Import_file2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Import_file2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property insert_line() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_line", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property insert_line1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_line1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property insert_line2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert_line2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property internet() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("internet", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property internet1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("internet1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property internet2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("internet2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property journal_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("journal_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property journal_new1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("journal_new1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property journal_new2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("journal_new2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Karte_speichern() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Karte_speichern", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Karte_speichern1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Karte_speichern1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Karte_speichern2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Karte_speichern2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Kartenbereich_leeren() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kartenbereich_leeren", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Kartenbereich_leeren1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kartenbereich_leeren1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Kartenbereich_leeren2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kartenbereich_leeren2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Kartenbereich_speichern() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kartenbereich_speichern", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Kartenbereich_speichern1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kartenbereich_speichern1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Kartenbereich_speichern2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kartenbereich_speichern2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Kombi_Modell_erstellen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kombi_Modell_erstellen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Kombi_Modell_erstellen1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kombi_Modell_erstellen1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Kombi_Modell_erstellen2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kombi_Modell_erstellen2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Kopfdaten() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kopfdaten", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Kopfdaten1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kopfdaten1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Kopfdaten2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kopfdaten2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Kopieren() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kopieren", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Kopieren1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kopieren1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Kopieren2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kopieren2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Kunde() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kunde", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Kunde1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kunde1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Kunde2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kunde2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Kunden_anzeigen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kunden_anzeigen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Kunden_anzeigen1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kunden_anzeigen1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Kunden_anzeigen2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kunden_anzeigen2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Langbeschreibung() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Langbeschreibung", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Langbeschreibung1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Langbeschreibung1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Langbeschreibung2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Langbeschreibung2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Losubersicht() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Losubersicht", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Losubersicht1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Losubersicht1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Losubersicht2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Losubersicht2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property mail() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mail", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property mail1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mail1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property mail2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mail2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property map() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("map", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property map1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("map1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property map2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("map2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Maske_Schließen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Maske_Schließen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Maske_Schließen1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Maske_Schließen1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Maske_Schließen2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Maske_Schließen2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Massart_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Massart_1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Massart_11() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Massart_11", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Massart_12() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Massart_12", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Massart_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Massart_2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Massart_21() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Massart_21", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Massart_22() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Massart_22", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Massart_3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Massart_3", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Massart_31() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Massart_31", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Massart_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Massart_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Massart_4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Massart_4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Massart_41() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Massart_41", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Massart_42() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Massart_42", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Menge() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Menge", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Menge1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Menge1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Menge2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Menge2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Modelle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Modelle", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Modelle1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Modelle1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Modelle2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Modelle2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property overwrite_line() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("overwrite_line", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property overwrite_line1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("overwrite_line1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property overwrite_line2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("overwrite_line2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Photo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Photo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Photo_Remove() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Photo_Remove", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Photo_Remove1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Photo_Remove1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Photo_Remove2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Photo_Remove2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Photo1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Photo1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Photo2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Photo2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Polterverwaltung() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Polterverwaltung", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Polterverwaltung1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Polterverwaltung1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Polterverwaltung2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Polterverwaltung2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Position_ubernehmen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Position_ubernehmen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Position_ubernehmen1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Position_ubernehmen1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Position_ubernehmen2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Position_ubernehmen2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Preise() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Preise", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Preise1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Preise1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Preise2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Preise2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property print() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("print", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property print_preview() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("print_preview", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property print_preview1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("print_preview1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property print_preview2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("print_preview2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property print1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("print1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property print2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("print2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Probedruck() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Probedruck", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Probedruck1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Probedruck1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Probedruck2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Probedruck2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Pruefen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pruefen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Pruefen1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pruefen1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Pruefen2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pruefen2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property qgis() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("qgis", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property qgis_set_area() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("qgis_set_area", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property qgis_set_area1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("qgis_set_area1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property qgis_set_area2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("qgis_set_area2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property qgis1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("qgis1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property qgis2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("qgis2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Reset_Clear() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Reset_Clear", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Reset_Clear1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Reset_Clear1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Reset_Clear2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Reset_Clear2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property route() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("route", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Route_berechnen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Route_berechnen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Route_berechnen1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Route_berechnen1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Route_berechnen2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Route_berechnen2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Route_loeschen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Route_loeschen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Route_loeschen1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Route_loeschen1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Route_loeschen2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Route_loeschen2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Route_speichern() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Route_speichern", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Route_speichern1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Route_speichern1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Route_speichern2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Route_speichern2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property route1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("route1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property route2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("route2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Rücksetzung() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rücksetzung", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Rücksetzung1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rücksetzung1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Rücksetzung2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rücksetzung2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property save() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("save", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property save_as() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("save_as", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property save_as1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("save_as1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property save_as2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("save_as2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property save1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("save1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property save2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("save2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Schnellerfassung_Excel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Schnellerfassung_Excel", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Schnellerfassung_Excel1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Schnellerfassung_Excel1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Schnellerfassung_Excel2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Schnellerfassung_Excel2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Selektion_Filter() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Selektion_Filter", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Selektion_Filter1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Selektion_Filter1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Selektion_Filter2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Selektion_Filter2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Selektionskriterien() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Selektionskriterien", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Selektionskriterien1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Selektionskriterien1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Selektionskriterien2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Selektionskriterien2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Sollmenge_Lieferplan() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sollmenge_Lieferplan", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Sollmenge_Lieferplan1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sollmenge_Lieferplan1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Sollmenge_Lieferplan2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sollmenge_Lieferplan2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Spalten_einstellen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Spalten_einstellen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Spalten_einstellen1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Spalten_einstellen1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Spalten_einstellen2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Spalten_einstellen2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Spaltenauswahl() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Spaltenauswahl", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Spaltenauswahl_speichern() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Spaltenauswahl_speichern", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Spaltenauswahl_speichern1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Spaltenauswahl_speichern1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Spaltenauswahl_speichern2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Spaltenauswahl_speichern2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Spaltenauswahl1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Spaltenauswahl1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Spaltenauswahl2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Spaltenauswahl2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Speichern() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Speichern", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Speichern_und_schliessen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Speichern_und_schliessen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Speichern_und_schliessen1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Speichern_und_schliessen1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Speichern_und_schliessen2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Speichern_und_schliessen2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Speichern1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Speichern1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Speichern2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Speichern2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Stapelrechnung() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Stapelrechnung", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Stapelrechnung1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Stapelrechnung1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Stapelrechnung2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Stapelrechnung2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Start_ueber_Adresse() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Start_ueber_Adresse", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Start_ueber_Adresse1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Start_ueber_Adresse1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Start_ueber_Adresse2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Start_ueber_Adresse2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Start_ueber_Holz() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Start_ueber_Holz", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Start_ueber_Holz1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Start_ueber_Holz1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Start_ueber_Holz2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Start_ueber_Holz2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Startpunkt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Startpunkt", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Startpunkt1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Startpunkt1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Startpunkt2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Startpunkt2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Storno() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Storno", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Storno1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Storno1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Storno2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Storno2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Suchen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Suchen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Suchen1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Suchen1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Suchen2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Suchen2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Vermarktung() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Vermarktung", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Vermarktung1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Vermarktung1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Vermarktung2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Vermarktung2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Vertrag() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Vertrag", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Vertrag1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Vertrag1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Vertrag2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Vertrag2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property view() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("view", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property view1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("view1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property view2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("view2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Vollbild() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Vollbild", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Vollbild1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Vollbild1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Vollbild2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Vollbild2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Weitere_Infos16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Weitere_Infos16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Weitere_Infos24x24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Weitere_Infos24x24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Weitere_Infos32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Weitere_Infos32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Wiederholungsdruck() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Wiederholungsdruck", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Wiederholungsdruck1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Wiederholungsdruck1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Wiederholungsdruck2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Wiederholungsdruck2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Zusatztext() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Zusatztext", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Zusatztext1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Zusatztext1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Zusatztext2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Zusatztext2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Zwischenablage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Zwischenablage", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Zwischenablage1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Zwischenablage1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Zwischenablage2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Zwischenablage2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Class
End Namespace
