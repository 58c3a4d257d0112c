Imports System.Reflection
Imports MelviTor
Imports WeifenLuo.WinFormsUI.Docking
Imports Xunit

''' <summary>
''' The reading screens (Consums.F_GrupLecturesSel, F_LecturesConsumsSel; ConsumsSubs.F_GrupLecturesSubSel,
''' F_LecturesSubConsumsSel, F_LecturaSubConsum) driven through their buttons and grids on a fresh
''' database with reading rows made here, and the reading rules of MelviTor.M_Importar.
''' </summary>
<Collection("BD")>
Public Class LecturesTests
    Implements IDisposable

    ' La finestra principal tal com la veuen les formes: MDI amb DockPanel.

    Private ReadOnly Host As New Principal
    ''' <summary>
    ''' Licence value Obrir writes into each form unless a test passes another. With 0,
    ''' SenseLlicencia expects delete buttons disabled and reading fields read-only, even though
    ''' every permission is W.
    ''' </summary>
    Private Const AZ As Long = 19620328

    ''' <summary>
    ''' Each test starts on a new database with every permission key forced to W, so only the
    ''' licence passed to Obrir decides whether a screen may write. The host is shown and messages
    ''' are pumped so its DockPanel exists before any form docks into it.
    ''' </summary>
    Public Sub New()
        ObrirBasesNoves()
        M_Permisos.InicialitzarPermisos()
        ' ToList copies the keys, so the loop writes into the dictionary without enumerating it at
        ' the same time.
        For Each Clau As String In M_Permisos.DictPermisos.Keys.ToList
            M_Permisos.DictPermisos(Clau) = "W"
        Next
        Host.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Closing the MDI parent also closes child forms still open, such as one left behind by an
    ''' assert that failed before the test's own Close.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Host.Close()
        Host.Dispose()
    End Sub

#Region "Ajudes"
    ''' <summary>
    ''' Sets the licence and the caller in the form's fields by reflection. It then docks the form
    ''' as a document of Host's DockPanel and makes it an MDI child.
    ''' </summary>
    Private Function Obrir(Of T As DockContent)(ByVal F As T, Optional ByVal Llicencia As Long = AZ) As T
        ' Both fields are written before Show, so the form's load code already sees them. GetField
        ' by name finds only public fields, and a form without a field of this exact name makes
        ' SetValue throw.
        F.GetType.GetField("AZ_5333883349634344").SetValue(F, Llicencia)
        F.GetType.GetField("MyCaller").SetValue(F, Host)
        F.Show(Host.DPanel)
        F.MdiParent = Host
        Application.DoEvents()
        Return F
    End Function

    ''' <summary>
    ''' Returns the last docked form of type T, which is how a test reaches a screen opened from
    ''' another screen. It returns Nothing when none is docked, so a test can also check that a form
    ''' has closed. DoEvents runs first so a form just opened or closed is already reflected in
    ''' Contents.
    ''' </summary>
    Private Function Oberta(Of T As Form)() As T
        Application.DoEvents()
        Return Host.DPanel.Contents.OfType(Of T).LastOrDefault
    End Function

    ''' <summary>
    ''' Searches all nested controls and takes the first match. No match throws
    ''' IndexOutOfRangeException, and a control of another type throws InvalidCastException.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(ByVal F As Control, ByVal Nom As String) As T
        Return DirectCast(F.Controls.Find(Nom, True)(0), T)
    End Function

    Private Shared Sub Clicar(ByVal F As Control, ByVal Boto As String)
        Ctl(Of Button)(F, Boto).PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Sub DobleClic(ByVal F As Control, ByVal Graella As String, ByVal Fila As Integer)
        Dim G As DataGridView = Ctl(Of DataGridView)(F, Graella)
        ' Setting CurrentCell to a hidden cell would throw, so the first visible cell of the row
        ' is used.
        G.CurrentCell = G.Rows(Fila).Cells.Cast(Of DataGridViewCell).First(Function(C) C.Visible)
        ' OnCellDoubleClick is protected, so it is invoked by reflection. The grid then raises
        ' CellDoubleClick for this cell's column and row, as a user's double-click would.
        GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(G, {New DataGridViewCellEventArgs(G.CurrentCell.ColumnIndex, Fila)})
        Application.DoEvents()
    End Sub

    ' Els valors d'una columna de la graella, fila a fila.
    Private Shared Function Columna(ByVal F As Control, ByVal Graella As String, ByVal Nom As String) As String()
        ' Values go through ToString, so dates come back in the culture's format with their time,
        ' and a Nothing value throws.
        Return Ctl(Of DataGridView)(F, Graella).Rows.Cast(Of DataGridViewRow).Select(Function(R) R.Cells(Nom).Value.ToString).ToArray
    End Function

    ''' <summary>
    ''' Answers a message box that the next action shows modally. The timer must be started before
    ''' that click, because the click blocks until the box closes. Its Tick still runs inside the
    ''' modal loop every 50 ms until an open form whose type name contains MessageBox appears. It
    ''' then sets that form's DialogResult, which closes it.
    ''' </summary>
    Private Shared Sub Respondre(ByVal Resposta As DialogResult)
        Dim T As New Timer With {.Interval = 50}
        AddHandler T.Tick, Sub()
                               Dim Missatge As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(F) F.GetType.Name.Contains("MessageBox"))
                               If Missatge IsNot Nothing Then
                                   T.Stop()
                                   Missatge.DialogResult = Resposta
                               End If
                           End Sub
        T.Start()
    End Sub

    Private Shared Function Comptar(ByVal Sql As String) As Integer
        Return CInt(Valor(M_Connexio.BD, Sql))
    End Function

    Private Shared Sub Dades(ByVal ParamArray Sqls() As String)
        For Each Sql As String In Sqls
            Executar(M_Connexio.BD, Sql)
        Next
    End Sub

    ' Un arxiu importat, amb el mateix número a les dues capçaleres i un full a cada banda, com el
    ' registra l'importador.
    Private Shared Sub Arxiu(ByVal Id As Integer, ByVal Nom As String)
        ' The same Id is the header key in both header tables and both the header and sheet key in
        ' both sheet tables. The sheet is named Full plus the Id, so file 2 shows Full2. Nom goes
        ' into the SQL between quotes, so it must not contain an apostrophe.
        Dades($"INSERT INTO LECTURACOMPTAELCAP (ID_LEC, NOM_ARXIU_LEC) VALUES ({Id}, '{Nom}')",
              $"INSERT INTO LECTURACUPSCAP (ID_LCC, NOM_ARXIU_LCC) VALUES ({Id}, '{Nom}')",
              $"INSERT INTO LECTURACOMPTAEL_FULLS (ID_LEC_LEF, ID_LEF_LEF, FULL_LEF) VALUES ({Id}, {Id}, 'Full{Id}')",
              $"INSERT INTO LECTURACUPSCAP_FULLS (ID_LCC_LF, ID_LF_LF, FULL_LF) VALUES ({Id}, {Id}, 'Full{Id}')")
    End Sub

    ' Una línia de lectures: activa Pn = Activa * n, reactiva Pn = Reactiva * n. Sufix "LEL" (comptadors
    ' propis, LECTURACOMPTAELLIN) o "LL" (companyia, LECTURACUPSLIN).
    Private Shared Sub Lectura(ByVal Sufix As String, ByVal Id As Integer, ByVal Linia As Integer, ByVal Codi As String, ByVal Data As String,
                               ByVal Activa As Double, ByVal Reactiva As Double, Optional ByVal Validat As String = "S")
        Dim Taula As String = If(Sufix = "LEL", "LECTURACOMPTAELLIN", "LECTURACUPSLIN")
        Dim Camps As New List(Of String) From {If(Sufix = "LEL", "ID_LECTURACOMPTAEL_LEL", "ID_LECTURACUPS_LL"), "ID_FULL_" & Sufix, "LINIA_" & Sufix,
            If(Sufix = "LEL", "C_COMPTAEL_LEL", "C_CUPS_LL"), "DATA_LECTURA_" & Sufix, "VALIDAT_" & Sufix}
        ' Id fills both the header and the sheet key, matching the sheet row Arxiu creates for
        ' that Id. The date gets midnight as its time.
        Dim Valors As New List(Of String) From {Id, Id, Linia, $"'{Codi}'", $"'{Data} 00:00:00'", $"'{Validat}'"}
        ' Example: Activa 100 and Reactiva 10 give active P1 to P6 of 100 to 600 and reactive P1
        ' to P6 of 10 to 60, the twelve values the tests read back.
        For P As Integer = 1 To 6
            Camps.Add($"LECT_ACTIVA_P{P}_{Sufix}") : Valors.Add(Activa * P)
            Camps.Add($"LECT_REACTIVA_P{P}_{Sufix}") : Valors.Add(Reactiva * P)
        Next
        Dades($"INSERT INTO {Taula} ({String.Join(", ", Camps)}) VALUES ({String.Join(", ", Valors)})")
    End Sub

    ' Dues instal·lacions amb un comptador cadascuna; la primera té dues pòlisses de grups diferents.
    Private Shared Sub Ambits()
        ' I1 holds meter C1 and both policies, ES01 in G1 and ES02 in G2, while I2 holds C2 and
        ' only ES02. So group G1 reaches only C1, and G2 reaches C1 and C2.
        Dades("INSERT INTO GRUPS_PO VALUES ('G1', 'Escoles')", "INSERT INTO GRUPS_PO VALUES ('G2', 'Enllumenat')",
              "INSERT INTO AMBITS VALUES ('A1', 'Nord')",
              "INSERT INTO INSTALACIONS (CODI_INST, NOM_INST, AMBIT_INST) VALUES ('I1', 'Escola', 'A1')",
              "INSERT INTO INSTALACIONS (CODI_INST, NOM_INST, AMBIT_INST) VALUES ('I2', 'Plaça', 'A1')",
              "INSERT INTO COMPTADORSELEC (C_COMPTAEL_COMP, NOM_COMP, CODI_INST_COMP) VALUES ('C1', 'Quadre escola', 'I1')",
              "INSERT INTO COMPTADORSELEC (C_COMPTAEL_COMP, NOM_COMP, CODI_INST_COMP) VALUES ('C2', 'Quadre plaça', 'I2')",
              "INSERT INTO POLISSES (C_CUPS_PO, NOM_PO, GRUP_PO) VALUES ('ES01', 'Escola', 'G1')",
              "INSERT INTO POLISSES (C_CUPS_PO, NOM_PO, GRUP_PO) VALUES ('ES02', 'Enllumenat', 'G2')",
              "INSERT INTO POLISSESxINSTALACIONS VALUES ('ES01', 'I1')", "INSERT INTO POLISSESxINSTALACIONS VALUES ('ES02', 'I1')",
              "INSERT INTO POLISSESxINSTALACIONS VALUES ('ES02', 'I2')")
    End Sub
#End Region

    ''' <summary>
    ''' The earlier reading is the latest one for that code dated strictly before the given day. On
    ''' 2024-02-10 itself the January line is returned, and C2's later line never counts for C1.
    ''' With no earlier line the result is twelve zeros: active P1 to P6 first, then reactive.
    ''' </summary>
    <Fact>
    Public Sub LecturesAnteriors_LaDarreraDAbansDelDiaOZeros()
        Lectura("LEL", 1, 1, "C1", "2024-01-10", 100, 10)
        Lectura("LEL", 1, 2, "C1", "2024-02-10", 150, 15)
        Lectura("LEL", 1, 3, "C2", "2024-01-20", 900, 90)
        Lectura("LL", 1, 1, "ES01", "2024-01-10", 7, 1)
        Assert.Equal(New Double() {100, 200, 300, 400, 500, 600, 10, 20, 30, 40, 50, 60}, M_Importar.LecturesAnteriors_LECTURACOMPTAEL("C1", #2/10/2024#))
        Assert.Equal(New Double() {150, 300, 450, 600, 750, 900, 15, 30, 45, 60, 75, 90}, M_Importar.LecturesAnteriors_LECTURACOMPTAEL("C1", #3/1/2024 10:30:00 AM#))
        Assert.Equal(New Double(11) {}, M_Importar.LecturesAnteriors_LECTURACOMPTAEL("C1", #1/10/2024#))
        Assert.Equal(New Double() {7, 14, 21, 28, 35, 42, 1, 2, 3, 4, 5, 6}, M_Importar.LecturesAnteriors_LECTURACUPS("ES01", #1/11/2024#))
        Assert.Equal(New Double(11) {}, M_Importar.LecturesAnteriors_LECTURACUPS("ES02", #1/11/2024#))
    End Sub

    <Fact>
    Public Sub ConsumCalculat_DiferenciaIUnaLecturaMesBaixaQuedaPendent()
        ' VALIDAT is shared module state that an earlier call may have left at P, so it is reset
        ' before checking that a rise leaves it alone.
        M_Importar.VALIDAT = "S"
        Assert.Equal(80, M_Importar.ConsumCalculat("C1", 100, 180))
        Assert.Equal(0, M_Importar.ConsumCalculat("C1", 100, 100))
        Assert.Equal("S", M_Importar.VALIDAT)
        ' A lower reading still returns the plain difference, 80 - 100 = -20, and sets VALIDAT to
        ' P.
        Assert.Equal(-20, M_Importar.ConsumCalculat("C1", 100, 80))
        Assert.Equal("P", M_Importar.VALIDAT)
    End Sub

    <Fact>
    Public Sub GrupLecturesSub_ObreIEsborraUnArxiu()
        Arxiu(1, "gener.xlsx") : Arxiu(2, "febrer.xlsx")
        Lectura("LEL", 1, 1, "C1", "2024-01-10", 100, 10)
        Lectura("LL", 1, 2, "ES01", "2024-01-10", 7, 1)
        Lectura("LEL", 2, 1, "C1", "2024-02-10", 150, 15)
        Dim F As ConsumsSubs.F_GrupLecturesSubSel = Obrir(New ConsumsSubs.F_GrupLecturesSubSel)
        Assert.Equal({"febrer.xlsx", "gener.xlsx"}, Columna(F, "G1", "NOM_ARXIU_LEC"))
        Assert.Equal({"Full2"}, Columna(F, "G2", "FULL_LEF"))

        ' Double-clicking gener.xlsx lists only file 1's own-meter line. Its company line and file
        ' 2's February line are not shown.
        DobleClic(F, "G1", 1)
        Dim L As ConsumsSubs.F_LecturesSubConsumsSel = Oberta(Of ConsumsSubs.F_LecturesSubConsumsSel)()
        ' CDate and a fixed format compare only the day, whatever the culture and the stored
        ' midnight time.
        Assert.Equal({"2024-01-10"}, Columna(L, "G1", "DATA_LECTURA_LEL").Select(Function(D) CDate(D).ToString("yyyy-MM-dd")).ToArray)
        L.Close()

        ' The double-click left gener.xlsx as the current row, so that file is deleted once the
        ' confirmation gets Yes.
        Respondre(DialogResult.Yes)
        Clicar(F, "B_Esborrar")
        Assert.Equal({"febrer.xlsx"}, Columna(F, "G1", "NOM_ARXIU_LEC"))
        ' Deleting removes the rows for Id 1 from all six tables: both headers, both sheet tables
        ' and the lines of each kind.
        For Each Taula As String In {"LECTURACOMPTAELCAP WHERE ID_LEC", "LECTURACUPSCAP WHERE ID_LCC", "LECTURACOMPTAEL_FULLS WHERE ID_LEC_LEF",
                                     "LECTURACUPSCAP_FULLS WHERE ID_LCC_LF", "LECTURACOMPTAELLIN WHERE ID_LECTURACOMPTAEL_LEL", "LECTURACUPSLIN WHERE ID_LECTURACUPS_LL"}
            Assert.Equal(0, Comptar($"SELECT COUNT(*) FROM {Taula} = 1"))
        Next
        Assert.Equal(1, Comptar("SELECT COUNT(*) FROM LECTURACOMPTAELLIN WHERE ID_LECTURACOMPTAEL_LEL = 2"))
        F.Close()
    End Sub

    <Fact>
    Public Sub GrupLecturesCompanyia_LlistaIEsborraUnArxiu()
        Arxiu(1, "gener.xlsx") : Arxiu(2, "febrer.xlsx")
        Lectura("LL", 1, 1, "ES01", "2024-01-10", 7, 1)
        Lectura("LL", 2, 1, "ES01", "2024-02-10", 9, 1)
        Dim F As Consums.F_GrupLecturesSel = Obrir(New Consums.F_GrupLecturesSel)
        Assert.Equal({"febrer.xlsx", "gener.xlsx"}, Columna(F, "G1", "NOM_ARXIU_LCC"))
        Assert.Equal({"Full2"}, Columna(F, "G2", "FULL_LF"))
        ' With no double-click, the current row is the first listed, febrer.xlsx, so Id 2 is
        ' deleted.
        Respondre(DialogResult.Yes)
        Clicar(F, "B_Esborrar")
        Assert.Equal({"gener.xlsx"}, Columna(F, "G1", "NOM_ARXIU_LCC"))
        Assert.Equal({"Full1"}, Columna(F, "G2", "FULL_LF"))
        Assert.Equal(0, Comptar("SELECT COUNT(*) FROM LECTURACUPSLIN WHERE ID_LECTURACUPS_LL = 2"))
        ' The company screen also removes the own-meter header that Arxiu created with the same
        ' Id.
        Assert.Equal(0, Comptar("SELECT COUNT(*) FROM LECTURACOMPTAELCAP WHERE ID_LEC = 2"))
        Assert.Equal(1, Comptar("SELECT COUNT(*) FROM LECTURACUPSLIN"))
        F.Close()
    End Sub

    <Fact>
    Public Sub LecturesSubConsums_SeleccionaPerGrupIValidat()
        Ambits()
        Arxiu(1, "gener.xlsx")
        Lectura("LEL", 1, 1, "C1", "2024-01-10", 100, 10)
        Lectura("LEL", 1, 2, "C1", "2024-02-10", 150, 15, "P")
        Lectura("LEL", 1, 3, "C2", "2024-02-10", 50, 5)
        Dim F As ConsumsSubs.F_LecturesSubConsumsSel = Obrir(New ConsumsSubs.F_LecturesSubConsumsSel)
        Dim Validat As CheckBox = Ctl(Of CheckBox)(F, "CHK_VALIDAT_LEL")
        Assert.Equal(CheckState.Indeterminate, Validat.CheckState)
        Clicar(F, "B_Cercar")
        ' With no filters set, the February lines come before the January one.
        Assert.Equal({"C1", "C2", "C1"}, Columna(F, "G1", "C_COMPTAEL_LEL"))
        ' G1 reaches only meter C1, through ES01 and I1, so C2's line drops out.
        Ctl(Of ComboBox)(F, "CMB_GRUP_PO").SelectedValue = "G1"
        Clicar(F, "B_Cercar")
        Assert.Equal({"2", "1"}, Columna(F, "G1", "LINIA_LEL"))
        ' Clearing the text drops the group filter. Unchecked then keeps only the line stored with
        ' P.
        Ctl(Of ComboBox)(F, "CMB_GRUP_PO").Text = ""
        Validat.CheckState = CheckState.Unchecked
        Clicar(F, "B_Cercar")
        Assert.Equal({"2"}, Columna(F, "G1", "LINIA_LEL"))
        F.Close()
    End Sub

    <Fact>
    Public Sub LecturaSubConsum_EditaUnaLecturaIRecalculaElsConsums()
        Ambits()
        Arxiu(1, "gener.xlsx")
        Lectura("LEL", 1, 1, "C1", "2024-01-10", 100, 10)
        Lectura("LEL", 1, 2, "C1", "2024-02-10", 150, 15)
        Dim F As ConsumsSubs.F_LecturesSubConsumsSel = Obrir(New ConsumsSubs.F_LecturesSubConsumsSel)
        Clicar(F, "B_Cercar")
        DobleClic(F, "G1", 0)
        Dim L As ConsumsSubs.F_LecturaSubConsum = Oberta(Of ConsumsSubs.F_LecturaSubConsum)()
        Assert.Equal("C1", Ctl(Of TextBox)(L, "TXT_C_COMPTAEL_LEL").Text)

        ' L'usuari escriu la nova lectura activa P1 i surt de la caixa.
        Dim P1 As TextBox = Ctl(Of TextBox)(L, "TXTN_LECT_ACTIVA_P1_LEL")
        P1.Text = "180"
        ' Assigning Text resets Modified to False, so it is set back to True to look like typing.
        ' ValidateChildren then raises the validation events that recalculate the row.
        P1.Modified = True
        L.ValidateChildren()
        ' Consumption is this reading minus C1's previous one: for P1, 180 - 100 = 80, and for P2,
        ' 300 - 200 = 100.
        Assert.Equal(80, CDbl(Ctl(Of TextBox)(L, "TXTN_CONSUM_ACTIVA_P1_LEL").Text))
        Assert.Equal(100, CDbl(Ctl(Of TextBox)(L, "TXTN_CONSUM_ACTIVA_P2_LEL").Text))
        Clicar(L, "B_Sortir")

        ' B_Sortir saves and closes the edit form, so it is no longer docked and the stored line
        ' carries the new values.
        Assert.Null(Oberta(Of ConsumsSubs.F_LecturaSubConsum)())
        Const Linia As String = " FROM LECTURACOMPTAELLIN WHERE LINIA_LEL = 2"
        Assert.Equal(180, CDbl(Valor(M_Connexio.BD, "SELECT LECT_ACTIVA_P1_LEL" & Linia)))
        Assert.Equal(80, CDbl(Valor(M_Connexio.BD, "SELECT CONSUM_ACTIVA_P1_LEL" & Linia)))
        Assert.Equal(5, CDbl(Valor(M_Connexio.BD, "SELECT CONSUM_REACTIVA_P1_LEL" & Linia)))
        ' Els totals són dels consums del període, no de les lectures del comptador.
        Assert.Equal(80 + 100 + 150 + 200 + 250 + 300, CDbl(Valor(M_Connexio.BD, "SELECT TOTAL_CONSUM_ACTIVA_LEL" & Linia)))
        ' Reactive consumptions total 5 + 10 + 15 + 20 + 25 + 30 = 105. The power factor is 1080
        ' divided by the square root of 1080² + 105², checked to nine decimals.
        Assert.Equal(1080 / Math.Sqrt(1080 ^ 2 + 105 ^ 2), CDbl(Valor(M_Connexio.BD, "SELECT COSPHI_LEL" & Linia)), 9)
        ' La llista que l'ha obert mostra la lectura desada.
        Assert.Equal({"180", "100"}, Columna(F, "G1", "LECT_ACTIVA_P1_LEL"))
        F.Close()
    End Sub

    <Fact>
    Public Sub LecturesConsumsCompanyia_SeleccionaPerCupsIValidat()
        Ambits()
        Arxiu(1, "gener.xlsx")
        Lectura("LL", 1, 1, "ES01", "2024-01-10", 7, 1)
        Lectura("LL", 1, 2, "ES01", "2024-02-10", 9, 1, "P")
        Lectura("LL", 1, 3, "ES02", "2024-02-10", 5, 1)
        Dim F As Consums.F_LecturesConsumsSel = Obrir(New Consums.F_LecturesConsumsSel)
        Assert.Equal(CheckState.Indeterminate, Ctl(Of CheckBox)(F, "CHK_VALIDAT_LL").CheckState)
        Clicar(F, "B_Cercar")
        Assert.Equal({"ES01", "ES02", "ES01"}, Columna(F, "G1", "C_CUPS_LL"))
        Ctl(Of TextBox)(F, "TXT_C_CUPS_LL").Text = "ES01"
        Ctl(Of CheckBox)(F, "CHK_VALIDAT_LL").CheckState = CheckState.Checked
        Clicar(F, "B_Cercar")
        Assert.Equal({"1"}, Columna(F, "G1", "LINIA_LL"))
        ' The filters combine, and ES01 belongs to G1, so adding group G2 leaves nothing.
        Ctl(Of ComboBox)(F, "CMB_GRUP_PO").SelectedValue = "G2"
        Clicar(F, "B_Cercar")
        Assert.Empty(Columna(F, "G1", "LINIA_LL"))
        F.Close()
    End Sub

    <Fact>
    Public Sub SenseLlicencia_LesLecturesNoEsCanvienNiEsborren()
        Arxiu(1, "gener.xlsx")
        Lectura("LEL", 1, 1, "C1", "2024-01-10", 100, 10)
        Dim G As ConsumsSubs.F_GrupLecturesSubSel = Obrir(New ConsumsSubs.F_GrupLecturesSubSel, 0)
        Assert.False(Ctl(Of Button)(G, "B_Esborrar").Enabled)
        Dim GC As Consums.F_GrupLecturesSel = Obrir(New Consums.F_GrupLecturesSel, 0)
        Assert.False(Ctl(Of Button)(GC, "B_Esborrar").Enabled)

        Dim Clau As New DataTable
        For Each Camp As String In {"ID_LECTURACOMPTAEL_LEL", "ID_FULL_LEL", "LINIA_LEL"}
            Clau.Columns.Add(Camp)
        Next
        ' The edit form receives the reading to show through Tag: a DataRow with the header Id,
        ' sheet Id and line number.
        Dim L As ConsumsSubs.F_LecturaSubConsum = Obrir(New ConsumsSubs.F_LecturaSubConsum With {.Tag = Clau.Rows.Add(1, 1, 1)}, 0)
        Assert.True(Ctl(Of TextBox)(L, "TXTN_LECT_ACTIVA_P1_LEL").ReadOnly)
        Assert.False(Ctl(Of ComboBox)(L, "CMB_VALIDAT_LEL").Enabled)
        L.Close()
        G.Close()
        GC.Close()
    End Sub

End Class
