Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports MelviTor
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel
Imports WeifenLuo.WinFormsUI.Docking
Imports Xunit

''' <summary>
''' The inbox import of GalriVio (M_Importar) run from the configuration window F_PConfigMFS, with
''' workbooks written here through NPOI, and the route sheet of Catalegs.F_RutesM read back the same
''' way, on a fresh database.
''' </summary>
<Collection("BD")>
Public Class ImportarTests
    Implements IDisposable

    ' La finestra principal tal com la veuen les formes: MDI amb DockPanel; guarda la línia d'estat.

    Private ReadOnly Host As New Principal
    Private ReadOnly Carpeta As String
    Private Const AZ As Long = 19620328
    Private Shared ReadOnly LlicenciaDelPrograma As FieldInfo = GetType(GalriVio.F_PConfigMFS).Assembly.GetType("GalriVio.M_Principal").GetField("AZ_5333883349634344")

    Public Sub New()
        Carpeta = ObrirBasesNoves()
        M_Permisos.InicialitzarPermisos()
        For Each Clau As String In M_Permisos.DictPermisos.Keys.ToList
            M_Permisos.DictPermisos(Clau) = "W"
        Next
        Host.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        LlicenciaDelPrograma.SetValue(Nothing, 0L)
        Host.Close()
        Host.Dispose()
    End Sub

#Region "Ajudes"
    ' F_PConfigMFS llegeix el valor del programa (M_Principal); les altres formes, el seu camp.
    Private Function Obrir(Of T As DockContent)(ByVal F As T, Optional ByVal Llicencia As Long = AZ) As T
        If TypeOf F Is GalriVio.F_PConfigMFS Then LlicenciaDelPrograma.SetValue(Nothing, Llicencia) Else F.GetType.GetField("AZ_5333883349634344").SetValue(F, Llicencia)
        F.GetType.GetField("MyCaller").SetValue(F, Host)
        F.Show(Host.DPanel)
        F.MdiParent = Host
        Application.DoEvents()
        Return F
    End Function

    Private Shared Sub Clicar(ByVal F As Control, ByVal Boto As String)
        DirectCast(F.Controls(Boto), Button).PerformClick()
        Application.DoEvents()
    End Sub

    ' La carpeta de cada clau (IN, LOGS, ERROR, HIST) dins la carpeta de la prova.
    Private Function Ruta(ByVal Nom As String) As String
        Return Path.Combine(Carpeta, Nom)
    End Function

    ' Obre la configuració, hi escriu les quatre carpetes (fetes ara) i desa.
    Private Function Configurar() As GalriVio.F_PConfigMFS
        Dim F As GalriVio.F_PConfigMFS = Obrir(New GalriVio.F_PConfigMFS)
        For Each Nom As String In {"IN", "LOGS", "ERROR", "HIST"}
            Directory.CreateDirectory(Ruta(Nom))
            F.Controls("T_RUTA_FACTURES_" & Nom).Text = Ruta(Nom)
        Next
        Clicar(F, "B_Guardar")
        Return F
    End Function

    ' Els noms (en majúscules) dels arxius d'una carpeta, ordenats.
    Private Function Arxius(ByVal Nom As String) As String()
        Return Directory.GetFiles(Ruta(Nom)).Select(Function(A) Path.GetFileName(A).ToUpper).OrderBy(Function(A) A).ToArray
    End Function

    Private Function TextLog() As String
        Return String.Join(vbLf, Directory.GetFiles(Ruta("LOGS")).Select(Function(A) File.ReadAllText(A)))
    End Function

    ' La primera fila d'una consulta, cada valor com a text.
    Private Shared Function Fila(ByVal Sql As String) As String()
        Dim Ordre As OleDb.OleDbCommand = M_Connexio.BD.CreateCommand
        Ordre.CommandText = Sql
        Dim R As OleDb.OleDbDataReader = Ordre.ExecuteReader
        R.Read()
        Fila = Enumerable.Range(0, R.FieldCount).Select(Function(I) Convert.ToString(R(I), Globalization.CultureInfo.InvariantCulture)).ToArray
        R.Close()
    End Function

    Private Shared Sub Dades(ByVal ParamArray Sqls() As String)
        For Each Sql As String In Sqls
            Executar(M_Connexio.BD, Sql)
        Next
    End Sub

    ' Les capçaleres obligatòries que el programa mateix demana (CadenaCampsObligatoris...).
    Private Shared Function Capcaleres(ByVal Funcio As String) As List(Of String)
        Dim Plantilla As String = GetType(GalriVio.F_PConfigMFS).Assembly.GetType("GalriVio.M_Importar") _
            .GetMethod(Funcio, BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing).ToString
        Return Regex.Matches(Plantilla, "\[(.*?)\]").Cast(Of Match).Select(Function(M) M.Groups(1).Value).Distinct.ToList
    End Function

    ' Escriu un .xlsx amb NPOI: per cada full, el nom i les files (Nothing deixa la cel·la buida;
    ' una data es desa com a data d'Excel).
    Private Sub Llibre(ByVal Nom As String, ByVal ParamArray Fulls() As (Nom As String, Files As Object()()))
        Dim L As New XSSFWorkbook
        Dim EstilData As ICellStyle = L.CreateCellStyle
        EstilData.DataFormat = 14
        For Each Fl In Fulls
            Dim S As ISheet = L.CreateSheet(Fl.Nom)
            For F As Integer = 0 To Fl.Files.Length - 1
                If Fl.Files(F) Is Nothing Then Continue For
                Dim R As IRow = S.CreateRow(F)
                For C As Integer = 0 To Fl.Files(F).Length - 1
                    Dim V As Object = Fl.Files(F)(C)
                    If V Is Nothing Then Continue For
                    Dim Cel As ICell = R.CreateCell(C)
                    If TypeOf V Is String Then
                        Cel.SetCellValue(CStr(V))
                    ElseIf TypeOf V Is Date Then
                        Cel.SetCellValue(CDate(V)) : Cel.CellStyle = EstilData
                    Else
                        Cel.SetCellValue(CDbl(V))
                    End If
                Next
            Next
        Next
        Using Fitxer As New FileStream(Path.Combine(Ruta("IN"), Nom), FileMode.Create)
            L.Write(Fitxer)
        End Using
    End Sub

    ' Un full amb la capçalera (fila 1, o 3 a les lectures) i una fila per diccionari; les
    ' capçaleres sense valor valen 0.
    Private Shared Function Full(ByVal Nom As String, ByVal Capcalera As List(Of String), ByVal FilaCapcalera As Integer,
                                 ByVal ParamArray Files() As Dictionary(Of String, Object)) As (String, Object()())
        Dim Totes As New List(Of Object())
        For I As Integer = 1 To FilaCapcalera - 1
            Totes.Add(If(I = 1, New Object() {"RUTA:", "R01"}, Nothing))
        Next
        Totes.Add(Capcalera.Cast(Of Object).ToArray)
        For Each Valors In Files
            Totes.Add(Capcalera.Select(Function(C) If(Valors.ContainsKey(C), Valors(C), CObj(0))).ToArray)
        Next
        Return (Nom, Totes.ToArray)
    End Function

    ' Una factura BT: el full FA05 (districte 05) amb una línia per estat (la S sense adreça).
    Private Function FacturaBT(ByVal Capcalera As List(Of String)) As (String, Object()())
        Dim Linia = Function(Estat As String, Data As Date) New Dictionary(Of String, Object) From {
            {"EMP", "E1"}, {"CONTR", "C1"}, {"CUPS EXT", "ES0001"}, {"DIREC", If(Estat = "N", "Carrer Major 1", Nothing)}, {"POT.CON1", 10}, {"POT.CON2", 15},
            {"POT.CON3", 12}, {"L. DES. P. A. 1/ PUNTA", 100}, {"L. HAS. P. A. 1/ PUNTA", 400}, {"ACT.TOT", 1000}, {"IMP.FINAL", 150},
            {"FFACTURA", Data}, {"F.DES", "20240101"}, {"F.HAS", "20240131"}, {"TARIFA ATR", "2.0TD"}, {"EST", Estat}}
        Return Full("FA05", Capcalera, 1, Linia("N", #2/5/2024#), Linia("S", #3/5/2024#))
    End Function

    Private Shared ReadOnly CapBT As List(Of String) = (New List(Of String) From {"EMP"}).Concat(Capcaleres("CadenaCampsObligatoris")).ToList
#End Region

    ' Factura BT, factura MT i lectures deixades a la bústia: cada llibre a les seves taules i a
    ' l'històric, la pòlissa al dia, l'alerta N-S-Y resolta, les lectures amb el consum des de
    ' l'anterior; un segon cop el mateix full se salta.
    <Fact>
    Public Sub Importar_FacturesILecturesAlHistoric()
        Dades("INSERT INTO LECTURACUPSLIN (ID_LECTURACUPS_LL, ID_FULL_LL, LINIA_LL, C_CUPS_LL, DATA_LECTURA_LL, LECT_ACTIVA_P1_LL, LECT_REACTIVA_P1_LL) VALUES (99, 1, 4, 'ES0001', #12-31-2023#, 100, 50)")
        Dim F As GalriVio.F_PConfigMFS = Configurar()
        Llibre("factura_bt.xlsx", FacturaBT(CapBT))
        Dim CapMT As List(Of String) = (New List(Of String) From {"SECTOR"}).Concat(Capcaleres("CadenaCampsObligatoris_MT")).ToList
        Llibre("factura_mt.xlsx", Full("MT1", CapMT, 1, New Dictionary(Of String, Object) From {
            {"SECTOR", "S1"}, {"CUPSREE", "ES0002"}, {"TARIFA", "6.1TD"}, {"POTENCIA_CONTRATADA1", 50}, {"POTENCIA_CONTRATADA6", 450},
            {"CONSUMO_ACTIVA_TOT", 10000}, {"IFACTURA", 1200}, {"FFACTURA", #2/10/2024#}, {"FFACTDES", #1/1/2024#}, {"FFACTHAS", #1/31/2024#},
            {"TCONFAC1", 500}, {"ICONFAC1", 800}, {"TCONFAC2", 518}, {"ICONFAC2", 300}}))
        Dim CapL As List(Of String) = Capcaleres("CadenaCampsObligatoris_LECTURES")
        Llibre("lectures.xlsx", Full("R1", CapL, 3,
            New Dictionary(Of String, Object) From {{"ID_COMPTADOR", "ES0001"}, {"DATA_LECTURA", #1/31/2024#}, {"ACTIVA_P1", 400}, {"REACTIVA_P1", 450}, {"OBSR", "ok"}},
            New Dictionary(Of String, Object) From {{"ID_COMPTADOR", "000000000001"}, {"DATA_LECTURA", #1/31/2024#}, {"ACTIVA_P1", 70}, {"OBSR", ""}}))

        Clicar(F, "B_Importar")

        Assert.Empty(Arxius("IN"))
        Assert.Equal({"FACTURA_BT.XLSX", "FACTURA_MT.XLSX", "LECTURES.XLSX"}, Arxius("HIST"))
        Assert.Contains("IMPORTANT FACTURA COMPANYIA", Host.Estats)
        ' BT: línies 2 (N) i 3 (S); potència contractada la més gran, activa P1 = fins - des.
        Assert.Equal({"2", "15", "300", "0.15"}, Fila("SELECT COUNT(*), Max(POT_CONTRACTADA_FL), Max(ACTIVA1_FL), Max(COST_UNITARI_MENSUAL_ACTIVA_FL) FROM FACTURALIN WHERE C_CUPS_FL = 'ES0001'"))
        Assert.Equal({"C1", "05", "BT", "15"}, Fila("SELECT NUM_CONTRACTE_PO, DISTRICTE_PO, CONTRACTE_BT_MT_PO, POTENCIA_PO FROM POLISSES WHERE C_CUPS_PO = 'ES0001'"))
        ' N-S-Y: la N anterior queda inhabilitada i la S perd l'alerta.
        Assert.Equal({"True"}, Fila("SELECT INHABIL_FL FROM FACTURALIN WHERE C_CUPS_FL = 'ES0001' AND EST_FL = 'N'"))
        Assert.Equal({"True", "False", ""}, Fila("SELECT INHABIL_FL, EN_ALERTA_FL, CODI_ALERTA_FL FROM FACTURALIN WHERE C_CUPS_FL = 'ES0001' AND EST_FL = 'S'"))
        ' MT: costos per codi de concepte, potència la més gran dels sis períodes.
        Assert.Equal({"800", "300", "450", "N"}, Fila("SELECT COST_ENERGIA_ACTIVA_FL, COST_POTENCIA_FL, POT_CONTRACTADA_FL, EST_FL FROM FACTURALIN WHERE C_CUPS_FL = 'ES0002'"))
        Assert.Equal("MT", Fila("SELECT CONTRACTE_BT_MT_PO FROM POLISSES WHERE C_CUPS_PO = 'ES0002'")(0))
        ' Lectures: CUPS (ES...) i comptador propi, amb el mateix número d'arxiu a les dues capçaleres;
        ' els totals i el cos phi, del consum des de la lectura anterior (300 i 400).
        Assert.Equal({"400", "300", "300", "400", "500", "0.6"}, Fila("SELECT LECT_ACTIVA_P1_LL, CONSUM_ACTIVA_P1_LL, TOTAL_CONSUM_ACTIVA_LL, TOTAL_ENERGIA_REACTIVA_LL, TOTAL_CONSUMIT_LL, COSPHI_LL FROM LECTURACUPSLIN WHERE C_CUPS_LL = 'ES0001' AND ID_LECTURACUPS_LL <> 99"))
        Assert.Equal("70", Fila("SELECT LECT_ACTIVA_P1_LEL FROM LECTURACOMPTAELLIN WHERE C_COMPTAEL_LEL = '000000000001'")(0))
        Assert.Equal(Fila("SELECT ID_LCC FROM LECTURACUPSCAP")(0), Fila("SELECT ID_LEC FROM LECTURACOMPTAELCAP")(0))

        ' El mateix llibre un altre cop: el full ja importat se salta.
        Llibre("factura_bt.xlsx", FacturaBT(CapBT))
        Clicar(F, "B_Importar")
        Assert.Equal("2", Fila("SELECT COUNT(*) FROM FACTURALIN WHERE C_CUPS_FL = 'ES0001'")(0))
        Assert.Contains("FULL IMPORTAT PREVIAMENT : FA05", TextLog())
        Assert.Empty(Arxius("IN"))
        F.Close()
    End Sub

    ' Factures BT i MT sense una capçalera, un llibre de tipus desconegut i unes lectures amb una
    ' data en blanc al segon full: tots a errors, amb el motiu al log, i res d'ells a la base de dades (les
    ' lectures del primer full tampoc, encara que els comptadors de les dues capçaleres no vagin a
    ' la par).
    <Fact>
    Public Sub Importar_ErronisAErrorsAmbElMotiu()
        Dades("INSERT INTO LECTURACUPSCAP (ID_LCC, NOM_ARXIU_LCC) VALUES (1, 'ALTRE.XLSX')")
        Dim F As GalriVio.F_PConfigMFS = Configurar()
        Llibre("sense_iva.xlsx", FacturaBT(CapBT.Where(Function(C) C <> "IVA1").ToList))
        Llibre("desconegut.xlsx", ("Full1", New Object()() {New Object() {"XYZ"}}))
        Llibre("mt_ko.xlsx", Full("MT1", New List(Of String) From {"SECTOR", "CUPSREE"}, 1, New Dictionary(Of String, Object) From {{"SECTOR", "S1"}}))
        Dim CapL As List(Of String) = Capcaleres("CadenaCampsObligatoris_LECTURES")
        Dim Bona As New Dictionary(Of String, Object) From {{"ID_COMPTADOR", "000000000001"}, {"DATA_LECTURA", #1/31/2024#}, {"ACTIVA_P1", 70}, {"OBSR", ""}}
        Llibre("lectures_ko.xlsx", Full("R1", CapL, 3, Bona),
               Full("R2", CapL, 3, New Dictionary(Of String, Object) From {{"ID_COMPTADOR", "000000000002"}, {"DATA_LECTURA", Nothing}, {"OBSR", ""}}))

        Clicar(F, "B_Importar")

        Assert.Empty(Arxius("IN"))
        Assert.Equal({"DESCONEGUT.XLSX", "LECTURES_KO.XLSX", "MT_KO.XLSX", "SENSE_IVA.XLSX"}, Arxius("ERROR"))
        Assert.Empty(Arxius("HIST"))
        Dim Text As String = TextLog()
        Assert.Contains("No han estat informats tots els camps! Falten [IVA1]", Text)
        Assert.Contains("ARXIU NO RECONEGUT (no es pot llegir, o A1 del primer full no és EMP, SECTOR ni RUTA:) : desconegut.xlsx", Text)
        Assert.Contains("Data en blanc. Comptador 000000000002", Text)
        Assert.DoesNotContain("ARXIU IMPORTAT", Text)
        Assert.Equal("0", Fila("SELECT COUNT(*) FROM FACTURALIN")(0))
        Assert.Equal({"0", "0", "1"}, Fila("SELECT (SELECT COUNT(*) FROM LECTURACOMPTAELCAP), (SELECT COUNT(*) FROM LECTURACOMPTAELLIN), (SELECT COUNT(*) FROM LECTURACUPSCAP)"))
        F.Close()
    End Sub

    ' Sense la llicència (o amb permís R) la configuració només es pot mirar.
    <Fact>
    Public Sub Config_SenseLlicenciaNomesLectura()
        Dim Bloquejada = Function(Llicencia As Long) As Boolean
                             Dim C As GalriVio.F_PConfigMFS = Obrir(New GalriVio.F_PConfigMFS, Llicencia)
                             Dim B As Boolean = Not C.Controls("B_Importar").Enabled AndAlso Not C.Controls("B_Guardar").Enabled AndAlso DirectCast(C.Controls("T_RUTA_FACTURES_IN"), TextBox).ReadOnly
                             C.Close()
                             Return B
                         End Function
        Assert.False(Bloquejada(AZ))
        Assert.True(Bloquejada(0))
        M_Permisos.DictPermisos("P_CONFIG") = "R"
        Assert.True(Bloquejada(AZ))
    End Sub

    ' El full de brigades d'una ruta: capçalera de la ruta, i les seves pòlisses amb l'última lectura.
    <Fact>
    Public Sub Rutes_FullDeBrigadesAmbLesFilesDeLaRuta()
        Dades("INSERT INTO RUTES VALUES ('R01', 'Ruta nord')", "INSERT INTO RUTES VALUES ('R02', 'Ruta sud')",
              "INSERT INTO POLISSES (C_CUPS_PO, NOM_PO, RUTA_PO, LECT_P1_A_PO) VALUES ('ES0001', 'Escola', 'R01', -1)",
              "INSERT INTO POLISSES (C_CUPS_PO, NOM_PO, RUTA_PO) VALUES ('ES0009', 'Piscina', 'R02')",
              "INSERT INTO LECTURACUPSLIN (ID_LECTURACUPS_LL, ID_FULL_LL, LINIA_LL, C_CUPS_LL, DATA_LECTURA_LL, LECT_ACTIVA_P1_LL, LECT_ACTIVA_P2_LL, LECT_ACTIVA_P3_LL, " &
              "LECT_ACTIVA_P4_LL, LECT_ACTIVA_P5_LL, LECT_ACTIVA_P6_LL, LECT_REACTIVA_P1_LL, LECT_REACTIVA_P2_LL, LECT_REACTIVA_P3_LL, LECT_REACTIVA_P4_LL, " &
              "LECT_REACTIVA_P5_LL, LECT_REACTIVA_P6_LL, OBSR_LL) VALUES (1, 1, 4, 'ES0001', #01-31-2024#, 400, 0, 0, 0, 0, 0, 50, 0, 0, 0, 0, 0, 'ok')")
        M_Connexio.RutaLocal = Carpeta & "\"
        Dim R As Catalegs.F_RutesM = Obrir(New Catalegs.F_RutesM)
        Dim G As DataGridView = DirectCast(R.Controls("G1"), DataGridView)
        G.CurrentCell = G.Rows.Cast(Of DataGridViewRow).First(Function(Rw) CStr(Rw.Cells("CODI_RU").Value) = "R01").Cells(0)
        Clicar(R, "B_Brigades")

        Dim Nom As String = Path.Combine(Carpeta, "temp", Format(Today, "yyyyMMdd") & "_R01.xlsx")
        Using Fitxer As New FileStream(Nom, FileMode.Open, FileAccess.Read)
            Dim S As ISheet = New XSSFWorkbook(Fitxer).GetSheetAt(0)
            Dim Cel = Function(F As Integer, C As Integer) S.GetRow(F - 1)?.GetCell(C - 1)?.ToString
            Assert.Equal({"RUTA:", "R01", "Ruta nord"}, {Cel(1, 1), Cel(1, 2), Cel(1, 3)})
            Assert.Equal({"ID_COMPTADOR", "ACTIVA_P1", "OBSR"}, {Cel(3, 5), Cel(3, 8), Cel(3, 20)})
            ' La lectura ('L') abans de la fila a llegir ('N'), i cap pòlissa d'una altra ruta.
            Assert.Equal({"ES0001", "400", "ok"}, {Cel(4, 5), Cel(4, 8), Cel(4, 20)})
            Assert.Equal("ES0001", Cel(5, 5))
            Assert.Equal(5, S.LastRowNum + 1)
        End Using
        R.Close()
    End Sub

End Class
