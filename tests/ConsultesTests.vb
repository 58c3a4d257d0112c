Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports Mono.Data.Sqlite
Imports ConsultesSQL
Imports MelviTor
Imports Xunit

''' <summary>
''' Les consultes desades (003_ConsultesSQL) com les fa servir l'usuari: Executar Consultes tria la
''' consulta, F_Cri_Dinamic en demana els criteris, la graella en mostra les files; les connexions es
''' defineixen a F_ConnexioSel. Sobre una base nova; els missatges que surtin es tanquen i s'anoten.
''' </summary>
<Collection("BD")>
Public Class ConsultesTests
    Implements IDisposable

    Private ReadOnly Carpeta As String
    Private ReadOnly Missatges As New List(Of String)
    Private WithEvents Vigia As New System.Windows.Forms.Timer With {.Interval = 100}

    Public Sub New()
        Carpeta = ObrirBasesNoves()
        M_Connexio.MyFont = New Font("Microsoft Sans Serif", 8.25!)
        M_Permisos.InicialitzarPermisos()
        M_Permisos.DictPermisos("P_CONSULTES") = "W"
        ' La connexió INTERN de la prova anterior era a una altra base: s'obre de nou.
        M_Consultes.Connexio_Actual = ""
        Inserir("CUPS_REALFICT", "CODI_CU, DESCRIPCIO_CU", "'R', 'Real'", "'F', 'Fictici'")
        Vigia.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Vigia.Stop()
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList
            F.Close()
        Next
    End Sub

    ' Un missatge modal (error, avís) es tanca i se n'anota el text, perquè la prova no s'aturi.
    Private Sub Vigia_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Vigia.Tick
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList
            If F.GetType.Name.Contains("MessageBox") Then
                Dim Camp = F.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Missatges.Add(F.Text & ": " & If(Camp Is Nothing, "", CStr(Camp.GetValue(F))))
                F.Close()
            End If
        Next
    End Sub

    Private Shared Sub Inserir(ByVal Taula As String, ByVal Camps As String, ByVal ParamArray Files() As String)
        For Each Fila As String In Files
            Executar(M_Connexio.BD, "INSERT INTO " & Taula & " (" & Camps & ") VALUES (" & Fila & ")")
        Next
    End Sub

    ' Una consulta desada amb el seu formulari de criteris (una línia per element de Linies).
    Private Shared Sub Consulta(ByVal Text As String, ByVal Connexio As String, ByVal Sufixes As String, ByVal ParamArray Linies() As String)
        Inserir("FORM_CRITERIS", "CODI_FQ, DESC_FQ", "'FQ', 'Criteris'")
        For I As Integer = 0 To Linies.Length - 1
            Inserir("FORM_CRITERIS_LIN", "CODI_FQL, LIN_FQL, NOM_FQL, TEXT_FQL, TIPUS_FQL, CAMP_FQL, VALORS_FQL, TIPUS_VALORS_FQL, VALOR_DEFAULT1_FQL, VALOR_DEFAULT2_FQL, CONSULTA_FQL, CONDICIO_FQL, TIPUS_CALCUL_FQL, CALCUL_FQL, GEN_SQL_CAMP_FQL, TAMBE_HAVING_FQL", "'FQ', " & (I + 1) & ", " & Linies(I))
        Next
        Inserir("CONSULTES_SQL", "CODI_SQL, DESC_SQL, TEXT_SQL, CONNEXIO_SQL, CRITERIS_SQL, SUFIXES_X_SQL, SUFIXES_V_SQL, SUFIXES_HAVING_SQL",
                "'SQ', 'Consulta de prova', '" & Replace(Text, "'", "''") & "', '" & Connexio & "', 'FQ', " & Sufixes)
    End Sub

    ' Línia de text d'un valor: NOM, etiqueta, criteri amb [VALOR1], condició de dependència, també HAVING.
    Private Shared Function LiniaText(ByVal Nom As String, ByVal Camp As String, Optional ByVal Condicio As String = "", Optional ByVal Having As Integer = 0) As String
        Return "'" & Nom & "', '" & Nom & "', 'TEXT', '" & Replace(Camp, "'", "''") & "', 1, 'TEXT', '%', '', '', '" & Condicio & "', '', '', 0, " & Having
    End Function

    Private Shared Sub Clicar(ByVal F As Control, ByVal Boto As String)
        CType(F.Controls(Boto), Button).PerformClick()
        Application.DoEvents()
    End Sub

    ' Obre Executar Consultes, tria la consulta i l'executa; torna el formulari de criteris obert.
    Private Function Executar_Consulta(ByRef Exec As F_ConsultesExecMF) As F_Cri_Dinamic
        Exec = New F_ConsultesExecMF With {.AZ_5333883349634344 = 19620328}
        Exec.Show()
        Application.DoEvents()
        CType(Exec.Controls("CMB_CONSULTA"), ComboBox).SelectedValue = "SQ"
        Clicar(Exec, "B_Executar")
        Return Application.OpenForms.OfType(Of F_Cri_Dinamic).Single
    End Function

    Private Shared Function Files(ByVal Exec As F_ConsultesExecMF) As String()
        Dim DT As DataTable = CType(Exec.Controls("G1"), DataGridView).DataSource
        Return DT.Rows.Cast(Of DataRow).Select(Function(R) CStr(R(0))).ToArray
    End Function

    ' La feina: una consulta a INTERN amb un criteri de cada tipus omplert (text, dates per defecte
    ' calculades, combo, casella, càlcul) mostra només les pòlisses que els compleixen tots.
    <Fact>
    Public Sub ConsultaInterna_AmbCriterisDeCadaTipus_MostraLesFilesQueHiCompleixen()
        Inserir("POLISSES", "C_CUPS_PO, POTENCIA_PO, REVISAR_PO, DATAALTA_PO, CUPS_REALFICT_PO",
                "'ES001', 10, -1, #03-10-2024#, 'R'", "'ES002', 10, -1, #03-10-2024#, 'F'",
                "'ES003', 10, 0, #03-10-2024#, 'R'", "'ES004', 2, -1, #03-10-2024#, 'R'",
                "'ES005', 10, -1, #01-10-2023#, 'R'", "'XX006', 10, -1, #03-10-2024#, 'R'",
                "'ES007', 8, -1, #12-31-2024#, 'R'")
        Consulta("SELECT C_CUPS_PO FROM POLISSES [CRITERIS] ORDER BY C_CUPS_PO", "INTERN", "'', '', ''",
                 LiniaText("CUPS", "C_CUPS_PO LIKE '[VALOR1]'"),
                 "'ALTA', 'Alta', 'DATE', 'DATAALTA_PO', 2, 'DATE', 'CFecha(''2024-01-01'')', 'CFecha(''2024-12-31'')', '', '', '', '', -1, 0",
                 "'TIPUS', 'Tipus', 'COMBO', 'CUPS_REALFICT_PO = ''[VALOR1]''', 1, 'TEXT', '', '', 'SELECT CODI_CU AS CODI, DESCRIPCIO_CU AS DESCRIPCIO FROM CUPS_REALFICT ORDER BY CODI_CU DESC', '', '', '', 0, 0",
                 "'REVISAR', 'Revisar', 'CHECK', 'REVISAR_PO = [VALOR1]', 1, 'NUMBER', '', '', '', '', '', '', 0, 0",
                 "'POT', 'Potència mínima', 'CALCUL', 'POTENCIA_PO >= [CALCUL]', 1, 'NUMBER', '', '', '', '', 'NUMBER', '[VALOR1] / 2', 0, 0")
        Dim Exec As F_ConsultesExecMF = Nothing
        Dim Abans As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("ca-ES")
        Try
            Dim Cri As F_Cri_Dinamic = Executar_Consulta(Exec)

            Cri.Controls("TXT_CUPS_1").Text = "ES%"
            CType(Cri.Controls("CMB_TIPUS_1"), ComboBox).SelectedValue = "R"
            CType(Cri.Controls("CHK_REVISAR_1"), CheckBox).CheckState = CheckState.Checked
            ' El càlcul divideix com Visual Basic: 5 / 2 és 2.5 (no 2), escrit amb punt a l'SQL en la cultura
            ' catalana, i la pòlissa de potència 2 no hi és.
            Cri.Controls("TXT_POT_1").Text = "5"
            Clicar(Cri, "B_ENDAVANT")
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Abans
        End Try

        Assert.Empty(Missatges)
        Assert.Equal({"ES001", "ES007"}, Files(Exec))
        Assert.Contains("DATAALTA_PO BETWEEN #01-01-2024# AND #12-31-2024#", M_Consultes.SQL_Consulta)
        Assert.Contains("POTENCIA_PO >= 2.5", M_Consultes.SQL_Consulta)
    End Sub

    ' La feina: una connexió ODBC es defineix (i es copia) a Connexions i una consulta hi va.
    <Fact>
    Public Sub ConnexioODBC_DefinidaAConnexions_LaConsultaLlegeixLaSevaBase()
        Dim Externa As String = Path.Combine(Carpeta, "externa.db")
        Using C As New SqliteConnection("Data Source=" & Externa & ";Version=3")
            C.Open()
            Using Ordre As New SqliteCommand("CREATE TABLE CLIENTS_EXT (CODI TEXT, NOM TEXT); INSERT INTO CLIENTS_EXT VALUES ('1', 'Anna'), ('2', 'Bernat'), ('3', 'Berta');", C)
                Ordre.ExecuteNonQuery()
            End Using
        End Using

        Dim Con As New F_ConnexioSel With {.AZ_5333883349634344 = 19620328}
        Con.Show()
        Application.DoEvents()
        Clicar(Con, "B_Nou")
        Dim Fila As DataRowView = CType(Con.Controls("G1"), DataGridView).CurrentRow.DataBoundItem
        Fila("DESC_BD") = "Externa"
        Fila("TIPUS_BD") = "ODBC"
        Fila("CONN_BD") = "Driver=SQLite3;Database="
        Fila("RUTA_BD") = Externa
        Clicar(Con, "B_Copiar")
        Con.Close()
        Assert.Equal(2, CInt(Valor(M_Connexio.BD, "SELECT COUNT(*) FROM CONNEXIONS WHERE DESC_BD = 'Externa' AND TIPUS_BD = 'ODBC'")))

        Consulta("SELECT CODI, NOM FROM CLIENTS_EXT [CRITERIS] ORDER BY CODI", CStr(Valor(M_Connexio.BD, "SELECT MIN(CODI_BD) FROM CONNEXIONS WHERE DESC_BD = 'Externa'")), "'', '', ''",
                 LiniaText("NOM", "NOM LIKE '[VALOR1]'"))
        Dim Exec As F_ConsultesExecMF = Nothing
        Dim Cri As F_Cri_Dinamic = Executar_Consulta(Exec)
        Cri.Controls("TXT_NOM_1").Text = "B%"
        Clicar(Cri, "B_ENDAVANT")

        Assert.Empty(Missatges)
        Assert.Equal({"2", "3"}, Files(Exec))
    End Sub

    ' La feina: després d'una consulta a una connexió OLEDB externa, una consulta a INTERN llegeix la base pròpia.
    <Fact>
    Public Sub ConnexioOLEDBExterna_DespresInterna_LlegeixLaBasePropia()
        Dim Externa As String = Path.Combine(Carpeta, "externa.mdb")
        Using C As New SqliteConnection("Data Source=" & Externa & ";Version=3")
            C.Open()
            Using Ordre As New SqliteCommand("CREATE TABLE POLISSES (C_CUPS_PO TEXT); INSERT INTO POLISSES VALUES ('EXT01');", C)
                Ordre.ExecuteNonQuery()
            End Using
        End Using
        Inserir("POLISSES", "C_CUPS_PO", "'ES001'")
        Inserir("CONNEXIONS", "CODI_BD, DESC_BD, TIPUS_BD, CONN_BD, RUTA_BD", "'EXT', 'Externa', 'OLEDB', 'Provider=Microsoft.ACE.OLEDB.12.0;Data Source=', '" & Externa & "'")
        Inserir("CONSULTES_SQL", "CODI_SQL, DESC_SQL, TEXT_SQL, CONNEXIO_SQL", "'SQE', 'Externa', 'SELECT C_CUPS_PO FROM POLISSES', 'EXT'", "'SQI', 'Interna', 'SELECT C_CUPS_PO FROM POLISSES', 'INTERN'")
        Dim Exec As New F_ConsultesExecMF With {.AZ_5333883349634344 = 19620328}
        Exec.Show()
        Application.DoEvents()
        For Each Pas As String() In {({"SQE", "EXT01"}), ({"SQI", "ES001"})}
            CType(Exec.Controls("CMB_CONSULTA"), ComboBox).SelectedValue = Pas(0)
            Clicar(Exec, "B_Executar")
            Assert.Equal({Pas(1)}, Files(Exec))
        Next
        Assert.Empty(Missatges)
    End Sub

    ' Un nom amb apòstrof escrit en un criteri de text (també al seu HAVING) o de càlcul, o passat per un càlcul
    ' de text ('[VALOR1]' posat a [CALCUL]), troba la seva pòlissa.
    <Theory>
    <InlineData("TEXT", "[VALOR1]")>
    <InlineData("CALCUL", "[VALOR1]")>
    <InlineData("TEXT", "[CALCUL]")>
    Public Sub CriteriEscrit_AmbApostrof_TrobaLaFila(ByVal Tipus As String, ByVal Valor As String)
        Inserir("POLISSES", "C_CUPS_PO, NOM_PO", "'ES001', 'O''Brien'", "'ES002', 'Obrador'")
        Consulta("SELECT C_CUPS_PO FROM POLISSES [CRITERIS] GROUP BY C_CUPS_PO, NOM_PO [INSTR_HAVING]", "INTERN", "'', '', ''",
                 "'NOM', 'Nom', '" & Tipus & "', 'NOM_PO LIKE ''" & Valor & "''', 1, 'TEXT', '', '', '', '', 'TEXT', '''[VALOR1]''', 0, 0")
        Executar(M_Connexio.BD, "UPDATE FORM_CRITERIS_LIN SET HAVING_FQL = 'NOM_PO = ''[VALOR1]'''")
        Executar(M_Connexio.BD, "UPDATE CONSULTES_SQL SET SUFIXES_INSTR_HAVING_SQL = 'NOM_PO'")
        Dim Exec As F_ConsultesExecMF = Nothing
        Dim Cri As F_Cri_Dinamic = Executar_Consulta(Exec)
        Cri.Controls("TXT_NOM_1").Text = "O'Brien"
        Clicar(Cri, "B_ENDAVANT")

        Assert.Empty(Missatges)
        Assert.Equal({"ES001"}, Files(Exec))
    End Sub

    ' Connexions: una fila rebutjada en desar-la (codi repetit), corregida després, es desa.
    <Fact>
    Public Sub Connexions_FilaRebutjadaICorregida_EsDesa()
        Inserir("CONNEXIONS", "CODI_BD, DESC_BD", "'A', 'Primera'", "'B', 'Segona'")
        Dim Con As New F_ConnexioSel With {.AZ_5333883349634344 = 19620328}
        Con.Show()
        Application.DoEvents()
        Dim BS As BindingSource = CType(Con.Controls("G1"), DataGridView).DataSource
        BS.Position = 1
        CType(BS.Current, DataRowView)("CODI_BD") = "A"
        BS.EndEdit()
        BS.Position = 0
        Application.DoEvents()
        Assert.Single(Missatges)
        BS.Position = 1
        CType(BS.Current, DataRowView)("CODI_BD") = "C"
        CType(BS.Current, DataRowView)("DESC_BD") = "Tercera"
        BS.EndEdit()
        BS.Position = 0
        Application.DoEvents()
        Assert.Equal("A Primera|C Tercera", CStr(Valor(M_Connexio.BD, "SELECT MIN(CODI_BD & ' ' & DESC_BD) & '|' & MAX(CODI_BD & ' ' & DESC_BD) FROM CONNEXIONS WHERE CODI_BD <> 'INTERN'")))
    End Sub

    ' El primer criteri comença amb WHERE, o amb AND si el text ja en té un després de l'últim FROM.
    <Theory>
    <InlineData("SELECT C_CUPS_PO FROM POLISSES [CRITERIS] ORDER BY C_CUPS_PO", " WHERE ")>
    <InlineData("SELECT C_CUPS_PO FROM POLISSES WHERE POTENCIA_PO > 0 [CRITERIS] ORDER BY C_CUPS_PO", " AND ")>
    Public Sub PrimerCriteri_WhereOAndSegonsLaConsulta(ByVal Text As String, ByVal Enllac As String)
        Inserir("POLISSES", "C_CUPS_PO, POTENCIA_PO", "'ES001', 5", "'XX002', 5")
        Consulta(Text, "INTERN", "'', '', ''", LiniaText("CUPS", "C_CUPS_PO LIKE '[VALOR1]'"))
        Dim Exec As F_ConsultesExecMF = Nothing
        Dim Cri As F_Cri_Dinamic = Executar_Consulta(Exec)
        Cri.Controls("TXT_CUPS_1").Text = "ES%"
        Clicar(Cri, "B_ENDAVANT")

        Assert.Empty(Missatges)
        Assert.Equal(Enllac & "C_CUPS_PO LIKE 'ES%'" & vbCrLf, Exec.SQL_CRITERIS)
        Assert.Equal({"ES001"}, Files(Exec))
    End Sub

    ' Una línia amb condició només hi entra si els criteris d'abans la contenen; si no hi entra, la
    ' línia següent encara obre el WHERE.
    <Theory>
    <InlineData(CheckState.Checked, " WHERE REVISAR_PO = -1" & vbCrLf & " AND NOM_PO LIKE 'A%'" & vbCrLf & " AND C_CUPS_PO LIKE 'ES%'" & vbCrLf)>
    <InlineData(CheckState.Indeterminate, " WHERE C_CUPS_PO LIKE 'ES%'" & vbCrLf)>
    Public Sub LiniaDependent_NomesAmbLaSevaCondicio(ByVal Revisar As CheckState, ByVal Esperat As String)
        Inserir("POLISSES", "C_CUPS_PO, NOM_PO, REVISAR_PO", "'ES001', 'Anna', -1", "'XX002', 'Anna', -1")
        Consulta("SELECT C_CUPS_PO FROM POLISSES [CRITERIS] ORDER BY C_CUPS_PO", "INTERN", "'', '', ''",
                 "'REVISAR', 'Revisar', 'CHECK', 'REVISAR_PO = [VALOR1]', 1, 'NUMBER', '', '', '', '', '', '', 0, 0",
                 LiniaText("NOM", "NOM_PO LIKE '[VALOR1]'", "REVISAR_PO"),
                 LiniaText("CUPS", "C_CUPS_PO LIKE '[VALOR1]'"))
        Dim Exec As F_ConsultesExecMF = Nothing
        Dim Cri As F_Cri_Dinamic = Executar_Consulta(Exec)
        CType(Cri.Controls("CHK_REVISAR_1"), CheckBox).CheckState = Revisar
        Cri.Controls("TXT_NOM_1").Text = "A%"
        Cri.Controls("TXT_CUPS_1").Text = "ES%"
        Clicar(Cri, "B_ENDAVANT")

        Assert.Empty(Missatges)
        Assert.Equal(Esperat, Exec.SQL_CRITERIS)
        Assert.Equal({"ES001"}, Files(Exec))
    End Sub

    ' Els sufixos de la consulta reparteixen el criteri: a X si no hi surt cap sufix X, a V i a HAVING
    ' si hi surt un sufix seu; encara que n'hi surtin dos, cada part comença amb WHERE / HAVING.
    <Fact>
    Public Sub Sufixos_RepartimentEntreXVIHaving()
        Inserir("POLISSES", "C_CUPS_PO, TARIFA_PO, POTENCIA_PO", "'ES001', '2.0TD', 5", "'ES002', '2.0TD', 3", "'ES003', '3.0TD', 7")
        Consulta("SELECT TARIFA_PO, SUM(POTENCIA_PO) AS POT FROM POLISSES [CRITERIS] GROUP BY TARIFA_PO [HAVING]", "INTERN", "'_FL', 'TARIFA,_PO', 'TARIFA, _PO'",
                 LiniaText("TARIFA", "TARIFA_PO LIKE '[VALOR1]'", "", -1))
        Dim Exec As F_ConsultesExecMF = Nothing
        Dim Cri As F_Cri_Dinamic = Executar_Consulta(Exec)
        Cri.Controls("TXT_TARIFA_1").Text = "2%"
        Clicar(Cri, "B_ENDAVANT")

        Assert.Empty(Missatges)
        Assert.Equal(" WHERE TARIFA_PO LIKE '2%'", Exec.SQL_CRITERIS_X)
        Assert.Equal(" WHERE TARIFA_PO LIKE '2%'", Exec.SQL_CRITERIS_V)
        Assert.Equal(" HAVING TARIFA_PO LIKE '2%'", Exec.SQL_HAVING)
        Assert.Equal({"2.0TD"}, Files(Exec))
    End Sub

    ' El criteri fix del formulari va sempre al WHERE, i sense sufixos no va ni a X ni a V.
    <Fact>
    Public Sub CriteriFix_SempreAlWhere_SenseSufixosEnlloc()
        Inserir("POLISSES", "C_CUPS_PO, POTENCIA_PO", "'ES001', 5", "'ES002', 0")
        Consulta("SELECT C_CUPS_PO FROM POLISSES [CRITERIS] ORDER BY C_CUPS_PO", "INTERN", "'', '', ''",
                 LiniaText("CUPS", "C_CUPS_PO LIKE '[VALOR1]'"))
        Executar(M_Connexio.BD, "UPDATE FORM_CRITERIS SET CRITERI_FQ = 'POTENCIA_PO > 0' WHERE CODI_FQ = 'FQ'")
        Dim Exec As F_ConsultesExecMF = Nothing
        Dim Cri As F_Cri_Dinamic = Executar_Consulta(Exec)
        Clicar(Cri, "B_ENDAVANT")

        Assert.Empty(Missatges)
        Assert.Equal(" WHERE POTENCIA_PO > 0" & vbCrLf, Exec.SQL_CRITERIS)
        Assert.Equal("", Exec.SQL_CRITERIS_X & Exec.SQL_CRITERIS_V)
        Assert.Equal({"ES001"}, Files(Exec))
    End Sub

    ' Un {expressió} del criteri s'avalua amb les funcions de FuncionsEvaluador abans d'executar-lo.
    <Fact>
    Public Sub Expressio_EntreClaus_AvaluadaAlCriteri()
        Dim Recent As Date = Date.Today.AddDays(-10), Antiga As Date = Date.Today.AddDays(-60)
        Inserir("POLISSES", "C_CUPS_PO, DATAALTA_PO", "'ES001', " & M_Comuns.DataSQL(Recent), "'ES002', " & M_Comuns.DataSQL(Antiga))
        Consulta("SELECT C_CUPS_PO FROM POLISSES [CRITERIS] ORDER BY C_CUPS_PO", "INTERN", "'', '', ''",
                 LiniaText("CUPS", "C_CUPS_PO LIKE '[VALOR1]' AND DATAALTA_PO >= {DataSQL(DateAdd('m',-1,Today))}"))
        Dim Exec As F_ConsultesExecMF = Nothing
        Dim Cri As F_Cri_Dinamic = Executar_Consulta(Exec)
        Cri.Controls("TXT_CUPS_1").Text = "ES%"
        Clicar(Cri, "B_ENDAVANT")

        Assert.Empty(Missatges)
        Assert.Equal(" WHERE C_CUPS_PO LIKE 'ES%' AND DATAALTA_PO >= " & M_Comuns.DataSQL(Date.Today.AddMonths(-1)) & vbCrLf, Exec.SQL_CRITERIS)
        Assert.Equal({"ES001"}, Files(Exec))
    End Sub

End Class
