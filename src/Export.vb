''' <summary>
''' Takes a DataTable or ready-made header and cell arrays and sends them to one of three outputs: a
''' worksheet driven late-bound through Excel, a printed page sequence, or an HTML table file.
''' dtToTable fills the module-level header and table arrays, and the DataTable entry points then
''' read those shared arrays. Printing also keeps the shared row field as a cursor between page
''' events, so printDataTable resets it before printing starts.
''' </summary>
Module Export
    Dim table(,) As String
    Dim header() As String
    Dim richtTafel As String = ""
    Dim row As Integer

    Friend Sub exportToExcel(filePath As String, header() As String, table(,) As String, heubeckHinweis As String)
        ' With On Error Resume Next, a failing Excel call is skipped and execution goes on, so
        ' only the explicit Nothing checks and the Err check after saving report anything.
        On Error Resume Next
        Dim excelanwendung As Object
        Dim arbeitsmappe As Object
        Dim i1 As Integer
        Dim vorhandeneMappe As Boolean
        Dim columnoffset As Integer
        Dim lineoffset As Integer
        Dim tabelle1 As Object = Nothing
        Dim j1 As Integer
        Dim zelle As Object
        Dim startTime As Date

        ' The header goes in row 1+lineoffset = 3 and data starts in row 4; both start in column
        ' 1+columnoffset = 2. For example, table(0,0) lands in Cells(4,2).
        columnoffset = 1
        lineoffset = 2
        excelanwendung = CreateObject("Excel.Application")

        If IsNothing(excelanwendung) = True Then
            show_msg("Microsoft Excel ist nicht vorhanden", Nothing, True, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' An existing file is opened and saved in place. A missing one becomes a new workbook that
        ' is saved under filePath.
        If Dir(filePath) = "" Then
            ' dann ist diese Mappe noch NICHT geöffnet
            arbeitsmappe = excelanwendung.Workbooks.Add
            vorhandeneMappe = False
        Else
            arbeitsmappe = excelanwendung.Workbooks.Open(filePath)
            vorhandeneMappe = True
        End If


        If IsNothing(arbeitsmappe) = True Then
            MsgBox("Excel konnte nicht geöffnet werden", MsgBoxStyle.Information, Baustein.header)
            excelanwendung.Application.Quit()
            Exit Sub
        End If

        '----------------------
        startTime = Now
        ' Polls the sheet count for up to five seconds after startTime, then goes on whether or
        ' not any sheet has appeared.
        Do
            i1 = arbeitsmappe.Worksheets.Count
            If i1 > 0 Then
                Exit Do
            ElseIf Now > DateAdd(DateInterval.Second, 5, startTime) Then
                Exit Do
            End If

        Loop
        For Each blatt As Object In arbeitsmappe.Worksheets
            ' Any sheet whose name contains "Tabelle1" counts as a match, and the first match is
            ' used.
            If blatt.Name.ToString.IndexOf("Tabelle1") > -1 Then
                tabelle1 = blatt
                Exit For
            End If
        Next
        If tabelle1 Is Nothing Then
            MessageBox.Show("Keine Tabelle1 in der gewählten Arbeitsmappe gefunden!")
            arbeitsmappe.Close(False)
            excelanwendung.Application.Quit()
            Exit Sub
        End If


        '----- Spaltentitel eintragen -----
        For i1 = 0 To UBound(header)
            zelle = tabelle1.Cells(1 + lineoffset, i1 + 1 + columnoffset)
            zelle.Value = header(i1)
            zelle = Nothing


        Next

        '----- jetzt den Inhalt der TextBoxen hineinschreiben -----

        globfrmBestand.pg.Maximum = (UBound(table) + 1) * (UBound(table, 2) + 1)
        globfrmBestand.pg.Value = 0
        globfrmBestand.pg.Visible = True


        For i1 = 0 To UBound(table)
            For j1 = 0 To UBound(table, 2)
                zelle = tabelle1.Cells(i1 + 2 + lineoffset, j1 + 1 + columnoffset)
                ' Numbers are written rounded to two places, any other value (text, a date, an
                ' empty value) as it stands.
                If IsNumeric(table(i1, j1)) Then zelle.Value = Math.Round(CSng(table(i1, j1)), 2) Else zelle.Value = table(i1, j1)
                globfrmBestand.pg.Value += 1
                zelle = Nothing
            Next
        Next

        globfrmBestand.pg.Visible = False
        ' When the loop ends, i1 equals UBound(table)+1. With 3 data rows, i1 is 3 and the note
        ' goes in row 3+2+2 = 7, directly below the last data row 6.
        zelle = tabelle1.Cells(i1 + 2 + lineoffset, 1 + columnoffset)
        zelle.Value = heubeckHinweis
        ' The font is set only for new workbooks, so an existing file keeps its own formatting in
        ' that cell.
        If vorhandeneMappe = False Then
            ' nicht fett, Tahoma 8 Punkt
            zelle.Font.Bold = False
            zelle.Font.Name = "Tahoma"
            zelle.Font.Size = 8
        End If

        zelle = Nothing


        ' Clearing first makes the following check reflect only the save. Earlier skipped errors
        ' would otherwise still show in Err.
        Err.Clear()
        If vorhandeneMappe = True Then
            arbeitsmappe.Save()
        Else
            arbeitsmappe.SaveAs(filePath)
        End If
        If Err.Number <> 0 Then show_msg("Fehler beim Speichern der Datei '" & filePath & "': " & Err.Description, Nothing, True, MsgBoxStyle.Exclamation)

        arbeitsmappe.Close()
        excelanwendung.Application.Quit()

    End Sub


    Friend Sub exportDtToExcel(filePath As String, dt As DataTable)
        On Error Resume Next

        dtToTable(dt)
        ' The arrays passed here are the module fields that dtToTable has just filled.
        exportToExcel(filePath, header, table, richtTafel)


    End Sub

    Friend Sub printDataTable(dt As DataTable)
        Dim pd As Printing.PrintDocument = New Printing.PrintDocument
        Dim pl As PrintDialog

        pl = New PrintDialog

        If pl.ShowDialog = DialogResult.Cancel Then
            Exit Sub
        End If
        pd.PrinterSettings = pl.PrinterSettings
        ' row carries the next table row to print across successive PrintPage events, so it must
        ' start at 0 for each print job.
        row = 0

        dtToTable(dt)

        AddHandler pd.PrintPage, AddressOf pd_PrintPage
        pd.Print()

    End Sub

    ''' <summary>
    ''' Draws the bold header line at the top of every page, then as many data rows as fit. Each
    ''' page therefore holds the header plus at most linesPerPage-1 rows.
    ''' </summary>
    Private Sub pd_PrintPage(sender As Object, ev As Printing.PrintPageEventArgs)
        Dim font As Font
        Dim linesPerPage As Single = 0
        Dim count As Integer = 0
        Dim leftMargin As Single = ev.MarginBounds.Left
        Dim topMargin As Single = ev.MarginBounds.Top
        Dim line As String = Nothing
        Dim del As String = " "
        Dim x As Integer
        Dim yPosition As Single = 0


        line = ""
        For x = 0 To UBound(header)
            line += header(x) + del
        Next
        font = New System.Drawing.Font("Arial", 10, FontStyle.Bold)
        linesPerPage = ev.MarginBounds.Height / font.GetHeight(ev.Graphics)

        ' Calculate the starting position based on the number of lines.
        yPosition = topMargin + (count * font.GetHeight(ev.Graphics))
        ' Draw text to the page.
        ev.Graphics.DrawString(line, font, System.Drawing.Brushes.Black, leftMargin, yPosition, New StringFormat)

        count += 1
        font.Dispose()
        font = New System.Drawing.Font("Arial", 10)

        ' count is compared with the fractional linesPerPage. With 10.5, for example, rows are
        ' drawn while count is 1 through 10.
        Do While count < linesPerPage
            If row > UBound(table) Then
                Exit Do
            End If
            line = ""
            For x = 0 To UBound(table, 2)
                line += table(row, x) + del
            Next

            row += 1

            yPosition = topMargin + (count * font.GetHeight(ev.Graphics))
            ev.Graphics.DrawString(line, font, System.Drawing.Brushes.Black, leftMargin, yPosition, New StringFormat)

            count += 1

        Loop
        font.Dispose()

        ' Another page is requested while unprinted rows remain, and the next event resumes at the
        ' shared row.
        ev.HasMorePages = row <= UBound(table)

    End Sub

    Private Sub dtToTable(dt As DataTable)
        Dim x As Integer
        ' This local row hides the module-level print cursor of the same name.
        Dim row As DataRow
        Dim i As Integer

        ' The upper bounds are count minus one, so an empty DataTable yields arrays with no
        ' elements and the fill loops do not run.
        ReDim table(dt.Rows.Count - 1, dt.Columns.Count - 1)
        ReDim header(dt.Columns.Count - 1)

        For x = 0 To dt.Columns.Count - 1
            header(x) = dt.Columns(x).Caption
        Next

        i = 0
        For Each row In dt.Rows
            For x = 0 To dt.Columns.Count - 1
                ' Concatenating with "" turns each cell, including DBNull, into a string.
                table(i, x) = row(x) & ""
            Next
            i += 1
        Next

    End Sub

    Friend Sub exportDtToFile(filePath As String, dt As DataTable)

        dtToTable(dt)
        exportToFile(filePath, header, table)


    End Sub

    Friend Sub exportToFile(filePath As String, header() As String, table(,) As String)
        Dim i1 As Integer
        Dim j1 As Integer

        Dim kopf As String
        Dim endString As String
        Dim fileWriter As System.IO.StreamWriter
        Dim html As String
        Dim secondHalf As String = ""

        ' An empty path returns without writing anything.
        If filePath.Length = 0 Then
            Exit Sub
        End If

        '----- Spaltentitel eintragen -----
        kopf = "<HTML><BODY><TABLE Border=1><TR>"
        For i1 = 0 To UBound(header)
            ' Header and cell text are HTML-encoded, so characters such as < and & cannot break
            ' the table markup.
            kopf = kopf + "<TH><B>" & System.Net.WebUtility.HtmlEncode(header(i1)) & "</B></TH>"
        Next
        kopf &= "</TR>"

        For i1 = 0 To UBound(table, 1)
            secondHalf &= "<TR>"
            For j1 = 0 To UBound(table, 2)
                secondHalf += "<TD>"
                secondHalf += System.Net.WebUtility.HtmlEncode(table(i1, j1))
                secondHalf += "</TD>"

            Next j1
            secondHalf &= "</TR>"

        Next i1

        endString = "</TABLE>" & _
                "</BODY></HTML>"

        html = kopf & secondHalf & endString

        ' CreateText replaces any existing file at filePath with the new HTML.
        fileWriter = System.IO.File.CreateText(filePath)
        fileWriter.WriteLine(html)
        fileWriter.Close()
    End Sub

End Module
