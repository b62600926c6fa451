' Projects how a member stock develops over a number of years. Each person's count is carried
' forward along age, shrinking each year by the mortality probability from the chosen table, and
' is summed into an age-by-year array. The load routine binds the form's controls to the module
' fields and fills the table list. init then fills the client list. The OK handler reads persons,
' optional yearly entrants and the correction factor, and calls addierePerson for each one;
' addierePerson first calls ladeRichttafel to fill the shared cache, then reads from it. Results
' live in the module-level table array, which is shown in the grid and later written out by the
' export handler.
Imports System.IO

Module BestandsEntwicklung

    ''' <summary>
    ''' Read by addierePerson with keys rebuilt the same way ladeRichttafel built them. VB
    ''' Collection keys ignore case, and the lookups rely on that when they take a lower-case sex
    ''' letter.
    ''' </summary>
    Private richttafelCache As New Collection

    Private WithEvents cmbMandant As ComboBox
    ''' <summary>
    ''' Row r holds age 115 - r (ages 0..115). Column 0 holds the age label and column c the year
    ''' startJahr + c - 1. Cells are strings; the array is rebuilt by ReDim on each OK click and the
    ''' same array is exported.
    ''' </summary>
    Private table(,) As String 'für DataGridView

    ''' <summary>
    ''' Keyed "id" &amp; mid with the client name as value. btnOK_Click uses the key to drop persons
    ''' of unknown clients and the value to filter by the chosen client.
    ''' </summary>
    Private mandanten As Collection
    ''' <summary>
    ''' Set in init and again by ladeRichttafel, from the generation table in use.
    ''' </summary>
    Private maxGebJahrHPRHN As Integer = 2015


    Private txtAnzJahre As TextBox
    Private WithEvents txtStartjahr As TextBox
    Private WithEvents txtKorrFaktor As TextBox

    Private WithEvents txtZugangAnzM As TextBox
    Private WithEvents txtZugangAlterM As TextBox

    Private WithEvents txtZugangAnzw As TextBox
    Private WithEvents txtZugangAlterw As TextBox

    Private WithEvents btnExport As Button
    Private WithEvents btnOK As Button
    Private WithEvents cmbRichttafel As ComboBox

    Private WithEvents grdBestandsHoch As DataGridView



    ''' <summary>
    ''' Needs MitgliederEntwicklung_Load to have run first, since cmbMandant is only assigned there.
    ''' The leading empty item means no client filter in btnOK_Click.
    ''' </summary>
    Friend Sub init(colMandanten As Collection)
        cmbMandant.Items.Clear()
        cmbMandant.Items.Add("")
        For i = 1 To colMandanten.Count
            cmbMandant.Items.Add(colMandanten(i))
        Next i
        mandanten = colMandanten
        ' A table name not listed leaves maxGebJahrHPRHN at its previous value; ladeRichttafel
        ' sets it again anyway for the two generation tables.
        Select Case cmbRichttafel.Text
            Case "Heubeck2018G"
                maxGebJahrHPRHN = 2050
            Case "Heubeck2005G"
                maxGebJahrHPRHN = 2015
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Each control is looked up by name inside its panel, so a renamed control leaves its field
    ''' Nothing. Assigning the WithEvents fields is what attaches the Handles clauses below, so no
    ''' button or validation handler fires before this runs.
    ''' </summary>
    Friend Sub MitgliederEntwicklung_Load(formular As frmBestand)
        Dim col As Collection = indivRichttafeln.getIndivRichttafeln()
        Dim cEnumerator As IEnumerator = col.GetEnumerator()


        cmbMandant = formular.Controls("Panel3").Controls("cmbMandantBE")
        txtStartjahr = formular.Controls("Panel2").Controls("txtStartjahr")
        txtKorrFaktor = formular.Controls("Panel2").Controls("txtKorrFaktor")

        txtZugangAnzM = formular.Controls("Panel1").Controls("txtZugangAnzM")
        txtZugangAlterM = formular.Controls("Panel1").Controls("txtZugangAlterM")

        txtZugangAnzw = formular.Controls("Panel5").Controls("txtZugangAnzw")
        txtZugangAlterw = formular.Controls("Panel5").Controls("txtZugangAlterw")

        btnExport = formular.Controls("Panel4").Controls("btnExport")
        btnOK = formular.Controls("Panel4").Controls("btnOK")

        cmbRichttafel = formular.Controls("Panel3").Controls("cmbRichttafel")
        grdBestandsHoch = frmBestand.grdBestandsHoch

        txtAnzJahre = formular.Controls("pnlMISC").Controls("txtAnzJahre")

        txtStartjahr.Text = Year(Now)
        btnExport.Enabled = False

        ' Only licensed tables are offered. The demo condition groups as (none of the three
        ' licensed) Or debug mode, because And binds tighter than Or.
        If GlobalVars.globRT2018G Then cmbRichttafel.Items.Add("Heubeck2018G")
        If GlobalVars.globRT2005G Then cmbRichttafel.Items.Add("Heubeck2005G")
        If GlobalVars.globRT98Tafel Then cmbRichttafel.Items.Add("Heubeck1998")
        If Not GlobalVars.globRT98Tafel And Not GlobalVars.globRT2005G And Not GlobalVars.globRT2018G Or GlobalVars.isDebugMode Then
            cmbRichttafel.Items.Add("DemoRichttafel")
        End If
        ' Individually defined tables follow; ladeRichttafel reaches them through its Case Else
        ' and reads them over hpr5db2Conn.
        While cEnumerator.MoveNext
            Dim objVal As String = cEnumerator.Current
            cmbRichttafel.Items.Add(objVal)
        End While

        cmbRichttafel.Text = PrConst.defaultRichttafel
        If cmbRichttafel.Text = "" Then
            cmbRichttafel.Text = PrConst.defaultRichttafel
        End If

    End Sub


    ''' <summary>
    ''' Loads the selected table once into the module-wide richttafelCache, which keeps its contents
    ''' between runs. Generation tables are stored as one 116-value array per sex and capped birth
    ''' year. Period tables are stored as one entry per sex and age, plus an empty marker entry
    ''' under the table name meaning "already loaded". Collection.Add throws on a duplicate key, so
    ''' each Contains check must come before loading.
    ''' </summary>
    Private Sub ladeRichttafel(gebDat As Date, geschlecht As String)



        Dim richttafelJahr As Integer
        Dim jahrestabelle As clsMultiDS
        Dim schluessel As String
        Dim richttafel As String
        Dim richttafelWert As Single()

        ' A fresh array on every call, since the cache keeps the array itself under its key;
        ' indexes 0..115 are ages.
        richttafelWert = New Single(115) {}
        richttafel = cmbRichttafel.Text

        ' The comparison is done in lower case, so a selection differing only in case still picks
        ' its branch; the demo table answers to two names.
        Select Case richttafel.ToLower
            Case "Heubeck2018G".ToLower
                maxGebJahrHPRHN = 2050
                ' Birth years beyond the last generation are capped: a newcomer born 2060 uses the
                ' 2050 generation here.
                If Year(gebDat) > maxGebJahrHPRHN Then
                    richttafelJahr = maxGebJahrHPRHN
                Else
                    richttafelJahr = gebDat.Year
                End If

                If geschlecht = "männlich" Then
                    ' The key doubles as the database table name: a man born 1970 reads table
                    ' 2018M1970 and is cached under 2018M1970 plus the selected name.
                    schluessel = "2018M" & richttafelJahr
                Else
                    schluessel = "2018W" & richttafelJahr
                End If
                If richttafelCache.Contains(schluessel & richttafel) = True Then Exit Sub
                jahrestabelle = New clsMultiDS("Select fldqsg,fldqsr,flds from " & schluessel & " order by flds",
                                            schluessel, hprhnConn, False, ,
                                            True)
                For Each datarow As DataRow In jahrestabelle.get_DataTable(schluessel).Rows
                    ' Ages below 75 take column fldqsg and ages from 75 on take fldqsr, both into
                    ' the same age-indexed slot.
                    If datarow("flds") < 75 Then
                        richttafelWert(datarow("flds")) = datarow("fldqsg")
                    Else
                        richttafelWert(datarow("flds")) = datarow("fldqsr")
                    End If
                Next datarow
                richttafelCache.Add(richttafelWert, schluessel & richttafel)
            Case "Heubeck2005G".ToLower
                maxGebJahrHPRHN = 2015
                If Year(gebDat) > maxGebJahrHPRHN Then
                    richttafelJahr = maxGebJahrHPRHN
                Else
                    richttafelJahr = gebDat.Year
                End If

                If geschlecht = "männlich" Then
                    schluessel = "M" & richttafelJahr
                Else
                    schluessel = "W" & richttafelJahr
                End If
                If richttafelCache.Contains(schluessel & richttafel) = True Then Exit Sub
                jahrestabelle = New clsMultiDS("Select fldqsgr,flds from " & schluessel & " order by flds",
                                            schluessel, hprhnConn, False, ,
                                            True)
                For Each datarow As DataRow In jahrestabelle.get_DataTable(schluessel).Rows
                    richttafelWert(datarow("flds")) = datarow("fldqsgr")
                Next datarow
                richttafelCache.Add(richttafelWert, schluessel & richttafel)

            Case "Heubeck1998".ToLower
                If richttafelCache.Contains("Heubeck1998") = True Then Exit Sub
                jahrestabelle = New clsMultiDS("Select Jahr,qyg,qxg from Heubeck1998",
                                            "Heubeck1998", hprhnConn, False, ,
                                            True)
                For Each datarow As DataRow In jahrestabelle.get_DataTable("Heubeck1998").Rows
                    ' One scalar per sex and age; the Jahr value serves as the age part of the
                    ' key, matching the CStr(i) lookups in addierePerson.
                    richttafelCache.Add(datarow("qyg"), "W1998" & datarow("Jahr"))
                    richttafelCache.Add(datarow("qxg"), "M1998" & datarow("Jahr"))
                Next datarow
                ' The marker goes in after all rows; the Contains check at the top of this branch
                ' tests only the marker.
                richttafelCache.Add("", "Heubeck1998")

            Case "Demosterbetafel".ToLower, "Demorichttafel".ToLower
                If richttafelCache.Contains("DemoRichttafel") = True Then Exit Sub
                jahrestabelle = New clsMultiDS("Select Jahr,qyg,qxg from DemoRichttafel",
                                            "DemoRichttafel", hprhnConn, False, ,
                                            True)
                For Each datarow As DataRow In jahrestabelle.get_DataTable("DemoRichttafel").Rows
                    richttafelCache.Add(datarow("qyg"), "WDR" & datarow("Jahr"))
                    richttafelCache.Add(datarow("qxg"), "MDR" & datarow("Jahr"))
                Next datarow
                richttafelCache.Add("", "DemoRichttafel")
            Case Else
                If richttafelCache.Contains(richttafel) = True Then Exit Sub
                ' The selected text is used both as the table name in the query and as part of
                ' every cache key.
                jahrestabelle = New clsMultiDS("Select Jahr,qyg,qxg from " & richttafel,
                                               richttafel, hpr5db2Conn, False, ,
                                               True)
                For Each datarow As DataRow In jahrestabelle.get_DataTable(richttafel).Rows
                    richttafelCache.Add(datarow("qyg"), "W" & richttafel & datarow("Jahr"))
                    richttafelCache.Add(datarow("qxg"), "M" & richttafel & datarow("Jahr"))
                Next datarow
                richttafelCache.Add("", richttafel)

        End Select
    End Sub

    ''' <summary>
    ''' Reads and checks the inputs, checks the license, zeroes the array, adds existing persons and
    ''' then yearly entrants, and writes the age labels. It then rebuilds the grid, rounds, displays
    ''' and totals. After the form is disabled, the Finally closes both table connections and
    ''' re-enables the form, also after the early Exit Sub returns.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click


        Dim dataTable As DataTable

        Dim dataRow As DataRow
        Dim col As Integer

        Dim mandant As String
        Dim geburtsDatum As Date
        Dim geschlecht As String
        Dim jahr As Integer
        Dim korrFaktor As Single
        Dim personen As clsMultiDS
        Dim startJahr As Integer
        Dim menge As Single

        Dim anzJahre As Integer

        ' An empty or non-numeric year count falls back to 30, which gives 31 year columns.
        If IsNumeric(txtAnzJahre.Text) Then
            anzJahre = CInt(txtAnzJahre.Text)
        Else
            anzJahre = 30 'Standard

        End If

        ' Second dimension: column 0 for ages plus anzJahre + 1 year columns; 30 gives columns
        ' 0..31.
        ReDim table(115, anzJahre + 1)

        Try


            ' A non-numeric start year throws here before the form is disabled, so only the outer
            ' catch reports it.
            startJahr = CInt(txtStartjahr.Text.Trim)
            globfrmBestand.Enabled = False
            Try
                Cursor.Current = Cursors.WaitCursor

                ' Same license gate as the table list; leaving here still runs the Finally.
                Select Case cmbRichttafel.Text
                    Case "Heubeck2018G"
                        If Not globRT2018G Then
                            show_msg("Ihre Lizenz reicht für Heubeck2018 G nicht aus.", , , MsgBoxStyle.Exclamation)
                            Exit Sub
                        End If
                    Case "Heubeck2005G"
                        If Not globRT2005G Then
                            show_msg("Ihre Lizenz reicht für Heubeck2005 G nicht aus.", , , MsgBoxStyle.Exclamation)
                            Exit Sub
                        End If
                    Case "Heubeck1998"
                        If Not globRT98Tafel Then
                            show_msg("Ihre Lizenz reicht für Heubeck 1998 nicht aus.", , , MsgBoxStyle.Exclamation)
                            Exit Sub
                        End If
                End Select


                'Initialisierung des Arrays
                For col = 1 To anzJahre
                    For i = 0 To 115
                        table(i, col) = "0,00"
                    Next i
                Next col

                ' All persons are read; the client filter is applied below in memory.
                personen = New clsMultiDS("Select mid,GebDat,Geschlecht from Person",
                                          "Person", hpr5Conn, False, ,
                                          True)
                dataTable = personen.get_DataTable("Person")

                col = 1
                If cmbMandant.Text.Length > 0 Then
                    mandant = cmbMandant.Text
                Else
                    mandant = ""
                End If
                ' The input is a percentage: 10 gives 1.10, so every death probability is scaled
                ' by 1.1. -100 gives 0 and is rejected below, as is anything lower. Blank means 1,
                ' and non-numeric text throws in CDbl and reaches the inner catch.
                If txtKorrFaktor.Text.Trim.Length > 0 Then
                    korrFaktor = 1 + (CDbl(txtKorrFaktor.Text) / 100)
                Else
                    korrFaktor = 1
                End If

                If korrFaktor <= 0 Then

                    show_msg("Bei einem Korr. Faktor von -100% ist die Sterbewahrscheinlichkeit genau 0. Deshalb darf der Korr.Faktor nicht kleiner werden.", , , MsgBoxStyle.Exclamation)


                    Exit Sub
                End If
                For Each dataRow In dataTable.Rows
                    ' Persons whose client id is missing from mandanten are skipped even without a
                    ' filter. With a client selected, only those whose client name equals the
                    ' combo text count.
                    If mandanten.Contains("id" & dataRow("mid")) = True Then
                        If mandant.Length = 0 Or mandanten("id" & dataRow("mid")) = mandant Then

                            ' Concatenating with "" turns a DBNull birth date into text that
                            ' IsDate rejects, so such rows are skipped.
                            If IsDate("" & dataRow("GebDat")) Then

                                geburtsDatum = dataRow("GebDat")
                                geschlecht = dataRow("Geschlecht")

                                ' Existing persons use entry age 0 and weight 1, so they count
                                ' from the start year onward.
                                addierePerson(geburtsDatum, geschlecht, startJahr, korrFaktor, 0, 1, anzJahre)
                            End If
                        End If
                    End If
                Next dataRow
                ' Entrants are added only when the count is numeric, and then the age must be
                ' numeric too.
                If IsNumeric(txtZugangAnzM.Text) Then
                    If Not IsNumeric(txtZugangAlterM.Text) Then
                        show_msg("Geben Sie ein Alter des Zugangs ein.", txtZugangAlterM, , MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                    ' One cohort per year, with its birth year chosen so it reaches the entry age
                    ' in that year. Start 2024, age 25, jahr 2026 gives birth year 2001 and age 23
                    ' in 2024. addierePerson then skips columns 1 and 2 and adds the count at age
                    ' 25 in column 3, year 2026.
                    For jahr = startJahr To startJahr + anzJahre + 1
                        geburtsDatum = CDate("01.01." & CInt(jahr - txtZugangAlterM.Text))
                        geschlecht = "männlich"
                        addierePerson(geburtsDatum, geschlecht, startJahr, korrFaktor, txtZugangAlterM.Text, txtZugangAnzM.Text, anzJahre)
                    Next jahr
                End If
                If IsNumeric(txtZugangAnzw.Text) Then
                    If Not IsNumeric(txtZugangAlterw.Text) Then
                        show_msg("Geben Sie ein Alter des Zugangs ein.", txtZugangAlterw, , MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                    For jahr = startJahr To startJahr + anzJahre + 1
                        geburtsDatum = CDate("01.01." & CInt(jahr - txtZugangAlterw.Text))
                        geschlecht = "weiblich"
                        addierePerson(geburtsDatum, geschlecht, startJahr, korrFaktor, txtZugangAlterw.Text, txtZugangAnzw.Text, anzJahre)
                    Next jahr
                End If
                ' Age labels run from 115 at row 0 down to 0 at row 115.
                For i = 0 To 115
                    table(i, 0) = CStr(115 - i)
                Next i


                grdBestandsHoch.Columns.Clear()

                grdBestandsHoch.Columns.Add("Alter", "Alter")
                grdBestandsHoch.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
                grdBestandsHoch.Columns(0).Width = 34

                ' Headers are the years startJahr to startJahr + anzJahre, one per table column
                ' 1..anzJahre+1.
                For i = startJahr To anzJahre + startJahr


                    col = grdBestandsHoch.Columns.Add("Jahr" & i, i)

                    grdBestandsHoch.Columns(col).SortMode = DataGridViewColumnSortMode.NotSortable
                    grdBestandsHoch.Columns(col).Width = 42

                Next i

                grdBestandsHoch.Columns.Item(1).Width = 34

                ' 118 rows: 0..115 for the ages, 116 left empty, 117 for the yearly totals.
                grdBestandsHoch.Rows.Add(118)

                ' The processed values are stored back into table, so the totals and the export
                ' use them too.
                For col = 0 To anzJahre + 1
                    For i = 0 To 115
                        table(i, col) = runden(table(i, col), 2)


                    Next i
                Next col
                For col = 0 To anzJahre + 1
                    For i = 0 To 115
                        ' Negative values are shown as 0,00 in the grid only; table keeps them.
                        If table(i, col) < 0 Then
                            grdBestandsHoch.Rows(i).Cells(col).Value = "0,00"
                        Else
                            grdBestandsHoch.Rows(i).Cells(col).Value = table(i, col)
                        End If
                    Next i

                Next col
                ' Totals run over every year column, so an empty stock still shows a zero total
                ' row.
                For col = 1 To anzJahre + 1  ' bei einem Bestand von 0 Personen muss der Bestand dennoch angezeigt werden

                    menge = 0
                    For i = 115 To 0 Step -1
                        menge = menge + table(i, col)
                    Next i

                    grdBestandsHoch.Rows(117).Cells(col).Value = runden(menge, 2)
                Next col

                btnExport.Enabled = True

            Catch ex As Exception

                ' handle Error

                show_msg(ex.Message, , , MsgBoxStyle.Exclamation)
            Finally
                ' Both table connections are closed whether the run ended normally, by error or by
                ' an early Exit Sub.
                If Not hprhnConn.isClosed Then
                    hprhnConn.CloseConn()
                End If
                If Not hpr5db2Conn.isClosed Then
                    hpr5db2Conn.CloseConn()
                End If

                Cursor.Current = Cursors.Default
                globfrmBestand.Enabled = True
            End Try
            grdBestandsHoch.EndEdit()
        Catch e2 As Exception
            MsgBox("Fehler in Zeile 362: " & e2.Message & vbNewLine & e2.StackTrace, MsgBoxStyle.Information, "QUALELIO Pensionsrückstellung Bestandshochrechnung")


        End Try
    End Sub

    ''' <summary>
    ''' Carries one person or entrant cohort forward: column 1 is the start year, and each further
    ''' column adds a year and one year of age. Below zugangsalter nothing is added and wert is not
    ''' reduced. From then on, the current wert is added to that age's row and then multiplied by 1
    ''' - q(age) * korrFaktor for the next year. With wert 1, q 0.02 and korrFaktor 1.1, the next
    ''' column gets 0.978.
    ''' </summary>
    Private Sub addierePerson(gebDat As Date,
                              geschlecht As String,
                              StichJahr As Integer,
                              korrFaktor As Single,
                              zugangsalter As Integer,
                              wert As Single,
                              anzJahre As Integer)
        ladeRichttafel(gebDat, geschlecht)
        ' Age reached in the start year, from birth years only. For future entrants it can be
        ' negative; those ages fall below zugangsalter and are skipped.
        Dim alterJahresende = StichJahr - gebDat.Year
        Dim spalte As Integer = 1

        For i = alterJahresende To 115

            ' Ends after the last year column or at age 115, whichever comes first.
            If spalte > anzJahre + 1 Then
                Exit For

            End If

            If i >= zugangsalter Then
                ' Row 115 - i matches the age labels written in btnOK_Click; the string cell is
                ' converted to a number for the sum and back.
                table(115 - i, spalte) = table(115 - i, spalte) + wert
                Dim richttafelJahr As Integer

                Select Case cmbRichttafel.Text.ToLower
                    Case "Heubeck2018G".ToLower
                        richttafelJahr = gebDat.Year
                        If richttafelJahr > maxGebJahrHPRHN Then
                            richttafelJahr = maxGebJahrHPRHN
                        End If

                        Try
                            ' The key is rebuilt as in ladeRichttafel. The first letter of
                            ' geschlecht is lower case, but Collection keys ignore case, so "m"
                            ' finds "2018M". A failed lookup is swallowed and leaves wert
                            ' unchanged for that year.
                            wert = wert * (1 - richttafelCache("2018" + geschlecht.Substring(0, 1) & richttafelJahr & cmbRichttafel.Text)(i) * korrFaktor)
                        Catch e As Exception

                        End Try
                    Case "Heubeck2005G".ToLower
                        richttafelJahr = gebDat.Year
                        If richttafelJahr > maxGebJahrHPRHN Then
                            richttafelJahr = maxGebJahrHPRHN
                        End If
                        Try

                            wert = wert * (1 - richttafelCache(geschlecht.Substring(0, 1) & richttafelJahr & cmbRichttafel.Text)(i) * korrFaktor)

                        Catch e As Exception

                        End Try

                    Case "Heubeck1998".ToLower
                        If geschlecht = "männlich" Then
                            ' Period tables are indexed by age alone, so the birth year plays no
                            ' part. A missing age key throws and ends the run through the caller's
                            ' catch.
                            wert = wert * (1 - richttafelCache("M1998" & CStr(i)) * korrFaktor)
                        Else
                            wert = wert * (1 - richttafelCache("W1998" & CStr(i)) * korrFaktor)
                        End If

                    Case "Demosterbetafel".ToLower, "Demorichttafel".ToLower
                        If geschlecht = "männlich" Then
                            wert = wert * (1 - richttafelCache("MDR" & CStr(i)) * korrFaktor)
                        Else
                            wert = wert * (1 - richttafelCache("WDR" & CStr(i)) * korrFaktor)
                        End If
                    Case Else
                        If geschlecht = "männlich" Then
                            wert = wert * (1 - richttafelCache("M" & cmbRichttafel.Text & CStr(i)) * korrFaktor)
                        Else
                            wert = wert * (1 - richttafelCache("W" & cmbRichttafel.Text & CStr(i)) * korrFaktor)
                        End If
                End Select

            End If


            spalte = 1 + spalte
        Next i

    End Sub

    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Dim col As Integer

        Dim startJahr As Integer
        Dim anzJahre As Integer
        'Setzen der Spaltenköpfe grdBestandsHoch
        Dim columnHeadings As String()
        Dim msg As String
        Dim xlsName As String
        ' The grid has one age column plus anzJahre + 1 year columns, so this recovers anzJahre;
        ' heading 0 stays unset for the age column.
        anzJahre = grdBestandsHoch.ColumnCount - 2
        ReDim columnHeadings(anzJahre + 1)

        msg = ""


        xlsName = ""


        If xlsName.Length = 0 Then
            Dim fileDialog As New OpenFileDialog
            Try
                ' The stored path suggests the start folder; any failure deriving it is ignored,
                ' and the dialog opens at its default folder.
                If My.Settings.BestandsEntwicklungDatei.IndexOf("\") <> 0 Then
                    fileDialog.InitialDirectory = Path.GetDirectoryName(My.Settings.BestandsEntwicklungDatei)
                End If
            Catch ex As Exception

            End Try
            fileDialog.FileName = My.Settings.BestandsEntwicklungDatei
            fileDialog.CheckPathExists = True
            fileDialog.Filter = "MS Excel |*.xls;*.xlsx;*.xlsm"
            fileDialog.CheckFileExists = False  'Kann sein,dass die Bestandstabelle bereits vorhanden ist
            If fileDialog.ShowDialog() = DialogResult.Cancel Then Exit Sub
            ' The chosen path is remembered in the settings as the next starting value.
            My.Settings.BestandsEntwicklungDatei = fileDialog.FileName
            xlsName = fileDialog.FileName
            fileDialog = Nothing
        End If
        Try
            Cursor.Current = Cursors.WaitCursor
            globfrmBestand.Enabled = False
            btnExport.Enabled = False
            btnOK.Enabled = False

            ' Headings are rebuilt from the current start-year text, so they match the grid only
            ' if that box is unchanged since the last OK click.
            startJahr = CInt(txtStartjahr.Text.Trim)
            For col = 0 To anzJahre
                columnHeadings(col + 1) = CStr(startJahr + col)
            Next col

            ' Custom and demo tables match no case, so msg stays empty and no note is passed.
            Select Case cmbRichttafel.Text.ToUpper
                Case "Heubeck2018G".ToUpper
                    If Not globRT2018G Then
                        show_msg("Ihre Lizenz reicht für die Richttafel Heubeck2018 G nicht aus.", , , MsgBoxStyle.Exclamation)
                        Exit Sub
                    Else
                        msg = "Berechnet unter Verwendung der (c) Richttafeln 2018 G von Klaus Heubeck - Lizenz Heubeck Richttafeln-GmbH, Köln"
                    End If
                Case "Heubeck2005G".ToUpper
                    If Not globRT2005G Then
                        show_msg("Ihre Lizenz reicht für die Richttafel Heubeck2005 G nicht aus.", , , MsgBoxStyle.Exclamation)
                        Exit Sub
                    Else
                        msg = "Berechnet unter Verwendung der (c) Richttafeln 2005 G von Klaus Heubeck - Lizenz Heubeck Richttafeln-GmbH, Köln"
                    End If
                Case "Heubeck1998".ToUpper
                    If Not globRT98Tafel Then
                        show_msg("Ihre Lizenz reicht für die Richttafel Heubeck 1998 nicht aus.", , , MsgBoxStyle.Exclamation)
                        Exit Sub
                    Else
                        msg = "Berechnet unter Verwendung der (c) Richttafeln 1998 von Klaus Heubeck - Lizenz Heubeck Richttafeln-GmbH, Köln"
                    End If

            End Select

            exportToExcel(xlsName, columnHeadings, table, msg)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, header)

        Finally
            ' The form and buttons are re-enabled here also after a license exit or an export
            ' error.
            globfrmBestand.Enabled = True
            btnExport.Enabled = True
            btnOK.Enabled = True

            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Clearing a non-numeric count makes btnOK_Click treat the field as no entrants instead of
    ''' asking for an age.
    ''' </summary>
    Private Sub txtZugangAnzM_Validated(sender As Object, e As EventArgs) Handles txtZugangAnzM.Validated


        If Not IsNumeric(txtZugangAnzM.Text) Then
            txtZugangAnzM.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same rule for the female entrant count.
    ''' </summary>
    Private Sub txtZugangAnzW_Validated(sender As Object, e As EventArgs) Handles txtZugangAnzw.Validated

        If Not IsNumeric(txtZugangAnzw.Text) Then
            txtZugangAnzw.Text = ""
        End If
    End Sub


End Module
