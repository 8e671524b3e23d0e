Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Bonfuss1() As String
            Get
                Return CType(Me("Bonfuss1"),String)
            End Get
            Set
                Me("Bonfuss1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Bonfuss1aktiv() As Boolean
            Get
                Return CType(Me("Bonfuss1aktiv"),Boolean)
            End Get
            Set
                Me("Bonfuss1aktiv") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Bonfuss2() As String
            Get
                Return CType(Me("Bonfuss2"),String)
            End Get
            Set
                Me("Bonfuss2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Bonfuss2aktiv() As Boolean
            Get
                Return CType(Me("Bonfuss2aktiv"),Boolean)
            End Get
            Set
                Me("Bonfuss2aktiv") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BonFussIDTime() As Boolean
            Get
                Return CType(Me("BonFussIDTime"),Boolean)
            End Get
            Set
                Me("BonFussIDTime") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BonFussKellner() As Boolean
            Get
                Return CType(Me("BonFussKellner"),Boolean)
            End Get
            Set
                Me("BonFussKellner") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property BonID() As Long
            Get
                Return CType(Me("BonID"),Long)
            End Get
            Set
                Me("BonID") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property BonImageNr() As Integer
            Get
                Return CType(Me("BonImageNr"),Integer)
            End Get
            Set
                Me("BonImageNr") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Bonkopf1() As String
            Get
                Return CType(Me("Bonkopf1"),String)
            End Get
            Set
                Me("Bonkopf1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Bonkopf1aktiv() As Boolean
            Get
                Return CType(Me("Bonkopf1aktiv"),Boolean)
            End Get
            Set
                Me("Bonkopf1aktiv") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Bonkopf2() As String
            Get
                Return CType(Me("Bonkopf2"),String)
            End Get
            Set
                Me("Bonkopf2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Bonkopf2aktiv() As Boolean
            Get
                Return CType(Me("Bonkopf2aktiv"),Boolean)
            End Get
            Set
                Me("Bonkopf2aktiv") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Bonkopf3() As String
            Get
                Return CType(Me("Bonkopf3"),String)
            End Get
            Set
                Me("Bonkopf3") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Bonkopf3aktiv() As Boolean
            Get
                Return CType(Me("Bonkopf3aktiv"),Boolean)
            End Get
            Set
                Me("Bonkopf3aktiv") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Bonkopf4() As String
            Get
                Return CType(Me("Bonkopf4"),String)
            End Get
            Set
                Me("Bonkopf4") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Bonkopf4aktiv() As Boolean
            Get
                Return CType(Me("Bonkopf4aktiv"),Boolean)
            End Get
            Set
                Me("Bonkopf4aktiv") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BonKopf5() As String
            Get
                Return CType(Me("BonKopf5"),String)
            End Get
            Set
                Me("BonKopf5") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BonKopf5aktiv() As Boolean
            Get
                Return CType(Me("BonKopf5aktiv"),Boolean)
            End Get
            Set
                Me("BonKopf5aktiv") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property BonNr() As Integer
            Get
                Return CType(Me("BonNr"),Integer)
            End Get
            Set
                Me("BonNr") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property CallUpgrade() As Boolean
            Get
                Return CType(Me("CallUpgrade"),Boolean)
            End Get
            Set
                Me("CallUpgrade") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property CustomerColor1() As Integer
            Get
                Return CType(Me("CustomerColor1"),Integer)
            End Get
            Set
                Me("CustomerColor1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property CustomerColor2() As Integer
            Get
                Return CType(Me("CustomerColor2"),Integer)
            End Get
            Set
                Me("CustomerColor2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property CustomerColor3() As Integer
            Get
                Return CType(Me("CustomerColor3"),Integer)
            End Get
            Set
                Me("CustomerColor3") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property CustomerColor4() As Integer
            Get
                Return CType(Me("CustomerColor4"),Integer)
            End Get
            Set
                Me("CustomerColor4") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2.4")>  _
        Public Property DFKA_Version() As String
            Get
                Return CType(Me("DFKA_Version"),String)
            End Get
            Set
                Me("DFKA_Version") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Dr1Einartikelbon() As Boolean
            Get
                Return CType(Me("Dr1Einartikelbon"),Boolean)
            End Get
            Set
                Me("Dr1Einartikelbon") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Dr1Einzelbon() As Boolean
            Get
                Return CType(Me("Dr1Einzelbon"),Boolean)
            End Get
            Set
                Me("Dr1Einzelbon") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Dr2Bonkopf() As String
            Get
                Return CType(Me("Dr2Bonkopf"),String)
            End Get
            Set
                Me("Dr2Bonkopf") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Dr2Einartikelbon() As Boolean
            Get
                Return CType(Me("Dr2Einartikelbon"),Boolean)
            End Get
            Set
                Me("Dr2Einartikelbon") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Dr2Einzelbon() As Boolean
            Get
                Return CType(Me("Dr2Einzelbon"),Boolean)
            End Get
            Set
                Me("Dr2Einzelbon") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Dr3Bonkopf() As String
            Get
                Return CType(Me("Dr3Bonkopf"),String)
            End Get
            Set
                Me("Dr3Bonkopf") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Dr3Einartikelbon() As Boolean
            Get
                Return CType(Me("Dr3Einartikelbon"),Boolean)
            End Get
            Set
                Me("Dr3Einartikelbon") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Dr3Einzelbon() As Boolean
            Get
                Return CType(Me("Dr3Einzelbon"),Boolean)
            End Get
            Set
                Me("Dr3Einzelbon") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Drucker1() As Boolean
            Get
                Return CType(Me("Drucker1"),Boolean)
            End Get
            Set
                Me("Drucker1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Drucker2() As Boolean
            Get
                Return CType(Me("Drucker2"),Boolean)
            End Get
            Set
                Me("Drucker2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Drucker3() As Boolean
            Get
                Return CType(Me("Drucker3"),Boolean)
            End Get
            Set
                Me("Drucker3") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property DruckerComPort() As String
            Get
                Return CType(Me("DruckerComPort"),String)
            End Get
            Set
                Me("DruckerComPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property DruckerName1() As String
            Get
                Return CType(Me("DruckerName1"),String)
            End Get
            Set
                Me("DruckerName1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property DruckerName2() As String
            Get
                Return CType(Me("DruckerName2"),String)
            End Get
            Set
                Me("DruckerName2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property DruckerName3() As String
            Get
                Return CType(Me("DruckerName3"),String)
            End Get
            Set
                Me("DruckerName3") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property DruckerSeriell() As Boolean
            Get
                Return CType(Me("DruckerSeriell"),Boolean)
            End Get
            Set
                Me("DruckerSeriell") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property GesamtbonZusaetzlich() As Boolean
            Get
                Return CType(Me("GesamtbonZusaetzlich"),Boolean)
            End Get
            Set
                Me("GesamtbonZusaetzlich") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Gesamteinnahmen() As Double
            Get
                Return CType(Me("Gesamteinnahmen"),Double)
            End Get
            Set
                Me("Gesamteinnahmen") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property GesamteinnahmenHauptk() As Double
            Get
                Return CType(Me("GesamteinnahmenHauptk"),Double)
            End Get
            Set
                Me("GesamteinnahmenHauptk") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property GutscheinSperren() As Boolean
            Get
                Return CType(Me("GutscheinSperren"),Boolean)
            End Get
            Set
                Me("GutscheinSperren") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Kassenmarke() As String
            Get
                Return CType(Me("Kassenmarke"),String)
            End Get
            Set
                Me("Kassenmarke") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Kassenmodel() As String
            Get
                Return CType(Me("Kassenmodel"),String)
            End Get
            Set
                Me("Kassenmodel") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property KassenSerNr() As String
            Get
                Return CType(Me("KassenSerNr"),String)
            End Get
            Set
                Me("KassenSerNr") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Kellnermodus() As Boolean
            Get
                Return CType(Me("Kellnermodus"),Boolean)
            End Get
            Set
                Me("Kellnermodus") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property KellnerSchlüssel() As Boolean
            Get
                Return CType(Me("KellnerSchlüssel"),Boolean)
            End Get
            Set
                Me("KellnerSchlüssel") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Kundendisplay() As Boolean
            Get
                Return CType(Me("Kundendisplay"),Boolean)
            End Get
            Set
                Me("Kundendisplay") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property KundendisplayComPort() As String
            Get
                Return CType(Me("KundendisplayComPort"),String)
            End Get
            Set
                Me("KundendisplayComPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("DEU")>  _
        Public Property Land() As String
            Get
                Return CType(Me("Land"),String)
            End Get
            Set
                Me("Land") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Ort() As String
            Get
                Return CType(Me("Ort"),String)
            End Get
            Set
                Me("Ort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PfandDrucken() As Boolean
            Get
                Return CType(Me("PfandDrucken"),Boolean)
            End Get
            Set
                Me("PfandDrucken") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PfandSperren() As Boolean
            Get
                Return CType(Me("PfandSperren"),Boolean)
            End Get
            Set
                Me("PfandSperren") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Postleitzahl() As String
            Get
                Return CType(Me("Postleitzahl"),String)
            End Get
            Set
                Me("Postleitzahl") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SchlüsselComPort() As String
            Get
                Return CType(Me("SchlüsselComPort"),String)
            End Get
            Set
                Me("SchlüsselComPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Softwaremarke() As String
            Get
                Return CType(Me("Softwaremarke"),String)
            End Get
            Set
                Me("Softwaremarke") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Softwareversion() As String
            Get
                Return CType(Me("Softwareversion"),String)
            End Get
            Set
                Me("Softwareversion") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1905")>  _
        Public Property Startwort() As String
            Get
                Return CType(Me("Startwort"),String)
            End Get
            Set
                Me("Startwort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property StatusUmsatz() As Boolean
            Get
                Return CType(Me("StatusUmsatz"),Boolean)
            End Get
            Set
                Me("StatusUmsatz") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Steuernr() As String
            Get
                Return CType(Me("Steuernr"),String)
            End Get
            Set
                Me("Steuernr") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("12")>  _
        Public Property Stornopasswort() As String
            Get
                Return CType(Me("Stornopasswort"),String)
            End Get
            Set
                Me("Stornopasswort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Straße() As String
            Get
                Return CType(Me("Straße"),String)
            End Get
            Set
                Me("Straße") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SumUpSolo() As Boolean
            Get
                Return CType(Me("SumUpSolo"),Boolean)
            End Get
            Set
                Me("SumUpSolo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property TastenFarbe1() As String
            Get
                Return CType(Me("TastenFarbe1"),String)
            End Get
            Set
                Me("TastenFarbe1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property TischnrEingabe() As Boolean
            Get
                Return CType(Me("TischnrEingabe"),Boolean)
            End Get
            Set
                Me("TischnrEingabe") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property TSEaktiv() As Boolean
            Get
                Return CType(Me("TSEaktiv"),Boolean)
            End Get
            Set
                Me("TSEaktiv") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property UnbarSperren() As Boolean
            Get
                Return CType(Me("UnbarSperren"),Boolean)
            End Get
            Set
                Me("UnbarSperren") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Unternehmen() As String
            Get
                Return CType(Me("Unternehmen"),String)
            End Get
            Set
                Me("Unternehmen") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property USTID() As String
            Get
                Return CType(Me("USTID"),String)
            End Get
            Set
                Me("USTID") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VirtualKundenDisplay() As Boolean
            Get
                Return CType(Me("VirtualKundenDisplay"),Boolean)
            End Get
            Set
                Me("VirtualKundenDisplay") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property WinStateMax() As Boolean
            Get
                Return CType(Me("WinStateMax"),Boolean)
            End Get
            Set
                Me("WinStateMax") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("EUR")>  _
        Public Property Währung() As String
            Get
                Return CType(Me("Währung"),String)
            End Get
            Set
                Me("Währung") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Z_KASSE_ID() As String
            Get
                Return CType(Me("Z_KASSE_ID"),String)
            End Get
            Set
                Me("Z_KASSE_ID") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property Z_NR() As Integer
            Get
                Return CType(Me("Z_NR"),Integer)
            End Get
            Set
                Me("Z_NR") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ZVT() As Boolean
            Get
                Return CType(Me("ZVT"),Boolean)
            End Get
            Set
                Me("ZVT") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.Cynobex.My.MySettings
            Get
                Return Global.Cynobex.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
