' Locates the program's database files under the program data folder and opens connections to
' them. openSYSTEMDatabases first calls setDatabasesPathHPR to fill the file paths in GlobalVars.
' It then opens the database at GlobalVars.DATA_MDB and, when glob_bestandsHochrechnung is set,
' two further databases, storing each connection in GlobalVars.
Imports System.IO

Module ZusatzBaustein

    ''' <summary>
    ''' Prefers the .accdb file for each name and falls back to the .mdb path when the .accdb is
    ''' absent; the fallback path itself is not checked for existence.
    ''' </summary>
    Friend Function setDatabasesPathHPR() As Boolean
        'Muster: "....\DATA\hpr5.mdb"
        Dim rt As String = "hpr5db2"
        Dim rtn As String = "hprhn"

        ' On error, err_handle reports it and Resume Next continues with the following statement,
        ' so the cursor reset and the return value are still reached.
        On Error GoTo err_

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        GlobalVars.crx_lib = General.getProgramData()
        GlobalVars.data_lib = GlobalVars.crx_lib & "\Daten"

        GlobalVars.DATA_MDB_RT = GlobalVars.data_lib & "\" & rt & ".accdb"
        GlobalVars.DATA_MDB_RTN = GlobalVars.data_lib & "\" & rtn & ".accdb"

        If Not File.Exists(GlobalVars.DATA_MDB_RT) Then
            GlobalVars.DATA_MDB_RT = GlobalVars.data_lib & "\" & rt & ".mdb"
        End If
        If Not File.Exists(GlobalVars.DATA_MDB_RTN) Then
            GlobalVars.DATA_MDB_RTN = GlobalVars.data_lib & "\" & rtn & ".mdb"
        End If

        ' Shows DATA_MDB, which this function does not set, so it must already hold the main
        ' database path.
        globfrmBestand.StatusStripDatenbank.Text = GlobalVars.DATA_MDB

        Cursor.Current = System.Windows.Forms.Cursors.Default

        setDatabasesPathHPR = True
        Exit Function


err_:

        err_handle(CurrentSubOrFunctionName, Err)
        Resume Next

    End Function

    Friend Function openSYSTEMDatabases() As Boolean

        Dim currentLogin As clsLogin
        Dim buffer As String

        Try
            ' Must run first, because the DATA_MDB_RT and DATA_MDB_RTN paths used below come from
            ' it.
            setDatabasesPathHPR()

            ' Dir returns an empty string when no file matches, and that case is treated as a
            ' missing database.
            buffer = Dir(GlobalVars.DATA_MDB, FileAttribute.Normal)
            If buffer = "" Then
                MsgBox("Datenbank nicht vorhanden")
                Return False
            Else
                Try
                    currentLogin = New clsLogin("admin", hppw(), "", GlobalVars.DATA_MDB, getProvider(GlobalVars.DATA_MDB), "", False, False)
                    GlobalVars.hpr5Conn = currentLogin.GetConn
                    GlobalVars.hpr5Conn.Provider = getProvider(GlobalVars.DATA_MDB)
                    GlobalVars.hpr5Conn.SetConn(currentLogin.GetConnStr)
                Catch ex As Exception
                    MsgBox("Fehler beim Öffnen der Datenbank '" & GlobalVars.DATA_MDB & "': " & ex.Message, MsgBoxStyle.Exclamation, "QUALELIO Pensionsrückstellung Bestandshochrechnung")
                    Return False
                End Try
            End If
            ' These two opens sit only in the outer Try, so a failure here returns False without
            ' any message, while hpr5Conn remains assigned.
            If GlobalVars.glob_bestandsHochrechnung Then
                currentLogin = New clsLogin("admin", hppw(), "", GlobalVars.DATA_MDB_RT, getProvider(GlobalVars.DATA_MDB_RT), "", False, False)
                GlobalVars.hpr5db2Conn = currentLogin.GetConn
                GlobalVars.hpr5db2Conn.Provider = getProvider(GlobalVars.DATA_MDB_RT)
                GlobalVars.hpr5db2Conn.SetConn(currentLogin.GetConnStr)

                ' This second extra database uses rtpw() rather than hppw() for its login.
                currentLogin = New clsLogin("admin", rtpw(), "", GlobalVars.DATA_MDB_RTN, getProvider(GlobalVars.DATA_MDB_RTN), "", False, False)
                GlobalVars.hprhnConn = currentLogin.GetConn
                GlobalVars.hprhnConn.Provider = getProvider(GlobalVars.DATA_MDB_RTN)
                GlobalVars.hprhnConn.SetConn(currentLogin.GetConnStr)
            End If
        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

End Module
