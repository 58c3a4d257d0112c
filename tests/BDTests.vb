Imports MelviTor
Imports WeifenLuo.WinFormsUI.Docking
Imports Xunit

''' <summary>
''' Les rutines de base de dades de MelviTor sobre una base nova feta amb els guions del programa, a
''' través del substitut d'OleDb (Access damunt SQLite).
''' </summary>
<Collection("BD")>
Public Class BDTests

    Public Sub New()
        ObrirBasesNoves()
    End Sub

    Private Shared Sub Inserir(ByVal Taula As String, ByVal Camps As String, ByVal ParamArray Files() As String)
        For Each Fila As String In Files
            Executar(M_Connexio.BD, "INSERT INTO " & Taula & " (" & Camps & ") VALUES (" & Fila & ")")
        Next
    End Sub

    Private Shared Function Comptar(ByVal Taula As String, ByVal Condicio As String) As Integer
        Return CInt(Valor(M_Connexio.BD, "SELECT COUNT(*) FROM " & Taula & " WHERE " & Condicio))
    End Function

    ' El primer codi lliure, omplint forats, amb zeros fins a l'amplada del camp (INSTALACIONS: 20).
    <Theory>
    <InlineData("", "00000000000000000001")>
    <InlineData("00000000000000000001,00000000000000000002,00000000000000000004", "00000000000000000003")>
    <InlineData("00000000000000000001,00000000000000000002", "00000000000000000003")>
    Public Sub NouCodi_PrimerForatAmbZeros(ByVal Existents As String, ByVal Esperat As String)
        For Each Codi As String In Existents.Split(","c).Where(Function(C) C <> "")
            Inserir("INSTALACIONS", "CODI_INST, NOM_INST", "'" & Codi & "', 'Instal·lació'")
        Next
        Assert.Equal(Esperat, M_Comuns.Nou_Codi("INSTALACIONS"))
    End Sub

    ' MAX + 1 sense omplir forats; una taula buida dona 1.
    <Theory>
    <InlineData("", 1)>
    <InlineData("1,2,5", 6)>
    Public Sub NouCodiNumUltim_MaximMesU(ByVal Existents As String, ByVal Esperat As Integer)
        For Each Id As String In Existents.Split(","c).Where(Function(C) C <> "")
            Inserir("FACTURACAP", "ID_FC, NOM_ARXIU_FC, INICI_FC", Id & ", 'F" & Id & ".XLS', #01-15-2024 10:00:00#")
        Next
        Assert.Equal(Esperat, CInt(M_Comuns.Nou_Codi_Num_Ultim("FACTURACAP", "ID_FC")))
    End Sub

    ' Forat: el primer valor numèric que falta des de 0, en ordre numèric (10 després de 2) i sense els
    ' codis no numèrics; Nou_Codi_String_Ultim: el màxim numèric + 1 ("0041" val més que "7").
    <Theory>
    <InlineData("'0','1','2','10','AB'", "0003", "0011")>
    <InlineData("'1','0041','7','AB'", "0000", "0042")>
    <InlineData("", "0000", "0001")>
    Public Sub ForatINouCodiStringUltim_ValorsNumericsDeCodisText(ByVal Codis As String, ByVal Forat As String, ByVal Ultim As String)
        For Each Codi As String In Codis.Split(","c).Where(Function(C) C <> "")
            Inserir("AMBITS", "CODI_AM, DESCRIPCIO_AM", Codi & ", 'Àmbit'")
        Next
        Assert.Equal(Forat, M_BD.Forat("AMBITS", "CODI_AM", 4))
        Assert.Equal(Ultim, M_BD.Nou_Codi_String_Ultim("AMBITS", "CODI_AM", 4))
    End Sub

    ' La font dels combos: una fila en blanc al davant i la resta per descripció; cap fila si la taula és buida.
    <Fact>
    Public Sub NullCMB_FilaEnBlancIOrdrePerDescripcio()
        Dim DA As New OleDb.OleDbDataAdapter
        Dim DT As New DataTable
        DA.SelectCommand = M_Connexio.BD.CreateCommand
        DA.SelectCommand.CommandText = M_BD.CAmbits_Null_CMB
        Assert.Equal(0, DA.Fill(DT))

        Inserir("AMBITS", "CODI_AM, DESCRIPCIO_AM", "'02', 'Zona nord'", "'01', 'Enllumenat'", "'03', 'Escoles'")
        DT = New DataTable
        Assert.Equal(4, DA.Fill(DT))
        Assert.Equal({"", "Enllumenat", "Escoles", "Zona nord"}, DT.Rows.Cast(Of DataRow).Select(Function(F) CStr(F("DESCRIPCIO_AM"))).ToArray)
        Assert.True(IsDBNull(DT.Rows(0)("CODI_AM")))
        Assert.Equal("01", DT.Rows(1)("CODI_AM"))
    End Sub

    ' GrabarConfig només canvia paràmetres que ja hi són; CarregarConfig buida i torna a omplir el diccionari.
    <Fact>
    Public Sub Config_GrabarICarregar()
        M_BD.GrabarConfig("COMPARAR_POLISSES", "S")
        M_BD.GrabarConfig("NO_EXISTEIX", "x")
        Dim Dict As New Dictionary(Of String, String) From {{"VELL", "v"}}

        Assert.Same(Dict, M_BD.CarregarConfig(Dict))
        Assert.Equal({"COMPARAR_POLISSES", "IMPORTAR_FULLS_FACTURA", "RUTA_FACTURES_ERROR", "RUTA_FACTURES_HIST", "RUTA_FACTURES_IN", "RUTA_FACTURES_LOGS"},
                     Dict.Keys.OrderBy(Function(K) K, StringComparer.Ordinal).ToArray)
        Assert.Equal("S", Dict("COMPARAR_POLISSES"))
        Assert.Equal("S", M_BD.CarregarParametreConfig("COMPARAR_POLISSES"))
        Assert.Equal("", M_BD.CarregarParametreConfig("NO_EXISTEIX"))
    End Sub

    ' La data del servidor és el dia d'avui sense hora, també dins d'una transacció oberta.
    <Fact>
    Public Sub DataServer_AvuiSenseHora()
        Assert.Equal(Today, M_BD.DataServer())
        M_Connexio.TR = M_Connexio.BD.BeginTransaction(IsolationLevel.ReadCommitted)
        Try
            Assert.Equal(Today, M_BD.DataServer())
        Finally
            M_Connexio.TR.Rollback()
            M_Connexio.TR = Nothing
        End Try
    End Sub

    ' Dos grups de lectures (capçalera, fulls i línies, de comptadors propis i de CUPS) amb l'identificador Grup.
    Private Shared Sub GrupLectures(ByVal Grup As Integer)
        Inserir("LECTURACOMPTAELCAP", "ID_LEC, NOM_ARXIU_LEC", Grup & ", 'LECT" & Grup & ".XLSX'")
        Inserir("LECTURACUPSCAP", "ID_LCC, NOM_ARXIU_LCC", Grup & ", 'CUPS" & Grup & ".XLSX'")
        For Each Full As Integer In {Grup * 10 + 1, Grup * 10 + 2}
            Inserir("LECTURACOMPTAEL_FULLS", "ID_LEC_LEF, ID_LEF_LEF, FULL_LEF", Grup & ", " & Full & ", 'Full'")
            Inserir("LECTURACUPSCAP_FULLS", "ID_LCC_LF, ID_LF_LF, FULL_LF", Grup & ", " & Full & ", 'Full'")
            For Linia As Integer = 2 To 3
                Inserir("LECTURACOMPTAELLIN", "ID_LECTURACOMPTAEL_LEL, ID_FULL_LEL, LINIA_LEL, C_COMPTAEL_LEL, DATA_LECTURA_LEL",
                        Grup & ", " & Full & ", " & Linia & ", '000000000001', #02-01-2024#")
                Inserir("LECTURACUPSLIN", "ID_LECTURACUPS_LL, ID_FULL_LL, LINIA_LL, C_CUPS_LL, DATA_LECTURA_LL",
                        Grup & ", " & Full & ", " & Linia & ", 'ES0031', #02-01-2024#")
            Next
        Next
    End Sub

    Private Shared Function FilesDelGrup(ByVal Grup As Integer) As Integer()
        Return {Comptar("LECTURACOMPTAELCAP", "ID_LEC = " & Grup), Comptar("LECTURACOMPTAEL_FULLS", "ID_LEC_LEF = " & Grup),
                Comptar("LECTURACOMPTAELLIN", "ID_LECTURACOMPTAEL_LEL = " & Grup), Comptar("LECTURACUPSCAP", "ID_LCC = " & Grup),
                Comptar("LECTURACUPSCAP_FULLS", "ID_LCC_LF = " & Grup), Comptar("LECTURACUPSLIN", "ID_LECTURACUPS_LL = " & Grup)}
    End Function

    <Fact>
    Public Sub EsborrarGrupLectures_EsborraElGrupSencerINomesAquell()
        GrupLectures(1)
        GrupLectures(2)

        Assert.True(M_BD.Esborrar_Grup_Lectures(1))

        Assert.Equal({0, 0, 0, 0, 0, 0}, FilesDelGrup(1))
        Assert.Equal({1, 2, 4, 1, 2, 4}, FilesDelGrup(2))
        Assert.Null(M_Connexio.TR)
    End Sub

    ' Un error a mig esborrat (aquí la taula de fulls de CUPS, que ja no hi és) desfà tot el que s'havia esborrat.
    <Fact>
    Public Sub EsborrarGrupLectures_UnErrorHoDesfaTot()
        GrupLectures(1)
        Executar(M_Connexio.BD, "DROP TABLE LECTURACUPSCAP_FULLS")

        Assert.False(M_BD.Esborrar_Grup_Lectures(1))

        Assert.Equal(1, Comptar("LECTURACOMPTAELCAP", "ID_LEC = 1"))
        Assert.Equal(2, Comptar("LECTURACOMPTAEL_FULLS", "ID_LEC_LEF = 1"))
        Assert.Equal(4, Comptar("LECTURACOMPTAELLIN", "ID_LECTURACOMPTAEL_LEL = 1"))
        Assert.Equal(4, Comptar("LECTURACUPSLIN", "ID_LECTURACUPS_LL = 1"))
        Assert.Null(M_Connexio.TR)
    End Sub

    ' Un error en esborrar un full (aquí les línies de CUPS refusen l'esborrat) també ho desfà tot, capçaleres incloses.
    <Fact>
    Public Sub EsborrarGrupLectures_UnErrorEnUnFullHoDesfaTot()
        GrupLectures(1)
        Executar(M_Connexio.BD, "CREATE TRIGGER BLOQUEJAT BEFORE DELETE ON LECTURACUPSLIN BEGIN SELECT RAISE(ABORT, 'Bloquejat'); END")

        Assert.False(M_BD.Esborrar_Grup_Lectures(1))

        Assert.Equal({1, 2, 4, 1, 2, 4}, FilesDelGrup(1))
        Assert.Null(M_Connexio.TR)
    End Sub

    ' El país d'un client que no en té és "", com la descripció d'un client sense raó social.
    <Fact>
    Public Sub PaisClientPotencial_SensePais()
        Inserir("CLIENTS", "NIF_CLI, CIF_CLI", "'B10000000', 'B10000000'")
        Assert.Equal("", M_BD.Pais_Client_Potencial("B10000000"))
    End Sub

    ' Els texts DOCK_ del formulari: "DOCK_X." és el títol de la pestanya i "DOCK_X.CONTROL" el text del control.
    <Fact>
    Public Sub CarregarTextsDocks_TitolIControls()
        Executar(M_Connexio.DL, "INSERT INTO TEXTS (F_OBJECT, F_CONTROL, F_TEXT, F_LANGUAGE) VALUES ('F_PROVA', 'DOCK_GESTIO.', 'Gestió', 0)")
        Executar(M_Connexio.DL, "INSERT INTO TEXTS (F_OBJECT, F_CONTROL, F_TEXT, F_LANGUAGE) VALUES ('F_PROVA', 'DOCK_GESTIO.L_TITOL', 'Consultes', 0)")
        M_Permisos.V_Language = 0
        ' Un error es mostra en un quadre de missatge, que es tanca perquè la prova no s'aturi.
        Dim Rellotge As New Timer With {.Interval = 100, .Enabled = True}
        AddHandler Rellotge.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(F) F.GetType.Name.Contains("MessageBox")).ToList.ForEach(Sub(F) F.Close())

        Using Formulari As New Form With {.Name = "F_Prova"}, Dock As New DockContent With {.Name = "Dock_Gestio", .TopLevel = False}
            Dim Titol As New Label With {.Name = "L_Titol"}
            Dock.Controls.Add(Titol)
            Formulari.Controls.Add(Dock)
            M_Forms.Carregar_Texts_Docks_Form(Formulari)
            Rellotge.Dispose()
            Assert.Equal("Gestió", Dock.TabText)
            Assert.Equal("Consultes", Titol.Text)
        End Using
    End Sub

    ' Els missatges MSG.n del formulari i de l'idioma de l'usuari van a MSG(n); els altres no.
    <Fact>
    Public Sub CarregarMissatges_OmpleMSGDelFormulariIIdioma()
        For Each Fila As String In {"'F_PROVA', 'MSG.1', 'Vols esborrar ', 0", "'F_PROVA', 'MSG.12', 'No s''ha pogut esborrar', 0",
                                    "'F_PROVA', 'MSG.2', '¿Quieres borrar?', 1", "'F_ALTRE', 'MSG.3', 'Un altre formulari', 0",
                                    "'F_PROVA', 'B_SORTIR', 'Sortir', 0"}
            Executar(M_Connexio.DL, "INSERT INTO TEXTS (F_OBJECT, F_CONTROL, F_TEXT, F_LANGUAGE) VALUES (" & Fila & ")")
        Next
        For i As Integer = 0 To 99
            M_Forms.MSG(i) = Nothing
        Next
        M_Permisos.V_Language = 0

        Using Formulari As New Form With {.Name = "F_Prova"}
            M_Forms.Carregar_Missatges(Formulari)
        End Using

        Assert.Equal("Vols esborrar ", M_Forms.MSG(1))
        Assert.Equal("No s'ha pogut esborrar", M_Forms.MSG(12))
        Assert.Equal(2, M_Forms.MSG.Count(Function(M) M IsNot Nothing))
    End Sub

End Class
