''' <summary>
''' Berechnen on the sample databases: expected values are worked out by hand from the rates of
''' stubs/beispieldaten.sql. Grid row 115 - age holds an age, column 1 the start year.
''' </summary>
Public Class BerechnenTests
    Implements IDisposable

    ''' <summary>
    ''' Starten sets this to the My.Forms default instance in each test. Dispose closes it so that
    ''' the next Starten gets a fresh window.
    ''' </summary>
    Private f As frmBestand

    Public Sub Dispose() Implements IDisposable.Dispose
        f.Close()
    End Sub

    ''' <summary>
    ''' Fills the fields, clicks OK and returns the texts of the message boxes raised, so an empty
    ''' list means no message at all. txtAnzJahre 2 gives three year columns: 2026 to 2028 by
    ''' default.
    ''' </summary>
    Private Function Berechnen(ByVal mandant As String, ByVal tafel As String, Optional ByVal startjahr As String = "2026",
                               Optional ByVal korr As String = "0", Optional ByVal anzM As String = "", Optional ByVal alterM As String = "",
                               Optional ByVal anzW As String = "", Optional ByVal alterW As String = "") As List(Of String)
        CType(Feld(f, "Panel3", "cmbMandantBE"), ComboBox).SelectedItem = mandant
        CType(Feld(f, "Panel3", "cmbRichttafel"), ComboBox).SelectedItem = tafel
        Feld(f, "Panel2", "txtStartjahr").Text = startjahr
        Feld(f, "Panel2", "txtKorrFaktor").Text = korr
        Feld(f, "pnlMISC", "txtAnzJahre").Text = "2"
        Feld(f, "Panel1", "txtZugangAnzM").Text = anzM
        Feld(f, "Panel1", "txtZugangAlterM").Text = alterM
        Feld(f, "Panel5", "txtZugangAnzW").Text = anzW
        Feld(f, "Panel5", "txtZugangAlterW").Text = alterW
        ' The click runs inside Meldungen, whose timer closes each message box. Clicked directly,
        ' a modal box would block the test.
        Return Meldungen(Sub() CType(Feld(f, "Panel4", "btnOK"), Button).PerformClick())
    End Function

    ''' <summary>
    ''' Age -2 is row 117, the yearly totals.
    ''' </summary>
    Private Function Wert(ByVal alter As Integer, ByVal spalte As Integer) As Double
        ' Rows count down from age 115 at row 0, so age 66 is row 49. Rounding to two places lets
        ' hand-worked values compare exactly.
        Return Math.Round(CDbl(f.grdBestandsHoch.Rows(115 - alter).Cells(spalte).Value), 2)
    End Function

    <Fact>
    Public Sub Berechnen_fuelltTabelleMitBestandUndSummen()
        f = Starten("Heubeck2018G", True, True, True)
        Assert.Empty(Berechnen("Stadt Beispielhausen", "Heubeck2018G"))

        ' Mann 1960 (q = (Alter + 3) / 1000), Frau 1975 (q = (Alter + 3,75) / 2000).
        Assert.Equal({"Alter", "2026", "2027", "2028"}, f.grdBestandsHoch.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))
        Assert.Equal(118, f.grdBestandsHoch.Rows.Count)
        Assert.Equal("66", f.grdBestandsHoch.Rows(115 - 66).Cells(0).Value)
        ' The man moves one row up each year: 1 at 66, then 1 - 69/1000 = 0.931 at 67, then 0.931
        ' × (1 - 70/1000) ≈ 0.866 at 68, rounded 0.93 and 0.87.
        Assert.Equal({1, 0.93, 0.87}, {Wert(66, 1), Wert(67, 2), Wert(68, 3)})
        Assert.Equal({1, 0.97, 0.95}, {Wert(51, 1), Wert(52, 2), Wert(53, 3)})
        Assert.Equal(0, Wert(67, 1))
        Assert.Equal({2, 1.9, 1.82}, {Wert(-2, 1), Wert(-2, 2), Wert(-2, 3)})
        Assert.True(Feld(f, "Panel4", "btnExport").Enabled)
    End Sub

    ''' <summary>
    ''' Frau 1950 (Zweckverband Nord), Alter 76: one branch of ladeRichttafel and addierePerson per
    ''' table. Heubeck2018G takes fldqsr from 75: q = (Alter + 2,5) / 1000.
    ''' </summary>
    <Theory>
    <InlineData("Heubeck2018G", "Heubeck2018G", 0.92, 0.85)>
    <InlineData("Heubeck2018G", "Heubeck2005G", 0.94, 0.89)>
    <InlineData("Heubeck2018G", "Heubeck1998", 0.92, 0.84)>
    <InlineData("Heubeck2018G", "Betriebstafel", 0.81, 0.65)>
    <InlineData("Demorichttafel", "DemoRichttafel", 0.96, 0.92)>
    Public Sub Berechnen_jeRichttafel(ByVal standard As String, ByVal tafel As String, ByVal jahr2 As Double, ByVal jahr3 As Double)
        Dim lizenz As Boolean = standard <> "Demorichttafel"
        f = Starten(standard, lizenz, lizenz, lizenz)
        Assert.Empty(Berechnen("Zweckverband Nord", tafel))
        ' For Heubeck2018G, 1 - 78.5/1000 = 0.9215, and times 1 - 79.5/1000 that gives about
        ' 0.848, so 0.92 and 0.85.
        Assert.Equal({1, jahr2, jahr3}, {Wert(76, 1), Wert(77, 2), Wert(78, 3)})
    End Sub

    <Fact>
    Public Sub Berechnen_nurGewaehlterMandantUndPersonenMitGeburtsdatum()
        f = Starten("Heubeck2018G", True, True, True)
        ' An empty client takes all clients: four persons with a birth date in 2026.
        Assert.Empty(Berechnen("", "Heubeck2018G"))
        Assert.Equal(4, Wert(-2, 1))
        ' Gemeinde Musterdorf: Mann 1990 (q = (Alter + 4,5) / 1000), Frau ohne Geburtsdatum.
        Assert.Empty(Berechnen("Gemeinde Musterdorf", "Heubeck2018G"))
        ' Mann 1990 is 36 in 2026: 1 - 40.5/1000 = 0.9595, and times 1 - 41.5/1000 that gives
        ' about 0.920.
        Assert.Equal({1, 0.96, 0.92}, {Wert(-2, 1), Wert(-2, 2), Wert(-2, 3)})
    End Sub

    <Fact>
    Public Sub Berechnen_mitKorrFaktor()
        f = Starten("Heubeck2018G", True, True, True)
        ' A factor of 10 raises each q by ten percent: 0.0785 × 1.1 = 0.08635 gives 0.9137, and
        ' times 1 - 0.08745 that gives about 0.834, so 0.91 and 0.83.
        Assert.Empty(Berechnen("Zweckverband Nord", "Heubeck2018G", korr:="10"))
        Assert.Equal({0.91, 0.83}, {Wert(77, 2), Wert(78, 3)})
    End Sub

    ''' <summary>
    ''' Startjahr 2080: the sample persons are older than 115. Entrants born after 2050 take the
    ''' tables of 2050: Mann q = (Alter + 7,5) / 1000, Frau q = (Alter + 7,5) / 2000. So too when
    ''' the window opened with Heubeck2005G, whose tables end at 2015.
    ''' </summary>
    <Theory>
    <InlineData("Heubeck2018G")>
    <InlineData("Heubeck2005G")>
    Public Sub Berechnen_ZugaengeAbIhremZugangsalter(ByVal standard As String)
        f = Starten(standard, True, True, True)
        ' The start year 2080 goes in as a number, and 8 men at 20 and 5 women at 30 join in every
        ' year column, not only in the first.
        Assert.Empty(Berechnen("Zweckverband Nord", "Heubeck2018G", 2080, anzM:="8", alterM:="20", anzW:="5", alterW:="30"))
        Assert.Equal({8, 0, 0}, {Wert(20, 1), Wert(21, 1), Wert(19, 1)})
        ' The 8 who join in 2027 are 21 by 2028: 8 × (1 - 27.5/1000) = 7.78. Those of 2026 reach
        ' 22 with 7.78 × (1 - 28.5/1000) ≈ 7.56.
        Assert.Equal({8, 7.78, 7.56}, {Wert(20, 3), Wert(21, 3), Wert(22, 3)})
        Assert.Equal({5, 4.91, 4.81, 0}, {Wert(30, 3), Wert(31, 3), Wert(32, 3), Wert(29, 1)})
        ' Each total adds the year's new 13 to the survivors: 13 + 7.78 + 4.91 = 25.69, then 13 +
        ' 12.69 + 12.37 = 38.06.
        Assert.Equal({13, 25.69, 38.06}, {Wert(-2, 1), Wert(-2, 2), Wert(-2, 3)})
    End Sub

    <Theory>
    <InlineData("Heubeck2005G", "0", "", "Ihre Lizenz reicht für Heubeck2005 G nicht aus.")>
    <InlineData("Heubeck2018G", "-100", "", "Bei einem Korr. Faktor von -100% ist die Sterbewahrscheinlichkeit genau 0. Deshalb darf der Korr.Faktor nicht kleiner werden.")>
    <InlineData("Heubeck2018G", "0", "3", "Geben Sie ein Alter des Zugangs ein.")>
    Public Sub Berechnen_meldetFehlerOhneErgebnis(ByVal tafel As String, ByVal korr As String, ByVal anzM As String, ByVal meldung As String)
        f = Starten("Heubeck2018G", True, True, True)
        ' Taken away after the window opened, so Heubeck2005G is still listed, but Berechnen
        ' checks the licence again and refuses it.
        globRT2005G = False
        Assert.Equal({meldung}, Berechnen("", tafel, korr:=korr, anzM:=anzM))
        Assert.False(Feld(f, "Panel4", "btnExport").Enabled)
    End Sub

    <Fact>
    Public Sub Berechnen_ohneStartjahr_FensterBleibtBedienbar()
        f = Starten("Heubeck2018G", True, True, True)
        ' An empty start year ends in a single error message. Enabled checks that this path leaves
        ' the window usable.
        Assert.StartsWith("Fehler in Zeile 362: ", Assert.Single(Berechnen("", "Heubeck2018G", "")))
        Assert.True(f.Enabled)
    End Sub

    <Fact>
    Public Sub ZugangAnzahl_nichtNumerischWirdBeimVerlassenGeleert()
        f = Starten("Heubeck2018G", True, True, True)
        Dim anzahl As Control = Feld(f, "Panel1", "txtZugangAnzM")
        anzahl.Text = "drei"
        anzahl.Focus()
        ' Moving the focus away validates the count field, which clears a text that is not a
        ' number.
        Feld(f, "Panel1", "txtZugangAlterM").Focus()
        Assert.Equal("", anzahl.Text)
    End Sub

    ''' <summary>
    ''' Each licensed table is offered, DemoRichttafel only without one, and the licence's default
    ''' table is selected.
    ''' </summary>
    <Theory>
    <InlineData("Heubeck1998", False, False, True, "Heubeck1998|Betriebstafel")>
    <InlineData("Heubeck2005G", False, True, False, "Heubeck2005G|Betriebstafel")>
    <InlineData("Demorichttafel", False, False, False, "DemoRichttafel|Betriebstafel")>
    Public Sub Richttafelliste_nachLizenz(ByVal standard As String, ByVal rt2018G As Boolean, ByVal rt2005G As Boolean, ByVal rt98 As Boolean, ByVal liste As String)
        f = Starten(standard, rt2018G, rt2005G, rt98)
        Dim richttafel = CType(Feld(f, "Panel3", "cmbRichttafel"), ComboBox)
        ' Betriebstafel closes the list in every case. The first item is the licence's default
        ' table and is the one selected.
        Assert.Equal(liste.Split("|"c), richttafel.Items.Cast(Of String))
        Assert.Equal(liste.Split("|"c)(0), richttafel.Text)
    End Sub
End Class
