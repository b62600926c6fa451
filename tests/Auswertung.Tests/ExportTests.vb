Imports ClosedXML.Excel

''' <summary>
''' Exportieren after Berechnen (Stadt Beispielhausen, Heubeck2018G, 2026 to 2028) into .xlsx files.
''' </summary>
Public Class ExportTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance per test, so each test gets its own window and a new file name in
    ''' the temp folder.
    ''' </summary>
    Private ReadOnly f As frmBestand = Starten("Heubeck2018G", True, True, True)
    Private ReadOnly datei As String = IO.Path.Combine(IO.Path.GetTempPath(), "hpr-test", Guid.NewGuid().ToString() & ".xlsx")

    Public Sub Dispose() Implements IDisposable.Dispose
        f.Close()
        ' File.Delete does nothing when the file was never written, so tests that fail before
        ' saving still dispose.
        IO.File.Delete(datei)
    End Sub

    Private Function Exportieren(ByVal mandant As String) As List(Of String)
        CType(Feld(f, "Panel3", "cmbMandantBE"), ComboBox).SelectedItem = mandant
        Feld(f, "Panel2", "txtStartjahr").Text = "2026"
        Feld(f, "pnlMISC", "txtAnzJahre").Text = "2"
        Assert.Empty(Meldungen(Sub() CType(Feld(f, "Panel4", "btnOK"), Button).PerformClick()))
        ' Calculates first, which must raise no message, then clicks Export. Meldungen answers the
        ' save dialog with datei.
        Return Meldungen(Sub() CType(Feld(f, "Panel4", "btnExport"), Button).PerformClick(), datei)
    End Function

    <Fact>
    Public Sub Exportieren_schreibtNeueMappe()
        Assert.Empty(Exportieren("Stadt Beispielhausen"))

        ' The chosen path is kept in the settings.
        Assert.Equal(datei, Global.Auswertung.My.MySettings.Default.BestandsEntwicklungDatei)
        Using mappe As New XLWorkbook(datei)
            Dim blatt As IXLWorksheet = mappe.Worksheet("Tabelle1")
            ' Grid column c lands in sheet column B + c, with the year headers in row 3.
            Assert.Equal({"2026", "2027", "2028"}, {blatt.Cell("C3").GetString(), blatt.Cell("D3").GetString(), blatt.Cell("E3").GetString()})
            ' Grid row r lands in sheet row 4 + r: B4 holds age 115, and B119 further down holds
            ' age 0.
            Assert.Equal({115.0, 0}, {blatt.Cell("B4").GetDouble(), blatt.Cell("C4").GetDouble()})
            ' Alter 66 in row 4 + 115 - 66.
            Assert.Equal({66.0, 1, 0}, {blatt.Cell("B53").GetDouble(), blatt.Cell("C53").GetDouble(), blatt.Cell("D53").GetDouble()})
            ' D52 is age 67 in 2027: the man's 0.931.
            Assert.Equal(0.93, Math.Round(blatt.Cell("D52").GetDouble(), 2))
            Assert.Equal(0.0, blatt.Cell("B119").GetDouble())
            Dim hinweis As IXLCell = blatt.Cell("B120")
            ' The note follows in B120, right after age 0, in Tahoma 8.
            Assert.StartsWith("Berechnet unter Verwendung der (c) Richttafeln 2018 G", hinweis.GetString())
            Assert.Equal({"Tahoma", "8"}, {hinweis.Style.Font.FontName, CStr(hinweis.Style.Font.FontSize)})
        End Using
    End Sub

    <Fact>
    Public Sub Exportieren_inVorhandeneMappe()
        Assert.Empty(Exportieren("Stadt Beispielhausen"))
        Using mappe As New XLWorkbook(datei)
            mappe.Worksheet("Tabelle1").Cell("A1").Value = "Bestand"
            mappe.AddWorksheet("Daten").SetTabActive()
            mappe.Save()
        End Using

        ' The second run overwrites the cells of Tabelle1. C53 held 1 from the first run and now
        ' holds 0, while A1, outside the grid, keeps its text.
        Assert.Empty(Exportieren("Zweckverband Nord"))
        Using mappe As New XLWorkbook(datei)
            Dim blatt As IXLWorksheet = mappe.Worksheet("Tabelle1")
            Assert.Equal("Bestand", blatt.Cell("A1").GetString())
            ' Frau 1950, Alter 76 in row 43; Mann 1960 (Alter 66) is not in this run.
            Assert.Equal({1.0, 0}, {blatt.Cell("C43").GetDouble(), blatt.Cell("C53").GetDouble()})
            ' The active sheet is not Tabelle1 and stays empty.
            Assert.Empty(mappe.Worksheet("Daten").CellsUsed())
        End Using
    End Sub

    <Fact>
    Public Sub Exportieren_gesperrteDateiMeldetFehler()
        Assert.Empty(Exportieren("Stadt Beispielhausen"))
        Dim vorher As Byte() = IO.File.ReadAllBytes(datei)
        ' A read handle that shares only reading makes the save fail. The test expects one message
        ' naming the file, and the bytes on disk unchanged.
        Using sperre As New IO.FileStream(datei, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            Assert.StartsWith("Fehler beim Speichern der Datei '" & datei & "': ", Assert.Single(Exportieren("Zweckverband Nord")))
        End Using
        Assert.Equal(vorher, IO.File.ReadAllBytes(datei))
    End Sub

    <Fact>
    Public Sub Exportieren_ohneStartjahrMeldetFehler()
        Assert.Empty(Exportieren("Stadt Beispielhausen"))
        Feld(f, "Panel2", "txtStartjahr").Text = ""
        ' Without a start year, Export shows exactly one message and leaves the window enabled.
        Assert.Single(Meldungen(Sub() CType(Feld(f, "Panel4", "btnExport"), Button).PerformClick(), datei))
        Assert.True(f.Enabled)
    End Sub

    <Fact>
    Public Sub Exportieren_ohneTabelle1()
        Using mappe As New XLWorkbook
            mappe.AddWorksheet("Daten").Cell("A1").Value = "unverändert"
            mappe.SaveAs(datei)
        End Using
        Dim vorher As Byte() = IO.File.ReadAllBytes(datei)

        ' A workbook without Tabelle1 is refused with a message and is not rewritten.
        Assert.Equal({"Keine Tabelle1 in der gewählten Arbeitsmappe gefunden!"}, Exportieren("Stadt Beispielhausen"))
        Assert.Equal(vorher, IO.File.ReadAllBytes(datei))
    End Sub
End Class
