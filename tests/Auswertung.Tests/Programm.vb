Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program's window as the host does (Auswertung.exe "INI=...;DB=...") on the sample
''' databases of stubs/, and reads the messages it shows.
''' </summary>
Module Programm
    ''' <summary>The sample client database.</summary>
    Friend ReadOnly Beispiel As String = IO.Path.Combine(IO.Path.GetTempPath(), "hpr-test", "Beispiel.mdb")

    ''' <summary>
    ''' The program reads its arguments with Command(), which Mono takes from the runtime's
    ''' argument list: the test sets that list as the host would start the program.
    ''' </summary>
    <DllImport("__Internal")>
    Private Function mono_runtime_set_main_args(ByVal argc As Integer, ByVal argv As String()) As Integer
    End Function

    Sub New()
        Dim stubs As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.File.Exists(IO.Path.Combine(stubs, "stubs", "beispieldaten.sh"))
            stubs = IO.Path.GetDirectoryName(stubs.TrimEnd("/"c))
        Loop
        Dim skript As New ProcessStartInfo("bash") With {.UseShellExecute = False,
            .Arguments = String.Format("""{0}"" ""{1}"" ""{2}""", IO.Path.Combine(stubs, "stubs", "beispieldaten.sh"), Beispiel, getProgramData() & "/Daten")}
        Using p As Process = Process.Start(skript)
            p.WaitForExit()
        End Using
    End Sub

    ''' <summary>
    ''' The licence stand-in grants nothing, so the test sets the licence globals itself and
    ''' passes an empty licence string, which readLicenceProperties leaves alone.
    ''' </summary>
    Friend Function Starten(ByVal standard As String, ByVal rt2018G As Boolean, ByVal rt2005G As Boolean, ByVal rt98 As Boolean) As frmBestand
        glob_bestandsHochrechnung = True
        globRT2018G = rt2018G
        globRT2005G = rt2005G
        globRT98Tafel = rt98
        defaultRichttafel = standard
        ' PrConst.init fills it at each start, which the program does once.
        HPRDB.provider.Clear()
        mono_runtime_set_main_args(2, {"Auswertung.exe", "INI=;DB=" & Beispiel})
        Dim f As frmBestand = Global.Auswertung.My.MyProject.Forms.frmBestand
        f.Show()
        Return f
    End Function

    Friend Function Feld(ByVal f As frmBestand, ByVal panel As String, ByVal name As String) As Control
        Return f.Controls(panel).Controls(name)
    End Function

    Private Function Privat(ByVal o As Object, ByVal feld As String, Optional ByVal typ As Type = Nothing) As Object
        Return If(typ, o.GetType()).GetField(feld, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o)
    End Function

    ''' <summary>
    ''' Runs aktion, closes each message box it shows and gives their texts. A file dialog is
    ''' answered with datei.
    ''' </summary>
    Friend Function Meldungen(ByVal aktion As Action, Optional ByVal datei As String = Nothing) As List(Of String)
        Dim texte As New List(Of String)
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each m As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If m.GetType().Name = "MessageBoxForm" Then
                                           texte.Add(Privat(m, "msgbox_text"))
                                           m.Close()
                                       ElseIf m.GetType().Name = "DialogForm" AndAlso m.Visible Then
                                           Dim dialog As Object = Privat(m, "owner")
                                           CType(Privat(dialog, "fileNameComboBox", GetType(FileDialog)), ComboBox).Text = datei
                                           CType(Privat(dialog, "openSaveButton", GetType(FileDialog)), Button).PerformClick()
                                       End If
                                   Next
                               End Sub
            t.Start()
            aktion()
        End Using
        Return texte
    End Function
End Module
