Imports System.Reflection
Imports Ambits
Imports MelviTor
Imports WeifenLuo.WinFormsUI.Docking
Imports Xunit

''' <summary>
''' Installations, meters and contracts (002_Ambits): the selection screens, the meter and installation editors
''' and their modules, driven as a user would on a fresh database, inside a main window stand-in with a DockPanel.
''' </summary>
<Collection("BD")>
Public Class AmbitsTests
    Implements IDisposable

    ''' <summary>
    ''' Licence value copied into each form's AZ_5333883349634344 field through object initialisers.
    ''' F_Inst given 1 instead opens locked, as the permissions test shows.
    ''' </summary>
    Private Const AZ As Long = 19620328
    ''' <summary>
    ''' Main window with the DockPanel that every form here is docked into. Dispose closes it.
    ''' </summary>
    Private ReadOnly Principal As Tests.Principal
    ' The message box a test expects and the button that answers it; any other box is closed and reported.
    Private Resposta As String
    ''' <summary>
    ''' Text of every box that appeared while no answer was pending. Dispose fails the test if this
    ''' list is not empty.
    ''' </summary>
    Private ReadOnly Avisos As New List(Of String)
    ''' <summary>
    ''' WithEvents lets the Handles clause of Vigia_Tick attach. Windows Forms timer ticks also run
    ''' inside a modal box's message loop, which is how a box blocking a click gets answered.
    ''' </summary>
    Private WithEvents Vigia As New Timer With {.Interval = 100}

    ' The main window as the Ambits forms see it (I_Principal): an MDI container holding the DockPanel.

    Public Sub New()
        ' Fresh databases, and every permission is set to "W". ToList copies the keys before they
        ' are written.
        ObrirBasesNoves()
        M_Permisos.InicialitzarPermisos()
        For Each Clau In M_Permisos.DictPermisos.Keys.ToList
            M_Permisos.DictPermisos(Clau) = "W"
        Next
        ' Shared fixture: two ámbits, one installation type, one relation, one route and one
        ' group. I1 (ámbit A2, type T1, with an address) and I2 (ámbit A1). Meters C1 and C2 on I1
        ' and C3 on I2, and contracts ES001 and ES002 both linked to I1. The counts asserted below
        ' come from these rows.
        Executar(M_Connexio.BD, "INSERT INTO AMBITS VALUES ('A1', 'Enllumenat')")
        Executar(M_Connexio.BD, "INSERT INTO AMBITS VALUES ('A2', 'Escoles')")
        Executar(M_Connexio.BD, "INSERT INTO TIPUS_INST VALUES ('T1', 'Quadre')")
        Executar(M_Connexio.BD, "INSERT INTO RELACIO_COMPTAEL VALUES ('R1', 'Principal')")
        Executar(M_Connexio.BD, "INSERT INTO RUTES VALUES ('RU1', 'Ruta nord')")
        Executar(M_Connexio.BD, "INSERT INTO GRUPS_PO VALUES ('G1', 'Grup 1')")
        Executar(M_Connexio.BD, "INSERT INTO INSTALACIONS (CODI_INST, NOM_INST, AMBIT_INST, TIPUS_INST, ADREÇA_INST) VALUES ('I1', 'Escola Pont', 'A2', 'T1', 'Carrer Major 1')")
        Executar(M_Connexio.BD, "INSERT INTO INSTALACIONS (CODI_INST, NOM_INST, AMBIT_INST) VALUES ('I2', 'Plaça', 'A1')")
        Executar(M_Connexio.BD, "INSERT INTO COMPTADORSELEC (C_COMPTAEL_COMP, NOM_COMP, CODI_INST_COMP, AMBIT_COMP) VALUES ('C1', 'Comptador pont', 'I1', 'A2')")
        Executar(M_Connexio.BD, "INSERT INTO COMPTADORSELEC (C_COMPTAEL_COMP, NOM_COMP, CODI_INST_COMP) VALUES ('C2', 'Comptador pati', 'I1')")
        Executar(M_Connexio.BD, "INSERT INTO COMPTADORSELEC (C_COMPTAEL_COMP, NOM_COMP, CODI_INST_COMP) VALUES ('C3', 'Fanals', 'I2')")
        Executar(M_Connexio.BD, "INSERT INTO POLISSES (C_CUPS_PO, NOM_PO) VALUES ('ES001', 'Escola')")
        Executar(M_Connexio.BD, "INSERT INTO POLISSES (C_CUPS_PO, NOM_PO) VALUES ('ES002', 'Pista')")
        Executar(M_Connexio.BD, "INSERT INTO POLISSESxINSTALACIONS VALUES ('ES001', 'I1')")
        Executar(M_Connexio.BD, "INSERT INTO POLISSESxINSTALACIONS VALUES ('ES002', 'I1')")
        ' The window is created after seeding. The watcher starts only once it is shown.
        Principal = New Tests.Principal
        Principal.Show()
        Vigia.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Newest forms close first, so editors save before the lists and screens that opened them.
        ' ToList snapshots the contents, because closing changes them.
        For Each F In Principal.DPanel.Contents.OfType(Of Form).Reverse.ToList
            F.Close()
        Next
        Principal.Close()
        ' The timer stops only after every form has closed, so boxes raised by saves on close are
        ' still answered or recorded.
        Vigia.Stop()
        Assert.Empty(Avisos)
    End Sub

#Region "Helpers"
    Private Shared Function Txt(SQL As String) As String
        ' A DBNull result reads as an empty string.
        Return Convert.ToString(Valor(M_Connexio.BD, SQL))
    End Function

    Private Shared Function Ctl(Of T As Control)(F As Control, Nom As String) As T
        ' Single throws when no control, or more than one, has that name anywhere in the form.
        Return DirectCast(F.Controls.Find(Nom, True).Single, T)
    End Function

    ' Opens a form as the main window's menu does: shown in the DockPanel, then made an MDI child.
    Private Function Obrir(Of T As DockContent)(F As T) As T
        F.Show(Principal.DPanel)
        F.MdiParent = Principal
        ' DoEvents lets Load finish before the test reads controls.
        Application.DoEvents()
        Return F
    End Function

    ' The document the DockPanel holds of type T (opened by the form under test).
    Private Function Acoblat(Of T As DockContent)() As T
        ' Single also checks that exactly one form of that type is docked, so a click that opened
        ' none, or opened two, fails here.
        Return Principal.DPanel.Contents.OfType(Of T).Single
    End Function

    Private Shared Sub Invocar(Obj As Object, Metode As String, ParamArray Args As Object())
        ' Finds a non-public instance method by name and calls it. It is used for the protected
        ' On* raisers that have no public equivalent.
        Obj.GetType.GetMethod(Metode, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Obj, Args)
    End Sub

    Private Shared Sub DobleClic(G As DataGridView, Fila As Integer)
        ' Column 1 is used both as current cell and in the event, so that column must be visible
        ' in the grid being clicked.
        G.CurrentCell = G.Rows(Fila).Cells(1)
        Invocar(G, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, Fila))
    End Sub

    ' Picks an entry of a combo of filter words as a user would: select it and close the list.
    Private Shared Sub TriarFiltre(C As ComboBox, Text As String)
        ' Takes the first entry starting with Text, so "And" or "Or" match whatever follows. It
        ' throws if no entry matches, and the items must be strings.
        C.SelectedItem = C.Items.Cast(Of String).First(Function(X) X.StartsWith(Text))
        ' The filter reacts when the drop-down closes, so closing is raised after selecting.
        Invocar(C, "OnDropDownClosed", EventArgs.Empty)
    End Sub

    ' Answers the next message box with the button of the given text (the box runs its own loop).
    Private Sub Respondre(Boto As String)
        ' Only one answer can be pending, and a second call replaces the first. The next box
        ' consumes it.
        Resposta = Boto
    End Sub

    Private Sub Vigia_Tick(sender As Object, e As EventArgs) Handles Vigia.Tick
        ' Only forms whose type name is exactly MessageBoxForm count. ToList snapshots them,
        ' because clicking a button closes the box and changes OpenForms.
        For Each F In Application.OpenForms.OfType(Of Form).Where(Function(X) X.GetType.Name = "MessageBoxForm").ToList
            Dim Boto = If(Resposta, "OK")
            ' With no answer pending, the values of all the box's string fields are joined by
            ' spaces and recorded as unexpected. The box is then closed with OK.
            If Resposta Is Nothing Then Avisos.Add(String.Join(" ", F.GetType.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(C) C.FieldType Is GetType(String)).Select(Function(C) C.GetValue(F))))
            ' The answer is cleared straight away, so a second box in the same action counts as
            ' unexpected.
            Resposta = Nothing
            ' With "OK", the condition is true for every button, so the first button on the box is
            ' pressed whatever its text. "Yes" or "No" press only the button with that exact text.
            F.Controls.OfType(Of Button).First(Function(B) B.Text = Boto OrElse Boto = "OK").PerformClick()
        Next
    End Sub

    Private Shared Function Files(G As DataGridView, Columna As String) As String()
        ' Reads the named column of every row through Value.ToString. A cell with no value at all
        ' would throw, while DBNull reads as "".
        Return G.Rows.Cast(Of DataGridViewRow).Select(Function(R) R.Cells(Columna).Value.ToString).ToArray
    End Function

    Private Function ObrirInst(Codi As String) As F_Inst
        ' An installation selection screen is opened first to act as the editor's caller. The
        ' editor then receives a one-column row with the code as Tag, as the screens hand it over.
        Dim Sel = Obrir(New F_InstSel With {.AZ_5333883349634344 = AZ})
        Dim DT As New DataTable
        DT.Columns.Add("CODI_INST")
        DT.Rows.Add(Codi)
        Return Obrir(New F_Inst With {.AZ_5333883349634344 = AZ, .MyCaller = Sel, .Tag = DT.Rows(0)})
    End Function

    Private Function ObrirComptador(Inst As F_Inst, Codi As String) As F_Comptador
        Dim DT As New DataTable
        DT.Columns.Add("C_COMPTAEL_COMP")
        DT.Rows.Add(Codi)
        ' The installation editor is passed as caller, so the meter editor's save on close can
        ' refresh that installation's meter grid.
        Return Obrir(New F_Comptador With {.AZ_5333883349634344 = AZ, .MyCaller = Inst, .Tag = DT.Rows(0)})
    End Function

    ' Types in a box as a user would: the text and, on leaving the box, its value into the record.
    Private Shared Sub Escriure(F As Control, Caixa As String, Text As String)
        Ctl(Of TextBox)(F, Caixa).Text = Text
        ' WriteValue pushes the typed text through the first binding at once, so the record holds
        ' it before the next action without waiting for validation.
        Ctl(Of TextBox)(F, Caixa).DataBindings(0).WriteValue()
    End Sub
#End Region

#Region "Selection screens"
    <Fact>
    Public Sub F_ComptadorsSel_OmpleElsCombosIObreLaLlistaDeComptadorsAcoblada()
        Dim F = Obrir(New F_ComptadorsSel With {.AZ_5333883349634344 = AZ, .MyCaller = Principal})
        Dim Ambit = Ctl(Of ComboBox)(F, "CMB_AMBIT")
        ' Two ámbits give three items: the test expects an empty first entry with DBNull code and
        ' empty text. The other combos follow the same pattern: 2 + 1 installations and 1 + 1
        ' relations.
        Assert.Equal(3, Ambit.Items.Count)
        Assert.Equal(DBNull.Value, CType(Ambit.Items(0), DataRowView)("CODI_AM"))
        Assert.Equal("", Ambit.Text)
        Assert.Equal(3, Ctl(Of ComboBox)(F, "CMB_INST").Items.Count)
        Assert.Equal(2, Ctl(Of ComboBox)(F, "CMB_RELACIO").Items.Count)

        ' The list must be docked as a document, report to the selection screen as caller, and
        ' carry the same licence value.
        Ctl(Of Button)(F, "B_Comptadors").PerformClick()

        Dim Llista = Acoblat(Of F_ComptadorsM)()
        Assert.Same(F, Llista.MyCaller)
        Assert.Equal(AZ, Llista.AZ_5333883349634344)
        Assert.Equal(DockState.Document, Llista.DockState)
    End Sub

    <Fact>
    Public Sub F_InstSel_OmpleElsCombosIObreLaLlistaDInstallacionsAcoblada()
        Dim F = Obrir(New F_InstSel With {.AZ_5333883349634344 = AZ, .MyCaller = Principal})
        Assert.Equal(3, Ctl(Of ComboBox)(F, "CMB_AMBIT").Items.Count)
        ' One installation type plus the empty entry gives two items.
        Assert.Equal(2, Ctl(Of ComboBox)(F, "CMB_TIPUS_INST").Items.Count)
        Assert.Equal("", Ctl(Of ComboBox)(F, "CMB_TIPUS_INST").Text)

        Ctl(Of Button)(F, "B_Inst").PerformClick()

        Dim Llista = Acoblat(Of F_InstM)()
        Assert.Same(F, Llista.MyCaller)
        Assert.Equal(AZ, Llista.AZ_5333883349634344)
        Assert.Equal(DockState.Document, Llista.DockState)
    End Sub

    <Fact>
    Public Sub F_PolissesSel_OmpleElsCombosIObreLaLlistaDePolissesAcoblada()
        Dim F = Obrir(New F_PolissesSel With {.AZ_5333883349634344 = AZ, .MyCaller = Principal})
        ' One group gives two items, and installations and ámbits give three each.
        Assert.Equal(2, Ctl(Of ComboBox)(F, "CMB_GRUP_PO").Items.Count)
        Assert.Equal(3, Ctl(Of ComboBox)(F, "CMB_INST").Items.Count)
        Assert.Equal(3, Ctl(Of ComboBox)(F, "CMB_AMBIT").Items.Count)
        Assert.Equal("", Ctl(Of ComboBox)(F, "CMB_GRUP_PO").Text)

        Ctl(Of Button)(F, "B_POLISSES").PerformClick()

        Dim Llista = Acoblat(Of F_PolissesM)()
        Assert.Same(F, Llista.MyCaller)
        Assert.Equal(AZ, Llista.AZ_5333883349634344)
        Assert.Equal(DockState.Document, Llista.DockState)
    End Sub

    <Fact>
    Public Sub GenerarSQLCriteris_FComptadorsSel_DonaNomesElsCriterisOmplerts()
        Dim F = Obrir(New F_ComptadorsSel With {.AZ_5333883349634344 = AZ, .MyCaller = Principal})
        ' With nothing filled in, no WHERE clause is produced at all.
        Assert.Equal("", M_Comptadors.GenerarSQLCriteris_FComptadorsSel(F))

        Ctl(Of ComboBox)(F, "CMB_INST").SelectedValue = "I1"
        Ctl(Of TextBox)(F, "TXT_NOM").Text = "d'en"
        ' The quote in "d'en" is doubled and the text wrapped in % for LIKE, giving '%d''en%'.
        ' Filled criteria are joined with AND.
        Assert.Equal(" WHERE CODI_INST_COMP = 'I1' AND NOM_COMP LIKE '%d''en%'", M_Comptadors.GenerarSQLCriteris_FComptadorsSel(F))

        Ctl(Of ComboBox)(F, "CMB_AMBIT").SelectedValue = "A2"
        Ctl(Of ComboBox)(F, "CMB_RELACIO").SelectedValue = "R1"
        ' A name of "%" alone is left out, as the expected string shows. The rest appear in the
        ' order ámbit, installation, relation.
        Ctl(Of TextBox)(F, "TXT_NOM").Text = "%"
        Assert.Equal(" WHERE AMBIT_COMP = 'A2' AND CODI_INST_COMP = 'I1' AND RELACIO_COMP = 'R1'", M_Comptadors.GenerarSQLCriteris_FComptadorsSel(F))

        ' Any other form gives no criteria.
        Assert.Equal("", M_Comptadors.GenerarSQLCriteris_FComptadorsSel(Principal))
    End Sub

    <Fact>
    Public Sub GenerarSQLCriteris_FInstSel_DonaNomesElsCriterisOmplerts()
        Dim F = Obrir(New F_InstSel With {.AZ_5333883349634344 = AZ, .MyCaller = Principal})
        Assert.Equal("", M_Inst.GenerarSQLCriteris_FInstSel(F))

        Ctl(Of ComboBox)(F, "CMB_TIPUS_INST").SelectedValue = "T1"
        Ctl(Of TextBox)(F, "TXT_ADREÇA").Text = "Major"
        ' A type and an address fill in two criteria, both joined with AND.
        Assert.Equal(" WHERE TIPUS_INST = 'T1' AND ADREÇA_INST LIKE '%Major%'", M_Inst.GenerarSQLCriteris_FInstSel(F))

        ' Index 0 is the empty entry, and clearing the text as well removes the type criterion.
        ' The name then comes before the address in the clause.
        Ctl(Of ComboBox)(F, "CMB_TIPUS_INST").SelectedIndex = 0
        Ctl(Of ComboBox)(F, "CMB_TIPUS_INST").Text = ""
        Ctl(Of TextBox)(F, "TXT_NOM").Text = "Pont"
        Assert.Equal(" WHERE NOM_INST LIKE '%Pont%' AND ADREÇA_INST LIKE '%Major%'", M_Inst.GenerarSQLCriteris_FInstSel(F))
    End Sub
#End Region

#Region "Meter editor"
    <Fact>
    Public Sub F_Comptador_CarregaEditaIGuardaEnTancarIRefrescaQuiLObri()
        Dim Inst = ObrirInst("I1")
        Dim G_CXI = Ctl(Of DataGridView)(Inst, "G_CXI")
        ' Grid order is not fixed, so the test sorts before comparing and finds C1's row index by
        ' its code.
        Assert.Equal({"C1", "C2"}, Files(G_CXI, "C_COMPTAEL_COMP").OrderBy(Function(x) x).ToArray)
        DobleClic(G_CXI, Files(G_CXI, "C_COMPTAEL_COMP").ToList.IndexOf("C1"))

        Dim F = Acoblat(Of F_Comptador)()
        Assert.Same(Inst, F.MyCaller)
        Assert.Equal("C1", Ctl(Of TextBox)(F, "TXT_C_COMPTAEL_COMP").Text)
        Assert.Equal("Comptador pont", Ctl(Of TextBox)(F, "TXT_NOM_COMP").Text)
        Assert.Equal("Escoles", Ctl(Of ComboBox)(F, "CMB_AMBIT_COMP").Text)
        ' The combos show descriptions, 'Escoles' and 'Escola Pont', for the stored codes A2 and
        ' I1.
        Assert.Equal("Escola Pont", Ctl(Of ComboBox)(F, "CMB_CODI_INST_COMP").Text)

        Ctl(Of TextBox)(F, "TXT_NOM_COMP").Text = "Comptador nou"
        Ctl(Of TextBox)(F, "TXT_UBICACIO_COMP").Text = "Soterrani"
        Ctl(Of ComboBox)(F, "CMB_RELACIO_COMP").SelectedValue = "R1"
        ' The route and read-flag controls are on the reading-config tab, which is selected first.
        Ctl(Of TabControl)(F, "T_Comptador").SelectedTab = Ctl(Of TabPage)(F, "TP_CONFIG_LECT")
        Ctl(Of ComboBox)(F, "CMB_RUTA_COMP").SelectedValue = "RU1"
        Ctl(Of CheckBox)(F, "CHK_LECT_P3_R_COMP").Checked = True
        Ctl(Of CheckBox)(F, "CHK_LECT_P6_A_COMP").Checked = True
        ' ValidateChildren pushes the typed and selected values into the record. Sortir then saves
        ' and closes.
        F.ValidateChildren()
        Ctl(Of Button)(F, "B_Sortir").PerformClick()

        Assert.True(F.IsDisposed)
        Assert.Equal("Comptador nou", Txt("SELECT NOM_COMP FROM COMPTADORSELEC WHERE C_COMPTAEL_COMP = 'C1'"))
        Assert.Equal("Soterrani", Txt("SELECT UBICACIO_COMP FROM COMPTADORSELEC WHERE C_COMPTAEL_COMP = 'C1'"))
        Assert.Equal("R1", Txt("SELECT RELACIO_COMP FROM COMPTADORSELEC WHERE C_COMPTAEL_COMP = 'C1'"))
        Assert.Equal("RU1", Txt("SELECT RUTA_COMP FROM COMPTADORSELEC WHERE C_COMPTAEL_COMP = 'C1'"))
        ' Checked boxes are stored as -1 and unchecked ones as 0, as Yes/No columns read back.
        Assert.Equal(-1L, CLng(Valor(M_Connexio.BD, "SELECT LECT_P3_R_COMP FROM COMPTADORSELEC WHERE C_COMPTAEL_COMP = 'C1'")))
        Assert.Equal(-1L, CLng(Valor(M_Connexio.BD, "SELECT LECT_P6_A_COMP FROM COMPTADORSELEC WHERE C_COMPTAEL_COMP = 'C1'")))
        Assert.Equal(0L, CLng(Valor(M_Connexio.BD, "SELECT LECT_P1_A_COMP FROM COMPTADORSELEC WHERE C_COMPTAEL_COMP = 'C1'")))
        ' The installation that opened it shows the new name.
        Assert.Contains("Comptador nou", Files(G_CXI, "NOM_COMP"))

        ' Opened again, it shows what was saved.
        Dim DT As New DataTable
        DT.Columns.Add("C_COMPTAEL_COMP")
        DT.Rows.Add("C1")
        ' A new editor for C1 must load the saved values, with only the checked read flag set.
        Dim F2 = Obrir(New F_Comptador With {.AZ_5333883349634344 = AZ, .MyCaller = Inst, .Tag = DT.Rows(0)})
        Assert.Equal("Comptador nou", Ctl(Of TextBox)(F2, "TXT_NOM_COMP").Text)
        Assert.True(Ctl(Of CheckBox)(F2, "CHK_LECT_P3_R_COMP").Checked)
        Assert.False(Ctl(Of CheckBox)(F2, "CHK_LECT_P3_A_COMP").Checked)
        Assert.Equal("Principal", Ctl(Of ComboBox)(F2, "CMB_RELACIO_COMP").Text)
    End Sub

    <Fact>
    Public Sub F_Comptador_ObreLesLlistesDeConsultaAcoblades()
        Dim Inst = ObrirInst("I1")
        DobleClic(Ctl(Of DataGridView)(Inst, "G_CXI"), 0)
        Dim F = Acoblat(Of F_Comptador)()

        Ctl(Of Button)(F, "B_INSTALACIO").PerformClick()
        Dim FI = Acoblat(Of F_InstM)()
        ' Opened from a meter editor, the installation list has NoPucEditar set and reports to
        ' that editor.
        Assert.True(FI.NoPucEditar)
        Assert.Same(F, FI.MyCaller)

        Ctl(Of Button)(F, "B_AMBIT").PerformClick()
        Assert.Same(F, Acoblat(Of F_AmbitsM)().MyCaller)

        Ctl(Of Button)(F, "B_RELACIO").PerformClick()
        Assert.Same(F, Acoblat(Of Catalegs.F_RelacionsM)().MyCaller)

        Dim TC = Ctl(Of TabControl)(F, "T_Comptador")
        TC.SelectedTab = Ctl(Of TabPage)(F, "TP_CONFIG_LECT")
        ' The route button sits on the reading-config tab, which is selected first. The route list
        ' also receives the licence value.
        Ctl(Of Button)(F, "B_RUTA").PerformClick()
        Dim FR = Acoblat(Of Catalegs.F_RutesM)()
        Assert.Same(F, FR.MyCaller)
        Assert.Equal(AZ, FR.AZ_5333883349634344)
    End Sub

    <Fact>
    Public Sub F_Comptador_AmbConflicteEnTancarMarcaElQueDifereixIElTancamentSeguentDesa()
        Dim F = ObrirComptador(ObrirInst("I1"), "C1")
        Escriure(F, "TXT_NOM_COMP", "Comptador nou")
        ' Another user sets the location meanwhile.
        Executar(M_Connexio.BD, "UPDATE COMPTADORSELEC SET UBICACIO_COMP = 'Pati' WHERE C_COMPTAEL_COMP = 'C1'")
        Respondre("OK")
        ' The conflict box is answered OK. The editor then stays open, marking in red both the
        ' field edited here and the one changed elsewhere, but not the unchanged code.
        Ctl(Of Button)(F, "B_Sortir").PerformClick()

        Assert.False(F.IsDisposed)
        Assert.Equal(Color.Red, Ctl(Of TextBox)(F, "TXT_NOM_COMP").BackColor)
        Assert.Equal(Color.Red, Ctl(Of TextBox)(F, "TXT_UBICACIO_COMP").BackColor)
        Assert.NotEqual(Color.Red, Ctl(Of TextBox)(F, "TXT_C_COMPTAEL_COMP").BackColor)
        ' The second close saves the local edit, so the name becomes 'Comptador nou'.
        Ctl(Of Button)(F, "B_Sortir").PerformClick()
        Assert.True(F.IsDisposed)
        Assert.Equal("Comptador nou", Txt("SELECT NOM_COMP FROM COMPTADORSELEC WHERE C_COMPTAEL_COMP = 'C1'"))
    End Sub

    <Fact>
    Public Sub EsborratPerUnAltreUsuari_LaFitxaAvisaIEsTancaLaSegonaVegadaODespresDeRefrescar()
        Dim Inst = ObrirInst("I1")
        Dim F = ObrirComptador(Inst, "C1")
        Escriure(F, "TXT_NOM_COMP", "Comptador nou")
        Executar(M_Connexio.BD, "DELETE FROM COMPTADORSELEC WHERE C_COMPTAEL_COMP = 'C1'")
        Respondre("OK")
        ' With the row deleted elsewhere, the first close warns and keeps the editor open, and the
        ' second close discards it. The installation grid then lists only C2.
        Ctl(Of Button)(F, "B_Sortir").PerformClick()
        Assert.False(F.IsDisposed)
        Ctl(Of Button)(F, "B_Sortir").PerformClick()
        Assert.True(F.IsDisposed)
        Assert.Equal({"C2"}, Files(Ctl(Of DataGridView)(Inst, "G_CXI"), "C_COMPTAEL_COMP"))

        ' Refreshed after the record was deleted elsewhere, each editor closes.
        Dim F2 = ObrirComptador(Inst, "C2")
        Executar(M_Connexio.BD, "DELETE FROM COMPTADORSELEC WHERE C_COMPTAEL_COMP = 'C2'")
        ' No answer is queued here: refreshing after the deletion and then closing must raise no
        ' box at all, or Dispose fails. The installation editor is checked the same way, including
        ' a tab change.
        Ctl(Of Button)(F2, "B_Refrescar").PerformClick()
        Ctl(Of Button)(F2, "B_Sortir").PerformClick()
        Assert.True(F2.IsDisposed)
        Executar(M_Connexio.BD, "DELETE FROM INSTALACIONS WHERE CODI_INST = 'I1'")
        Ctl(Of Button)(Inst, "B_Refrescar").PerformClick()
        Ctl(Of TabControl)(Inst, "T_Inst").SelectedIndex = 1
        Ctl(Of Button)(Inst, "B_Sortir").PerformClick()
        Assert.True(Inst.IsDisposed)
    End Sub

    <Fact>
    Public Sub UnDesatFallitEnTancar_DeixaLaFitxaObertaAmbElsCanvis()
        Dim Inst = ObrirInst("I1")
        Dim F = ObrirComptador(Inst, "C1")
        ' A code another meter has already: the save fails, the error is shown, the edit stays.
        Escriure(F, "TXT_C_COMPTAEL_COMP", "C2")
        Respondre("OK")
        Ctl(Of Button)(F, "B_Sortir").PerformClick()
        Assert.False(F.IsDisposed)
        ' A free code saves, and the row keeps its other fields under the new key C9.
        Escriure(F, "TXT_C_COMPTAEL_COMP", "C9")
        Ctl(Of Button)(F, "B_Sortir").PerformClick()
        Assert.True(F.IsDisposed)
        Assert.Equal("Comptador pont", Txt("SELECT NOM_COMP FROM COMPTADORSELEC WHERE C_COMPTAEL_COMP = 'C9'"))

        ' The installation editor behaves the same: taking I2 fails, while I9 saves with the name
        ' kept.
        Escriure(Inst, "TXT_CODI_INST", "I2")
        Respondre("OK")
        Ctl(Of Button)(Inst, "B_Sortir").PerformClick()
        Assert.False(Inst.IsDisposed)
        Escriure(Inst, "TXT_CODI_INST", "I9")
        Ctl(Of Button)(Inst, "B_Sortir").PerformClick()
        Assert.True(Inst.IsDisposed)
        Assert.Equal("Escola Pont", Txt("SELECT NOM_INST FROM INSTALACIONS WHERE CODI_INST = 'I9'"))
    End Sub
#End Region

#Region "Installation editor"
    <Fact>
    Public Sub F_Inst_AmbConflicteAvisaEnCanviarDePestanyaIElTancamentSeguentDesa()
        Dim F = ObrirInst("I1")
        Escriure(F, "TXT_NOM_INST", "Escola del Pont")
        ' The address changes in the database while the name is edited here. The save on the tab
        ' change detects the conflict.
        Executar(M_Connexio.BD, "UPDATE INSTALACIONS SET ADREÇA_INST = 'Carrer Nou 2' WHERE CODI_INST = 'I1'")
        Respondre("OK")
        ' The tab change triggers the save. After the box is answered, both fields are marked red,
        ' and the next close saves the local name.
        Ctl(Of TabControl)(F, "T_Inst").SelectedIndex = 1

        Assert.Equal(Color.Red, Ctl(Of TextBox)(F, "TXT_NOM_INST").BackColor)
        Assert.Equal(Color.Red, Ctl(Of TextBox)(F, "TXT_ADREÇA_INST").BackColor)
        Ctl(Of Button)(F, "B_Sortir").PerformClick()
        Assert.True(F.IsDisposed)
        Assert.Equal("Escola del Pont", Txt("SELECT NOM_INST FROM INSTALACIONS WHERE CODI_INST = 'I1'"))
    End Sub

    <Fact>
    Public Sub F_Inst_CarregaEditaIGuardaAlCanviarDePestanyaIEnTancar()
        Dim F = ObrirInst("I1")
        Assert.Equal("Escola Pont", Ctl(Of TextBox)(F, "TXT_NOM_INST").Text)
        Assert.Equal("Escoles", Ctl(Of ComboBox)(F, "CMB_AMBIT_INST").Text)
        Assert.Equal("Quadre", Ctl(Of ComboBox)(F, "CMB_TIPUS_INST").Text)
        Assert.Equal("Carrer Major 1", Ctl(Of TextBox)(F, "TXT_ADREÇA_INST").Text)
        Assert.False(Ctl(Of CheckBox)(F, "CHK_GESTIOPOLISSA_INST").Checked)

        Ctl(Of TextBox)(F, "TXT_ADREÇA_INST").Text = "Plaça Nova 3"
        Ctl(Of ComboBox)(F, "CMB_AMBIT_INST").SelectedValue = "A1"
        Ctl(Of CheckBox)(F, "CHK_GESTIOPOLISSA_INST").Checked = True
        ' Hours go through a numeric box. The value 11 must come back from the table as 11.0.
        Ctl(Of TextBox)(F, "NTXT_HORES_DIA_HIVERN_INST").Text = "11"
        F.ValidateChildren()
        Dim TC = Ctl(Of TabControl)(F, "T_Inst")
        ' Moving to the second tab saves every edit, and the database is checked before closing.
        TC.SelectedIndex = 1
        Assert.Equal("Plaça Nova 3", Txt("SELECT ADREÇA_INST FROM INSTALACIONS WHERE CODI_INST = 'I1'"))
        Assert.Equal("A1", Txt("SELECT AMBIT_INST FROM INSTALACIONS WHERE CODI_INST = 'I1'"))
        Assert.Equal(-1L, CLng(Valor(M_Connexio.BD, "SELECT GESTIOPOLISSA_INST FROM INSTALACIONS WHERE CODI_INST = 'I1'")))
        Assert.Equal(11.0, CDbl(Valor(M_Connexio.BD, "SELECT HORES_DIA_HIVERN_INST FROM INSTALACIONS WHERE CODI_INST = 'I1'")))

        ' Back on the first tab, a further edit is saved by closing.
        TC.SelectedIndex = 0
        Ctl(Of TextBox)(F, "TXT_NOM_INST").Text = "Escola del Pont"
        F.ValidateChildren()
        Ctl(Of Button)(F, "B_Sortir").PerformClick()
        Assert.True(F.IsDisposed)
        Assert.Equal("Escola del Pont", Txt("SELECT NOM_INST FROM INSTALACIONS WHERE CODI_INST = 'I1'"))
    End Sub

    <Fact>
    Public Sub F_Inst_LlistaLesPolissesIElsComptadorsIDesvinculaUnaPolissaDespresDeConfirmar()
        Dim F = ObrirInst("I1")
        Dim G_PXI = Ctl(Of DataGridView)(F, "G_PXI")
        Assert.Equal({"ES001", "ES002"}, Files(G_PXI, "C_CUPS_PI").OrderBy(Function(x) x).ToArray)
        ' Both links belong to I1, and the grid joins each link to its contract's name.
        Assert.Equal({"I1", "I1"}, Files(G_PXI, "CODI_INST_PI"))
        Assert.Equal("Escola", G_PXI.Rows.Cast(Of DataGridViewRow).Single(Function(R) R.Cells("C_CUPS_PI").Value.ToString = "ES001").Cells("NOM_PO").Value)
        Assert.Equal({"Comptador pati", "Comptador pont"}, Files(Ctl(Of DataGridView)(F, "G_CXI"), "NOM_COMP").OrderBy(Function(x) x).ToArray)

        Dim TC = Ctl(Of TabControl)(F, "T_Inst")
        TC.SelectedTab = Ctl(Of TabPage)(F, "TP_POLISSES")
        ' Shown, the grid keeps its set-up: the installation column hidden, the headers named.
        Assert.False(G_PXI.Columns("CODI_INST_PI").Visible)
        Assert.Equal("Pòlissa", G_PXI.Columns("C_CUPS_PI").HeaderText)
        Dim Fila = Files(G_PXI, "C_CUPS_PI").ToList.IndexOf("ES002")
        G_PXI.CurrentCell = G_PXI.Rows(Fila).Cells("C_CUPS_PI")

        ' Answering No keeps the link.
        Respondre("No")
        Ctl(Of Button)(F, "B_ESBORRAR_POLISSA").PerformClick()
        Assert.Equal(2L, CLng(Valor(M_Connexio.BD, "SELECT COUNT(*) FROM POLISSESxINSTALACIONS")))

        ' Yes removes only the current link, ES002, from the table and from the grid.
        Respondre("Yes")
        Ctl(Of Button)(F, "B_ESBORRAR_POLISSA").PerformClick()
        Assert.Equal("ES001", Txt("SELECT C_CUPS_PI FROM POLISSESxINSTALACIONS"))
        Assert.Equal(1L, CLng(Valor(M_Connexio.BD, "SELECT COUNT(*) FROM POLISSESxINSTALACIONS")))
        Assert.Equal({"ES001"}, Files(G_PXI, "C_CUPS_PI"))
    End Sub

    <Fact>
    Public Sub F_Inst_ObreLaPolissaIElComptadorAmbDobleClic()
        Dim F = ObrirInst("I1")
        Dim TC = Ctl(Of TabControl)(F, "T_Inst")
        TC.SelectedTab = Ctl(Of TabPage)(F, "TP_POLISSES")
        Dim G_PXI = Ctl(Of DataGridView)(F, "G_PXI")
        ' Contracts open from this grid with VINC set to "F_INST", the installation as caller, and
        ' the grid's DataRowView as Tag, whose C_CUPS_PI holds the key.
        DobleClic(G_PXI, Files(G_PXI, "C_CUPS_PI").ToList.IndexOf("ES002"))
        Dim P = Acoblat(Of F_Polissa)()
        Assert.Equal("F_INST", P.VINC)
        Assert.Same(F, P.MyCaller)
        Assert.Equal("ES002", CType(P.Tag, DataRowView)("C_CUPS_PI"))
        Assert.Equal("ES002", Ctl(Of TextBox)(P, "TXT_C_CUPS_PO").Text)

        TC.SelectedTab = Ctl(Of TabPage)(F, "TP_COMPTA")
        Dim G_CXI = Ctl(Of DataGridView)(F, "G_CXI")
        ' The meter row is found by code, because grid order is not fixed.
        DobleClic(G_CXI, Files(G_CXI, "C_COMPTAEL_COMP").ToList.IndexOf("C2"))
        Assert.Equal("Comptador pati", Ctl(Of TextBox)(Acoblat(Of F_Comptador)(), "TXT_NOM_COMP").Text)
    End Sub

    <Fact>
    Public Sub F_Inst_ElsFiltresDeLesDuesGraellesDeixenNomesLesFilesQueHiCasen()
        ' ES003 is linked to I1 with no POLISSES row. The contracts grid still shows it, giving
        ' three rows.
        Executar(M_Connexio.BD, "INSERT INTO POLISSESxINSTALACIONS VALUES ('ES003', 'I1')")
        Dim F = ObrirInst("I1")
        Dim TC = Ctl(Of TabControl)(F, "T_Inst")

        TC.SelectedTab = Ctl(Of TabPage)(F, "TP_COMPTA")
        Dim G_CXI = Ctl(Of DataGridView)(F, "G_CXI")
        ' "And" with "pati" in the name box leaves C2. Off restores both meters and removes the
        ' filter boxes.
        TriarFiltre(Ctl(Of ComboBox)(F, "CMB_FILTRE_COMP"), "And")
        Ctl(Of TextBox)(F, "Filter_NOM_COMP").Text = "pati"
        Assert.Equal({"C2"}, Files(G_CXI, "C_COMPTAEL_COMP"))
        TriarFiltre(Ctl(Of ComboBox)(F, "CMB_FILTRE_COMP"), "Off")
        Assert.Equal(2, G_CXI.RowCount)
        Assert.Empty(F.Controls.Find("Filter_NOM_COMP", True))

        TC.SelectedTab = Ctl(Of TabPage)(F, "TP_POLISSES")
        Dim G_PXI = Ctl(Of DataGridView)(F, "G_PXI")
        ' "Or" keeps rows matching any box: ES003 through its code "003" and ES002 through the
        ' name 'Pista'.
        TriarFiltre(Ctl(Of ComboBox)(F, "CMB_Filtre"), "Or")
        Ctl(Of TextBox)(F, "Filter_C_CUPS_PI").Text = "003"
        Ctl(Of TextBox)(F, "Filter_NOM_PO").Text = "Pista"
        Assert.Equal({"ES002", "ES003"}, Files(G_PXI, "C_CUPS_PI").OrderBy(Function(x) x).ToArray)
        ' Reset shows all three rows again.
        TriarFiltre(Ctl(Of ComboBox)(F, "CMB_Filtre"), "Reset")
        Assert.Equal(3, G_PXI.RowCount)
    End Sub
#End Region

#Region "Rules"
    <Fact>
    Public Sub F_Inst_Refrescar_NoPortaLaFilaDeLesPolissesALaGraellaDeComptadors()
        ' I3 has three contracts and no meter: the contracts' row 2 does not exist among the meters.
        Executar(M_Connexio.BD, "INSERT INTO INSTALACIONS (CODI_INST, NOM_INST) VALUES ('I3', 'Pavelló')")
        For Each Cups In {"ES001", "ES002", "ES003"}
            Executar(M_Connexio.BD, "INSERT INTO POLISSESxINSTALACIONS VALUES ('" & Cups & "', 'I3')")
        Next
        Dim F = ObrirInst("I3")
        Ctl(Of TabControl)(F, "T_Inst").SelectedTab = Ctl(Of TabPage)(F, "TP_POLISSES")
        Dim G_PXI = Ctl(Of DataGridView)(F, "G_PXI")
        G_PXI.CurrentCell = G_PXI.Rows(2).Cells("C_CUPS_PI")

        ' After refreshing, the contracts grid is back on row 2, while the empty meters grid stays
        ' empty and does not fail.
        Ctl(Of Button)(F, "B_Refrescar").PerformClick()

        Assert.Equal(2, G_PXI.CurrentRow.Index)
        Assert.Equal(0, Ctl(Of DataGridView)(F, "G_CXI").RowCount)
    End Sub

    <Fact>
    Public Sub Permisos_LecturaBloquejaTotesLesDadesIXOLlicenciaIncorrectaAmaguenLesGraelles()
        ' Read-only meter permission locks every data field and picker button of the meter editor,
        ' but Sortir stays enabled.
        M_Permisos.DictPermisos("P_COMPTADORS") = "R"
        Dim Inst = ObrirInst("I1")
        DobleClic(Ctl(Of DataGridView)(Inst, "G_CXI"), 0)
        Dim C = Acoblat(Of F_Comptador)()
        Assert.True(Ctl(Of TextBox)(C, "TXT_NOM_COMP").ReadOnly)
        Assert.True(Ctl(Of TextBox)(C, "TXT_UBICACIO_COMP").ReadOnly)
        Assert.False(Ctl(Of ComboBox)(C, "CMB_AMBIT_COMP").Enabled)
        Assert.False(Ctl(Of CheckBox)(C, "CHK_LECT_P1_A_COMP").Enabled)
        Assert.False(Ctl(Of Button)(C, "B_RUTA").Enabled)
        Assert.True(Ctl(Of Button)(C, "B_Sortir").Enabled)

        ' Read-only installation permission locks fields and contract buttons, while the contracts
        ' grid and its filter stay usable.
        M_Permisos.DictPermisos("P_INST") = "R"
        Dim R = ObrirInst("I2")
        Assert.True(Ctl(Of TextBox)(R, "TXT_NOM_INST").ReadOnly)
        Assert.True(Ctl(Of TextBox)(R, "TXT_ADREÇA_INST").ReadOnly)
        Assert.False(Ctl(Of CheckBox)(R, "CHK_GESTIOPOLISSA_INST").Enabled)
        Assert.False(Ctl(Of Button)(R, "B_NOVA_POLISSA").Enabled)
        Assert.False(Ctl(Of Button)(R, "B_ESBORRAR_POLISSA").Enabled)
        Ctl(Of TabControl)(R, "T_Inst").SelectedTab = Ctl(Of TabPage)(R, "TP_POLISSES")
        Assert.True(Ctl(Of DataGridView)(R, "G_PXI").Visible)
        Assert.True(Ctl(Of ComboBox)(R, "CMB_Filtre").Enabled)

        ' Write permission but an unlicensed AZ value: everything locked and both grids hidden.
        M_Permisos.DictPermisos("P_INST") = "W"
        Dim Sel = Obrir(New F_InstSel With {.AZ_5333883349634344 = AZ})
        Dim DT As New DataTable
        DT.Columns.Add("CODI_INST")
        DT.Rows.Add("I1")
        Dim X = Obrir(New F_Inst With {.AZ_5333883349634344 = 1, .MyCaller = Sel, .Tag = DT.Rows(0)})
        Assert.True(Ctl(Of TextBox)(X, "TXT_NOM_INST").ReadOnly)
        Assert.False(Ctl(Of ComboBox)(X, "CMB_TIPUS_INST").Enabled)
        Assert.False(Ctl(Of Button)(X, "B_NOVA_POLISSA").Enabled)
        Dim TC = Ctl(Of TabControl)(X, "T_Inst")
        TC.SelectedTab = Ctl(Of TabPage)(X, "TP_POLISSES")
        Assert.False(Ctl(Of DataGridView)(X, "G_PXI").Visible)
        TC.SelectedTab = Ctl(Of TabPage)(X, "TP_COMPTA")
        Assert.False(Ctl(Of DataGridView)(X, "G_CXI").Visible)
    End Sub

    <Fact>
    Public Sub Nom_I_Ubicacio_Comptador_DonenGuioSiNoHiEsIBuitSiEsNul()
        ' C1 has no location, which reads as an empty string. An unknown meter gives "-" for both
        ' lookups.
        Assert.Equal("Comptador pont", M_Comptadors.Nom_Comptador("C1"))
        Assert.Equal("", M_Comptadors.Ubicacio_Comptador("C1"))
        Assert.Equal("-", M_Comptadors.Nom_Comptador("C9"))
        Assert.Equal("-", M_Comptadors.Ubicacio_Comptador("C9"))
        ' A NULL name now reads as "", while the location set in the same update comes back.
        Executar(M_Connexio.BD, "UPDATE COMPTADORSELEC SET NOM_COMP = NULL, UBICACIO_COMP = 'Pati' WHERE C_COMPTAEL_COMP = 'C1'")
        Assert.Equal("", M_Comptadors.Nom_Comptador("C1"))
        Assert.Equal("Pati", M_Comptadors.Ubicacio_Comptador("C1"))
    End Sub
#End Region

End Class
