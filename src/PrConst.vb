''' <summary>
''' Holds the shared constants and module-level state for pension-provision calculations: option
''' labels, default parameters for new records, a few compile-time switches and lookup tables. Most
''' members are Const strings or numbers, and a Const is substituted at each place it is used, so
''' changing one changes every use after a rebuild. The arrays, the eastern-state collection and the
''' version string stay empty until init() fills them, so init() must run before anything reads
''' them. defProjektSpez() reads the customer field, so customer must be set before it can return a
''' customer-specific default.
''' </summary>
Module PrConst

    ''' <summary>
    ''' Explicit values pin each member's integer, so adding or reordering members does not change
    ''' what an existing member converts to.
    ''' </summary>
    Friend Enum BesoldungsTabelle
        amStichtagGueltig = 0
        höchsteBekannte = 1
        konkret = 2
    End Enum

    ''' <summary>
    ''' Being plain strings, these names only match when spelling and spacing agree exactly,
    ''' including the spaces inside dav2004R.
    ''' </summary>
    Friend Const RT2018G As String = "Heubeck2018G"
    Friend Const RT2005G As String = "Heubeck2005G"
    Friend Const RT1998 As String = "Heubeck1998"
    Friend Const dav2004R As String = "DAV 2004 R"
    Friend Const RTDemo As String = "Demorichttafel"
    ''' <summary>
    ''' Stays Nothing until init() builds it from the assembly version.
    ''' </summary>
    Friend bufHPRVersion As String
    ''' <summary>
    ''' These switches are Const, so any code branching on them is fixed at compile time; flipping
    ''' one takes a rebuild and cannot be done while running.
    ''' </summary>
    Friend Const beteiligungsfaktorAlsLebenserwartung As Boolean = False
    Friend Const korrekturPUC_Invalidenanteil As Boolean = True
    Friend Const Korrektur_trend_exaktesAlter As Boolean = True
    Friend Const keinMNTelEhemAktiveVektor As Boolean = True
    Friend Const keinMNTelEhemAktiveRG As Boolean = False
    Friend Const isHpr5 As Boolean = False
    ''' <summary>
    ''' Each key string lists the characters its name describes plus the same suffix of three
    ''' control characters and the letters v, c and x; the variants differ only in whether comma,
    ''' period or minus are included, e.g. numericKeys has neither separator while decimalKeys has
    ''' both.
    ''' </summary>
    Friend Const dateKeys As String = "1234567890." & ChrW(8) & ChrW(22) & ChrW(3) & "vcx"
    Friend Const decimalKeys As String = "1234567890,." & ChrW(8) & ChrW(22) & ChrW(3) & "vcx"
    Friend Const numericKeys As String = "1234567890" & ChrW(8) & ChrW(22) & ChrW(3) & "vcx"
    Friend Const negativDecimalKeys As String = "-1234567890,." & ChrW(8) & ChrW(22) & ChrW(3) & "vcx"
    ''' <summary>
    ''' Has no initializer, so it holds Nothing until assigned; def_RUFaktor below behaves the same
    ''' way.
    ''' </summary>
    Friend defaultRichttafel As String
    Friend Const defRenteAb As Integer = 65
    ''' <summary>
    ''' Same text as AlterGenau further down.
    ''' </summary>
    Friend Const defRenteFWBAb As String = "G"
    Friend Const defWaisenEndAlter As Integer = 27
    ''' <summary>
    ''' Rates are kept as text with a comma decimal separator, e.g. "5,5"; converting them yields
    ''' 5.5 only under a culture that uses the comma, while a parse with the invariant culture does
    ''' not give 5.5.
    ''' </summary>
    Friend Const EStGRechnungsZinsVers As String = "6"
    Friend Const EStGRechnungsZinsBH As String = "5,5"
    Friend Const EStGRechnungsZinsATZ As String = "5,5"
    Friend Const defRechnungsZinsJubi As String = "5,5"
    Friend Const defBilmon As Integer = 12
    Friend Const defAnrSVProzent As Integer = 100
    Friend Const defSVAnrechEUR As Integer = 9999
    Friend Const defRenend As Integer = 115
    Friend Const defAnzZahlungen As Integer = 13
    Friend Const defHrWert As Integer = 60
    Friend Const defEmailAdresse As String = "shpr@qualelio.example"
    Friend def_RUFaktor As String
    Friend Const defAnzahlTeilwertZeilen As String = "5"
    Friend Const defBeihilfeTarif As String = "Beispieltarif"
    Friend Const vekAr As String = "Ar"
    Friend Const vekArh As String = "Arh"
    Friend Const vekIr As String = "Ir"
    Friend Const vekIrh As String = "Irh"
    Friend Const vekHr As String = "Hr"
    Friend Const vekSg As String = "Sg"
    Friend Const vekArSg As String = "ArSg"
    Friend Const vekIrSg As String = "IrSg"
    Friend Const vektorIndividuell As String = "Individuell"
    ''' <summary>
    ''' The two texts differ, so an equality test against one does not match a value holding the
    ''' other.
    ''' </summary>
    Friend Const keineDynamikAlt As String = "Keine Dynamik"
    Friend Const keineDynamik As String = "Keine"
    Friend Const steigerungArtBetr As String = "Steigerung (Betrag)"
    Friend Const steigerungArtProz As String = "Steigerung (Prozent)"
    Friend Const steigerungArtZielWert As String = "Zielwert"
    Friend Const steigerungMNtelStartDat As String = "m/n-tel ab Startdatum"
    Friend Const steigerungMNtelZugang As String = "m/n-tel ab Eintritt"
    Friend Const steigerungMNtelZusage As String = "m/n-tel ab Zusage"
    Friend Const steigerungGehalt As String = "Gehaltsabhängig (Steigerung %)"
    Friend Const steigerungBeamtenRecht As String = "Beamtenrecht"
    Friend Const steigerungMNtelbis65 As String = "m/n-tel bis 65 + Steigerung %"
    Friend Const keineBegrenzung As String = "Keine Begrenzung"
    Friend Const begrenzungAnzahl As String = "(maximale) Anzahl Steigerungen"
    Friend Const begrenzungBetrag As String = "Begrenzung auf Höchstbetrag"

    Friend Const prGeschlM As String = "männlich"
    Friend Const prGeschlW As String = "weiblich"
    Friend Const prDvFSJ As String = "Freistellungsjahr"
    Friend Const prDvAkt As String = "Aktive(r)"
    Friend Const prDvEAkt As String = "ehem. Aktive(r)"
    Friend Const prDvRent As String = "Rentner(in)"
    ''' <summary>
    ''' prdvAG and prDvAltersgeldEmpf carry identical text, so a stored value cannot tell which of
    ''' the two constants produced it.
    ''' </summary>
    Friend Const prdvAG As String = "Altersgeldempfänger"
    Friend Const prDvVersorgEmpf As String = "Versorgungsempfänger"
    Friend Const prDvDiensunf As String = "Dienstunfähig"
    Friend Const prDvWi As String = "Witwe(r)"
    Friend Const prDvWa As String = "Waise"
    Friend Const prDvWaiseLebenslang As String = "Waise (lebensl. Zahlung)"
    Friend Const prDvInvalide As String = "Invalide"
    Friend Const prDvBAZSachsen As String = "Beamte auf Zeit"
    Friend Const prDvAltersgeldEmpf As String = "Altersgeldempfänger"
    Friend Const prDvRAG As String = "ruhender Altersgeldempfänger"
    Friend Const prVrBea As String = "Beamtenversorgung"
    Friend Const prDvAW As String = "Witwenaltersgeld"
    Friend Const prDvAWA As String = "Waisenaltersgeld"
    Friend Const prDvAWB As String = "Waisenaltersgeld (lebensl.)"
    Friend Const prDvAI As String = "Invalidenaltersgeld"
    Friend Const prVrDyn As String = "Dynamik"
    Friend Const prVrKap As String = "Kapitalzusage"
    Friend Const prVrGehalt As String = "Gehaltsabhängig"
    Friend Const prFzUnb As String = "unbekannt"
    Friend Const prFzLed As String = "ledig"
    Friend Const prFzVerh As String = "verheiratet"
    Friend Const prFzverhB As String = "verh. beide im öff. Dienst"
    Friend Const prZulKeine As String = "keine"
    Friend Const prZulTech As String = "Technikerzulage"
    Friend Const prZulFeu As String = "Feuerwehrzulage"
    Friend Const prOZulFeu As String = "Feuerwehrbeamter ohne Feuerwehrzulage"
    Friend Const prZulHVB10000 As String = "HVB bis 10.000 Einw."
    Friend Const prZulHVB400000 As String = "HVB ab 400.000 Einw."
    Friend Const prZulRegionspraesident As String = "Regionspräsident(in)"
    ''' <summary>
    ''' fbgEStG equals zgEStG and fbgIndiv equals zgIndiv as text, so values from the two groups
    ''' cannot be told apart by their content alone.
    ''' </summary>
    Friend Const fbgEStG As String = "EStG"
    Friend Const fbgIndiv As String = "individuell"
    Friend Const fbgEintritt As String = "Eintritt"
    Friend Const fbgZusage As String = "Zusage"
    ''' <summary>
    ''' Created and filled by init(); its items are empty strings, so only the keys, which are state
    ''' names, carry information, and VB Collection keys compare case-insensitively.
    ''' </summary>
    Friend bundesLandOst As Collection
    Friend Const rDynJEnde As String = "Jahresende"
    Friend Const rDynVerteil As String = "gleichmäßig"
    Friend Const agVoll As String = "voll"
    Friend Const agAnteil As String = "anteilig"

    Friend Const const_vtalter As String = "vt"
    Friend Const const_genauesalter As String = "genau"
    Friend Const zgEStG As String = "EStG"
    Friend Const zgMandantEStG As String = "EStG Zinssätze"
    Friend Const zgIndiv As String = "individuell"
    Friend Const zgRG As String = "(Rechengrundlagen)"

    Friend Const AlterGenau As String = "G"
    Friend Const AlterOption As String = "O"
    Friend Const nvAlt As String = "bis 2007:BMF IV A 6 - S 2176-1/03"
    Friend Const nvNeu As String = "ab  2007:BMF IV B 2 - S 2176/07/0003"

    'liefert Default für PersonId (Insert-Vorgaben)
    Friend Function defProjektSpez() As String
        ' customer has no initializer; when it is Nothing or any value other than the one listed,
        ' Case Else yields "0", and only that one customer code yields "32".
        Select Case customer
            Case "LANNEREN"
                defProjektSpez = CStr(32)
            Case Else
                defProjektSpez = CStr(0)
        End Select
    End Function
    ''' <summary>
    ''' Defaults to the older of the two reference texts, nvAlt.
    ''' </summary>
    Friend Const defNv As String = nvAlt
    Friend Const jubiPauschal As String = "Pauschalwertverfahren"
    Friend Const jubiTWV As String = "Teilwertverfahren"
    Friend Const jubiVM As String = "Versicherungsmathematisch"
    Friend Const vorlageHGBTeilWertVerfahrenSHOW As String = "HGB Teilwertverfahren"
    Friend Const vorlageESTGSHOW As String = "EStG Teilwertverfahren"
    Friend Const vorlageHGBBilmogSHOW As String = "HGB Anwartschaftsbarwertverfahren"
    Friend Const vorlageMODTwvSHOW As String = "HGB modifiziertes Teilwertverfahren nach Engbroks"
    Friend Const vorlagehgbPUCSHOW As String = "HGB Anwartschaftsbarwertverfahren (PUC)"
    Friend Const vorlageIFRSSHOW As String = "IFRS (IAS 19) Anwartschaftsbarwertverfahren"

    Friend Const m As Integer = 0
    Friend Const w As Integer = 1

    Friend Const minGRVJahre As Integer = 5
    ''' <summary>
    ''' Evaluated once when the module is first initialized: the last day of the previous calendar
    ''' year by the system clock at that moment, and not refreshed if the program keeps running
    ''' across a year change.
    ''' </summary>
    Friend defStichtag As Date = DateSerial(Now.Year - 1, 12, 31)
    Friend Const jubiAllgemeinImmer As String = "immer verwenden"
    Friend Const jubiAllgemeinVorgabe As String = "als Vorgabe"
    Friend Const jubiAllgemeinNie As String = "nicht verwenden"
    Friend Const mindestDienstZeit As Integer = 5
    ''' <summary>
    ''' Unlike the Const switches above, these are run-time flags; all start False and can be
    ''' changed while the program runs.
    ''' </summary>
    Friend isSimulationBWTab As Boolean = False
    Friend isSimulationBWTabErweitern As Boolean = False
    Friend LANNERENVersion As Boolean = False
    Friend TORLALINVersion As Boolean = False
    Friend BRIVOFENVersion As Boolean = False
    Friend lanlalixVersion As Boolean = False
    Friend ZENLEZOVersion As Boolean = False
    Friend SelreLorVersion As Boolean = False
    Friend IxvizaVersion As Boolean = False
    Friend EVTAVIKVersion As Boolean = False
    Friend ZALTETIXVersion As Boolean = False
    Friend ValdaroVersion As Boolean = False

    Friend Const RentenTrendVSDynamik As String = "Eine Rentendynamik bei der Person hat Vorrang zum Rententrend RG"
    Friend Const RentenTrendPlusDynamik As String = "Eine Rentendynamik bei der Person wird auf den Rententrend addiert"
    Friend Const mntelDegressivAbEin As String = "Kürzung nach degressivem m/n-tel"
    Friend Const mntelDegressivAbZusage As String = "Kürzung nach degressivem m/n-tel ab Zusage"
    Friend Const mntelTORLALIN As String = "m/n-tel TORLALIN"
    Friend Const mntelDegrTORLALIN As String = "degressives m/n-tel TORLALIN"
    Friend Const mntelAbEintritt As String = "Kürzung nach m/n-tel ab Eintritt"
    Friend Const mntelAbZusage As String = "Kürzung nach m/n-tel ab Zusage"
    Friend Const mntelProgressiv As String = "progressives m/n-tel"
    Friend Const mntelProgressivAbEin As String = "progressives m/n-tel ab Eintritt"
    Friend Const mntelCSCEintritt As String = "Dienstzeitaufwand (CSC) ab Eintritt"
    Friend Const mntelCSCZusage As String = "Dienstzeitaufwand (CSC) ab Zusage"
    Friend Const mntelKeinAberProgressiv As String = "Keine m/n-tel Kürzung (progressiv)"
    Friend Const mntelBeiVlNicht As String = "Keine m/n-tel Kürzung"
    Friend Const infoTag As String = "Berechnungsdetails"
    Friend Const prognoseStTagAlle As String = "alle angegebenen Erhöhungen werden ab dem Berechnungsstichtag verwendet"
    Friend Const prognoseBekanntAb As String = "jede angegebene Erhöhung wird erst ab dem jeweiligen 'bekannt ab' verwendet"
    Friend Const prognoseStTag As String = "jede angegebene Erhöhung wird erst ab dem angegebenen Stichtag verwendet"
    Friend Const besTabHoechstBekannt As String = "höchste bekannte Besoldungstabelle"
    Friend Const besTabHoechstBekanntALT As String = "höchste bekannte Erhöhung"
    Friend Const besTabAktuellGeltende As String = "zum Stichtag gültige"
    Friend Const namePlanung As String = "Planungsbaustein.exe"
    Friend Const nameExportbaustein As String = "HPRExport.exe"
    Friend Const flKeine As String = "Keine"
    Friend Const flHeubeck As String = "nach Heubeck"
    Friend Const flLinear As String = "Linear"
    Friend fehlerBeihIR As Boolean = False
    Friend showRentnerEndalter As Boolean = False
    Friend customer As String
    ''' <summary>
    ''' The number in each declaration is the upper bound, so Tab_LBS has 8 slots, Tab_BSG 32,
    ''' monText 13 and bundesLand 18, all filled by init().
    ''' </summary>
    Friend Tab_LBS(7) As String
    Friend Tab_BSG(31) As String
    Friend monText(12) As String
    Friend bundesLand(17) As String
    Friend rentenDynFJ As Boolean = True

    ''' <summary>
    ''' Fills the version string, the file-extension provider registrations and the lookup tables,
    ''' so it must run once before any of them is read. An exception in any step is caught and shown
    ''' in a message box, and the steps after the failing one are then skipped.
    ''' </summary>
    Friend Sub init()

        Try
            ' The minor version is always written as "0", so a version Major.Minor.Build.Revision
            ' becomes Major.0.Build.Revision.
            Dim vmin As String = "0"
            Dim v As Version = My.Application.Info.Version

            ' Both non-demo branches build the same string; only a demo licence with a non-empty
            ' stufe appends the trailing "D".
            If GlobalVars.stufe.Length = 0 Then
                bufHPRVersion = v.Major & "." & vmin & "." & v.Build & "." & v.Revision
            Else
                If GlobalVars.isDemoLizenz Then
                    bufHPRVersion = v.Major & "." & vmin & "." & v.Build & "." & v.Revision & "D"
                Else
                    bufHPRVersion = v.Major & "." & vmin & "." & v.Build & "." & v.Revision
                End If
            End If

            v = Nothing

            ' Registers file extensions with provider kinds: mdb and hpr files with JET, accdb
            ' with OLEDB.
            provider.Add(providerFactory.AdoNetProvider.JET, "mdb")
            provider.Add(providerFactory.AdoNetProvider.JET, "hpr")
            provider.Add(providerFactory.AdoNetProvider.OLEDB, "accdb")

            bundesLand(0) = "Bund"
            bundesLand(1) = "Baden-Württemberg"
            bundesLand(2) = "Bayern"
            bundesLand(3) = "Berlin"
            bundesLand(4) = "Brandenburg"
            bundesLand(5) = "Bremen"
            bundesLand(6) = "Hamburg"
            bundesLand(7) = "Hessen"
            bundesLand(8) = "Mecklenburg-Vorpommern"
            bundesLand(9) = "Niedersachsen"
            bundesLand(10) = "Nordrhein-Westfalen"
            bundesLand(11) = "Rheinland-Pfalz"
            bundesLand(12) = "Saarland"
            bundesLand(13) = "Sachsen"
            ' This blank entry keeps Sachsen-Anhalt, Schleswig-Holstein and Thüringen at indices
            ' 15 to 17; removing it would shift those indices.
            bundesLand(14) = " "
            bundesLand(15) = "Sachsen-Anhalt"
            bundesLand(16) = "Schleswig-Holstein"
            bundesLand(17) = "Thüringen"

            ' Recreated on each call, so a repeated init() does not run into duplicate-key errors
            ' from Collection.Add; its keys come from bundesLand, so that array must be filled
            ' first.
            bundesLandOst = New Collection
            bundesLandOst.Add("", bundesLand(3))
            bundesLandOst.Add("", bundesLand(4))
            bundesLandOst.Add("", bundesLand(8))
            bundesLandOst.Add("", bundesLand(13))
            bundesLandOst.Add("", bundesLand(15))
            bundesLandOst.Add("", bundesLand(17))

            Tab_LBS(0) = "nicht einzuordnen"
            Tab_LBS(1) = "einfacher Dienst"
            Tab_LBS(2) = "mittlerer Dienst bis A09"
            Tab_LBS(3) = "gehobener Dienst ab A09"
            Tab_LBS(4) = "höherer Dienst"
            Tab_LBS(5) = "mittl. Dienst mit Amtszul. A09"
            Tab_LBS(6) = "geh. Dienst mit Amtszul. A13"
            Tab_LBS(7) = "geh. Dienst A09 mit Amtszul."

            ' Index 0 is blank and the grades follow in groups: 1–16 hold A01–A16, 17–27 hold
            ' B01–B11 and 28–31 hold C01–C04, so index and grade number coincide only in the A
            ' group.
            Tab_BSG(0) = " "
            Tab_BSG(1) = "A01"
            Tab_BSG(2) = "A02"
            Tab_BSG(3) = "A03"
            Tab_BSG(4) = "A04"
            Tab_BSG(5) = "A05"
            Tab_BSG(6) = "A06"
            Tab_BSG(7) = "A07"
            Tab_BSG(8) = "A08"
            Tab_BSG(9) = "A09"
            Tab_BSG(10) = "A10"
            Tab_BSG(11) = "A11"
            Tab_BSG(12) = "A12"
            Tab_BSG(13) = "A13"
            Tab_BSG(14) = "A14"
            Tab_BSG(15) = "A15"
            Tab_BSG(16) = "A16"
            Tab_BSG(17) = "B01"
            Tab_BSG(18) = "B02"
            Tab_BSG(19) = "B03"
            Tab_BSG(20) = "B04"
            Tab_BSG(21) = "B05"
            Tab_BSG(22) = "B06"
            Tab_BSG(23) = "B07"
            Tab_BSG(24) = "B08"
            Tab_BSG(25) = "B09"
            Tab_BSG(26) = "B10"
            Tab_BSG(27) = "B11"
            Tab_BSG(28) = "C01"
            Tab_BSG(29) = "C02"
            Tab_BSG(30) = "C03"
            Tab_BSG(31) = "C04"

            ' Index 0 is empty so that a month number indexes directly, e.g. monText(3) is "März".
            monText(0) = ""
            monText(1) = "Januar"
            monText(2) = "Februar"
            monText(3) = "März"
            monText(4) = "April"
            monText(5) = "Mai"
            monText(6) = "Juni"
            monText(7) = "Juli"
            monText(8) = "August"
            monText(9) = "September"
            monText(10) = "Oktober"
            monText(11) = "November"
            monText(12) = "Dezember"

        Catch ex As Exception
            MsgBox("Fehler in Zeile 240: " & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, "QUALELIO Pensionsrückstellung Bestandshochrechnung")
        End Try

    End Sub

End Module
