''' <summary>
''' Keeps a lazily loaded, cached list of individually defined table names read from the Richttafeln
''' table through hpr5db2Conn, keyed by i plus the name. Callers can remove names from that cache or
''' add names to it without touching the database. The delete and add routines need
''' getIndivRichttafeln to have run first.
''' </summary>
Module indivRichttafeln
    Private irt As Collection = Nothing
    Friend Function getIndivRichttafeln() As Collection
        Try
            If irt Is Nothing Then
                irt = New Collection
                ' Without a connection, the empty collection stays cached and later calls do not
                ' retry the load.
                If hpr5db2Conn Is Nothing Then Return irt
                Dim mds As New clsMultiDS("Select * from Richttafeln order by Name", "Richttafeln", hpr5db2Conn, False, Nothing, False)
                Dim rt As DataTable = mds.DataTable("Richttafeln")
                Dim name As String
                For Each dr As DataRow In rt.Rows
                    name = (dr("Name") & "")
                    If name.Length > 0 Then
                        Select Case name.ToLower
                            Case "heubeck2005g"
                            Case "heubeck1998"
                            Case "demorichttafel"
                            Case Else
                                ' Built-in names and names with spaces are skipped; a duplicate
                                ' key, which Collection compares case-insensitively, throws and
                                ' stops the load.
                                If name.IndexOf(" ") = -1 Then irt.Add(name, "i" & name)
                        End Select
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox("Fehler in Zeile 30: " & ex.Message, vbInformation, "QUALELIO Pensionsrückstellung Bestandshochrechnung")
        End Try

        Return irt

    End Function

    Friend Sub deleteRTfromList(ByVal rtName As String)
        Dim e As IEnumerator = irt.GetEnumerator
        Do While e.MoveNext
            If e.Current.ToString = rtName Then
                irt.Remove("i" & e.Current.ToString)
                Return
            End If
        Loop
    End Sub

    Friend Sub addRTtoList(ByVal rtName As String)
        Dim e As IEnumerator = irt.GetEnumerator
        Do While e.MoveNext
            If String.Compare(e.Current.ToString, rtName, True) = 0 Then Return
        Loop
        irt.Add(rtName, "i" & rtName)

    End Sub
End Module
