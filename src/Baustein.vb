''' <summary>
''' Holds the constants and shared state for the evaluation module: product IDs, registry subkeys,
''' update file names, table arrays and licence-derived globals. buildBausteinScreen sets the form
''' caption and makes sure a database path is stored in My.Settings, prompting until an .mdb or
''' .accdb file is chosen and ending the program on Cancel. readLicenceProperties decodes a licence
''' string into global feature flags and a line-per-feature summary text. It calls ausbauStufe,
''' which sets the stage and standard/civil-servant flags to fixed values whatever the licence says.
''' </summary>
Module Baustein

    Friend Const Name = "Auswertung"
    Friend globfrmBestand As frmBestand

    Friend Const productID = "PR65"
    Friend Const productID55 As String = "PR55" 'Produktnummer für HPRrestor
    Friend Const header As String = "QUALELIO Pensionsrückstellung Bestandshochrechnung"
    Friend Const productIDPL55 As String = "PL55" 'Produktnummer für HPRrestorPL
    Friend Const productLongName = "HPR Pensionsrückstellung"
    Friend Const currentUserSubKey As String = "Software\Qualelio Information GmbH\Pensionsrückstellung V.6.5\Application" 'Zweig in der Registry
    Friend Const allUserSubKey As String = ".DEFAULT\Software\Qualelio Information GmbH\Pensionsrückstellung V.6.5\Application" 'Zweig in der Registry
    Friend Const allLocalMachineKey As String = "Software\Qualelio Information GmbH\Pensionsrückstellung V.6.5\Application" 'Zweig in der Registry
    Friend privConn As clsConn

    ''' <summary>
    ''' In VB.NET the As clause applies to both names, so both are Collection; neither is created
    ''' here, so both start as Nothing.
    ''' </summary>
    Friend dav2004AVx, dav2004AVy As Collection

    Friend rgBerechnungsStichTag As Date
    Friend Const updateInfoFile As String = "Auswertung.txt" 'Infofile auf Server
    Friend Const updatePackageFile As String = "updateAuswertung.exe" 'Installationsdatei
    Friend Const updateRootPath As String = "https://updates.example/" 'Root beim Updateserver
    Friend openSystemMDB As Boolean = False
    Friend dtSysPar As DataTable
    ''' <summary>
    ''' These arrays start as one-element arrays holding 0 rather than Nothing, so code can index or
    ''' read their bounds before real table data is loaded.
    ''' </summary>
    Friend heubtab1998(,,) As Double = {{{0}}}
    Friend othertab(,,) As Single = {{{0}}}
    Friend demotab1998(,,) As Double = {{{0}}}
    Friend dav2004tab(,) As Single = {{0}}
    Friend berechtigungSpeichern As Boolean = True

    Friend Function getSysPar(ByVal s As String, ByVal d As String) As String
        getSysPar = ""
    End Function

    Friend Sub bausteinBerechtigung(ByVal s As String)
    End Sub
    ''' <summary>
    ''' The LicenceClass argument is not read; every call gives the same stage (the module Name) and
    ''' flags.
    ''' </summary>
    Friend Sub ausbauStufe(LicenceClass As lizenz)
        stufe = Name
        glob_standard = False
        glob_beamt = True
    End Sub

    ''' <summary>
    ''' The parameter shadows the form type name, so inside the With block it refers to the instance
    ''' passed in.
    ''' </summary>
    Friend Sub buildBausteinScreen(ByVal frmBestand As frmBestand)
        openSystemMDB = False
        With frmBestand
            .Text = header
        End With

        ' The dialog opens when no path is stored or Dir finds no file at the stored path. Or does
        ' not short-circuit, so Dir is evaluated in both cases.
        If My.Settings.LetzteDatenbank = "" Or Dir(My.Settings.LetzteDatenbank) = "" Then
            Dim dialog As New OpenFileDialog
            dialog.Title = "Öffnen"
            dialog.Filter = " HPR Bestand|*.mdb; *.accdb"
            dialog.CheckFileExists = True
            dialog.Multiselect = False
            ' This loop runs until a file with an accepted extension is chosen. The check
            ' lowercases the name first, so "DATA.ACCDB" passes. Cancel runs End, which stops the
            ' whole process.
            While True
                If dialog.ShowDialog = DialogResult.Cancel Then End
                If Not (dialog.FileName.ToLower.EndsWith(".mdb") Or dialog.FileName.ToLower.EndsWith(".accdb")) Then
                    show_msg("Bitte wählen Sie eine HPR Datenbank aus.", Nothing, True, MsgBoxStyle.Exclamation)
                Else
                    Exit While
                End If
            End While
            ' Once stored, later calls skip the dialog for as long as the file still exists.
            My.Settings.LetzteDatenbank = dialog.FileName
        End If
    End Sub

    Friend Sub readLicenceProperties(ByVal licence As String, Optional ByVal d As Date = Nothing)
        Dim lizenz As New lizenz
        ' The wait cursor is set before the Try, so the Finally restores it even when the Exit Sub
        ' guards below leave early.
        Cursor.Current = Cursors.WaitCursor
        Try
            ' With a Nothing or empty licence, every global keeps its earlier value.
            If licence Is Nothing Then Exit Sub
            If licence.Length = 0 Then Exit Sub
            lizenz.extract_lizinfo(licence.Trim)

            customer = lizenz.customer
            noOfLicences = lizenz.NoOfLicences
            If lizenz.isDemo Then
                isDemoLizenz = True
            Else
                isDemoLizenz = False
            End If
            ' Case-insensitive, so "TORLALIN" also matches.
            If lizenz.customer.ToLower = "torlalin" Then
                TORLALINVersion = True
            Else
                TORLALINVersion = False
            End If
            ausbauStufe(lizenz)

            ' The fallback table is overridden in the order bit 8, bit 7, bit 29, and the last set
            ' bit wins. For example, with bits 8 and 29 set, the result is "Heubeck2018G", while
            ' globRT98Tafel also stays True.
            defaultRichttafel = "Demorichttafel"

            If lizenz.PropertiesAsBool(8) Then
                globRT98Tafel = True
                defaultRichttafel = "Heubeck1998"
            Else
                globRT98Tafel = False
            End If

            If lizenz.PropertiesAsBool(7) Then
                globRT2005G = True
                defaultRichttafel = "Heubeck2005G"
            Else
                globRT2005G = False
            End If

            If lizenz.PropertiesAsBool(29) Then
                globRT2018G = True
                defaultRichttafel = "Heubeck2018G"
            Else
                globRT2018G = False
            End If

            ' This reset stops repeated calls from adding to an earlier summary.
            lizenzierteKomponenten = ""

            If lizenz.PropertiesAsBool(14) Then
                glob_haslandesabo = True
                lizenzierteKomponenten &= "Landesbesoldung: Ja" & vbCrLf
            Else
                glob_haslandesabo = False
                lizenzierteKomponenten &= "Landesbesoldung: Nein" & vbCrLf
            End If

            If lizenz.PropertiesAsBool(5) Then
                glob_beih = True
                lizenzierteKomponenten &= "Beihilfe: Ja" & vbCrLf
            Else
                glob_beih = False
                lizenzierteKomponenten &= "Beihilfe: Nein" & vbCrLf
            End If

            If lizenz.PropertiesAsBool(13) Then
                glob_atz = True
                lizenzierteKomponenten &= "Alterszeilzeit: Ja" & vbCrLf
            Else
                glob_atz = False
                lizenzierteKomponenten &= "Alterszeilzeit: Nein" & vbCrLf
            End If

            If lizenz.PropertiesAsBool(9) Then
                option_eakte = True
                lizenzierteKomponenten &= "el. Akte: Ja" & vbCrLf
            Else
                option_eakte = False
                lizenzierteKomponenten &= "el. Akte: Nein" & vbCrLf
            End If

            ' Gutachten needs both bit 10 and the e-Akte flag set just above. Bit 10 alone gives
            ' "Gutachten: Nein".
            If lizenz.PropertiesAsBool(10) And option_eakte Then
                option_gutachten = True
                lizenzierteKomponenten &= "Gutachten: Ja" & vbCrLf
            Else
                option_gutachten = False
                lizenzierteKomponenten &= "Gutachten: Nein" & vbCrLf
            End If

            If lizenz.PropertiesAsBool(11) Then
                glob_BV = True
                lizenzierteKomponenten &= "Benutzerverwaltung: Ja" & vbCrLf
            Else
                glob_BV = False
                lizenzierteKomponenten &= "Benutzerverwaltung: Nein" & vbCrLf
            End If

            If lizenz.PropertiesAsBool(4) Then
                glob_bestandsHochrechnung = True
                lizenzierteKomponenten &= "Bestandshochrechnung: Ja" & vbCrLf
            Else
                glob_bestandsHochrechnung = False
                lizenzierteKomponenten &= "Bestandshochrechnung: Nein" & vbCrLf
            End If
            If lizenz.PropertiesAsBool(12) Then
                glob_Kostenaufteilung = True
                lizenzierteKomponenten &= "Produktaufteilung: Ja" & vbCrLf
            Else
                glob_Kostenaufteilung = False
                lizenzierteKomponenten &= "Produktaufteilung: Nein" & vbCrLf
            End If
            ' Every branch appends vbCrLf, so this cuts the final two characters and the summary
            ' ends without an empty last line.
            If lizenzierteKomponenten.EndsWith(vbCrLf) Then
                lizenzierteKomponenten = lizenzierteKomponenten.Substring(0, lizenzierteKomponenten.Length - 2)
            End If
        Catch ex As Exception
            MsgBox("Fehler in Zeile 162: " & ex.Message, MsgBoxStyle.Critical, header)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub


End Module
