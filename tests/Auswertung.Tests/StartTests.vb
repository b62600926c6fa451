''' <summary>
''' Tests how the frmBestand window starts. Each test first opens it through Starten, then checks
''' its controls, the Beenden menu command, the database path globals or the custom Richttafel list.
''' xUnit calls Dispose after every test, which closes the form's default instance so the next test
''' does not start with a window already open.
''' </summary>
Public Class StartTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Global.Auswertung.My.MyProject.Forms.frmBestand.Close()
    End Sub

    <Fact>
    Public Sub Start_oeffnetDatenbankenUndFuelltListen()
        Dim f As frmBestand = Nothing
        ' f is assigned inside the lambda so the form can be checked afterwards, and the empty
        ' assertion requires that starting raises no message at all.
        Assert.Empty(Meldungen(Sub() f = Starten("Heubeck2018G", True, True, True)))

        Assert.Equal(Beispiel, f.StatusStripDatenbank.Text)
        Dim mandanten = CType(Feld(f, "Panel3", "cmbMandantBE"), ComboBox).Items.Cast(Of String)
        ' The blank first item belongs to the expected list, so both order and count must match
        ' exactly.
        Assert.Equal({"", "Gemeinde Musterdorf", "Stadt Beispielhausen", "Zweckverband Nord"}, mandanten)
        Dim richttafel = CType(Feld(f, "Panel3", "cmbRichttafel"), ComboBox)
        Assert.Equal({"Heubeck2018G", "Heubeck2005G", "Heubeck1998", "Betriebstafel"}, richttafel.Items.Cast(Of String))
        Assert.Equal("Heubeck2018G", richttafel.Text)
        ' The start year defaults to the current calendar year.
        Assert.Equal(CStr(Now.Year), Feld(f, "Panel2", "txtStartjahr").Text)
    End Sub

    <Fact>
    Public Sub ProgrammBeenden_schliesstFenster()
        Dim f As frmBestand = Starten("Heubeck2018G", True, True, True)
        Dim programm = CType(f.MainMenuStrip.Items("mnuProgramm"), ToolStripMenuItem)
        programm.DropDownItems("mnuBeenden").PerformClick()
        Assert.True(f.IsDisposed)
    End Sub

    ''' <summary>
    ''' The sample data folder holds hpr5db2.accdb and hprhn.mdb.
    ''' </summary>
    <Fact>
    Public Sub Datenbankpfade_mdbWoKeineAccdb()
        Starten("Heubeck2018G", True, True, True)
        Assert.EndsWith("\Daten\hpr5db2.accdb", DATA_MDB_RT)
        Assert.EndsWith("\Daten\hprhn.mdb", DATA_MDB_RTN)
    End Sub

    <Fact>
    Public Sub OpenSYSTEMDatabases_ohneMandantendatenbank()
        Starten("Heubeck2018G", True, True, True)
        ' Pointing DATA_MDB at a missing file drives the missing-database path; geoeffnet starts
        ' True so the False assertion proves the call changed it.
        DATA_MDB = Beispiel & ".fehlt"
        Dim geoeffnet As Boolean = True
        Assert.Equal({"Datenbank nicht vorhanden"}, Meldungen(Sub() geoeffnet = openSYSTEMDatabases()))
        Assert.False(geoeffnet)
    End Sub

    ''' <summary>
    ''' hpr5db2's Richttafeln also lists "Tafel mit Leerzeichen" and "Heubeck1998".
    ''' </summary>
    <Fact>
    Public Sub IndividuelleRichttafeln_ohneEingebauteUndNamenMitLeerzeichen()
        Starten("Heubeck2018G", True, True, True)
        ' Heubeck1998 and "Tafel mit Leerzeichen" are both in hpr5db2 but must be filtered out.
        Assert.Equal({"Betriebstafel"}, indivRichttafeln.getIndivRichttafeln().Cast(Of String))
    End Sub
End Class
