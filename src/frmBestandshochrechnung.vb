' Startup form for the stock projection. On load it reads the command line, which is split on
' semicolons into key=value pairs, to find a settings file and a data database; with fewer than
' two pairs it asks the user to pick the database. It then loads licence properties, initialises
' constants, opens the databases and builds the start screen, in that order. If the licence allows
' projection, it loads member development and hands the client list to BestandsEntwicklung.
Option Strict Off
Option Explicit On

<System.Runtime.InteropServices.ComVisible(False)> Partial Friend Class frmBestand
	Inherits System.Windows.Forms.Form
	
	Private Const tabStartIndex As Integer = 3
	Private Const tabJahresAbschlussIndex As Integer = 0
	Private Const tabProtokollIndex As Integer = 1
	Private Const tabProduktSschlIndex As Integer = 2
	Private Const tabCRXIndex As Integer = 4
	Private Const tabAlteDatenIndex As Integer = 5
	Private Const tabBestandsEntwIndex As Integer = 6
    Private Const tabZAIndex As Integer = 7
	
    <System.Runtime.InteropServices.ComVisible(False)> Private Enum komponente
		ATZ = 0
		Vorsorge = 1
		Beihilfe = 2
		Jubiläum = 3
	End Enum
	''' <summary>
	''' Stays True while Load runs its setup and is set to False only after the start screen is
	''' built.
	''' </summary>
	Friend doNothing As Boolean = True
	Private stichJahr, modul As Integer
	Private mdsReport As clsMultiDS = Nothing
	Private cancelJA As Boolean
	
	Private Sub frmBestand_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim iniFile As String

        Try
            ' Any exception while checking for this file also leaves the flag False.
            isEntwUmgebung = IO.File.Exists(My.Computer.FileSystem.CurrentDirectory & "\HPR6.vshost.application")
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            isEntwUmgebung = False
        End Try

        Dim args As String = Microsoft.VisualBasic.Command()
        ' Only the text between the first and second "=" of each part is used, so
        ' "ini=a.ini;db=b.accdb" gives the settings file "a.ini" and the database "b.accdb".
        Dim arguments() As String = args.Split(";"c)

        globfrmBestand = Me
        doNothing = True
        ' An empty command line splits into a single element, so it lands here.
        If arguments.Length < 2 Then
            iniFile = licenceString
            Dim fileDialog As New OpenFileDialog
            fileDialog.Title = "HPR Datenbank öffnen"
            fileDialog.Filter = "HPR-Datenbank|*.accdb;*.mdb"
            fileDialog.ShowDialog()
            Dim d As String = fileDialog.FileName
            ' Cancelling the dialog leaves FileName empty, which closes the form without loading
            ' anything.
            If d = "" Then
                MsgBox("Die Auswertung kann nur von HPR 6 aufgerufen werden.", MsgBoxStyle.Exclamation, "QUALELIO Pensionsrückstellung Bestandshochrechnung")
                Me.Close()
                Exit Sub
            End If
            DATA_MDB = d
        Else
            iniFile = arguments(0).Split("="c)(1)
            DATA_MDB = arguments(1).Split("="c)(1)
        End If
        readLicenceProperties(iniFile, System.DateTime.MinValue)
        PrConst.init()
        openSYSTEMDatabases()
        buildStartScreen()
        doNothing = False

        If Not glob_bestandsHochrechnung Then
            ' End stops the whole application at once, not just this form.
            MsgBox("Sie haben keine Lizenz die zur Bestandsentwicklung berechtigt.", MsgBoxStyle.Information)
            End
        Else
            Call fillPnlBestandsentwicklung()
        End If
    End Sub

    Private Sub fillPnlBestandsentwicklung()
        Dim col As New Collection
        Try
            Me.Cursor = Cursors.WaitCursor
            If glob_bestandsHochrechnung Then
                Call mitgliederEntwicklung_Load(Me)
                Me.Cursor = Cursors.WaitCursor

                Dim mdsBl As New clsMultiDS("Select * from Mandant", "Mandant", hpr5Conn, False, Nothing, False)

                For Each row As System.Data.DataRow In mdsBl.DataTable("Mandant").Rows
                    ' Each client is keyed "id" plus its id, so id 7 becomes "id7". A repeated id
                    ' makes Add throw, which the Catch below reports.
                    col.Add(row.Item("MandantName"), "id" & row.Item("id"))
                Next row
                BestandsEntwicklung.init(col)
            End If

        Catch ex As Exception
            MsgBox("Fehler in Zeile 155: " & ex.Message, MsgBoxStyle.Exclamation, "QUALELIO Pensionsrückstellung Bestandshochrechnung")
        End Try
        ' This runs after the Try block, so the cursor is reset even when an error was shown.
        Me.Cursor = Cursors.Default
    End Sub
	
    Private Sub mnuBeenden_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Me.Close()
    End Sub
	
	
	Friend Sub sperreScreen()
        Me.Cursor = Cursors.WaitCursor
	End Sub
	
	Friend Sub entSperreScreen()
        Me.Cursor = Cursors.Default
	End Sub
	
	
	Friend Sub goBack()
	End Sub
	
	Friend Function get_new_persnr(ByVal id As Long, ByVal b As Boolean) As Long
		' The function always returns -1, whatever arguments it gets.
		get_new_persnr = -1
	End Function
	
    Private Sub buildStartScreen()
    End Sub

End Class
