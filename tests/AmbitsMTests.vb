Imports System.Reflection
Imports MelviTor
Imports WeifenLuo.WinFormsUI.Docking
Imports Xunit
Imports Ambits

''' <summary>
''' The Ambits list forms (F_AmbitsM, F_InstM, F_ComptadorsM, F_PolissesM), the contract editor
''' F_Polissa and M_Polisses, driven through their buttons and grids on a fresh database, docked in a
''' stand-in main window as the menus and selection screens open them.
''' </summary>
<Collection("BD")>
Public Class AmbitsMTests
    Implements IDisposable

    ' El que les formes d'Àmbits fan servir de la finestra principal: MDI amb DockPanel.

    Private ReadOnly Host As New Principal
    ''' <summary>
    ''' Windows Forms timer ticks are dispatched by whatever message loop runs on the UI thread.
    ''' That includes a modal message box's own loop, so Vigilar still runs while a click that
    ''' raised a box is blocked waiting for it.
    ''' </summary>
    Private ReadOnly Vigilant As New Timer With {.Interval = 50}
    ''' <summary>
    ''' Answers are handed out first in, first out, one per box. Respondre must be called before the
    ''' action that raises the box, because that action does not return until the box is closed.
    ''' </summary>
    Private ReadOnly Respostes As New Queue(Of DialogResult)
    ''' <summary>
    ''' Texts of boxes that appeared with no queued answer. Dispose fails the test if any were
    ''' collected.
    ''' </summary>
    Private ReadOnly Inesperats As New List(Of String)
    ''' <summary>
    ''' Licence value that Obrir writes into each form's AZ_5333883349634344 field. SenseLlicencia
    ''' passes 0 instead and expects the forms to open locked.
    ''' </summary>
    Private Const AZ As Long = 19620328
    ''' <summary>
    ''' Installation codes are 20 characters, zero-padded. The new-record test expects the next free
    ''' code after INST2 to be ...0003 at the same width.
    ''' </summary>
    Private Const INST1 As String = "00000000000000000001"
    Private Const INST2 As String = "00000000000000000002"
    ''' <summary>
    ''' Contract codes used as keys both in POLISSES and in the POLISSESxINSTALACIONS link rows.
    ''' </summary>
    Private Const CUPS1 As String = "ES0031000000000001AA"
    Private Const CUPS2 As String = "ES0031000000000002BB"

    Public Sub New()
        ' Each test starts from fresh databases. Permissions are initialised and then every key is
        ' raised to "W", so only the licence value differs between tests. ToList copies the keys,
        ' so the loop does not enumerate the dictionary it is writing to.
        ObrirBasesNoves()
        M_Permisos.InicialitzarPermisos()
        For Each Clau As String In M_Permisos.DictPermisos.Keys.ToList
            M_Permisos.DictPermisos(Clau) = "W"
        Next
        ' The watcher starts before Host is shown, so boxes raised while the window or a form
        ' loads are also answered or recorded. DoEvents lets the window finish showing before the
        ' first form is docked into its DockPanel.
        AddHandler Vigilant.Tick, AddressOf Vigilar
        Vigilant.Start()
        Host.Show()
        Application.DoEvents()
    End Sub

    ' Tanca tot; cap prova no ha de deixar cap missatge d'error pel camí.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Forms are closed newest first, so an editor closes before the list or selection screen
        ' that opened it. ToList snapshots the contents, because closing a form removes it from
        ' the DockPanel while the loop runs.
        For Each F As Form In Host.DPanel.Contents.OfType(Of Form).Reverse.ToList
            F.Close()
        Next
        Host.Close()
        Host.Dispose()
        ' The timer is disposed only after every form has closed, because saving on close can
        ' raise boxes that still need answering.
        Vigilant.Dispose()
        ' The assertion comes last so cleanup always finishes. Any unanswered box fails the test,
        ' with all such texts listed one per line.
        Assert.True(Inesperats.Count = 0, String.Join(vbLf, Inesperats))
    End Sub

#Region "Ajudes"
    ' Mostra la forma acoblada a la finestra principal, com ho fan els seus cridadors.
    Private Function Obrir(Of T As DockContent)(ByVal F As T, Optional ByVal Cridador As Form = Nothing, Optional ByVal Llicencia As Long = AZ) As T
        ' GetField with no binding flags finds only public fields, so both names must stay public
        ' on every form opened this way. Reflection lets one generic helper set them on any
        ' DockContent type.
        F.GetType.GetField("AZ_5333883349634344").SetValue(F, Llicencia)
        ' When no caller is given, the form reports to the main window.
        F.GetType.GetField("MyCaller").SetValue(F, If(Cridador, Host))
        F.Show(Host.DPanel)
        F.MdiParent = Host
        ' DoEvents lets Load and the first layout run before the test reads controls.
        Application.DoEvents()
        Return F
    End Function

    ' La darrera forma d'aquest tipus oberta a la finestra principal (Nothing si no n'hi ha cap).
    Private Function Oberta(Of T As Form)() As T
        ' DoEvents first lets forms opened or closed by a click just made settle. LastOrDefault
        ' returns the most recently docked form of that type, or Nothing, which tests assert after
        ' a picker has closed itself.
        Application.DoEvents()
        Return Host.DPanel.Contents.OfType(Of T).LastOrDefault
    End Function

    Private Shared Function Ctl(Of T As Control)(ByVal F As Control, ByVal Nom As String) As T
        ' Find searches nested containers too, so controls inside tab pages are reached. Index 0
        ' throws if no control has that name.
        Return DirectCast(F.Controls.Find(Nom, True)(0), T)
    End Function

    Private Shared Sub Clicar(ByVal F As Control, ByVal Boto As String)
        Ctl(Of Button)(F, Boto).PerformClick()
        ' DoEvents after the click lets any form the click opened get docked before Oberta looks
        ' for it.
        Application.DoEvents()
    End Sub

    ' Doble clic a la fila indicada de la graella, com l'usuari.
    Private Shared Sub DobleClic(ByVal F As Control, ByVal Graella As String, ByVal Fila As Integer)
        Dim G As DataGridView = Ctl(Of DataGridView)(F, Graella)
        ' The current cell is set to the row's first visible cell, because DataGridView refuses an
        ' invisible cell as current. CellDoubleClick has no public raiser, so the protected
        ' OnCellDoubleClick is invoked with that cell's column and the row.
        G.CurrentCell = G.Rows(Fila).Cells.Cast(Of DataGridViewCell).First(Function(C) C.Visible)
        GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(G, {New DataGridViewCellEventArgs(G.CurrentCell.ColumnIndex, Fila)})
        Application.DoEvents()
    End Sub

    Private Shared Function Files(ByVal F As Control, ByVal Graella As String) As String()
        ' Returns the first column of each real row, skipping the new-row placeholder.
        ' Convert.ToString turns DBNull into an empty string.
        Return Ctl(Of DataGridView)(F, Graella).Rows.Cast(Of DataGridViewRow).Where(Function(R) Not R.IsNewRow).Select(Function(R) Convert.ToString(R.Cells(0).Value)).ToArray
    End Function

    ' Escriu en una caixa com l'usuari: el text i, en sortir-ne, el valor al registre.
    Private Shared Sub Escriure(ByVal F As Control, ByVal Caixa As String, ByVal Text As String)
        Dim TB As TextBox = Ctl(Of TextBox)(F, Caixa)
        TB.Text = Text
        ' Setting Text alone reaches the record only on validation. WriteValue pushes it through
        ' the box's first binding now, so the box must be bound, with that binding going to the
        ' record.
        TB.DataBindings(0).WriteValue()
    End Sub

    ' Respon el proper quadre de missatge amb Resposta.
    Private Sub Respondre(ByVal Resposta As DialogResult)
        Respostes.Enqueue(Resposta)
    End Sub

    ' Cada 50 ms: el quadre de missatge obert rep la resposta demanada; si no se n'esperava cap, se'n
    ' guarda el text a Inesperats i es tanca.
    Private Sub Vigilar(ByVal sender As Object, ByVal e As EventArgs)
        ' Any open form whose type name contains MessageBox counts as a box. Only the first one
        ' found is handled per tick, and a further box waits for the next tick.
        Dim Missatge As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(F) F.GetType.Name.Contains("MessageBox"))
        If Missatge Is Nothing Then Exit Sub
        If Respostes.Count > 0 Then
            ' Setting DialogResult on a modal form closes it and returns that value to the code
            ' that showed it.
            Missatge.DialogResult = Respostes.Dequeue
        Else
            ' The box's private text field is read when the type has one. Otherwise the form's
            ' caption is recorded.
            Dim Camp As FieldInfo = Missatge.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            Inesperats.Add(If(Camp Is Nothing, Missatge.Text, Convert.ToString(Camp.GetValue(Missatge))))
            ' Cancel closes the unexpected box, so the test carries on and fails only at Dispose.
            Missatge.DialogResult = DialogResult.Cancel
        End If
    End Sub

    ' Un registre amb una sola columna, com el Tag que reben els editors.
    Private Shared Function Fila(ByVal Camp As String, ByVal Valor As String) As DataRow
        Dim DT As New DataTable
        DT.Columns.Add(Camp)
        ' Rows.Add returns the row still attached to its table, so an editor given it as Tag can
        ' read the key by column name.
        Return DT.Rows.Add(Valor)
    End Function

    Private Shared Function Llegir(ByVal Sql As String) As String
        ' A DBNull result reads as an empty string, which the NULL-name assertion in MPolisses
        ' relies on.
        Return Convert.ToString(Valor(M_Connexio.BD, Sql))
    End Function

    Private Shared Sub Dades(ByVal ParamArray Sqls() As String)
        ' Statements run in the order given, so link rows are inserted after the rows they refer
        ' to.
        For Each Sql As String In Sqls
            Executar(M_Connexio.BD, Sql)
        Next
    End Sub
#End Region

    <Fact>
    Public Sub AmbitsM_AfegeixEditaIEsborraALaGraella()
        Dades("INSERT INTO AMBITS VALUES ('01', 'Nord')")
        Dim F As F_AmbitsM = Obrir(New F_AmbitsM)
        Dim BS As BindingSource = Ctl(Of DataGridView)(F, "G1").DataSource

        ' Fila nova: es desa en passar a una altra.
        Dim Nou As DataRowView = BS.AddNew()
        BS.Position = BS.Count - 1
        Nou("CODI_AM") = "02" : Nou("DESCRIPCIO_AM") = "Sud"
        BS.Position = 0
        Application.DoEvents()
        Assert.Equal("Sud", Llegir("SELECT DESCRIPCIO_AM FROM AMBITS WHERE CODI_AM = '02'"))

        ' Edició de la fila 01, desada en sortir-ne.
        CType(BS.Current, DataRowView)("DESCRIPCIO_AM") = "Nord-est"
        BS.EndEdit()
        BS.Position = 1
        Application.DoEvents()
        Assert.Equal("Nord-est", Llegir("SELECT DESCRIPCIO_AM FROM AMBITS WHERE CODI_AM = '01'"))

        ' Esborrar la fila 02, confirmat.
        Ctl(Of DataGridView)(F, "G1").CurrentCell = Ctl(Of DataGridView)(F, "G1").Rows(1).Cells(0)
        Respondre(DialogResult.Yes)
        Clicar(F, "B_Esborrar")
        Assert.Equal("0", Llegir("SELECT COUNT(*) FROM AMBITS WHERE CODI_AM = '02'"))
        Assert.Equal({"01"}, Files(F, "G1"))
    End Sub

    ' El filtre del combo: comença apagat; And mostra les caixes i filtra; Off les amaga i torna a mostrar-ho tot.
    <Fact>
    Public Sub AmbitsM_FiltreDelCombo()
        Dades("INSERT INTO AMBITS VALUES ('01', 'Nord')", "INSERT INTO AMBITS VALUES ('02', 'Sud')")
        Dim F As F_AmbitsM = Obrir(New F_AmbitsM)
        Dim C As ComboBox = Ctl(Of ComboBox)(F, "CMB_Filtre")
        Dim Triar = Sub(Opcio As String)
                        ' FindString matches by prefix, so "And" selects whatever entry begins
                        ' with it. The form reacts when the drop-down closes, not on selection
                        ' alone, so OnDropDownClosed is raised through reflection.
                        C.SelectedIndex = C.FindString(Opcio)
                        GetType(ComboBox).GetMethod("OnDropDownClosed", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(C, {EventArgs.Empty})
                        Application.DoEvents()
                    End Sub
        Assert.StartsWith("Off", C.Text)
        ' With the filter off, the per-column filter boxes do not exist at all.
        Assert.Empty(F.Controls.Find("Filter_CODI_AM", True))
        Triar("And")
        ' "And" creates one filter box per column. Typing "Sud" into the description box leaves
        ' only row '02'.
        Ctl(Of TextBox)(F, "Filter_DESCRIPCIO_AM").Text = "Sud"
        Application.DoEvents()
        Assert.Equal({"02"}, Files(F, "G1"))
        Triar("Off")
        ' Switching back to Off removes the boxes and shows both rows again.
        Assert.Empty(F.Controls.Find("Filter_CODI_AM", True))
        Assert.Equal({"01", "02"}, Files(F, "G1"))
    End Sub

    <Fact>
    Public Sub AmbitsM_DobleClicPortaLAmbitALaInstallacio()
        Dades("INSERT INTO AMBITS VALUES ('01', 'Nord')", "INSERT INTO INSTALACIONS (CODI_INST, NOM_INST) VALUES ('" & INST1 & "', 'Escola')")
        Dim FI As New F_Inst With {.Tag = Fila("CODI_INST", INST1)}
        Obrir(FI)
        ' The installation editor opens the ámbit list as a picker. A double-click on row 0
        ' chooses 'Nord', and the list then closes itself, so Oberta returns Nothing.
        Clicar(FI, "B_AMBIT")
        Dim L As F_AmbitsM = Oberta(Of F_AmbitsM)()
        DobleClic(L, "G1", 0)
        Assert.Null(Oberta(Of F_AmbitsM)())
        Assert.Equal("Nord", Ctl(Of ComboBox)(FI, "CMB_AMBIT_INST").Text)
        ' The chosen ámbit is written to the table only when the installation editor closes.
        FI.Close()
        Assert.Equal("01", Llegir("SELECT AMBIT_INST FROM INSTALACIONS WHERE CODI_INST = '" & INST1 & "'"))
    End Sub

    <Fact>
    Public Sub InstM_LlistaElsCriterisCreaObreIEsborra()
        Dades("INSERT INTO INSTALACIONS (CODI_INST, NOM_INST) VALUES ('" & INST1 & "', 'Escola Nord')",
              "INSERT INTO INSTALACIONS (CODI_INST, NOM_INST) VALUES ('" & INST2 & "', 'Piscina')")
        Dim S As F_InstSel = Obrir(New F_InstSel)
        ' The name criterion "Escola" keeps INST1 and leaves out INST2, 'Piscina'.
        Ctl(Of TextBox)(S, "TXT_NOM").Text = "Escola"
        Clicar(S, "B_Inst")
        Dim L As F_InstM = Oberta(Of F_InstM)()
        Assert.Equal({INST1}, Files(L, "G1"))

        ' Nou: la crea, l'obre a F_Inst, i el que s'hi escriu es desa en tancar i torna a la llista.
        Clicar(L, "B_Nou")
        Dim FI As F_Inst = Oberta(Of F_Inst)()
        ' The highest existing code ends in 2, so the new one is ...0003, padded to 20 characters.
        Const INST3 As String = "00000000000000000003"
        Assert.Equal(INST3, Ctl(Of TextBox)(FI, "TXT_CODI_INST").Text)
        Escriure(FI, "TXT_NOM_INST", "Escola Sud")
        FI.Close()
        ' The name typed in the editor is saved when it closes, and the list reloads to show the
        ' new installation.
        Assert.Equal("Escola Sud", Llegir("SELECT NOM_INST FROM INSTALACIONS WHERE CODI_INST = '" & INST3 & "'"))
        Assert.Equal({INST1, INST3}, Files(L, "G1"))

        DobleClic(L, "G1", 0)
        Assert.Equal(INST1, Ctl(Of TextBox)(Oberta(Of F_Inst)(), "TXT_CODI_INST").Text)
        Oberta(Of F_Inst)().Close()

        ' After the double-click, row 0 (INST1) is current, so the confirmed delete removes it and
        ' leaves INST3.
        Respondre(DialogResult.Yes)
        Clicar(L, "B_Esborrar")
        Assert.Equal("0", Llegir("SELECT COUNT(*) FROM INSTALACIONS WHERE CODI_INST = '" & INST1 & "'"))
        Assert.Equal({INST3}, Files(L, "G1"))
    End Sub

    <Fact>
    Public Sub InstM_DesDelComptadorPortaLaInstallacioAlComptador()
        Dades("INSERT INTO INSTALACIONS (CODI_INST, NOM_INST) VALUES ('" & INST1 & "', 'Escola')",
              "INSERT INTO COMPTADORSELEC (C_COMPTAEL_COMP, NOM_COMP) VALUES ('000000000001', 'Comptador 1')")
        Dim FC As New F_Comptador With {.Tag = Fila("C_COMPTAEL_COMP", "000000000001")}
        Obrir(FC)
        ' Opened from a meter, the installation list acts as a picker. The double-click chooses
        ' INST1 without opening an installation editor, and the list closes.
        Clicar(FC, "B_INSTALACIO")
        DobleClic(Oberta(Of F_InstM)(), "G1", 0)
        Assert.Null(Oberta(Of F_InstM)())
        Assert.Null(Oberta(Of F_Inst)())
        ' The chosen installation is stored on the meter only when the meter editor closes.
        FC.Close()
        Assert.Equal(INST1, Llegir("SELECT CODI_INST_COMP FROM COMPTADORSELEC WHERE C_COMPTAEL_COMP = '000000000001'"))
    End Sub

    <Fact>
    Public Sub ComptadorsM_LlistaElsCriterisCreaObreIEsborra()
        Dades("INSERT INTO COMPTADORSELEC (C_COMPTAEL_COMP, NOM_COMP) VALUES ('000000000001', 'Pont vell')",
              "INSERT INTO COMPTADORSELEC (C_COMPTAEL_COMP, NOM_COMP) VALUES ('000000000002', 'Escola')")
        Dim S As F_ComptadorsSel = Obrir(New F_ComptadorsSel)
        ' "Pont" matches only 'Pont vell', code ...0001.
        Ctl(Of TextBox)(S, "TXT_NOM").Text = "Pont"
        Clicar(S, "B_Comptadors")
        Dim L As F_ComptadorsM = Oberta(Of F_ComptadorsM)()
        Assert.Equal({"000000000001"}, Files(L, "G1"))

        Clicar(L, "B_Nou")
        ' The new meter gets the highest code plus one, 2 + 1 = 3, padded to 12 digits. Its row is
        ' stored with the name "Comptador " plus that code before the editor is shown.
        Assert.Equal("000000000003", Ctl(Of TextBox)(Oberta(Of F_Comptador)(), "TXT_C_COMPTAEL_COMP").Text)
        Assert.Equal("Comptador 000000000003", Llegir("SELECT NOM_COMP FROM COMPTADORSELEC WHERE C_COMPTAEL_COMP = '000000000003'"))
        Oberta(Of F_Comptador)().Close()

        DobleClic(L, "G1", 0)
        Assert.Equal("000000000001", Ctl(Of TextBox)(Oberta(Of F_Comptador)(), "TXT_C_COMPTAEL_COMP").Text)
        Oberta(Of F_Comptador)().Close()

        ' Row 0 (...0001) is current after the double-click, so that row is the one deleted.
        Respondre(DialogResult.Yes)
        Clicar(L, "B_Esborrar")
        Assert.Equal("0", Llegir("SELECT COUNT(*) FROM COMPTADORSELEC WHERE C_COMPTAEL_COMP = '000000000001'"))
    End Sub

    <Fact>
    Public Sub PolissesM_FiltraPerInstallacioCreaObreIEsborra()
        Dades("INSERT INTO INSTALACIONS (CODI_INST, NOM_INST) VALUES ('" & INST1 & "', 'Escola')",
              "INSERT INTO POLISSES (C_CUPS_PO, NOM_PO) VALUES ('" & CUPS1 & "', 'Enllumenat')",
              "INSERT INTO POLISSES (C_CUPS_PO, NOM_PO) VALUES ('" & CUPS2 & "', 'Escola')",
              "INSERT INTO POLISSESxINSTALACIONS VALUES ('" & CUPS2 & "', '" & INST1 & "')")
        Dim S As F_PolissesSel = Obrir(New F_PolissesSel)
        ' Filtering by installation goes through POLISSESxINSTALACIONS, so only CUPS2, linked to
        ' INST1, is listed.
        Ctl(Of ComboBox)(S, "CMB_INST").SelectedValue = INST1
        Clicar(S, "B_POLISSES")
        Dim L As F_PolissesM = Oberta(Of F_PolissesM)()
        Assert.Equal({CUPS2}, Files(L, "G1"))

        DobleClic(L, "G1", 0)
        Assert.Equal("Escola", Ctl(Of TextBox)(Oberta(Of F_Polissa)(), "TXT_NOM_PO").Text)
        Oberta(Of F_Polissa)().Close()

        Clicar(L, "B_Nou")
        ' The expected new contract code is "1" left-padded with zeros to 25 characters, and its
        ' stored name is "Pòlissa " followed by that code.
        Dim Nou As String = "1".PadLeft(25, "0"c)
        Assert.Equal(Nou, Ctl(Of TextBox)(Oberta(Of F_Polissa)(), "TXT_C_CUPS_PO").Text)
        Assert.Equal("Pòlissa " & Nou, Llegir("SELECT NOM_PO FROM POLISSES WHERE C_CUPS_PO = '" & Nou & "'"))

        ' The confirmed delete removes CUPS2, the row the list was showing.
        Respondre(DialogResult.Yes)
        Clicar(L, "B_Esborrar")
        Assert.Equal("0", Llegir("SELECT COUNT(*) FROM POLISSES WHERE C_CUPS_PO = '" & CUPS2 & "'"))
    End Sub

    <Fact>
    Public Sub PolissesM_DesDeLaInstallacioVinculaLaPolissa()
        Dades("INSERT INTO INSTALACIONS (CODI_INST, NOM_INST) VALUES ('" & INST1 & "', 'Escola')",
              "INSERT INTO POLISSES (C_CUPS_PO, NOM_PO) VALUES ('" & CUPS1 & "', 'Enllumenat')")
        Dim FI As New F_Inst With {.Tag = Fila("CODI_INST", INST1)}
        Obrir(FI)
        ' The test switches to the contracts tab before pressing its button, as a user would.
        Ctl(Of TabControl)(FI, "T_Inst").SelectedTab = Ctl(Of TabPage)(FI, "TP_POLISSES")
        Clicar(FI, "B_NOVA_POLISSA")
        ' Opened from an installation, the contract list is a picker. Choosing CUPS1 inserts the
        ' link row for INST1, closes the list without opening a contract editor, and reloads G_PXI
        ' to one row.
        DobleClic(Oberta(Of F_PolissesM)(), "G1", 0)
        Assert.Null(Oberta(Of F_PolissesM)())
        Assert.Null(Oberta(Of F_Polissa)())
        Assert.Equal(INST1, Llegir("SELECT CODI_INST_PI FROM POLISSESxINSTALACIONS WHERE C_CUPS_PI = '" & CUPS1 & "'"))
        Assert.Equal(1, Ctl(Of DataGridView)(FI, "G_PXI").RowCount)
    End Sub

    <Fact>
    Public Sub Polissa_EditaIRepGrupTitularITipusDelsCatalegs()
        Dades("INSERT INTO POLISSES (C_CUPS_PO, NOM_PO) VALUES ('" & CUPS1 & "', 'Enllumenat')",
              "INSERT INTO GRUPS_PO VALUES ('G1', 'Escoles')",
              "INSERT INTO TITULAR_PO VALUES ('T1', 'Ajuntament')",
              "INSERT INTO CUPS_REALFICT VALUES ('R', 'Real')")
        Dim FP As New F_Polissa With {.Tag = Fila("C_CUPS_PO", CUPS1)}
        Obrir(FP)
        Escriure(FP, "TXT_NOM_PO", "Enllumenat públic")
        ' Each catalogue list opens as a picker, and a double-click on its only row fills the
        ' matching field of the contract.
        Clicar(FP, "B_GRUP")
        DobleClic(Oberta(Of Catalegs.F_GrupsM)(), "G1", 0)
        Clicar(FP, "B_TITULAR")
        DobleClic(Oberta(Of Catalegs.F_TitularsM)(), "G1", 0)
        Clicar(FP, "B_TIPUS")
        DobleClic(Oberta(Of Catalegs.F_TipusM)(), "G1", 0)
        Assert.Equal("Ajuntament", Ctl(Of ComboBox)(FP, "CMB_TITULAR_PO").Text)
        FP.Close()
        ' & is the Access concatenation operator. The four saved fields come back as name, group,
        ' holder and type code joined by bars.
        Assert.Equal("Enllumenat públic|G1|T1|R", Llegir("SELECT NOM_PO & '|' & GRUP_PO & '|' & TITULAR_PO & '|' & CUPS_REALFICT_PO FROM POLISSES"))
    End Sub

    <Fact>
    Public Sub Polissa_ObreLaInstallacioVinculada()
        Dades("INSERT INTO INSTALACIONS (CODI_INST, NOM_INST) VALUES ('" & INST2 & "', 'Piscina')",
              "INSERT INTO POLISSES (C_CUPS_PO, NOM_PO) VALUES ('" & CUPS1 & "', 'Piscina')",
              "INSERT INTO POLISSESxINSTALACIONS VALUES ('" & CUPS1 & "', '" & INST2 & "')")
        ' Obert des de la graella de pòlisses de F_Inst: la clau ve de C_CUPS_PI.
        Dim FP As New F_Polissa With {.Tag = Fila("C_CUPS_PI", CUPS1), .VINC = "F_INST"}
        Obrir(FP)
        ' The installations tab grid G_IXP lists INST2 through the link row, and a double-click
        ' opens its editor.
        Ctl(Of TabControl)(FP, "T_POLISSA").SelectedTab = Ctl(Of TabPage)(FP, "TP_INST")
        DobleClic(FP, "G_IXP", 0)
        Dim FI As F_Inst = Oberta(Of F_Inst)()
        Assert.Equal(INST2, Ctl(Of TextBox)(FI, "TXT_CODI_INST").Text)
        Assert.Equal("Piscina", Ctl(Of TextBox)(FI, "TXT_NOM_INST").Text)
    End Sub

    ' Sense la llicència, les llistes només es poden llegir i l'editor de pòlisses queda tancat.
    <Fact>
    Public Sub SenseLlicencia_LlistesNomesLecturaIPolissaBlocada()
        Dades("INSERT INTO POLISSES (C_CUPS_PO, NOM_PO) VALUES ('" & CUPS1 & "', 'Enllumenat')")
        ' Only the licence is 0 here, since permissions are still "W" from the constructor. The
        ' ámbit grid turns read-only and delete is disabled.
        Dim FA As F_AmbitsM = Obrir(New F_AmbitsM, Llicencia:=0)
        Assert.True(Ctl(Of DataGridView)(FA, "G1").ReadOnly)
        Assert.False(Ctl(Of Button)(FA, "B_Esborrar").Enabled)
        Dim FL As F_PolissesM = Obrir(New F_PolissesM, Llicencia:=0)
        Assert.False(Ctl(Of Button)(FL, "B_Nou").Enabled)
        Assert.False(Ctl(Of Button)(FL, "B_Esborrar").Enabled)
        Dim FP As New F_Polissa With {.Tag = Fila("C_CUPS_PO", CUPS1)}
        ' The contract editor locks combos, catalogue buttons and checkboxes, and hides its
        ' installations grid.
        Obrir(FP, Llicencia:=0)
        Assert.False(Ctl(Of ComboBox)(FP, "CMB_GRUP_PO").Enabled)
        Assert.False(Ctl(Of Button)(FP, "B_GRUP").Enabled)
        Assert.False(Ctl(Of CheckBox)(FP, "CHK_LECT_P1_A_PO").Enabled)
        Assert.False(Ctl(Of DataGridView)(FP, "G_IXP").Visible)
    End Sub

    <Fact>
    Public Sub MPolisses_NomAdreçaITensioDeLaPolissa()
        Dades("INSERT INTO POLISSES (C_CUPS_PO, NOM_PO, ADREÇA_PO, CONTRACTE_BT_MT_PO) VALUES ('" & CUPS1 & "', 'Escola', 'C. Major 1', 'BT')",
              "INSERT INTO POLISSES (C_CUPS_PO) VALUES ('" & CUPS2 & "')")
        ' Each lookup reads one field of the contract by its code.
        Assert.Equal({"Escola", "C. Major 1", "BT"}, {M_Polisses.Nom_Polissa(CUPS1), M_Polisses.Adreça_Polissa(CUPS1), M_Polisses.Polissa_BT_MT(CUPS1)})
        ' A NULL name comes back as an empty string, while an unknown code gives "-".
        Assert.Equal("", M_Polisses.Nom_Polissa(CUPS2))
        Assert.Equal("-", M_Polisses.Nom_Polissa("ES999"))
    End Sub

End Class
