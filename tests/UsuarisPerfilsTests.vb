Imports MelviTor
Imports Xunit

''' <summary>
''' Els manteniments d'usuaris (Usuaris.F_UsuarisM) i de perfils (Perfils.F_PerfilsM), fets servir
''' com un usuari: a la graella, amb els botons, sobre una base nova.
''' </summary>
<Collection("BD")>
Public Class UsuarisPerfilsTests
    Implements IDisposable

    Private Const ADMIN_PERC As String = "000000000000000000000000000001"
    Private Const NOU_PERC As String = "000000000000000000000000000002"
    Private ReadOnly Obertes As New List(Of Form)

    Public Sub New()
        ObrirBasesNoves()
        M_Permisos.InicialitzarPermisos()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each F As Form In Obertes
            If Not F.IsDisposed Then F.Close()
        Next
    End Sub

    ' Obre el formulari amb el permís donat de la seva clau, com F_Principal (AZ del mateix formulari).
    Private Function Obrir(ByVal F As Form, ByVal Clau As String, ByVal Permis As String, Optional ByVal AZ As Long = 19620328) As DataGridView
        M_Permisos.DictPermisos(Clau) = Permis
        CObj(F).AZ_5333883349634344 = AZ
        F.Show()
        Application.DoEvents()
        Obertes.Add(F)
        Return DirectCast(F.Controls("G1"), DataGridView)
    End Function

    ' Com l'usuari: entra a la cel·la, hi escriu el text i en surt.
    Private Shared Sub Escriure(ByVal G As DataGridView, ByVal Fila As Integer, ByVal Columna As String, ByVal Text As String)
        G.CurrentCell = G.Rows(Fila).Cells(Columna)
        G.BeginEdit(True)
        G.EditingControl.Text = Text
        G.EndEdit()
    End Sub

    ' Canvia de fila, que és quan el formulari desa la fila que es deixa.
    Private Shared Sub Sortir(ByVal G As DataGridView, ByVal Fila As Integer)
        G.CurrentCell = G.Rows(Fila).Cells(1)
        Application.DoEvents()
    End Sub

    ' Fa l'acció responent "Sí" al missatge que obre.
    Private Shared Sub ResponentSi(ByVal F As Form, ByVal Accio As Action)
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               For Each M As Form In Application.OpenForms
                                   If M IsNot F AndAlso M.Modal Then
                                       T.Stop()
                                       M.DialogResult = DialogResult.Yes
                                       Return
                                   End If
                               Next
                           End Sub
        T.Start()
        Accio()
        T.Dispose()
        Application.DoEvents()
    End Sub

    Private Shared Function Perfil(ByVal Camp As String, ByVal Codi As String) As Object
        Return Valor(M_Connexio.BD, "SELECT " & Camp & " FROM PERFILSCAP WHERE CODI_PERC = '" & Codi & "'")
    End Function

    Private Shared Function Usuari(ByVal Camp As String, ByVal Codi As String) As Object
        Return Valor(M_Connexio.BD, "SELECT " & Camp & " FROM USUARIS WHERE CODI_USU = '" & Codi & "'")
    End Function

    ' Com l'usuari: va al desplegable del formulari, hi tria un valor i torna a la llista.
    Private Shared Sub Triar(ByVal F As Form, ByVal Desplegable As String, ByVal Valor As Object)
        Dim CMB As ComboBox = DirectCast(F.Controls.Find(Desplegable, True)(0), ComboBox)
        CMB.Focus()
        CMB.SelectedValue = Valor
        F.Controls("G1").Focus()
        Application.DoEvents()
    End Sub

    ' Nou dona un perfil amb el codi següent i sense accés enlloc; se'n desen la descripció i els
    ' valors triats als desplegables.
    <Fact>
    Public Sub Perfils_NouPerfilAmbValors()
        Dim F As New Perfils.F_PerfilsM
        Dim G As DataGridView = Obrir(F, "P_PERFILS", "W")
        DirectCast(F.Controls("B_Nou"), Button).PerformClick()
        Application.DoEvents()
        Assert.Equal(NOU_PERC, G.CurrentRow.Cells("CODI_PERC").Value)
        Escriure(G, G.CurrentRow.Index, "DESCRIPCIO_PERC", "Consulta")
        Triar(F, "CMB_P_GRUPS", "R")
        Triar(F, "CMB_P_CONSULTES", "W")
        Sortir(G, 0)

        Assert.Equal("Consulta", Perfil("DESCRIPCIO_PERC", NOU_PERC))
        Assert.Equal("R", Perfil("P_GRUPS", NOU_PERC))
        Assert.Equal("W", Perfil("P_CONSULTES", NOU_PERC))
        For Each Clau As String In M_Permisos.DictPermisos.Keys.Except({"P_GRUPS", "P_CONSULTES"})
            Assert.Equal("X", Perfil(Clau, NOU_PERC))
        Next
    End Sub

    ' Canviar un valor d'un perfil es desa en deixar la fila; Eliminar l'esborra.
    <Fact>
    Public Sub Perfils_EditarIEsborrar()
        Executar(M_Connexio.BD, "INSERT INTO PERFILSCAP (CODI_PERC, DESCRIPCIO_PERC, P_GRUPS) VALUES ('" & NOU_PERC & "', 'Zeta', 'R')")
        Dim F As New Perfils.F_PerfilsM
        Dim G As DataGridView = Obrir(F, "P_PERFILS", "W")
        Assert.Equal(NOU_PERC, G.Rows(1).Cells("CODI_PERC").Value)
        G.CurrentCell = G.Rows(1).Cells(1)
        Triar(F, "CMB_P_GRUPS", "W")
        Sortir(G, 0)
        Assert.Equal("W", Perfil("P_GRUPS", NOU_PERC))
        Assert.Equal("W", Perfil("P_GRUPS", ADMIN_PERC))

        G.CurrentCell = G.Rows(1).Cells(1)
        ResponentSi(F, AddressOf DirectCast(F.Controls("B_Esborrar"), Button).PerformClick)
        Assert.Null(Perfil("CODI_PERC", NOU_PERC))
        Assert.Equal(1, G.Rows.Count)
    End Sub

    ' Nou dona un usuari amb el codi següent; l'idioma i el perfil es trien als desplegables i la
    ' llista els mostra per la descripció.
    <Fact>
    Public Sub Usuaris_NouUsuariAmbPerfil()
        Executar(M_Connexio.BD, "INSERT INTO PERFILSCAP (CODI_PERC, DESCRIPCIO_PERC, P_GRUPS) VALUES ('" & NOU_PERC & "', 'Consulta', 'R')")
        Dim F As New Usuaris.F_UsuarisM
        Dim G As DataGridView = Obrir(F, "P_USUARIS", "W")
        DirectCast(F.Controls("B_Nou"), Button).PerformClick()
        Application.DoEvents()
        Dim Nova As Integer = G.CurrentRow.Index
        Assert.Equal("0000000002", G.Rows(Nova).Cells("CODI_USU").Value)
        Escriure(G, Nova, "NOM_USU", "PERE")
        Escriure(G, Nova, "CONTRASENYA_USU", "clau")
        Triar(F, "CMB_IDIOMA_USU", 1)
        Triar(F, "CMB_PERFIL_USU", NOU_PERC)
        Assert.Equal("Castellà", G.Rows(Nova).Cells("IDIOMA_USU").FormattedValue)
        Assert.Equal("Consulta", G.Rows(Nova).Cells("PERFIL_USU").FormattedValue)
        Sortir(G, 0)

        Assert.Equal("PERE", Usuari("NOM_USU", "0000000002"))
        Assert.Equal("clau", Usuari("CONTRASENYA_USU", "0000000002"))
        Assert.Equal(1, CInt(Usuari("IDIOMA_USU", "0000000002")))
        Assert.Equal(NOU_PERC, Usuari("PERFIL_USU", "0000000002"))
    End Sub

    ' Canviar el nom d'un usuari es desa en deixar la fila; Eliminar l'esborra.
    <Fact>
    Public Sub Usuaris_EditarIEsborrar()
        Executar(M_Connexio.BD, "INSERT INTO USUARIS (CODI_USU, NOM_USU, CONTRASENYA_USU, IDIOMA_USU, PERFIL_USU) VALUES ('0000000002', 'PERE', 'clau', 0, '" & ADMIN_PERC & "')")
        Dim F As New Usuaris.F_UsuarisM
        Dim G As DataGridView = Obrir(F, "P_USUARIS", "W")
        Assert.Equal("0000000002", G.Rows(1).Cells("CODI_USU").Value)
        Escriure(G, 1, "NOM_USU", "PERE2")
        Sortir(G, 0)
        Assert.Equal("PERE2", Usuari("NOM_USU", "0000000002"))

        G.CurrentCell = G.Rows(1).Cells(1)
        ResponentSi(F, AddressOf DirectCast(F.Controls("B_Esborrar"), Button).PerformClick)
        Assert.Null(Usuari("CODI_USU", "0000000002"))
        Assert.Equal(1, G.Rows.Count)
    End Sub

    ' El quadre de filtre del nom deixa només els usuaris que el contenen.
    <Fact>
    Public Sub Usuaris_Filtre()
        Executar(M_Connexio.BD, "INSERT INTO USUARIS (CODI_USU, NOM_USU) VALUES ('0000000002', 'PERE')")
        Dim F As New Usuaris.F_UsuarisM
        Dim G As DataGridView = Obrir(F, "P_USUARIS", "R")
        Assert.Equal(2, G.Rows.Count)
        F.Controls("FilterPanel").Controls("Filter_NOM_USU").Text = "ER"
        Application.DoEvents()
        Assert.Equal(1, G.Rows.Count)
        Assert.Equal("PERE", G.Rows(0).Cells("NOM_USU").Value)
    End Sub

    ' Només "W" amb la llicència del formulari deixa afegir, editar i eliminar; si no, només lectura.
    <Theory>
    <InlineData("Usuaris", "W", 19620328L, True)>
    <InlineData("Usuaris", "W", 0L, False)>
    <InlineData("Usuaris", "R", 19620328L, False)>
    <InlineData("Perfils", "W", 19620328L, True)>
    <InlineData("Perfils", "W", 0L, False)>
    <InlineData("Perfils", "R", 19620328L, False)>
    Public Sub Permisos_NomesWAmbLlicenciaEscriu(ByVal Part As String, ByVal Permis As String, ByVal AZ As Long, ByVal Escriu As Boolean)
        Dim F As Form = If(Part = "Usuaris", New Usuaris.F_UsuarisM, CType(New Perfils.F_PerfilsM, Form))
        Dim G As DataGridView = Obrir(F, "P_" & Part.ToUpper, Permis, AZ)
        Assert.Equal(Escriu, F.Controls("B_Esborrar").Enabled)
        Assert.Equal(Escriu, F.Controls("B_Nou").Enabled)
        Assert.Equal(Not Escriu, G.ReadOnly)
        Assert.Equal(Escriu, F.Controls.Find(If(Part = "Usuaris", "CMB_PERFIL_USU", "P_PERMISOS"), True)(0).Enabled)
    End Sub

    ' Una fila que un altre ha canviat mentrestant no es desa: queda marcada, i clicar-ne la capçalera
    ' ofereix desar-la igualment.
    <Fact>
    Public Sub Usuaris_CanviPerdutEsMarcaIEsPotDesar()
        Executar(M_Connexio.BD, "INSERT INTO USUARIS (CODI_USU, NOM_USU) VALUES ('0000000002', 'PERE')")
        Dim F As New Usuaris.F_UsuarisM
        Dim G As DataGridView = Obrir(F, "P_USUARIS", "W")
        Escriure(G, 0, "NOM_USU", "ADMIN2")
        Executar(M_Connexio.BD, "UPDATE USUARIS SET NOM_USU = 'ALTRE' WHERE CODI_USU = '0000000001'")
        Sortir(G, 1)
        Assert.Equal("ALTRE", Usuari("NOM_USU", "0000000001"))
        Dim Fila As DataRow = DirectCast(G.Rows(0).DataBoundItem, DataRowView).Row
        Assert.Equal(M_Forms.MSG(4), Fila.RowError)

        G.CurrentCell = G.Rows(0).Cells(1)
        Dim Clic As New DataGridViewCellMouseEventArgs(-1, 0, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        ResponentSi(F, Sub() GetType(DataGridView).GetMethod("OnRowHeaderMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(G, {Clic}))
        Assert.Equal("ADMIN2", Usuari("NOM_USU", "0000000001"))
        Assert.Equal("", Fila.RowError)
    End Sub

    ' Un usuari fet aquí amb un perfil fet aquí entra pel diàleg d'entrada del programa (F_SubInici, com
    ' GalriVioTests.Entrar) i en té els permisos del perfil.
    <Fact>
    Public Sub UsuariNou_EntraAmbElsPermisosDelSeuPerfil()
        Dim FP As New Perfils.F_PerfilsM
        Dim G As DataGridView = Obrir(FP, "P_PERFILS", "W")
        DirectCast(FP.Controls("B_Nou"), Button).PerformClick()
        Application.DoEvents()
        Escriure(G, G.CurrentRow.Index, "DESCRIPCIO_PERC", "Consulta")
        Triar(FP, "CMB_P_GRUPS", "R")
        Sortir(G, 0)
        FP.Close()
        Dim FU As New Usuaris.F_UsuarisM
        G = Obrir(FU, "P_USUARIS", "W")
        DirectCast(FU.Controls("B_Nou"), Button).PerformClick()
        Application.DoEvents()
        Dim Nova As Integer = G.CurrentRow.Index
        Escriure(G, Nova, "NOM_USU", "PERE")
        Escriure(G, Nova, "CONTRASENYA_USU", "clau")
        Triar(FU, "CMB_PERFIL_USU", NOU_PERC)
        Sortir(G, 0)
        FU.Close()

        Dim P As New GalriVio.F_Principal
        Dim F As New GalriVio.F_SubInici With {.MyCaller = P}
        Try
            F.Show()
            Application.DoEvents()
            F.Controls("TXT_USUARI").Text = "PERE"
            F.Controls("TXT_CONTRASENYA").Text = "clau"
            DirectCast(F.Controls("B_ACCEPTAR"), Button).PerformClick()
            Application.DoEvents()

            Assert.True(F.IsDisposed)
            Assert.Equal("PERE", M_Permisos.U_USUARI)
            Assert.Equal("R", M_Permisos.DictPermisos("P_GRUPS"))
            Assert.Equal({"P_GRUPS"}, M_Permisos.DictPermisos.Where(Function(KV) KV.Value <> "X").Select(Function(KV) KV.Key))
        Finally
            If Not F.IsDisposed Then F.Close()
            P.Dispose()
        End Try
    End Sub

End Class
