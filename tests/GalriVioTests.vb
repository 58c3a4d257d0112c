Imports System.IO
Imports System.Reflection
Imports MelviTor
Imports WeifenLuo.WinFormsUI.Docking
Imports Xunit
Imports GalriVio

''' <summary>
''' El programa (008_GalriVio): la finestra principal F_Principal, la instància per defecte com la mostra
''' M_Principal.Main, amb l'entrada F_SubInici, els menús i el menú acoblat segons el perfil, l'idioma, el canvi
''' d'usuari, l'inici sense base de dades i cada opció obrint el seu formulari al DockPanel. Conectar llegeix
''' galrivio.ini i DadesLocals.mdb al costat de l'executable que corre (Application.StartupPath): s'hi deixen
''' durant cada prova.
''' </summary>
<Collection("BD")>
Public Class GalriVioTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own temporary folder, named with a GUID in "N" format (32 hex
    ''' digits without dashes), so the database of one test is never reused by another.
    ''' </summary>
    Private ReadOnly Carpeta As String = Path.Combine(Path.GetTempPath(), "galrivio_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly RutaBD As String = Path.Combine(Carpeta, "GalriVio.mdb")
    ''' <summary>
    ''' The program reads the ini and local database next to the running executable, so the tests
    ''' overwrite them there and Dispose deletes them. Tests that touch them must not overlap, which
    ''' the "BD" xUnit collection ensures by running its classes one after another.
    ''' </summary>
    Private ReadOnly Ini As String = Path.Combine(Application.StartupPath, "galrivio.ini")
    Private ReadOnly DadesLocals As String = Path.Combine(Application.StartupPath, "DadesLocals.mdb")
    ' Text dels missatges que han sortit mentre es responien els diàlegs
    Private ReadOnly Missatges As New List(Of String)

    ''' <summary>
    ''' The 24 menu item names, in the order the last test pairs with its form and docked-menu
    ''' lists. Actives filters in this order, so every expected array of active areas must follow it
    ''' too.
    ''' </summary>
    Private Shared ReadOnly Arees As String() = {"M_Config", "M_Usuaris", "M_Perfils", "M_Tipus", "M_Grups", "M_Titulars", "M_Rutes", "M_Ambits", "M_POLISSES", "M_Factures", "M_Consums", "M_Lectures_CC", "M_Consums_CC", "M_Relacions", "M_Comptadors", "M_Tipus_Inst", "M_Inst", "M_CE_LECTURES", "M_CE_CONSUMS", "M_Connexions", "M_Criteris", "M_ConsultesM", "M_Agrupacions", "M_ExeConsultes"}
    ''' <summary>
    ''' These are the last five areas. The ActivarMenu test expects them to open when only
    ''' P_CONSULTES is set.
    ''' </summary>
    Private Shared ReadOnly Consultes As String() = {"M_Connexions", "M_Criteris", "M_ConsultesM", "M_Agrupacions", "M_ExeConsultes"}

    Public Sub New()
        ' The folder must exist before BasesNoves writes the test database into it.
        Directory.CreateDirectory(Carpeta)
        BasesNoves(RutaBD, DadesLocals)
        ' The ini is written after the database it names has been created, so connecting at
        ' startup finds a real file.
        File.WriteAllText(Ini, RutaBD & vbCrLf & "8" & vbCrLf)
        ' Un perfil que llegeix tipus i factures i escriu grups (la resta "X"), i el seu usuari en castellà
        Using C As New OleDb.OleDbConnection("Data Source=" & RutaBD)
            C.Open()
            ' The connection is closed by the Using block before any test opens the program, so
            ' the program's own connection sees these rows.
            Executar(C, "INSERT INTO PERFILSCAP (CODI_PERC, DESCRIPCIO_PERC, P_TIPUS, P_FACTURES, P_GRUPS) VALUES ('LECTOR', 'Lector', 'R', 'R', 'W')")
            ' IDIOMA_USU 1 is the value the first test expects back as V_Language, with the
            ' Castellà menu checked.
            Executar(C, "INSERT INTO USUARIS (CODI_USU, NOM_USU, CONTRASENYA_USU, IDIOMA_USU, PERFIL_USU) VALUES ('0000000002', 'PERE', 'Pere1', 1, 'LECTOR')")
        End Using
        ' These module fields are shared and survive between tests in the same process, so each
        ' test starts offline-false, with no user and language 0.
        M_Connexio.OFFLINE = False
        M_Permisos.U_USUARI = ""
        M_Permisos.V_Language = 0
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The open forms are copied to a list first, because closing a form removes it from
        ' Application.OpenForms during the loop.
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList
            F.Close()
        Next
        ' The offline theory leaves OFFLINE set by the program's startup, so it is reset here as
        ' well.
        M_Connexio.OFFLINE = False
        File.Delete(Ini)
        File.Delete(DadesLocals)
        ' The recursive delete also removes the IN, LOGS, ERROR and HIST folders made by the
        ' configuration test.
        Directory.Delete(Carpeta, True)
    End Sub

#Region "Ajudes"
    ' La instància per defecte de F_Principal (My.Forms), la que M_Menus i F_Dock_Mestres fan servir.
    Private Shared Function Principal() As F_Principal
        ' My.MyProject and its Forms property are not public, so reflection reaches the same
        ' default instance the program's modules use. A New F_Principal would be a different
        ' window. VB recreates a default instance after it is disposed, so each test gets a live
        ' window.
        Dim Formularis As Object = GetType(F_Principal).Assembly.GetType("GalriVio.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Return DirectCast(Formularis.GetType.GetProperty("F_Principal").GetValue(Formularis), F_Principal)
    End Function

    Private Shared Function Opcio(ByVal Nom As String) As ToolStripItem
        ' Only the top-level items and one level of their drop-down items are gathered. A name
        ' nested deeper is not found.
        Dim Totes As New List(Of ToolStripItem)(Principal().MainMenuStrip.Items.Cast(Of ToolStripItem))
        Totes.AddRange(Totes.OfType(Of ToolStripMenuItem).SelectMany(Function(M) M.DropDownItems.Cast(Of ToolStripItem)).ToList)
        ' Single throws if the name is missing or appears twice, which fails the test at the
        ' lookup.
        Return Totes.Single(Function(I) I.Name = Nom)
    End Function

    ' Executa M_Principal.Main, el començament del programa.
    Private Shared Sub Main()
        ' Invoke with no arguments requires Main to be a parameterless shared method.
        GetType(F_Principal).Assembly.GetType("GalriVio.M_Principal").GetMethod("Main").Invoke(Nothing, Nothing)
    End Sub

    Private Shared Function Acoblat() As F_Dock_Mestres
        ' Single requires exactly one docked menu form among the DockPanel contents.
        Return Principal().DP.Contents.OfType(Of F_Dock_Mestres).Single
    End Function

    Private Shared Function OpcioAcoblada(ByVal Nom As String) As ToolStripItem
        ' Items(Nom) returns Nothing for an unknown name, so the caller's property access then
        ' throws.
        Return Acoblat().MainMenuStrip.Items(Nom)
    End Function

    ' El pas que entra un usuari i contrasenya al diàleg d'entrada i prem Acceptar.
    Private Shared Function Entrar(ByVal Usuari As String, ByVal Contrasenya As String) As Action(Of Form)
        ' The lambda runs later, posted by AmbDialegs onto the dialog. The controls are looked up
        ' by name directly in F.Controls, so they must sit on the form itself and not inside a
        ' container.
        Return Sub(F)
                   F.Controls("TXT_USUARI").Text = Usuari
                   F.Controls("TXT_CONTRASENYA").Text = Contrasenya
                   DirectCast(F.Controls("B_ACCEPTAR"), Button).PerformClick()
               End Sub
    End Function

    ' Fa Accio responent amb Passos, per ordre, cada diàleg modal que no és un missatge; els missatges es
    ' tanquen i el seu text queda a Missatges. Un diàleg que no canvia en 5 s es tanca.
    Private Sub AmbDialegs(ByVal Accio As Action, ByVal ParamArray Passos() As Action(Of Form))
        ' Seguent counts the steps already used. Espera counts ticks during which the same dialog
        ' has stayed on top.
        Dim Seguent As Integer = 0, Espera As Integer = 0
        Dim Darrer As Form = Nothing
        ' A WinForms timer ticks on the UI thread, so its handler runs while Accio is inside a
        ' modal dialog's message loop.
        Dim T As New Timer With {.Interval = 100}
        AddHandler T.Tick, Sub()
                               ' The last visible modal form in OpenForms is taken as the one on
                               ' top.
                               Dim Dalt As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(F) F.Modal AndAlso F.Visible)
                               If Dalt Is Nothing Then Return
                               If Dalt Is Darrer Then
                                   Espera += 1
                                   ' 50 ticks of 100 ms make the 5 s limit. The recorded text
                                   ' makes any test asserting empty Missatges fail.
                                   If Espera = 50 Then Missatges.Add("sense resposta: " & Dalt.Name) : Dalt.Close()
                                   Return
                               End If
                               ' The handler acts only when the top dialog changes. When a message
                               ' box closes and the login dialog is on top again, it counts as a
                               ' change, and that is how one login dialog receives several steps
                               ' in turn.
                               Darrer = Dalt : Espera = 0
                               ' A form with a private msgbox_text field is treated as a message
                               ' box: its text is recorded and the form closed instead of being
                               ' given a step.
                               Dim Text As FieldInfo = Dalt.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                               If Text IsNot Nothing Then
                                   Missatges.Add(CStr(Text.GetValue(Dalt)))
                                   ' BeginInvoke defers the close until the tick handler has
                                   ' returned.
                                   Dalt.BeginInvoke(New Action(AddressOf Dalt.Close))
                               ElseIf Seguent < Passos.Length Then
                                   Dim Pas As Action(Of Form) = Passos(Seguent)
                                   Seguent += 1
                                   ' Pas and Dalt are locals of this tick, so the posted call uses
                                   ' the step chosen now even if Seguent moves on.
                                   Dalt.BeginInvoke(Sub() Pas(Dalt))
                               End If
                           End Sub
        T.Start()
        Try
            Accio()
            ' DoEvents lets calls already posted by BeginInvoke run before the timer is disposed.
            Application.DoEvents()
        Finally
            T.Dispose()
        End Try
        ' All steps must have been used. For example, three login steps need the dialog to come
        ' back on top three times.
        Assert.Equal(Passos.Length, Seguent)
    End Sub

    ' Obre el programa (la finestra principal per defecte) i hi entra amb l'usuari donat.
    Private Function Obrir(ByVal Usuari As String, ByVal Contrasenya As String) As F_Principal
        Dim P As F_Principal = Principal()
        AmbDialegs(AddressOf P.Show, Entrar(Usuari, Contrasenya))
        ' A message during login fails the test, showing every message joined by " | ".
        Assert.True(Missatges.Count = 0, String.Join(" | ", Missatges))
        Return P
    End Function

    Private Shared Function Actives() As String()
        ' The order of Arees is kept, so results compare directly against ordered expected arrays.
        Return Arees.Where(Function(N) Opcio(N).Enabled).ToArray
    End Function
#End Region

    <Fact>
    Public Sub Entrada_UsuariCorrecte_PermisosDelPerfilMenusIIdioma()
        Dim P As F_Principal = Obrir("PERE", "Pere1")

        Assert.Equal("PERE", M_Permisos.U_USUARI)
        Assert.Equal("0000000002", M_Permisos.U_CODI)
        Assert.Equal(17, M_Permisos.DictPermisos.Count)
        ' The keys other than "X" are sorted, because the dictionary's order is not relied on.
        Assert.Equal({"P_FACTURES", "P_GRUPS", "P_TIPUS"}, M_Permisos.DictPermisos.Where(Function(KV) KV.Value <> "X").Select(Function(KV) KV.Key).OrderBy(Function(K) K))
        Assert.Equal("W", M_Permisos.DictPermisos("P_GRUPS"))
        Assert.Equal("R", M_Permisos.DictPermisos("P_TIPUS"))
        ' Menú i menú acoblat segons el perfil (P_FACTURES obre Factures i Consums)
        Assert.Equal({"M_Tipus", "M_Grups", "M_Factures", "M_Consums"}, Actives())
        Assert.True(Acoblat().Enabled)
        Assert.True(OpcioAcoblada("M_TipusD").Enabled)
        Assert.False(OpcioAcoblada("M_UsuarisD").Enabled)
        ' L'usuari al menú i els textos en el seu idioma (castellà)
        Assert.Equal("PERE", Opcio("M_CanviUsuari").Text)
        Assert.True(Opcio("M_CanviUsuari").Enabled)
        Assert.True(DirectCast(Opcio("M_Castella"), ToolStripMenuItem).Checked)
        Assert.Equal(1, M_Permisos.V_Language)
        Assert.Equal("Maestros", Opcio("M_Mestres").Text)
        Assert.Equal("GalriVio by ZALTAREX 1.23", P.Text)
    End Sub

    <Fact>
    Public Sub Entrada_CampBuitIContrasenyaErronia_EsRebutgen_IElDialegSegueixObert()
        Dim P As F_Principal = Principal()
        Dim Abans As String = Nothing
        ' Each rejection shows a message, and closing it brings the login dialog back as a new top
        ' form. That change lets the next step run on the same dialog.
        AmbDialegs(AddressOf P.Show,
                   Entrar("ADMIN", ""),
                   Entrar("ADMIN", "admin"),
                   Sub(F)
                       ' Després dels dos rebutjos el diàleg segueix obert i ningú no ha entrat
                       Abans = M_Permisos.U_USUARI
                       ' U_USUARI is read before the third, correct login, to prove the rejected
                       ' attempts logged nobody in.
                       Entrar("ADMIN", "ADMIN")(F)
                   End Sub)

        ' Messages are compared in order: the empty-password check first, then the wrong password.
        Assert.Equal({"Cal informar l'usuari i la contrasenya.", "Usuari o contrasenya incorrectes."}, Missatges)
        Assert.Equal("", Abans)
        Assert.Equal("ADMIN", M_Permisos.U_USUARI)
        Assert.True(P.Visible)
    End Sub

    <Fact>
    Public Sub ActivarMenu_TresEstats_IElMenuAcoblatElsSegueix()
        Dim P As F_Principal = Obrir("ADMIN", "ADMIN")
        Assert.Equal(Arees, Actives())

        ' Inici: tot tancat menys els idiomes
        P.ActivarMenu(True)
        Assert.Empty(Actives())
        Assert.True(Opcio("M_Idiomes").Enabled)
        Assert.False(Opcio("M_CanviUsuari").Enabled)
        Assert.False(Acoblat().Enabled)
        Assert.False(OpcioAcoblada("M_TipusD").Enabled)

        ' Sense base de dades: només executar consultes
        M_Connexio.OFFLINE = True
        ' Offline, ActivarMenu(False) opens only query execution and leaves the docked menu
        ' disabled.
        P.ActivarMenu(False)
        Assert.Equal({"M_ExeConsultes"}, Actives())
        Assert.False(Acoblat().Enabled)

        ' Amb base de dades: segons els permisos ("X" tanca, qualsevol altre valor obre)
        M_Connexio.OFFLINE = False
        ' After the reset, P_CONSULTES "R" opens the five query areas. P_LECTURES "" opens the two
        ' reading areas, since only "X" closes a menu.
        M_Permisos.InicialitzarPermisos()
        M_Permisos.DictPermisos("P_CONSULTES") = "R"
        M_Permisos.DictPermisos("P_LECTURES") = ""
        P.ActivarMenu(False)
        ' Both sides are sorted because the expected list is not in Arees order.
        Assert.Equal(Consultes.Concat({"M_Lectures_CC", "M_Consums_CC"}).OrderBy(Function(N) N), Actives().OrderBy(Function(N) N))
        Assert.True(Opcio("M_CanviUsuari").Enabled)
        Assert.True(Acoblat().Enabled)
        Assert.True(OpcioAcoblada("M_CRITERIS_D").Enabled)
        Assert.False(OpcioAcoblada("M_CONFIG_D").Enabled)
    End Sub

    <Fact>
    Public Sub CanviIdioma_EsDesaALUsuari_IRecarregaElsTextosDeLesFinestresObertes()
        Dim P As F_Principal = Obrir("ADMIN", "ADMIN")
        ' Help is opened first, so the language change must also reload the text of an already
        ' open child window.
        Opcio("M_Ajuda").PerformClick()
        Dim Ajuda As F_Help = P.MdiChildren.OfType(Of F_Help).Single
        Assert.StartsWith("GalriVio gestiona", Ajuda.Controls("RTB_AJUDA").Text)

        Opcio("M_Angles").PerformClick()

        ' The stored language is converted with CLng, so the comparison with 2L does not depend on
        ' the integer type the provider returns.
        Assert.Equal(2L, CLng(Valor(M_Connexio.BD, "SELECT IDIOMA_USU FROM USUARIS WHERE CODI_USU = '0000000001'")))
        Assert.Equal(2, M_Permisos.V_Language)
        Assert.Equal("Masters", Opcio("M_Mestres").Text)
        Assert.Equal("Users", OpcioAcoblada("M_UsuarisD").Text)
        Assert.Equal("Help", Ajuda.Text)
        Assert.StartsWith("GalriVio manages", Ajuda.Controls("RTB_AJUDA").Text)
        Assert.True(DirectCast(Opcio("M_Angles"), ToolStripMenuItem).Checked)
        Assert.False(DirectCast(Opcio("M_Catala"), ToolStripMenuItem).Checked)
        Assert.Equal("ADMIN", Opcio("M_CanviUsuari").Text)
    End Sub

    <Fact>
    Public Sub CanviUsuari_TancaLesFinestres_IEntraElNouUsuariAmbElSeuPerfil()
        Dim P As F_Principal = Obrir("ADMIN", "ADMIN")
        Opcio("M_Usuaris").PerformClick()
        OpcioAcoblada("M_TipusD").PerformClick()
        Assert.Equal(2, P.MdiChildren.Length)

        ' The change-user click shows the login dialog, answered with one step.
        AmbDialegs(Sub() Opcio("M_CanviUsuari").PerformClick(), Entrar("PERE", "Pere1"))

        Assert.Empty(P.MdiChildren)
        Assert.Equal("PERE", Opcio("M_CanviUsuari").Text)
        Assert.Equal({"M_Tipus", "M_Grups", "M_Factures", "M_Consums"}, Actives())
        Assert.Equal("X", M_Permisos.DictPermisos("P_USUARIS"))
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub SenseBaseDeDades_IniciOFFLINE_NomesExecutarConsultes(ByVal AmbIni As Boolean)
        ' With the ini, the path names a database that does not exist; without it, there is no ini
        ' at all. Both cases are expected to start offline.
        If AmbIni Then File.WriteAllText(Ini, Path.Combine(Carpeta, "moguda.mdb") & vbCrLf & "8" & vbCrLf) Else File.Delete(Ini)
        Dim P As F_Principal = Principal()

        ' No steps are given, so a login dialog shown here would be closed only after the 5 s
        ' timeout and recorded.
        AmbDialegs(AddressOf P.Show)

        ' Sense entrada: cap diàleg (amb l'ini, ni missatges: els textos surten de DadesLocals)
        Assert.True(M_Connexio.OFFLINE)
        Assert.True(P.Visible)
        Assert.Equal("GalriVio by ZALTAREX 1.23 [OFFLINE]", P.Text)
        Assert.Equal({"M_ExeConsultes"}, Actives())
        Assert.True(Opcio("M_Idiomes").Enabled)
        Assert.False(Opcio("M_CanviUsuari").Enabled)
        If AmbIni Then Assert.Empty(Missatges)
        ' Els idiomes segueixen actius, però sense usuari no canvien res
        Opcio("M_Angles").PerformClick()
        ' With no logged-in user, the language click leaves V_Language at the constructor's 0.
        Assert.Equal(0, M_Permisos.V_Language)
        ' Sense entrada, executar consultes s'obre igualment
        AmbDialegs(Sub() Opcio("M_ExeConsultes").PerformClick())
        Assert.IsType(Of ConsultesSQL.F_ConsultesExecMF)(P.MdiChildren.Single)
    End Sub

    <Fact>
    Public Sub CadaOpcio_ObreElSeuFormulariAlPanell_DesDelMenuIDesDelMenuAcoblat()
        Dim P As F_Principal = Obrir("ADMIN", "ADMIN")
        Dim Formularis As String() = {"F_PConfigMFS", "F_UsuarisM", "F_PerfilsM", "F_TipusM", "F_GrupsM", "F_TitularsM", "F_RutesM", "F_AmbitsM", "F_PolissesSel", "F_FacturesSel", "F_ConsumsSel", "F_GrupLecturesSel", "F_LecturesConsumsSel", "F_RelacionsM", "F_ComptadorsSel", "F_Tipus_InstM", "F_InstSel", "F_GrupLecturesSubSel", "F_LecturesSubConsumsSel", "F_ConnexioSel", "F_CriterisMF", "F_ConsultesSqlMF", "F_AgrupacionsMF", "F_ConsultesExecMF"}
        Dim Acoblades As String() = {"M_CONFIG_D", "M_UsuarisD", "M_PerfilsD", "M_TipusD", "M_GrupsD", "M_TitularsD", "M_RUTES_D", "M_AMBITS_D", "M_POLISSES_D", "M_FACTURES_D", "M_CONSUMS_D", "M_Lectures_CC_D", "M_Consums_CC_D", "M_RelacionsD", "M_ComptadorsD", "M_Tipus_InstD", "M_INSTD", "M_CE_LECTURES_D", "M_CE_CONSUMS_D", "M_ConnexionsD", "M_CRITERIS_D", "M_ConsultesD", "M_AgrupacionsD", "M_ExeConsultes_D"}
        ' Cada opció del menú, el seu bessó del menú acoblat i l'ajuda
        Dim Opcions As New List(Of (Opcio As ToolStripItem, Formulari As String))
        For I As Integer = 0 To Arees.Length - 1
            Opcions.Add((Opcio(Arees(I)), Formularis(I)))
            Opcions.Add((OpcioAcoblada(Acoblades(I)), Formularis(I)))
        Next
        Opcions.Add((Opcio("M_Ajuda"), "F_Help"))

        For Each O In Opcions
            ' AddressOf binds to the current item, so each pass clicks its own option.
            AmbDialegs(AddressOf O.Opcio.PerformClick)
            Dim F As Form = P.MdiChildren.Single
            Assert.True(F.GetType.Name = O.Formulari, O.Opcio.Name & " obre " & F.GetType.Name)
            Assert.Equal(DockState.Document, DirectCast(F, DockContent).DockState)
            Assert.Contains(DirectCast(F, IDockContent), P.DP.Contents)
            ' The form is closed and events are pumped, because the next pass needs MdiChildren to
            ' hold a single form again.
            F.Close()
            Application.DoEvents()
        Next
        Assert.Empty(Missatges)
    End Sub

    ' Amb el valor de llicència del programa, la configuració oberta des del menú desa CONFIG i n'importa la bústia.
    <Fact>
    Public Sub Config_DesDelMenuAmbLlicencia_DesaIImporta()
        Dim Llicencia As FieldInfo = GetType(F_Principal).Assembly.GetType("GalriVio.M_Principal").GetField("AZ_5333883349634344")
        ' The field is shared, so it is set back to 0 in Finally to keep other tests on the
        ' default value.
        Llicencia.SetValue(Nothing, 19620328L)
        Try
            Dim P As F_Principal = Obrir("ADMIN", "ADMIN")
            AmbDialegs(AddressOf Opcio("M_Config").PerformClick)
            Dim F As Form = P.MdiChildren.Single
            For Each Nom As String In {"IN", "LOGS", "ERROR", "HIST"}
                Directory.CreateDirectory(Path.Combine(Carpeta, Nom))
                F.Controls("T_RUTA_FACTURES_" & Nom).Text = Path.Combine(Carpeta, Nom)
            Next
            DirectCast(F.Controls("B_Guardar"), Button).PerformClick()
            Assert.Equal(Path.Combine(Carpeta, "LOGS"), Valor(M_Connexio.BD, "SELECT VALOR_CFG FROM CONFIG WHERE PARAMETRE_CFG = 'RUTA_FACTURES_LOGS'"))
            AmbDialegs(AddressOf DirectCast(F.Controls("B_Importar"), Button).PerformClick)
            ' Importing an empty inbox still writes exactly one log file.
            Assert.Single(Directory.GetFiles(Path.Combine(Carpeta, "LOGS")))
            Assert.Empty(Missatges)
        Finally
            Llicencia.SetValue(Nothing, 0L)
        End Try
    End Sub

    <Fact>
    Public Sub Main_MostraLaInstanciaPerDefecte_ISortirDelMenuAcoblatLaTanca()
        Dim Mostrada, Tancada As Boolean
        ' The check runs from a timer because it has to happen while Main is still running.
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               Dim P As F_Principal = Principal()
                               ' The timer waits until login has set a user and the window is
                               ' visible.
                               If M_Permisos.U_USUARI = "" OrElse Not P.Visible Then Return
                               T.Stop()
                               Mostrada = Application.OpenForms.Cast(Of Form).Contains(P)
                               OpcioAcoblada("M_Exit_D").PerformClick()
                               ' IsDisposed shows the docked exit closed the default window.
                               ' Otherwise it is closed here so Main can return.
                               Tancada = P.IsDisposed
                               If Not Tancada Then P.Close()
                           End Sub
        T.Start()
        ' AmbDialegs answers the login dialog that Main shows.
        AmbDialegs(AddressOf Main, Entrar("ADMIN", "ADMIN"))
        T.Dispose()

        Assert.True(Mostrada)
        Assert.True(Tancada)
        Assert.Empty(Missatges)
        ' When the program ends, the shared connection must be left closed.
        Assert.Equal(ConnectionState.Closed, M_Connexio.BD.State)
    End Sub

End Class
