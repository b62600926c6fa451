''' <summary>
''' Gathers shared helpers and program-wide state. The helpers parse semicolon-separated key
''' strings, create and unlock the machine-wide data folder that holds the help file and reports,
''' read the registry and XML configuration, round numbers and size fields, and run SQL updates that
''' store year-over-year increments in the perstw table. GlobalVars holds the connections and
''' feature flags that these helpers and the rest of the program read, and initialising it computes
''' reportsDirName, which creates the data folder as a side effect. The My namespace part provides a
''' lazily created resource manager and user-scoped settings, which register a save on shutdown the
''' first time My.Settings is read.
''' </summary>
Module General
    'allgemeine Hilfefunktionen
    Friend noLic4Landesbesoldung As String = ""
    Friend is64Bit As Boolean = False
    ''' <summary>
    ''' liefert Wert eines Keys aus Zeichenkette
    ''' Zeile muss mit nach Semikolon stehendem key beginnen ansonsten "" 
    ''' </summary>
    ''' <param name="iniStr">Zeichenkette</param>
    ''' <param name="key">Schluessel</param>
    ''' <param name="defaultStr">Rueckgabewert falls Key nicht da ist oder keinen Wert hat</param>
    Friend Function getIniStrKey(ByVal iniStr As String, ByVal key As String, Optional ByVal defaultStr As String = "") As String
        ' Segments are compared by prefix, so key b also matches a segment bx=5, and the first
        ' matching segment wins; for a=1;b=2 and key b the result is 2.
        Dim Zeile() As String = iniStr.Split(";"c)

        For i As Integer = 0 To Zeile.Length - 1
            If Zeile(i).StartsWith(key, StringComparison.CurrentCultureIgnoreCase) Then
                If Zeile(i).IndexOf("=") > -1 Then
                    ' Only the text between the first and second equals sign is returned: b=2=3
                    ' yields 2, and b= yields an empty string, not defaultStr.
                    Return Zeile(i).Split("="c)(1)
                Else
                    ' A matching segment without an equals sign is returned whole, key included.
                    Return Zeile(i)
                End If
            End If
        Next
        Return defaultStr
    End Function

    Friend Function getProgramData() As String
        Dim pd, d As String
        Dim f As System.IO.FileInfo
        ' In the development environment the working directory is used as it is; no folder is
        ' created and nothing is unlocked.
        If (GlobalVars.isEntwUmgebung) Then Return My.Computer.FileSystem.CurrentDirectory
        d = "6.5"
        pd = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData
        ' FileInfo normalises the relative path, so FullName climbs two levels above the
        ' per-application data folder that the framework property returns, and the fixed folder
        ' name is created inside that ancestor.
        f = New System.IO.FileInfo(pd & "/../../HPR Pensionsrückstellung")
        If Not My.Computer.FileSystem.DirectoryExists(f.FullName) Then
            My.Computer.FileSystem.CreateDirectory(f.FullName)
        End If
        ' A version-named subfolder below it is the returned directory and is created on demand.
        pd = f.FullName & System.IO.Path.DirectorySeparatorChar & d
        If Not My.Computer.FileSystem.DirectoryExists(pd) Then
            My.Computer.FileSystem.CreateDirectory(pd)
        End If
        ' Each call outside the development environment walks the whole folder tree again to reset
        ' file attributes.
        unlockFiles(pd)

        Return pd
    End Function

    Friend Sub changeCHMPath(ByVal frm As System.Windows.Forms.HelpProvider)
        Try
            ' Unlike initHelp, a failure here is shown to the user with the full exception text.
            frm.HelpNamespace = IO.Path.Combine(getProgramData(), "HPR 6.chm")
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Recursively resets the attributes of each file in the tree; the first exception ends the
    ''' whole walk silently and leaves the remaining files untouched.
    ''' </summary>
    Private Sub unlockFiles(ByVal dir As String)
        Try
            Dim file, dir1 As String
            If My.Computer.FileSystem.DirectoryExists(dir) Then

                For Each file In My.Computer.FileSystem.GetFiles(dir)
                    ' FileAttributes.Normal replaces all attributes, so hidden, system and archive
                    ' flags are cleared along with read-only.
                    System.IO.File.SetAttributes(file, System.IO.FileAttributes.Normal) ' Readonly = False
                Next
                For Each dir1 In My.Computer.FileSystem.GetDirectories(dir)
                    unlockFiles(dir1)
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub


    Private Sub copyIfNotExists(ByVal name As String, ByVal path As String)
        ' name is resolved relative to the current directory, both here and as the copy source;
        ' the target is path plus name.
        unlockFiles(name)
        ' Copying happens only when the target folder is missing and the source exists, so an
        ' existing target is never refreshed.
        If Not My.Computer.FileSystem.DirectoryExists(path & "/" & name) _
            AndAlso My.Computer.FileSystem.DirectoryExists(name) Then
            My.Computer.FileSystem.CreateDirectory(path & "/" & name)
            My.Computer.FileSystem.CopyDirectory(name, path & "/" & name, True)
        End If
    End Sub

    Friend Sub initHelp(ByVal helpProvider As System.Windows.Forms.HelpProvider)
        Try
            ' Gives the same result as changeCHMPath, but any error, including one from creating
            ' the data folder, is swallowed and the help namespace stays unchanged.
            helpProvider.HelpNamespace = getProgramData() & "/HPR 6.chm"

        Catch ex As Exception

        End Try
    End Sub

    Friend Function fld2str(ByVal wert As Object) As String
        ' Database nulls and Nothing both give an empty string; any other value gives its trimmed
        ' text.
        If (IsDBNull(wert) OrElse wert Is Nothing) Then
            Return ""
        Else
            Return wert.ToString.Trim
        End If
    End Function

    Friend Function runden(ByVal zahl As Single, ByVal dezimal As Integer) As Single
        Dim exp As Long
        ' The tiny offset rounds exact halves upward, since CLng alone rounds halves to even: 2.5
        ' with dezimal 0 gives 3 instead of 2, while -2.5 gives -2.
        exp = CLng(((zahl + 0.0000000000001) * (10 ^ dezimal)))
        ' A scaled value beyond the Long range makes CLng above throw an overflow.
        Return CSng((exp / (10 ^ dezimal)))
    End Function

    Friend Function getOS() As String
        ' Ermittelt das benutzte Betriebssystem nicht vb.net!!
        Dim os As OperatingSystem = Environment.OSVersion
        ' Any platform or version combination not listed below, for example a major version above
        ' 6, leaves the result empty.
        getOS = ""

        Select Case os.Platform
            Case PlatformID.Win32Windows   ' Windows 95, 98 oder ME
                getOS = "Windows 9x"
            Case PlatformID.Win32NT         ' Windows NT, 2000, XP
                Select Case os.Version.Major
                    Case 4                  ' Windows NT 4.0
                        getOS = "Windows NT 4.0"
                    Case 5
                        Select Case os.Version.Minor
                            Case 0          ' Windows 2000
                                getOS = "Windows 2000"
                            Case 1          ' Windows XP
                                ' Home and Professional share version 5.1, so the edition is taken
                                ' from the full OS name.
                                If My.Computer.Info.OSFullName.Contains("Home") Then
                                    getOS = "Windows XP Home"
                                Else
                                    getOS = "Windows XP Professional"
                                End If
                            Case 2
                                getOS = "Windows Server 2003"
                        End Select
                    Case 6
                        Select Case Environment.OSVersion.Version.Minor
                            Case 0
                                getOS = "Windows Vista"
                            Case 1
                                getOS = "Windows 7"
                            Case 2
                                getOS = "Windows 8"
                        End Select
                End Select
            Case PlatformID.WinCE           ' Windows CE
                getOS = "Win CE"
        End Select

    End Function

    Friend Function GetFieldLengthFromSchema(ByVal dt As DataTable, ByVal mds As clsMultiDS, ByVal fName As String,
                                             ByVal leaveOpen As Boolean) As Integer
        Dim tName As String
        Dim dr As DataRow
        Dim typstr As String

        Try
            ' A missing table yields 0, which differs from the 200 returned for any lookup failure
            ' below.
            If dt Is Nothing Then Return 0

            tName = dt.TableName
            ' Rows.Find needs a primary key on the returned table and matches fName against it; a
            ' name with no row leaves dr Nothing, and the next line then fails into the catch.
            dr = mds(tName, leaveOpen).Rows.Find(fName)
            typstr = dr.Item("datatype").ToString
            ' Numeric types report a fixed width of 15 and dates or booleans 10, whatever the
            ' schema says; other types use ColumnSize, so a System.String column of size 50 yields
            ' 50.
            Select Case typstr
                Case "System.Double", "System.Single", "System.Int32", "System.Int64"
                    Return 15
                Case "System.DateTime", "System.Boolean"
                    Return 10
                Case Else
                    Return CInt(dr.Item("ColumnSize").ToString)
            End Select
        Catch ex As Exception
            ' Any failure, such as an unknown field or a non-numeric ColumnSize, falls back to a
            ' width of 200.
            Return 200
        End Try
    End Function

    Friend Function getRegValue(ByVal subKey As String, ByVal key As String) As String
        Dim k As Microsoft.Win32.RegistryKey
        Dim value As String = ""
        Try
            ' Only the exact subkey strings below are accepted; any other subkey returns an empty
            ' string without touching the registry.
            If subKey = "Software\Qualelio Information GmbH\Pensionsrückstellung V.6.5\Application" Then
                ' Keys are opened writable even for reading, so a key the user may only read
                ' throws and ends in the message box with an empty result.
                k = My.Computer.Registry.CurrentUser.OpenSubKey(subKey, True)
            ElseIf subKey = ".DEFAULT\Software\Qualelio Information GmbH\Pensionsrückstellung V.6.5\Application" Then
                k = My.Computer.Registry.Users.OpenSubKey(subKey, True)
            ElseIf subKey = "Software\Qualelio Information GmbH\Pensionsrückstellung V.6.5\Application" Then
                k = My.Computer.Registry.LocalMachine.OpenSubKey(subKey, True)
            Else
                Return ""
            End If

            If k Is Nothing Then
                Return ""
            Else
                ' A missing value makes GetValue return Nothing, which CStr keeps as Nothing, so
                ' callers must handle Nothing as well as an empty string.
                value = CStr(k.GetValue(key))
                k.Close()
            End If
        Catch ex As Exception
            MsgBox("Der Eintrag " & key & " kann nicht aus der Windows Registry gelesen werden", vbOKOnly, "QUALELIO Pensionsrückstellung Bestandshochrechnung")
        End Try
        Return value
    End Function

    Friend Sub setRegValue(ByVal subKey As String, ByVal key As String, ByVal value As String)
        Dim k As Microsoft.Win32.RegistryKey
        Try
            ' Writes go only to the current user or the .DEFAULT profile; a missing key is created
            ' and then reopened writable, and any other subkey is ignored.
            If subKey = "Software\Qualelio Information GmbH\Pensionsrückstellung V.6.5\Application" Then
                k = My.Computer.Registry.CurrentUser.OpenSubKey(subKey, True)
                If k Is Nothing Then
                    My.Computer.Registry.CurrentUser.CreateSubKey(subKey)
                    k = My.Computer.Registry.CurrentUser.OpenSubKey(subKey, True)
                End If
            ElseIf subKey = ".DEFAULT\Software\Qualelio Information GmbH\Pensionsrückstellung V.6.5\Application" Then
                k = My.Computer.Registry.Users.OpenSubKey(subKey, True)
                If k Is Nothing Then
                    My.Computer.Registry.Users.CreateSubKey(subKey)
                    k = My.Computer.Registry.Users.OpenSubKey(subKey, True)
                End If
            Else
                Return
            End If
            ' A failure here, for example missing rights on the Users hive, is swallowed, so the
            ' caller cannot tell that nothing was written.
            k.SetValue(key, value)
            k.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads the current user's entry first and falls back to the .DEFAULT profile; unlike
    ''' licenceString, this getter can return Nothing when no value exists.
    ''' </summary>
    Friend Property licenceStringPL() As String
        Get
            Dim l As String

            l = getRegValue("Software\Qualelio Information GmbH\Pensionsrückstellung V.6.5\Application", "plLicence")
            If l Is Nothing OrElse l = "" Then
                l = getRegValue(".DEFAULT\Software\Qualelio Information GmbH\Pensionsrückstellung V.6.5\Application", "plLicence")
                If l Is Nothing OrElse l = "" Then
                    l = getRegValue("Software\Qualelio Information GmbH\Pensionsrückstellung V.6.5\Application", "plLicence")
                End If
            End If

            Return l
        End Get
        Set(ByVal value As String)
            ' Writing goes only to the current user's key, so the .DEFAULT fallback is never
            ' updated from here.
            setRegValue("Software\Qualelio Information GmbH\Pensionsrückstellung V.6.5\Application", "plLicence", value)
        End Set
    End Property
    Friend Property licenceString() As String
        Get
            Dim l As String

            l = getRegValue("Software\Qualelio Information GmbH\Pensionsrückstellung V.6.5\Application", "Lizenz")
            If l Is Nothing OrElse l = "" Then
                l = getRegValue(".DEFAULT\Software\Qualelio Information GmbH\Pensionsrückstellung V.6.5\Application", "Lizenz")
                If l Is Nothing OrElse l = "" Then
                    l = getRegValue("Software\Qualelio Information GmbH\Pensionsrückstellung V.6.5\Application", "Lizenz")
                End If
            End If

            ' Nothing from a missing value is turned into an empty string here.
            If l Is Nothing Then Return "" Else Return l
        End Get
        Set(ByVal value As String)
            setRegValue("Software\Qualelio Information GmbH\Pensionsrückstellung V.6.5\Application", "Lizenz", value)
        End Set
    End Property

    Friend Function readConfigFile(ByVal file As String, ByVal key As String) As String
        Dim doc As New System.Xml.XmlDocument

        ' With the resolver cleared, the document loads no external DTDs or entities.
        doc.XmlResolver = Nothing
        ' Load sits outside the Try, so a missing file or malformed XML propagates to the caller,
        ' while lookup errors below return an empty string.
        doc.Load(file)
        Try
            ' The key becomes an element name searched anywhere in the document and only the first
            ' match counts: <a><b>x</b></a> with key b yields x, and a key that is not valid XPath
            ' ends in the catch.
            Dim l As System.Xml.XmlNodeList = doc.SelectNodes("//" & key)
            Dim node As System.Xml.XmlNode

            If l.Count > 0 Then
                node = l.Item(0)
                Return node.InnerText
            Else
                Return ""
            End If

        Catch ex As Exception
            Return ""
        End Try
    End Function
    Friend Sub debugMsgBox(ByVal text As String)
        ' Outside the development environment the message is dropped, so release users never see
        ' it.
        If Not GlobalVars.isEntwUmgebung Then Return
        MsgBox(text, MsgBoxStyle.Exclamation, "DEBUG Meldung")
    End Sub

    Friend Sub persTwZufPrintPR()
        ' Both branches set zuftw and zufBw to the change from the same person's row one age
        ' lower: ages 60 and 61 with twg 1000 and 1200 give zuftw 200 on the age 61 row.
        If (hpr5Conn.server <> HPRDB.serverTyp.ACCESS) Then
            ' The correlated subquery yields NULL for a person's lowest age, so that row's
            ' increment becomes NULL.
            hpr5Conn.CallSQL("update perstw set zuftw = twg- (Select twg from perstw tw2 where tw2.persid=perstw.persid and tw2.AlterAmST=perstw.AlterAmST -1)", True, False)
            hpr5Conn.CallSQL("update perstw set zufBw = Bwg- (Select Bwg from perstw tw2 where tw2.persid=perstw.persid and tw2.AlterAmST=perstw.AlterAmST -1)", True, False)
        Else
            ' On the ACCESS server type a joined update is used instead; the inner join skips each
            ' person's lowest age row, which keeps its previous increments.
            hpr5Conn.CallSQL("update perstw tw inner join perstw tw2 on tw.persid=tw2.persid and tw.AlterAmST=tw2.AlterAmST +1 set tw.zuftw=tw.twg-tw2.twg,tw.zufBw=tw.Bwg-tw2.Bwg", True, False)
        End If
    End Sub

    Friend Sub persTwZufPrintATZ()
        ' The ATZ increment follows the same pattern, but on the ACCESS server type it is computed
        ' only when glob_atz is set, while other servers always run it.
        If (hpr5Conn.server <> HPRDB.serverTyp.ACCESS) Then
            hpr5Conn.CallSQL("update perstw set zufATZ = atz- (Select atz from perstw tw2 where tw2.persid=perstw.persid and tw2.AlterAmST=perstw.AlterAmST -1)", True, False)
        Else
            If GlobalVars.glob_atz Then
                hpr5Conn.CallSQL("update perstw tw inner join perstw tw2 on tw.persid=tw2.persid and tw.AlterAmST=tw2.AlterAmST +1 set tw.zufATZ=tw.atz-tw2.atz", True, False)
            End If
        End If
    End Sub
End Module
''' <summary>
''' Holds program-wide state shared by all modules; field initializers run in declaration order when
''' the module is first touched.
''' </summary>
Module GlobalVars
    Friend Const ZV As Boolean = False
    Friend hpr5Conn As clsConn
    ''' <summary>
    ''' getProgramData runs here before isEntwUmgebung can be set, so this always points below the
    ''' machine-wide data folder, and first touching GlobalVars creates that folder and unlocks its
    ''' files.
    ''' </summary>
    Friend reportsDirName As String = getProgramData() & "\Reports"
    Friend hprhnConn As clsConn
    Friend hpr5db2Conn As clsConn
    Friend isDemoLizenz As Boolean = False
    Friend stufe As String = ""
    Friend licensString As String = ""
    Friend lizenzierteKomponenten As String = ""
    Friend noOfLicences As Integer = 0
    ''' <summary>
    ''' These three paths have no initializer and start as Nothing.
    ''' </summary>
    Friend DATA_MDB, DATA_MDB_RT, DATA_MDB_RTN As String
    Friend crx_lib As String
    Friend data_lib As String
    Friend globRT2005G As Boolean
    Friend globRT2018G As Boolean
    Friend globRT98Tafel As Boolean
    Friend modTWVEngbroks As Boolean
    Friend tzvariante As Integer = 2
    Friend glob_break As Boolean = True
    Friend glob_beamt As Boolean
    Friend glob_beih As Boolean = False
    Friend glob_standard As Boolean
    Friend glob_atz As Boolean = False
    Friend glob_Kostenaufteilung As Boolean = False
    Friend glob_BV As Boolean
    Friend glob_bestandsHochrechnung As Boolean = False
    Friend glob_haslandesabo As Boolean = False
    Friend glob_Jubilaeum As Boolean = False
    Friend glob_JubilaeumAb As Boolean = False
    Friend glob_KEINE_Besoldung As Boolean = False
    Friend glob_ErfassungsClient As Boolean = False
    Friend glob_NurAtz As Boolean = False
    Friend interimNurATZ As Boolean = False
    Friend glob_NurJubi As Boolean = False
    Friend glob_7jahreZins As Boolean = False
    Friend glob_Revision As Boolean = False
    Friend glob_prognose As Boolean = False
    Friend glob_Planungsbaustein As Boolean = False
    Friend glob_AltersVerschiebung As Boolean = False
    Friend glob_RTModify As Boolean = False
    Friend glob_SQLSERVER As Boolean = False
    Friend glob_zinsvektor As Boolean = False
    Friend glob_DAV2004R As Boolean = False
    Friend glob_ZeitRente As Boolean = False
    Friend isDebugMode As Boolean = False
    Friend isEntwUmgebung As Boolean = False
    Friend option_gutachten As Boolean
    Friend option_eakte As Boolean
    Friend glob_abogekuendigt As Boolean = False
End Module

Namespace My.Resources

    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        ''' <summary>
        ''' Created on first use by ResourceManager and reused afterwards.
        ''' </summary>
        Private resourceMan As Global.System.Resources.ResourceManager

        ''' <summary>
        ''' Nothing by default, in which case lookups use the thread's current UI culture.
        ''' </summary>
        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    ' The base name must match the resource name embedded in the assembly, or
                    ' lookups fail at run time.
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Auswertung.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
        '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
    End Module
End Namespace

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "12.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Synchronized wraps the single instance so that reads and writes of settings are
        ''' synchronized across threads.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

#Region "My.Settings Automatic Save Functionality"
#If _MyType = "WindowsForms" Then
        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            ' Saving happens only when the application's save-on-exit option is enabled.
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub
#End If
#End Region

        Public Shared ReadOnly Property [Default]() As MySettings
            Get

#If _MyType = "WindowsForms" Then
                   ' The outer test avoids locking on every access, and the inner test under the
                   ' lock ensures the shutdown handler is attached just once.
                   If Not addedHandler Then
                        SyncLock addedHandlerLockObject
                            If Not addedHandler Then
                                AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                                addedHandler = True
                            End If
                        End SyncLock
                    End If
#End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property FarbeBezeichner() As Global.System.Drawing.Color
            Get
                ' The colour settings carry no default-value attribute, unlike the string settings
                ' below.
                Return CType(Me("FarbeBezeichner"), Global.System.Drawing.Color)
            End Get
            Set(ByVal value As Global.System.Drawing.Color)
                Me("FarbeBezeichner") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property FarbeHintergrund() As Global.System.Drawing.Color
            Get
                Return CType(Me("FarbeHintergrund"), Global.System.Drawing.Color)
            End Get
            Set(ByVal value As Global.System.Drawing.Color)
                Me("FarbeHintergrund") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property FarbeGruppe() As Global.System.Drawing.Color
            Get
                Return CType(Me("FarbeGruppe"), Global.System.Drawing.Color)
            End Get
            Set(ByVal value As Global.System.Drawing.Color)
                Me("FarbeGruppe") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute(""), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property LetzteDatenbank() As String
            Get
                Return CType(Me("LetzteDatenbank"), String)
            End Get
            Set(ByVal value As String)
                Me("LetzteDatenbank") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute(""), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property BestandsEntwicklungDatei() As String
            Get
                Return CType(Me("BestandsEntwicklungDatei"), String)
            End Get
            Set(ByVal value As String)
                Me("BestandsEntwicklungDatei") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("65"), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property plRenteAb() As String
            Get
                ' This setting and the next two hold numbers as strings with defaults 65, 1 and
                ' 55, so callers must convert them.
                Return CType(Me("plRenteAb"), String)
            End Get
            Set(ByVal value As String)
                Me("plRenteAb") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("1"), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property plAnzZahlungen() As String
            Get
                Return CType(Me("plAnzZahlungen"), String)
            End Get
            Set(ByVal value As String)
                Me("plAnzZahlungen") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("55"), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property plHblSatz() As String
            Get
                Return CType(Me("plHblSatz"), String)
            End Get
            Set(ByVal value As String)
                Me("plHblSatz") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute(""), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property plIrWert() As String
            Get
                Return CType(Me("plIrWert"), String)
            End Get
            Set(ByVal value As String)
                Me("plIrWert") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("_Planungsmandant"), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Property plMantanName() As String
            Get
                Return CType(Me("plMantanName"), String)
            End Get
            Set(ByVal value As String)
                Me("plMantanName") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.Auswertung.My.MySettings
            Get
                ' Going through Default is what attaches the save-on-shutdown handler on the first
                ' access of My.Settings.
                Return Global.Auswertung.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
