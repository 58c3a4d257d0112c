Imports System.Reflection
Imports MelviTor
Imports WeifenLuo.WinFormsUI.Docking
Imports Xunit
Imports Consums

''' <summary>
''' The invoice screens (Consums.F_FacturesSel, F_ConsumsSel and the line form F_Consum) driven
''' through their criteria, buttons and grids on a fresh database with invoice rows made here, docked
''' in a stand-in main window as the menu opens them.
''' </summary>
<Collection("BD")>
Public Class ConsumsTests
    Implements IDisposable

    ' La finestra principal tal com la veuen les formes: MDI amb DockPanel.

    Private ReadOnly Host As New Principal
    Private ReadOnly Vigilant As New Timer With {.Interval = 50}
    Private ReadOnly Missatges As New List(Of String)
    Private Const AZ As Long = 19620328

    Public Sub New()
        ObrirBasesNoves()
        M_Permisos.InicialitzarPermisos()
        For Each Clau As String In M_Permisos.DictPermisos.Keys.ToList
            M_Permisos.DictPermisos(Clau) = "W"
        Next
        AddHandler Vigilant.Tick, AddressOf Vigilar
        Vigilant.Start()
        Host.Show()
        Application.DoEvents()
        ' Dues pòlisses en dues instal·lacions, dos arxius de factures: gener (dos fulls) i febrer.
        Dades("INSERT INTO GRUPS_PO VALUES ('G1', 'Escoles'), ('G2', 'Esports')",
              "INSERT INTO AMBITS VALUES ('A1', 'Nord'), ('A2', 'Sud')",
              "INSERT INTO INSTALACIONS (CODI_INST, NOM_INST, AMBIT_INST) VALUES ('I1', 'Escola', 'A1'), ('I2', 'Piscina', 'A2')",
              "INSERT INTO POLISSES (C_CUPS_PO, NOM_PO, ADREÇA_PO, CONTRACTE_BT_MT_PO, GRUP_PO) VALUES " &
              "('ES001', 'Escola Nord', 'C/ Major 1', 'MT', 'G1'), ('ES002', 'Piscina Sud', 'Av. Mar 2', 'BT', 'G2')",
              "INSERT INTO POLISSESxINSTALACIONS VALUES ('ES001', 'I1'), ('ES002', 'I2')",
              "INSERT INTO FACTURACAP VALUES (1, 'gener.xlsx', #2024-02-01#, #2024-02-01#), (2, 'febrer.xlsx', #2024-03-01#, #2024-03-01#)",
              "INSERT INTO FACTURACAP_FULLS VALUES (1, 1, 'MT', #2024-02-01#, #2024-02-01#), (1, 2, 'BT', #2024-02-01#, #2024-02-01#), " &
              "(2, 1, 'MT', #2024-03-01#, #2024-03-01#)",
              "INSERT INTO FACTURALIN (ID_FACTURA_FL, ID_FULL_FL, LINIA_FL, C_CUPS_FL, DATA_FACTURA_FL, CONSUM_DESDE_FL, CONSUM_FINS_FL, " &
              "ACTIVA1_FL, COST_EXCES_POTENCIA_FL, EN_ALERTA_FL, VALIDAT_FL) VALUES " &
              "(1, 1, 1, 'ES001', #2024-01-15#, #2023-12-01#, #2023-12-31#, 100, 5, -1, 'S'), " &
              "(1, 2, 1, 'ES002', #2024-01-20#, #2023-12-01#, #2023-12-31#, 200, 0, 0, 'P'), " &
              "(2, 1, 1, 'ES001', #2024-02-15#, #2024-01-01#, #2024-01-31#, 300, 0, 0, 'P')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Host.Close()
        Host.Dispose()
        Vigilant.Dispose()
    End Sub

#Region "Ajudes"
    ' Obre la forma des del menú, com F_Principal: la seva llicència, VINC "MENU", acoblada.
    Private Function Obrir(Of T As DockContent)(ByVal F As T, Optional ByVal Llicencia As Long = AZ) As T
        F.GetType.GetField("AZ_5333883349634344").SetValue(F, Llicencia)
        F.GetType.GetField("MyCaller").SetValue(F, Host)
        If TypeOf F Is F_ConsumsSel Then DirectCast(DirectCast(F, Object), F_ConsumsSel).VINC = "MENU"
        F.Show(Host.DPanel)
        F.MdiParent = Host
        Application.DoEvents()
        Return F
    End Function

    ' La darrera forma d'aquest tipus oberta a la finestra principal (Nothing si no n'hi ha cap).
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

    ' Doble clic a la fila indicada de la graella, com l'usuari.
    Private Shared Sub DobleClic(ByVal F As Control, ByVal Graella As String, ByVal Fila As Integer)
        Dim G As DataGridView = Ctl(Of DataGridView)(F, Graella)
        G.CurrentCell = G.Rows(Fila).Cells.Cast(Of DataGridViewCell).First(Function(C) C.Visible)
        GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(G, {New DataGridViewCellEventArgs(G.CurrentCell.ColumnIndex, Fila)})
        Application.DoEvents()
    End Sub

    ' Les línies de la llista com "factura/full/línia".
    Private Shared Function Linies(ByVal F As F_ConsumsSel) As String()
        Return Ctl(Of DataGridView)(F, "G1").Rows.Cast(Of DataGridViewRow).Select(Function(R) CStr(R.Cells(0).Value & "/" & R.Cells(1).Value & "/" & R.Cells(2).Value)).ToArray
    End Function

    ' Cerca amb els criteris de la forma i torna les línies trobades, ordenades.
    Private Shared Function Cerca(ByVal F As F_ConsumsSel) As String
        Clicar(F, "B_Cercar")
        Return String.Join(" ", Linies(F).OrderBy(Function(L) L))
    End Function

    ' Obre a F_Consum la línia de la llista que és "factura/full/línia".
    Private Function ObrirLinia(ByVal F As F_ConsumsSel, ByVal Linia As String) As F_Consum
        DobleClic(F, "G1", Array.IndexOf(Linies(F), Linia))
        Return Oberta(Of F_Consum)()
    End Function

    ' Escriu en una caixa com l'usuari (a la seva pestanya, si n'és a una): el text i, en sortir-ne,
    ' el valor al registre.
    Private Shared Sub Escriure(ByVal F As Control, ByVal Caixa As String, ByVal Text As String)
        Dim TB As TextBox = Ctl(Of TextBox)(F, Caixa)
        If TypeOf TB.Parent Is TabPage Then DirectCast(TB.Parent.Parent, TabControl).SelectedTab = TB.Parent
        Application.DoEvents()
        TB.Text = Text
        TB.DataBindings(0).WriteValue()
    End Sub

    ' Cada 50 ms: el quadre de missatge obert es desa a Missatges i es tanca amb D'acord.
    Private Sub Vigilar(ByVal sender As Object, ByVal e As EventArgs)
        Dim Missatge As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(F) F.GetType.Name.Contains("MessageBox"))
        If Missatge Is Nothing Then Exit Sub
        Dim Camp As FieldInfo = Missatge.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Missatges.Add(If(Camp Is Nothing, Missatge.Text, Convert.ToString(Camp.GetValue(Missatge))))
        Missatge.DialogResult = DialogResult.OK
    End Sub

    ' Un camp de la línia 1/1/1 a la base de dades.
    Private Shared Function Camp(ByVal Nom As String) As String
        Return Convert.ToString(Valor(M_Connexio.BD, "SELECT " & Nom & " FROM FACTURALIN WHERE ID_FACTURA_FL = 1 AND ID_FULL_FL = 1 AND LINIA_FL = 1"))
    End Function

    Private Shared Sub Dades(ByVal ParamArray Sqls() As String)
        For Each Sql As String In Sqls
            Executar(M_Connexio.BD, Sql)
        Next
    End Sub
#End Region

    <Fact>
    Public Sub ConsumsSel_ElsCriterisTrienLesLinies()
        Dim F As F_ConsumsSel = Obrir(New F_ConsumsSel)
        Dim CUPS As TextBox = Ctl(Of TextBox)(F, "TXT_C_CUPS_FL"), Nom As TextBox = Ctl(Of TextBox)(F, "TXT_NOM_PO")
        Dim Grup As ComboBox = Ctl(Of ComboBox)(F, "CMB_GRUP_PO"), Inst As ComboBox = Ctl(Of ComboBox)(F, "CMB_INST"), Ambit As ComboBox = Ctl(Of ComboBox)(F, "CMB_AMBIT")
        Dim Entre As DateTimePicker = Ctl(Of DateTimePicker)(F, "DT_DATA_FACTURA_ENTRE"), Y As DateTimePicker = Ctl(Of DateTimePicker)(F, "DT_DATA_FACTURA_Y")
        Dim Validat As CheckBox = Ctl(Of CheckBox)(F, "CHK_VALIDAT_FL")
        Assert.Equal("1/1/1 1/2/1 2/1/1", Cerca(F))
        CUPS.Text = "001"
        Assert.Equal("1/1/1 2/1/1", Cerca(F))
        CUPS.Text = "%"
        Nom.Text = "Piscina"
        Assert.Equal("1/2/1", Cerca(F))
        Nom.Text = ""
        Grup.SelectedValue = "G1"
        Assert.Equal("1/1/1 2/1/1", Cerca(F))
        Grup.SelectedIndex = 0
        Inst.SelectedValue = "I2"
        Assert.Equal("1/2/1", Cerca(F))
        Inst.SelectedIndex = 0
        Ambit.SelectedValue = "A1"
        Assert.Equal("1/1/1 2/1/1", Cerca(F))
        Ambit.SelectedIndex = 0
        ' Dels dos dies sencers, sigui quina sigui l'hora triada.
        Entre.Value = #1/15/2024 10:00:00 AM#
        Entre.Checked = True
        Y.Value = #1/20/2024#
        Y.Checked = True
        Assert.Equal("1/1/1 1/2/1", Cerca(F))
        Entre.Checked = False
        Y.Checked = False
        Validat.CheckState = CheckState.Checked
        Assert.Equal("1/1/1", Cerca(F))
        Validat.CheckState = CheckState.Unchecked
        Assert.Equal("1/2/1 2/1/1", Cerca(F))
        Assert.Empty(Missatges)
    End Sub

    <Fact>
    Public Sub FacturesSel_ObreLesLiniesDeLArxiuIDelFull()
        Dim F As F_FacturesSel = Obrir(New F_FacturesSel)
        Dim G_FC As DataGridView = Ctl(Of DataGridView)(F, "G_FC")
        Dim G_FF As DataGridView = Ctl(Of DataGridView)(F, "G_FF")
        ' Els arxius, el darrer primer, amb les seves línies; els fulls del que està triat.
        Assert.Equal({"2 febrer.xlsx 1", "1 gener.xlsx 2"}, G_FC.Rows.Cast(Of DataGridViewRow).Select(Function(R) CStr(R.Cells("ID_FC").Value & " " & R.Cells("NOM_ARXIU_FC").Value & " " & R.Cells("LINIES").Value)).ToArray)
        G_FC.CurrentCell = G_FC.Rows(1).Cells(0)
        Application.DoEvents()
        Assert.Equal({"MT 1", "BT 1"}, G_FF.Rows.Cast(Of DataGridViewRow).Select(Function(R) CStr(R.Cells("FULL_FF").Value & " " & R.Cells("LINIES").Value)).ToArray)

        DobleClic(F, "G_FF", 1)
        Dim Full As F_ConsumsSel = Oberta(Of F_ConsumsSel)()
        Assert.Equal({"1/2/1"}, Linies(Full))
        Assert.EndsWith("gener.xlsx / BT", Full.Text)
        Full.Close()

        DobleClic(F, "G_FC", 1)
        Dim Arxiu As F_ConsumsSel = Oberta(Of F_ConsumsSel)()
        Assert.Equal({"1/1/1", "1/2/1"}, Linies(Arxiu).OrderBy(Function(L) L).ToArray)
        ' Els criteris de la forma s'afegeixen als de l'arxiu.
        Ctl(Of TextBox)(Arxiu, "TXT_C_CUPS_FL").Text = "ES002"
        Assert.Equal("1/2/1", Cerca(Arxiu))

        Ctl(Of TextBox)(F, "TXT_NOM_ARXIU_FC").Text = "febr"
        Clicar(F, "B_Cercar")
        Assert.Equal(1, G_FC.Rows.Count)
        Assert.Equal({"MT"}, G_FF.Rows.Cast(Of DataGridViewRow).Select(Function(R) R.Cells("FULL_FF").Value.ToString).ToArray)
        Assert.Empty(Missatges)
    End Sub

    <Fact>
    Public Sub Consum_ObreLaLiniaAmbLaPolissa()
        Dim Sel As F_ConsumsSel = Obrir(New F_ConsumsSel)
        Cerca(Sel)
        Dim F As F_Consum = ObrirLinia(Sel, "1/1/1")
        Assert.Equal("ES001", Ctl(Of TextBox)(F, "TXT_C_CUPS_FL").Text)
        Assert.Equal("Escola Nord", Ctl(Of TextBox)(F, "NTXT_NOM_PO").Text)
        Assert.Equal("C/ Major 1", Ctl(Of TextBox)(F, "NTXT_ADREÇA_PO").Text)
        Assert.Equal("MT", Ctl(Of TextBox)(F, "NTXT_CONTRACTE_BT_MT_PO").Text)
        Assert.Equal("S", Ctl(Of ComboBox)(F, "CMB_VALIDAT_FL").SelectedValue)
        Assert.Equal("Validada", Ctl(Of ComboBox)(F, "CMB_VALIDAT_FL").Text)
        Assert.Equal(CheckState.Checked, Ctl(Of CheckBox)(F, "CHK_EN_ALERTA_FL").CheckState)
        Assert.Equal(#1/15/2024#, Ctl(Of DateTimePicker)(F, "DT_DATA_FACTURA_FL").Value.Date)
        Assert.Equal(100.0, CDbl(Ctl(Of TextBox)(F, "TXTN_ACTIVA1_FL").Text))
        Assert.Equal(5.0, CDbl(Ctl(Of TextBox)(F, "TXTN_COST_EXCES_POTENCIA_FL").Text))
        ' Amb permís d'escriptura els camps de les pestanyes es poden editar; les claus no.
        Assert.False(Ctl(Of TextBox)(F, "TXTN_ACTIVA1_FL").ReadOnly)
        Assert.False(Ctl(Of TextBox)(F, "TXT_LINIA_FL").Enabled)
        Assert.Empty(Missatges)
    End Sub

    <Fact>
    Public Sub Consum_DesaEnTancarIRefrescaLaLlista()
        Dim Sel As F_ConsumsSel = Obrir(New F_ConsumsSel)
        Cerca(Sel)
        Dim F As F_Consum = ObrirLinia(Sel, "1/1/1")
        Escriure(F, "TXTN_ACTIVA1_FL", "1234")
        Escriure(F, "TXTN_POT_FACTURADA6_FL", "15")
        Escriure(F, "TXTN_COST_EXCES_POTENCIA_FL", "")
        Ctl(Of ComboBox)(F, "CMB_VALIDAT_FL").SelectedValue = "P"
        Ctl(Of ComboBox)(F, "CMB_VALIDAT_FL").DataBindings(0).WriteValue()
        Clicar(F, "B_Sortir")
        Assert.True(F.IsDisposed)
        Assert.Equal({"1234", "15", "", "P"}, {Camp("ACTIVA1_FL"), Camp("POT_FACTURADA6_FL"), Camp("COST_EXCES_POTENCIA_FL"), Camp("VALIDAT_FL")})
        ' La llista ja mostra la línia desada, i en tornar-la a obrir s'hi veu.
        Dim Fila As DataGridViewRow = Ctl(Of DataGridView)(Sel, "G1").Rows(Array.IndexOf(Linies(Sel), "1/1/1"))
        Assert.Equal("P", Fila.Cells("VALIDAT_FL").Value)
        Dim F2 As F_Consum = ObrirLinia(Sel, "1/1/1")
        Assert.Equal(1234.0, CDbl(Ctl(Of TextBox)(F2, "TXTN_ACTIVA1_FL").Text))
        Assert.Equal("Pendent", Ctl(Of ComboBox)(F2, "CMB_VALIDAT_FL").Text)
        Assert.Empty(Missatges)
    End Sub

    ' "310,75" escrit en una caixa numèrica, amb la cultura amb què l'engega scripts/galrivio.sh, es desa com 310.75.
    <Fact>
    Public Sub Consum_ComaDecimalAmbLaCulturaDelGuioDInici()
        Dim Arrel As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until IO.File.Exists(IO.Path.Combine(Arrel.FullName, "scripts", "galrivio.sh"))
            Arrel = Arrel.Parent
        Loop
        Dim Lang As String = Text.RegularExpressions.Regex.Match(IO.File.ReadAllText(IO.Path.Combine(Arrel.FullName, "scripts", "galrivio.sh")), "LANG=(\w+)").Groups(1).Value
        Dim Abans As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(Lang.Replace("_", "-"))
        Try
            Dim Sel As F_ConsumsSel = Obrir(New F_ConsumsSel)
            Cerca(Sel)
            Dim F As F_Consum = ObrirLinia(Sel, "1/1/1")
            Escriure(F, "TXTN_COST_TOTAL_MENSUAL_FL", "310,75")
            Clicar(F, "B_Sortir")
            Assert.Equal(310.75, Convert.ToDouble(Valor(M_Connexio.BD, "SELECT COST_TOTAL_MENSUAL_FL FROM FACTURALIN WHERE ID_FACTURA_FL = 1 AND ID_FULL_FL = 1 AND LINIA_FL = 1"), Globalization.CultureInfo.InvariantCulture))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Abans
        End Try
    End Sub

    <Fact>
    Public Sub Consum_ConflicteEnVermellSenseDesar()
        Dim Sel As F_ConsumsSel = Obrir(New F_ConsumsSel)
        Cerca(Sel)
        Dim F As F_Consum = ObrirLinia(Sel, "1/1/1")
        Escriure(F, "TXTN_COST_EXCES_POTENCIA_FL", "99")
        ' Un altre usuari canvia la mateixa línia mentre és oberta.
        Dades("UPDATE FACTURALIN SET COST_EXCES_POTENCIA_FL = 7 WHERE ID_FACTURA_FL = 1 AND ID_FULL_FL = 1 AND LINIA_FL = 1")
        Clicar(F, "B_Sortir")
        Assert.False(F.IsDisposed)
        Assert.Equal({M_Forms.MSG(1)}, Missatges)
        Assert.Contains("no s'ha desat", Missatges(0))
        Assert.Equal(Color.Red, Ctl(Of TextBox)(F, "TXTN_COST_EXCES_POTENCIA_FL").BackColor)
        Assert.Equal("7", Camp("COST_EXCES_POTENCIA_FL"))
        ' Carregant-la es veu la del altre usuari, i llavors es tanca.
        Clicar(F, "B_Refrescar")
        Assert.Equal(7.0, CDbl(Ctl(Of TextBox)(F, "TXTN_COST_EXCES_POTENCIA_FL").Text))
        Clicar(F, "B_Sortir")
        Assert.True(F.IsDisposed)
        Assert.Single(Missatges)
    End Sub

    ' Un altre usuari canvia un altre camp: aquest es marca, l'edició es manté i es desa en tornar a tancar.
    <Fact>
    Public Sub Consum_ConflicteMarcaElCampDelAltreIDesaEnTornarATancar()
        Dim Sel As F_ConsumsSel = Obrir(New F_ConsumsSel)
        Cerca(Sel)
        Dim F As F_Consum = ObrirLinia(Sel, "1/1/1")
        Escriure(F, "TXTN_COST_EXCES_POTENCIA_FL", "99")
        Dades("UPDATE FACTURALIN SET ACTIVA1_FL = 7 WHERE ID_FACTURA_FL = 1 AND ID_FULL_FL = 1 AND LINIA_FL = 1")
        Clicar(F, "B_Sortir")
        Assert.False(F.IsDisposed)
        Assert.Equal(Color.Red, Ctl(Of TextBox)(F, "TXTN_ACTIVA1_FL").BackColor)
        Assert.Equal(99.0, CDbl(Ctl(Of TextBox)(F, "TXTN_COST_EXCES_POTENCIA_FL").Text))
        Clicar(F, "B_Sortir")
        Assert.True(F.IsDisposed)
        Assert.Equal("99", Camp("COST_EXCES_POTENCIA_FL"))
        Assert.Single(Missatges)
    End Sub

    ' Un altre usuari esborra la línia mentre s'edita: s'avisa un cop i després es tanca.
    <Fact>
    Public Sub Consum_LiniaEsborradaMentreSEditaEsTancaAlSegonCop()
        Dim Sel As F_ConsumsSel = Obrir(New F_ConsumsSel)
        Cerca(Sel)
        Dim F As F_Consum = ObrirLinia(Sel, "1/1/1")
        Escriure(F, "TXTN_COST_EXCES_POTENCIA_FL", "99")
        Dades("DELETE * FROM FACTURALIN WHERE ID_FACTURA_FL = 1 AND ID_FULL_FL = 1 AND LINIA_FL = 1")
        Clicar(F, "B_Sortir")
        Assert.False(F.IsDisposed)
        Clicar(F, "B_Sortir")
        Assert.True(F.IsDisposed)
        Assert.Single(Missatges)
    End Sub

    <Fact>
    Public Sub Consum_SenseLlicenciaNomesLectura()
        Dim Sel As F_ConsumsSel = Obrir(New F_ConsumsSel, 0)
        Cerca(Sel)
        Dim F As F_Consum = ObrirLinia(Sel, "1/1/1")
        ' Els camps de les pestanyes també queden bloquejats, no només els de dalt.
        Assert.True(Ctl(Of TextBox)(F, "TXT_C_CUPS_FL").ReadOnly)
        Assert.True(Ctl(Of TextBox)(F, "TXTN_ACTIVA1_FL").ReadOnly)
        Assert.True(Ctl(Of TextBox)(F, "TXTN_LECT_HASTA_ACTIVA_P1_FL").ReadOnly)
        Assert.True(Ctl(Of TextBox)(F, "TXTN_COST_EXCES_POTENCIA_FL").ReadOnly)
        Assert.False(Ctl(Of ComboBox)(F, "CMB_VALIDAT_FL").Enabled)
        Assert.False(Ctl(Of CheckBox)(F, "CHK_EN_ALERTA_FL").Enabled)
        Assert.False(Ctl(Of DateTimePicker)(F, "DT_DATA_FACTURA_FL").Enabled)
        Assert.True(Ctl(Of Button)(F, "B_Sortir").Enabled)
        Clicar(F, "B_Sortir")
        Assert.True(F.IsDisposed)
        Assert.Empty(Missatges)
    End Sub

    <Fact>
    Public Sub Consum_LiniaEsborradaEsTancaSenseError()
        Dim Sel As F_ConsumsSel = Obrir(New F_ConsumsSel)
        Cerca(Sel)
        Dades("DELETE * FROM FACTURALIN WHERE ID_FACTURA_FL = 1 AND ID_FULL_FL = 2")
        Dim F As F_Consum = ObrirLinia(Sel, "1/2/1")
        Clicar(F, "B_Sortir")
        Assert.True(F.IsDisposed)
        Assert.Empty(Missatges)
    End Sub

End Class
