Imports System.Reflection
Imports MelviTor
Imports WeifenLuo.WinFormsUI.Docking
Imports Xunit
Imports Catalegs
Imports Ambits

''' <summary>
''' The catalogue forms of Catalegs (F_GrupsM, F_TitularsM, F_TipusM, F_RelacionsM, F_Tipus_InstM,
''' F_RutesM), driven through their grids, buttons and filter combo on a fresh database, docked in a
''' stand-in main window as the menus and the detail forms open them.
''' </summary>
<Collection("BD")>
Public Class CatalegsTests
    Implements IDisposable

    ' La finestra principal tal com la veuen les formes: MDI amb DockPanel.

    Private ReadOnly Host As New Principal
    Private Const AZ As Long = 19620328

    Public Sub New()
        Preguntes.Clear()
        ObrirBasesNoves()
        M_Permisos.InicialitzarPermisos()
        For Each Clau As String In M_Permisos.DictPermisos.Keys.ToList
            M_Permisos.DictPermisos(Clau) = "W"
        Next
        Host.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Host.Close()
        Host.Dispose()
    End Sub

#Region "Ajudes"
    ' Obre la forma acoblada a la finestra principal, com ho fa el menú.
    Private Function Obrir(Of T As DockContent)(ByVal F As T, Optional ByVal Llicencia As Long = AZ) As T
        F.GetType.GetField("AZ_5333883349634344").SetValue(F, Llicencia)
        F.GetType.GetField("MyCaller").SetValue(F, Host)
        F.Show(Host.DPanel)
        F.MdiParent = Host
        Application.DoEvents()
        Return F
    End Function

    Private Function Oberta(Of T As Form)() As T
        Application.DoEvents()
        Return Host.DPanel.Contents.OfType(Of T).LastOrDefault
    End Function

    Private Shared Function Ctl(Of T As Control)(ByVal F As Control, ByVal Nom As String) As T
        Return DirectCast(F.Controls.Find(Nom, True)(0), T)
    End Function

    Private Shared Sub Clicar(ByVal F As Control, ByVal Boto As String)
        Ctl(Of Button)(F, Boto).PerformClick()
        Application.DoEvents()
    End Sub

    ' Fila -1 és la capçalera de la columna: el DataGridView de Mono no en dona CellDoubleClick, com fa el de
    ' Windows, i es crida el gestor de la forma.
    Private Shared Sub DobleClic(ByVal F As Control, ByVal Fila As Integer)
        Dim G As DataGridView = Ctl(Of DataGridView)(F, "G1")
        If Fila < 0 Then
            F.GetType.GetMethod("G1_CellDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(F, {G, New DataGridViewCellEventArgs(0, Fila)})
        Else
            G.CurrentCell = G.Rows(Fila).Cells(0)
            GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(G, {New DataGridViewCellEventArgs(0, Fila)})
        End If
        Application.DoEvents()
    End Sub

    ' Tria una opció del combo de filtre i el tanca, com l'usuari.
    Private Shared Sub Filtre(ByVal F As Control, ByVal Opcio As String)
        Dim C As ComboBox = Ctl(Of ComboBox)(F, "CMB_Filtre")
        C.SelectedIndex = C.FindString(Opcio)
        GetType(ComboBox).GetMethod("OnDropDownClosed", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(C, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ' Els codis de la llista que mostra la graella (sense la fila nova en blanc).
    Private Shared Function Files(ByVal F As Control) As String()
        Return DirectCast(Ctl(Of DataGridView)(F, "G1").DataSource, BindingSource).Cast(Of DataRowView).Select(Function(R) R(0).ToString).Where(Function(C) C <> "").ToArray
    End Function

    ' Respon el proper quadre de missatge (amb Totes, cada un fins que es descarta el rellotge) amb Resposta; el
    ' seu text queda a Preguntes.
    Private Shared ReadOnly Preguntes As New List(Of String)
    Private Shared Function Respondre(ByVal Resposta As DialogResult, Optional ByVal Totes As Boolean = False) As Timer
        Dim T As New Timer With {.Interval = 50}
        AddHandler T.Tick, Sub()
                               Dim Missatge As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(F) F.GetType.Name.Contains("MessageBox") AndAlso F.DialogResult = DialogResult.None)
                               If Missatge IsNot Nothing Then
                                   If Not Totes Then T.Stop()
                                   Preguntes.Add(Convert.ToString(Missatge.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Missatge)))
                                   Missatge.DialogResult = Resposta
                               End If
                           End Sub
        T.Start()
        Return T
    End Function

    Private Shared Function Llegir(ByVal Sql As String) As String
        Return Convert.ToString(Valor(M_Connexio.BD, Sql))
    End Function

    Private Shared Sub Dades(ByVal ParamArray Sqls() As String)
        For Each Sql As String In Sqls
            Executar(M_Connexio.BD, Sql)
        Next
    End Sub

    Private Shared Function Forma(ByVal Nom As String) As DockContent
        Return DirectCast(Activator.CreateInstance(GetType(F_GrupsM).Assembly.GetType("Catalegs." & Nom)), DockContent)
    End Function
#End Region

    ' Cada forma: llista, afegeix una fila nova, n'edita una altra i n'esborra una després de confirmar-ho.
    <Theory>
    <InlineData("F_GrupsM", "GRUPS_PO", "CODI_GR", "DESCRIPCIO_GR")>
    <InlineData("F_TitularsM", "TITULAR_PO", "CODI_TIT", "DESCRIPCIO_TIT")>
    <InlineData("F_TipusM", "CUPS_REALFICT", "CODI_CU", "DESCRIPCIO_CU")>
    <InlineData("F_RelacionsM", "RELACIO_COMPTAEL", "CODI_REL", "DESCRIPCIO_REL")>
    <InlineData("F_Tipus_InstM", "TIPUS_INST", "CODI_TI", "DESCRIPCIO_TI")>
    <InlineData("F_RutesM", "RUTES", "CODI_RU", "DESCRIPCIO_RU")>
    Public Sub Cataleg_LlistaAfegeixEditaIEsborra(ByVal Nom As String, ByVal Taula As String, ByVal Codi As String, ByVal Descripcio As String)
        Dades("INSERT INTO " & Taula & " VALUES ('A', 'Alfa')", "INSERT INTO " & Taula & " VALUES ('B', 'Beta')")
        Dim F As DockContent = Obrir(Forma(Nom))
        Assert.Equal({"A", "B"}, Files(F))
        Dim BS As BindingSource = Ctl(Of DataGridView)(F, "G1").DataSource

        ' Nova fila: es desa en passar a una altra.
        Dim Nou As DataRowView = BS.AddNew()
        BS.Position = BS.Count - 1
        Nou(Codi) = "C" : Nou(Descripcio) = "Gamma"
        BS.Position = 0
        Assert.Equal("Gamma", Llegir("SELECT " & Descripcio & " FROM " & Taula & " WHERE " & Codi & " = 'C'"))

        ' Edició de la fila A, desada en sortir-ne.
        CType(BS.Current, DataRowView)(Descripcio) = "Alfa 2"
        BS.EndEdit()
        BS.Position = 1
        Assert.Equal("Alfa 2", Llegir("SELECT " & Descripcio & " FROM " & Taula & " WHERE " & Codi & " = 'A'"))

        ' Esborrar B, confirmat: desapareix de la taula i de la graella; A i C queden.
        Dim G As DataGridView = Ctl(Of DataGridView)(F, "G1")
        G.CurrentCell = G.Rows(Array.IndexOf(Files(F), "B")).Cells(0)
        Respondre(DialogResult.Yes)
        Clicar(F, "B_Esborrar")
        Assert.Equal("A|C", Llegir("SELECT Min(" & Codi & ") & '|' & Max(" & Codi & ") FROM " & Taula))
        Assert.Equal("2", Llegir("SELECT COUNT(*) FROM " & Taula))
        Assert.Equal({"A", "C"}, Files(F).OrderBy(Function(X) X).ToArray)

        ' Carregar torna a llegir el que ha canviat a la base de dades.
        Dades("INSERT INTO " & Taula & " VALUES ('D', 'Delta')")
        Clicar(F, "B_Refrescar")
        Assert.Contains("D", Files(F))
        F.Close()
    End Sub

    ' Fila nova escrita a la fila en blanc de la graella, cel·la a cel·la com l'usuari: es desa en passar a una altra fila.
    <Fact>
    Public Sub GrupsM_AfegeixPerLaFilaEnBlanc()
        Dades("INSERT INTO GRUPS_PO VALUES ('A', 'Alfa')")
        Dim F As F_GrupsM = Obrir(New F_GrupsM)
        Dim G As DataGridView = Ctl(Of DataGridView)(F, "G1")
        G.CurrentCell = G.Rows(G.Rows.Count - 1).Cells(0)
        For Each Escrit As String In {"C", "Gamma"}
            G.BeginEdit(True)
            G.EditingControl.Text = Escrit
            G.EndEdit()
            If Escrit = "C" Then G.CurrentCell = G.Rows(G.CurrentCell.RowIndex).Cells(1)
        Next
        G.CurrentCell = G.Rows(0).Cells(0)
        Application.DoEvents()
        Assert.Equal("C|Gamma", Llegir("SELECT CODI_GR & '|' & DESCRIPCIO_GR FROM GRUPS_PO WHERE CODI_GR <> 'A'"))
        Assert.Equal({"A", "C"}, Files(F))
        Assert.Equal(3, G.Rows.Count)
        Assert.True(G.Rows(2).IsNewRow)
    End Sub

    ' Esborrar demana confirmació amb la pregunta de la forma (el seu MSG.1, no el de la forma oberta abans) en
    ' l'idioma de l'usuari: amb No no s'esborra res.
    <Fact>
    Public Sub GrupsM_EsborrarSenseConfirmarNoEsborra()
        Dades("INSERT INTO GRUPS_PO VALUES ('G1', 'Escoles')")
        M_Permisos.V_Language = 1
        Try
            Obrir(New F_TitularsM)
            Dim F As F_GrupsM = Obrir(New F_GrupsM)
            Assert.Equal("Grupos", F.Text)
            Respondre(DialogResult.No)
            Clicar(F, "B_Esborrar")
            Assert.Equal({"¿Desea eliminar el grupo G1 ?"}, Preguntes)
            Assert.Equal("1", Llegir("SELECT COUNT(*) FROM GRUPS_PO"))
            Assert.Equal({"G1"}, Files(F))
        Finally
            M_Permisos.V_Language = 0
        End Try
    End Sub

    ' La forma a la qual es torna (clic a la seva pestanya, o la que es mostra en tancar-ne una altra) torna a
    ' carregar els seus missatges.
    <Fact>
    Public Sub TornarAUnaForma_CarregaElsSeusMissatges()
        Dim T As F_TitularsM = Obrir(New F_TitularsM)
        Dim G As F_GrupsM = Obrir(New F_GrupsM)
        Assert.Equal("Voleu eliminar el grup", M_Forms.MSG(1))
        T.Pane.ActiveContent = T
        Application.DoEvents()
        Assert.Equal("Voleu eliminar el titular", M_Forms.MSG(1))
        G.Pane.ActiveContent = G
        G.Close()
        Application.DoEvents()
        Assert.Equal("Voleu eliminar el titular", M_Forms.MSG(1))
    End Sub

    ' Esborrar mentre s'edita la cel·la de la fila: la graella segueix mostrant les altres files.
    <Fact>
    Public Sub GrupsM_EsborrarMentreEsditaLaCella()
        Dades("INSERT INTO GRUPS_PO VALUES ('A', 'Alfa'), ('B', 'Beta'), ('C', 'Gamma')")
        Dim F As F_GrupsM = Obrir(New F_GrupsM)
        Dim G As DataGridView = Ctl(Of DataGridView)(F, "G1")
        G.CurrentCell = G.Rows(1).Cells(0)
        G.BeginEdit(True)
        Using Respostes As Timer = Respondre(DialogResult.Yes, True)
            Clicar(F, "B_Esborrar")
        End Using
        Assert.Equal({"Voleu eliminar el grup B ?"}, Preguntes)
        Assert.Equal("2", Llegir("SELECT COUNT(*) FROM GRUPS_PO"))
        Assert.Equal({"A", "C"}, G.Rows.Cast(Of DataGridViewRow).Where(Function(R) Not R.IsNewRow).Select(Function(R) CStr(R.Cells(0).Value)).ToArray)
        Assert.True(G.Rows(2).IsNewRow)
    End Sub

    ' Les relacions s'esborren pel seu codi: la d'un comptador no s'emporta les altres.
    <Fact>
    Public Sub EsborrarRelacio_NomesLaDelCodi()
        Dades("INSERT INTO RELACIO_COMPTAEL VALUES ('P', 'Principal')", "INSERT INTO RELACIO_COMPTAEL VALUES ('S', 'Secundari')")
        Dim F As F_RelacionsM = Obrir(New F_RelacionsM)
        Dim G As DataGridView = Ctl(Of DataGridView)(F, "G1")
        G.CurrentCell = G.Rows(Array.IndexOf(Files(F), "S")).Cells(0)
        Respondre(DialogResult.Yes)
        Clicar(F, "B_Esborrar")
        Assert.Equal("P", Llegir("SELECT CODI_REL FROM RELACIO_COMPTAEL"))
    End Sub

    ' Permisos: només W amb la llicència deixa escriure; R, o sense llicència encara que sigui W, és només lectura.
    <Fact>
    Public Sub TitularsM_PermisosILlicencia()
        Dim Escriu = Function(F As Form) Ctl(Of Button)(F, "B_Esborrar").Enabled AndAlso Ctl(Of DataGridView)(F, "G1").AllowUserToAddRows AndAlso Not Ctl(Of DataGridView)(F, "G1").ReadOnly
        Dim Llegeix = Function(F As Form) Not Ctl(Of Button)(F, "B_Esborrar").Enabled AndAlso Not Ctl(Of DataGridView)(F, "G1").AllowUserToAddRows AndAlso Ctl(Of DataGridView)(F, "G1").ReadOnly

        Assert.True(Escriu(Obrir(New F_TitularsM)))
        Assert.True(Llegeix(Obrir(New F_TitularsM, 0)))
        M_Permisos.DictPermisos("P_TITULARS") = "R"
        Assert.True(Llegeix(Obrir(New F_TitularsM)))
    End Sub

    ' Filtre: And/Or mostren les caixes i filtren les files; Off les amaga i torna a mostrar-les totes.
    <Fact>
    Public Sub TipusInstM_FiltreDelCombo()
        Dades("INSERT INTO TIPUS_INST VALUES ('ESC', 'Escola bressol')", "INSERT INTO TIPUS_INST VALUES ('PIS', 'Piscina')",
              "INSERT INTO TIPUS_INST VALUES ('POL', 'Poliesportiu escola')")
        Dim F As F_Tipus_InstM = Obrir(New F_Tipus_InstM)
        Assert.Empty(F.Controls.Find("Filter_CODI_TI", True))

        Filtre(F, "And")
        Ctl(Of TextBox)(F, "Filter_DESCRIPCIO_TI").Text = "escola"
        Application.DoEvents()
        Assert.Equal({"ESC", "POL"}, Files(F).OrderBy(Function(X) X).ToArray)
        Ctl(Of TextBox)(F, "Filter_CODI_TI").Text = "P"
        Application.DoEvents()
        Assert.Equal({"POL"}, Files(F))

        Filtre(F, "Or")
        Assert.Equal({"ESC", "PIS", "POL"}, Files(F).OrderBy(Function(X) X).ToArray)
        Ctl(Of TextBox)(F, "Filter_CODI_TI").Text = "PI"
        Application.DoEvents()
        Assert.Equal({"ESC", "PIS", "POL"}, Files(F).OrderBy(Function(X) X).ToArray)
        Ctl(Of TextBox)(F, "Filter_DESCRIPCIO_TI").Text = "bressol"
        Application.DoEvents()
        Assert.Equal({"ESC", "PIS"}, Files(F).OrderBy(Function(X) X).ToArray)

        Filtre(F, "Off")
        Assert.Empty(F.Controls.Find("Filter_CODI_TI", True))
        Assert.Equal(3, Files(F).Length)
    End Sub

    ' Des del comptador: la relació i la ruta triades amb doble clic van al comptador.
    <Fact>
    Public Sub Comptador_TriaRelacioIRutaDelsCatalegs()
        Dades("INSERT INTO RELACIO_COMPTAEL VALUES ('P', 'Principal')", "INSERT INTO RUTES VALUES ('R01', 'Ruta nord')",
              "INSERT INTO COMPTADORSELEC (C_COMPTAEL_COMP, NOM_COMP) VALUES ('000000000001', 'Comptador 1')")
        Dim DT As New DataTable
        DT.Columns.Add("C_COMPTAEL_COMP")
        Dim FC As New F_Comptador With {.Tag = DT.Rows.Add("000000000001")}
        Obrir(FC)
        Clicar(FC, "B_RELACIO")
        DobleClic(Oberta(Of F_RelacionsM)(), 0)
        Assert.Null(Oberta(Of F_RelacionsM)())
        Dim T As TabControl = Ctl(Of TabControl)(FC, "T_COMPTADOR")
        T.SelectedTab = T.TabPages("TP_CONFIG_LECT")
        Clicar(FC, "B_RUTA")
        DobleClic(Oberta(Of F_RutesM)(), 0)
        Assert.Null(Oberta(Of F_RutesM)())
        Assert.Equal("Ruta nord", Ctl(Of ComboBox)(FC, "CMB_RUTA_COMP").Text)
        FC.Close()
        Assert.Equal("P|R01", Llegir("SELECT RELACIO_COMP & '|' & RUTA_COMP FROM COMPTADORSELEC"))
    End Sub

    ' Des de la instal·lació: el tipus triat amb doble clic va a la instal·lació.
    <Fact>
    Public Sub Inst_TriaElTipusDelCataleg()
        Dades("INSERT INTO TIPUS_INST VALUES ('ESC', 'Escola')", "INSERT INTO INSTALACIONS (CODI_INST, NOM_INST) VALUES ('00000000000000000001', 'Escola Nord')")
        Dim DT As New DataTable
        DT.Columns.Add("CODI_INST")
        Dim FI As New F_Inst With {.Tag = DT.Rows.Add("00000000000000000001")}
        Obrir(FI)
        Clicar(FI, "B_TIPUS_INST")
        DobleClic(Oberta(Of F_Tipus_InstM)(), 0)
        Assert.Null(Oberta(Of F_Tipus_InstM)())
        FI.Close()
        Assert.Equal("ESC", Llegir("SELECT TIPUS_INST FROM INSTALACIONS"))
    End Sub

    ' Desar una fila que la base de dades rebutja (codi repetit) ho diu i la fila queda per desar; corregida i
    ' tancada la forma amb Sortir sense canviar de fila, es desa.
    <Theory>
    <InlineData("F_GrupsM", "GRUPS_PO", "CODI_GR")>
    <InlineData("F_TitularsM", "TITULAR_PO", "CODI_TIT")>
    <InlineData("F_TipusM", "CUPS_REALFICT", "CODI_CU")>
    <InlineData("F_RelacionsM", "RELACIO_COMPTAEL", "CODI_REL")>
    <InlineData("F_Tipus_InstM", "TIPUS_INST", "CODI_TI")>
    <InlineData("F_RutesM", "RUTES", "CODI_RU")>
    Public Sub Cataleg_ErrorEnDesarEsDiuIEnTancarEsDesa(ByVal Nom As String, ByVal Taula As String, ByVal Codi As String)
        Dades("INSERT INTO " & Taula & " VALUES ('A', 'Alfa')", "INSERT INTO " & Taula & " VALUES ('B', 'Beta')")
        Dim F As DockContent = Obrir(Forma(Nom))
        Dim BS As BindingSource = Ctl(Of DataGridView)(F, "G1").DataSource
        Dim Codis As String = "SELECT Min(" & Codi & ") & '|' & Max(" & Codi & ") FROM " & Taula
        Using Respostes As Timer = Respondre(DialogResult.OK, True)
            BS.Position = 1
            CType(BS.Current, DataRowView)(Codi) = "A"
            BS.Position = 0
            Assert.Single(Preguntes)
            Assert.Equal("A|B", Llegir(Codis))
            Assert.Equal(DataRowState.Modified, CType(BS(1), DataRowView).Row.RowState)

            BS.Position = 1
            CType(BS.Current, DataRowView)(Codi) = "C"
            Clicar(F, "B_Sortir")
        End Using
        Assert.Equal("A|C", Llegir(Codis))
    End Sub

    ' Doble clic en una llista buida, a la capçalera sense fila actual (només lectura) o a la fila nova en blanc:
    ' no passa res i la forma segueix oberta.
    <Fact>
    Public Sub Cataleg_DobleClicALaLlistaBuida()
        For Each Nom As String In {"F_GrupsM", "F_TitularsM", "F_TipusM", "F_RelacionsM", "F_Tipus_InstM", "F_RutesM"}
            For Each Llicencia As Long In {0, AZ}
                Dim F As DockContent = Obrir(Forma(Nom), Llicencia)
                DobleClic(F, If(Llicencia = 0, -1, 0))
                Assert.False(F.IsDisposed, Nom)
                F.Close()
            Next
        Next
    End Sub

End Class
