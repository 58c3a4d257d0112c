Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports ConsultesSQL
Imports MelviTor
Imports WeifenLuo.WinFormsUI.Docking
Imports Xunit

''' <summary>
''' El manteniment de les consultes desades (003_ConsultesSQL): formularis de criteris amb les seves
''' línies, consultes i agrupacions, fets a les seves formes com l'usuari i executats des d'Executar
''' Consultes. Acoblades a una finestra principal com les obre el menú, sobre una base nova; els
''' missatges es responen amb Resposta i se n'anota el text.
''' </summary>
<Collection("BD")>
Public Class ConsultesMTests
    Implements IDisposable

    Private ReadOnly Missatges As New List(Of String)
    Private Resposta As DialogResult = DialogResult.Yes
    Private WithEvents Vigia As New Timer With {.Interval = 100}
    Private Shared Host As Form, DP As DockPanel

    Public Sub New()
        ObrirBasesNoves()
        M_Connexio.MyFont = New Font("Microsoft Sans Serif", 8.25!)
        M_Permisos.InicialitzarPermisos()
        M_Permisos.DictPermisos("P_CONSULTES") = "W"
        ' La connexió INTERN de la prova anterior era a una altra base: s'obre de nou.
        M_Consultes.Connexio_Actual = ""
        Host = New Form With {.IsMdiContainer = True, .Size = New Size(1200, 800)}
        DP = New DockPanel With {.Dock = DockStyle.Fill, .Theme = New DockTheme.PlainTheme, .DocumentStyle = DocumentStyle.DockingMdi}
        Host.Controls.Add(DP)
        Host.Show()
        Vigia.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Vigia.Stop()
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList
            F.Close()
        Next
        Host.Close()
        Host.Dispose()
    End Sub

    Private Sub Vigia_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Vigia.Tick
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList
            If F.GetType.Name.Contains("MessageBox") Then
                Dim Camp = F.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Missatges.Add(F.Text & ": " & If(Camp Is Nothing, "", CStr(Camp.GetValue(F))))
                F.DialogResult = Resposta
            End If
        Next
    End Sub

#Region "Ajudes"
    Private Shared Function Obrir(Of T As Form)(ByVal F As T, Optional ByVal Llicencia As Long = 19620328) As T
        F.GetType.GetField("AZ_5333883349634344").SetValue(F, Llicencia)
        F.GetType.GetField("MyCaller").SetValue(F, Host)
        CType(CObj(F), DockContent).Show(DP)
        F.MdiParent = Host
        Application.DoEvents()
        Return F
    End Function

    Private Shared Function Ctl(Of T As Control)(ByVal F As Control, ByVal Nom As String) As T
        Return DirectCast(F.Controls.Find(Nom, True)(0), T)
    End Function

    Private Shared Sub Clicar(ByVal F As Control, ByVal Boto As String)
        Ctl(Of Button)(F, Boto).PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Function Fila(ByVal F As Control, ByVal Graella As String) As DataRowView
        Return CType(CType(Ctl(Of DataGridView)(F, Graella).DataSource, BindingSource).Current, DataRowView)
    End Function

    ' Una línia nova (botó + Línia) amb els valors donats (camp, valor, camp, valor...).
    Private Shared Sub Linia(ByVal F As Control, ByVal ParamArray Valors() As Object)
        Clicar(F, "B_NouLin")
        Dim Nova As DataRowView = Fila(F, "G2")
        For I As Integer = 0 To Valors.Length - 1 Step 2
            Nova(CStr(Valors(I))) = Valors(I + 1)
        Next
    End Sub

    Private Shared Function Files(ByVal F As Control, Optional ByVal Graella As String = "G1") As String()
        Return Ctl(Of DataGridView)(F, Graella).Rows.Cast(Of DataGridViewRow).Where(Function(R) Not R.IsNewRow).Select(Function(R) Convert.ToString(R.Cells(0).Value)).ToArray
    End Function

    Private Shared Function Llegir(ByVal Sql As String) As String
        Return Convert.ToString(Valor(M_Connexio.BD, Sql))
    End Function

    Private Shared Sub Dades(ByVal ParamArray Sqls() As String)
        For Each Sql As String In Sqls
            Executar(M_Connexio.BD, Sql)
        Next
    End Sub

    ' Un formulari de criteris FQ d'una línia de text sobre el nom de la pòlissa.
    Private Shared Sub CriterisNom()
        Dades("INSERT INTO FORM_CRITERIS (CODI_FQ, DESC_FQ) VALUES ('FQ', 'Per nom')",
              "INSERT INTO FORM_CRITERIS_LIN (CODI_FQL, LIN_FQL, NOM_FQL, TEXT_FQL, TIPUS_FQL, CAMP_FQL, VALORS_FQL, TIPUS_VALORS_FQL, VALOR_DEFAULT1_FQL) VALUES ('FQ', 1, 'NOM', 'Nom', 'TEXT', 'NOM_PO LIKE ''[VALOR1]''', 1, 'TEXT', '%')",
              "INSERT INTO POLISSES (C_CUPS_PO, NOM_PO) VALUES ('ES001', 'Anna')", "INSERT INTO POLISSES (C_CUPS_PO, NOM_PO) VALUES ('ES002', 'Bernat')",
              "INSERT INTO POLISSES (C_CUPS_PO, NOM_PO) VALUES ('FR003', 'Berta')")
    End Sub

    ' Executa des d'Executar Consultes la consulta o l'agrupació Codi amb el nom donat als criteris.
    Private Shared Function Executar_Amb_Nom(ByVal Combo As String, ByVal Boto As String, ByVal Codi As String, ByVal Nom As String) As F_ConsultesExecMF
        Dim Exec As F_ConsultesExecMF = Obrir(New F_ConsultesExecMF)
        Ctl(Of ComboBox)(Exec, Combo).SelectedValue = Codi
        Clicar(Exec, Boto)
        Dim Cri As F_Cri_Dinamic = Application.OpenForms.OfType(Of F_Cri_Dinamic).Single
        Cri.Controls("TXT_NOM_1").Text = Nom
        Clicar(Cri, "B_ENDAVANT")
        Return Exec
    End Function
#End Region

    ' La feina de Criteris: un formulari nou (codi de Nou_Codi) amb dues línies es desa; Provar obre
    ' F_Cri_Dinamic amb les línies i els seus valors per defecte, i el botó SQL en mostra el criteri;
    ' Eliminar s'emporta el formulari i les línies.
    <Fact>
    Public Sub Criteris_FormulariAmbDuesLinies_DesatProvatIEsborrat()
        Dim F As F_CriterisMF = Obrir(New F_CriterisMF)
        Clicar(F, "B_Nou")
        Dim Codi As String = "1".PadLeft(50, "0"c)
        Assert.Equal(Codi, Fila(F, "G1")("CODI_FQ"))
        Fila(F, "G1")("DESC_FQ") = "Pòlisses"
        Linia(F, "NOM_FQL", "CUPS", "TEXT_FQL", "CUPS", "TIPUS_FQL", "TEXT", "CAMP_FQL", "C_CUPS_PO LIKE '[VALOR1]'",
              "VALORS_FQL", 1, "TIPUS_VALORS_FQL", "TEXT", "VALOR_DEFAULT1_FQL", "ES%")
        Linia(F, "NOM_FQL", "REVISAR", "TEXT_FQL", "Per revisar", "TIPUS_FQL", "CHECK", "CAMP_FQL", "REVISAR_PO = [VALOR1]",
              "VALORS_FQL", 1, "TIPUS_VALORS_FQL", "NUMBER", "VALOR_DEFAULT1_FQL", "-1")

        Clicar(F, "B_Provar")
        Dim Cri As F_Cri_Dinamic = Application.OpenForms.OfType(Of F_Cri_Dinamic).Single
        Assert.False(F.Enabled)
        Assert.Equal("ES%", Cri.Controls("TXT_CUPS_1").Text)
        Assert.Equal(CheckState.Checked, CType(Cri.Controls("CHK_REVISAR_1"), CheckBox).CheckState)
        Clicar(Cri, "B_SQL")
        Assert.Equal({"GalriVio:  WHERE C_CUPS_PO LIKE 'ES%'" & vbCrLf & " AND REVISAR_PO = -1" & vbCrLf}, Missatges)
        Clicar(Cri, "B_ENDAVANT")
        Assert.True(F.Enabled)
        Assert.Single(Missatges)

        Assert.Equal("Pòlisses", Llegir("SELECT DESC_FQ FROM FORM_CRITERIS WHERE CODI_FQ = '" & Codi & "'"))
        Assert.Equal("1 CUPS TEXT|2 REVISAR CHECK", Llegir("SELECT MIN(LIN_FQL & ' ' & NOM_FQL & ' ' & TIPUS_FQL) & '|' & MAX(LIN_FQL & ' ' & NOM_FQL & ' ' & TIPUS_FQL) FROM FORM_CRITERIS_LIN WHERE CODI_FQL = '" & Codi & "'"))

        Clicar(F, "B_Esborrar")
        Assert.Equal("0", Llegir("SELECT COUNT(*) FROM FORM_CRITERIS"))
        Assert.Equal("0", Llegir("SELECT COUNT(*) FROM FORM_CRITERIS_LIN"))
        Assert.Empty(Files(F, "G2"))
    End Sub

    ' Nou desa abans la línia que s'escrivia, a Criteris i a Agrupacions.
    <Fact>
    Public Sub Nou_DesaLaLiniaQueEsEscrivia()
        Dim F As F_CriterisMF = Obrir(New F_CriterisMF)
        Clicar(F, "B_Nou")
        Linia(F, "NOM_FQL", "POT", "TEXT_FQL", "Potència", "TIPUS_FQL", "CALCUL", "CAMP_FQL", "POTENCIA_PO >= [CALCUL]",
              "VALORS_FQL", 1, "TIPUS_VALORS_FQL", "NUMBER", "TIPUS_CALCUL_FQL", "NUMBER", "CALCUL_FQL", "[VALOR1] / 1000")
        Clicar(F, "B_Nou")
        Assert.Equal("POT CALCUL [VALOR1] / 1000", Llegir("SELECT NOM_FQL & ' ' & TIPUS_FQL & ' ' & CALCUL_FQL FROM FORM_CRITERIS_LIN"))

        Dades("INSERT INTO CONSULTES_SQL (CODI_SQL, DESC_SQL) VALUES ('Q1', 'Codis')")
        Dim A As F_AgrupacionsMF = Obrir(New F_AgrupacionsMF)
        Clicar(A, "B_Nou")
        Clicar(A, "B_NouLin")
        Ctl(Of ComboBox)(A, "CMB_CONSULTA").SelectedValue = "Q1"
        Clicar(A, "B_Nou")
        Assert.Equal("Q1", Llegir("SELECT CODI_SQL_ALIN FROM AGRUPALIN"))
        Assert.Empty(Missatges)
    End Sub

    ' La feina de Consultes: una consulta nova amb text, connexió i formulari de criteris triats a la
    ' forma es desa i s'executa amb els criteris; Carregar, el filtre i Eliminar sobre la llista.
    <Fact>
    Public Sub Consultes_NovaAmbTextConnexioICriteris_DesadaIExecutada()
        CriterisNom()
        Dim F As F_ConsultesSqlMF = Obrir(New F_ConsultesSqlMF)
        Clicar(F, "B_Nou")
        Dim Codi As String = "1".PadLeft(50, "0"c)
        Fila(F, "G1")("DESC_SQL") = "Pòlisses per nom"
        Ctl(Of TextBox)(F, "TXT_TEXT_SQL").Text = "SELECT C_CUPS_PO FROM POLISSES [CRITERIS] ORDER BY C_CUPS_PO"
        Ctl(Of ComboBox)(F, "CMB_CONNEXIO").SelectedValue = "INTERN"
        Ctl(Of ComboBox)(F, "CMB_CRITERIS").SelectedValue = "FQ"

        Dades("INSERT INTO CONSULTES_SQL (CODI_SQL, DESC_SQL) VALUES ('Z', 'Altres')")
        Clicar(F, "B_Refrescar")
        Assert.Equal({Codi, "Z"}, Files(F))
        Assert.Equal("SELECT C_CUPS_PO FROM POLISSES [CRITERIS] ORDER BY C_CUPS_PO|INTERN|FQ",
                     Llegir("SELECT TEXT_SQL & '|' & CONNEXIO_SQL & '|' & CRITERIS_SQL FROM CONSULTES_SQL WHERE CODI_SQL = '" & Codi & "'"))
        Ctl(Of DataGridView)(F, "G1").CurrentCell = Ctl(Of DataGridView)(F, "G1").Rows(0).Cells(0)
        Assert.Equal("FQ", Ctl(Of ComboBox)(F, "CMB_CRITERIS").SelectedValue)

        Dim Filtre As ComboBox = Ctl(Of ComboBox)(F, "CMB_Filtre")
        Filtre.SelectedIndex = Filtre.FindString("And")
        GetType(ComboBox).GetMethod("OnDropDownClosed", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Filtre, {EventArgs.Empty})
        Ctl(Of TextBox)(F, "Filter_DESC_SQL").Text = "nom"
        Application.DoEvents()
        Assert.Equal({Codi}, Files(F))

        Dim Exec As F_ConsultesExecMF = Executar_Amb_Nom("CMB_CONSULTA", "B_Executar", Codi, "B%")
        Assert.Equal({"ES002", "FR003"}, Files(Exec))

        Clicar(F, "B_Esborrar")
        Assert.Equal("Z", Llegir("SELECT CODI_SQL FROM CONSULTES_SQL"))
        Assert.Empty(Missatges.Where(Function(M) Not M.EndsWith(" ?")))
    End Sub

    ' La feina d'Agrupacions: una agrupació nova amb el seu formulari de criteris i dues consultes es
    ' desa; executada des d'Executar Consultes, demana els criteris un cop i mostra les files de les
    ' dues consultes, per ordre.
    <Fact>
    Public Sub Agrupacions_DuesConsultes_EsDesaIEsExecutaAmbElsCriteris()
        CriterisNom()
        Dades("INSERT INTO CONSULTES_SQL (CODI_SQL, DESC_SQL, TEXT_SQL, CONNEXIO_SQL) VALUES ('Q1', 'Codis', 'SELECT C_CUPS_PO AS VALOR FROM POLISSES [CRITERIS] ORDER BY C_CUPS_PO', 'INTERN')",
              "INSERT INTO CONSULTES_SQL (CODI_SQL, DESC_SQL, TEXT_SQL, CONNEXIO_SQL) VALUES ('Q2', 'Noms', 'SELECT NOM_PO AS VALOR FROM POLISSES [CRITERIS] ORDER BY NOM_PO', 'INTERN')")
        Dim F As F_AgrupacionsMF = Obrir(New F_AgrupacionsMF)
        Clicar(F, "B_Nou")
        Dim Codi As String = "1".PadLeft(50, "0"c)
        Fila(F, "G1")("DESC_ACAP") = "Codis i noms"
        Ctl(Of ComboBox)(F, "CMB_CRITERIS").SelectedValue = "FQ"
        For Each Consulta As String In {"Q1", "Q2"}
            Clicar(F, "B_NouLin")
            Ctl(Of ComboBox)(F, "CMB_CONSULTA").SelectedValue = Consulta
        Next
        Assert.Equal("Per nom", Ctl(Of DataGridView)(F, "G1").Rows(0).Cells("CRITERIS_ACAP").FormattedValue)
        Assert.Equal({"Codis", "Noms"}, Ctl(Of DataGridView)(F, "G2").Rows.Cast(Of DataGridViewRow).Select(Function(R) CStr(R.Cells("CODI_SQL_ALIN").FormattedValue)).ToArray)
        F.Close()
        Assert.Equal("Codis i noms|FQ|1 Q1|2 Q2", Llegir("SELECT DESC_ACAP & '|' & CRITERIS_ACAP & '|' & (SELECT MIN(LIN_ALIN & ' ' & CODI_SQL_ALIN) & '|' & MAX(LIN_ALIN & ' ' & CODI_SQL_ALIN) FROM AGRUPALIN WHERE CODI_ALIN = CODI_ACAP) FROM AGRUPACAP"))

        Dim Exec As F_ConsultesExecMF = Executar_Amb_Nom("CMB_AGRUPACIO", "B_ExecutarAgrup", Codi, "B%")
        Assert.Empty(Missatges)
        Assert.Equal({"ES002", "FR003", "Bernat", "Berta"}, Files(Exec))
        Assert.Contains("FROM POLISSES  WHERE NOM_PO LIKE 'B%'" & vbCrLf & " ORDER BY NOM_PO", M_Consultes.SQL_Consulta)
    End Sub

    ' Sense la llicència, o amb P_CONSULTES R, les tres formes només deixen mirar.
    <Theory>
    <InlineData(GetType(F_ConsultesSqlMF), 0L, "W")>
    <InlineData(GetType(F_CriterisMF), 19620328L, "R")>
    <InlineData(GetType(F_AgrupacionsMF), 0L, "W")>
    Public Sub Permisos_SenseLlicenciaOLectura_NomesLectura(ByVal Tipus As Type, ByVal Llicencia As Long, ByVal Permis As String)
        M_Permisos.DictPermisos("P_CONSULTES") = Permis
        Dim F As Form = Obrir(CType(Activator.CreateInstance(Tipus), Form), Llicencia)
        Assert.False(Ctl(Of Button)(F, "B_Nou").Enabled)
        Assert.False(Ctl(Of Button)(F, "B_Esborrar").Enabled)
        Assert.True(Ctl(Of DataGridView)(F, "G1").ReadOnly)
        For Each G As DataGridView In F.Controls.OfType(Of DataGridView).Where(Function(X) X.Name = "G2")
            Assert.True(G.ReadOnly)
            Assert.False(G.AllowUserToAddRows)
        Next
    End Sub

End Class
