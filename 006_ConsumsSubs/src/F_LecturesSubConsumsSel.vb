Imports OleDb
Imports MelviTor

''' <summary>
''' Consumptions of the own meters: the LECTURACOMPTAELLIN lines that meet the criteria at the top
''' (M_GrupLectures.GenerarSQLCriteris_LecturesSubConsumsSel) are listed below on B_Cercar; a
''' double-click opens the line in F_LecturaSubConsum.
''' </summary>
Public Class F_LecturesSubConsumsSel
    Implements M_Interfaces.IForms
    Implements M_Interfaces.IForms_TT

    Public MyCaller As Form = Nothing
    Public AZ_5333883349634344 As Long
    Private DA As New OleDbDataAdapter
    Private DT As New DataTable
    Private BS As New BindingSource
    Private DA_GR, DA_AM, DA_INST As New OleDbDataAdapter
    Private DT_GR, DT_AM, DT_INST As New DataTable
    Private Rutina As String
    Private _ControlToolTip As ToolTip

    ' The criteria name their columns bare, so the query exposes all of them once: the line, its file
    ' and sheet, its meter, the meter's installation and the contracts of that installation (for the
    ' group; DISTINCT keeps one row per line when the installation has several contracts).
    Private Const CONSULTA As String = "SELECT DISTINCT ID_LECTURACOMPTAEL_LEL, ID_FULL_LEL, LINIA_LEL, NOM_ARXIU_LEC, FULL_LEF, C_COMPTAEL_LEL, NOM_COMP, NOM_INST, DATA_LECTURA_LEL, " &
        "LECT_ACTIVA_P1_LEL, LECT_ACTIVA_P2_LEL, LECT_ACTIVA_P3_LEL, CONSUM_ACTIVA_P1_LEL, CONSUM_ACTIVA_P2_LEL, CONSUM_ACTIVA_P3_LEL, VALIDAT_LEL " &
        "FROM ((((LECTURACOMPTAELLIN INNER JOIN LECTURACOMPTAELCAP ON ID_LECTURACOMPTAEL_LEL = ID_LEC) " &
        "INNER JOIN LECTURACOMPTAEL_FULLS ON (ID_LECTURACOMPTAEL_LEL = ID_LEC_LEF AND ID_FULL_LEL = ID_LEF_LEF)) " &
        "LEFT JOIN COMPTADORSELEC ON C_COMPTAEL_LEL = C_COMPTAEL_COMP) " &
        "LEFT JOIN INSTALACIONS ON CODI_INST_COMP = CODI_INST) " &
        "LEFT JOIN (POLISSESxINSTALACIONS INNER JOIN POLISSES ON C_CUPS_PI = C_CUPS_PO) ON CODI_INST = CODI_INST_PI"

    Private Sub F_LecturesSubConsumsSel_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        M_Forms.Carregar_Missatges(Me)
    End Sub

    Private Sub F_LecturesSubConsumsSel_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Finalitzar()
    End Sub

    Private Sub F_LecturesSubConsumsSel_Load(sender As Object, e As EventArgs) Handles Me.Load
        Cursor.Current = Cursors.WaitCursor
        M_Forms.Carregar_Form(Me, TT)
        Form_Bindings()
        ControlToolTip = TT
        Cursor.Current = Cursors.Default
    End Sub

    ' The three combos as in F_PolissesSel: a blank first row, the text cleared after binding.
    Private Sub Form_Bindings()
        Omplir(CMB_GRUP_PO, DA_GR, DT_GR, M_BD.CGrups_Null_CMB, "CODI_GR", "DESCRIPCIO_GR")
        Omplir(CMB_AMBIT, DA_AM, DT_AM, M_BD.CAmbits_Null_CMB, "CODI_AM", "DESCRIPCIO_AM")
        Omplir(CMB_INSTALACIO, DA_INST, DT_INST, M_BD.CInstalacions_Null_CMB, "CODI_INST", "NOM_INST")
    End Sub

    Private Sub Omplir(ByVal CMB As ComboBox, ByVal DA_CMB As OleDbDataAdapter, ByVal DT_CMB As DataTable, ByVal SQL As String, ByVal Valor As String, ByVal Descripcio As String)
        DA_CMB.SelectCommand = M_Connexio.BD.CreateCommand
        DA_CMB.SelectCommand.CommandText = SQL
        DA_CMB.Fill(DT_CMB)
        With CMB
            .AutoCompleteMode = AutoCompleteMode.Suggest
            .AutoCompleteSource = AutoCompleteSource.ListItems
            .DisplayMember = Descripcio
            .ValueMember = Valor
            .DataSource = DT_CMB
            .Text = ""
        End With
    End Sub

    ''' <summary>
    ''' Lists the lines that meet the criteria now on the form.
    ''' </summary>
    Friend Sub Cercar()
        DA.SelectCommand = M_Connexio.BD.CreateCommand
        DA.SelectCommand.CommandText = CONSULTA & M_GrupLectures.GenerarSQLCriteris_LecturesSubConsumsSel(Me) & " ORDER BY DATA_LECTURA_LEL DESC, C_COMPTAEL_LEL"
        DT.Clear()
        DA.Fill(DT)
        If G1.DataSource Is Nothing Then
            BS.DataSource = DT
            G1.DataSource = BS
            For i As Integer = 0 To 2
                G1.Columns(i).Visible = False
            Next
            Dim Titols() As String = {"Arxiu", "Full", "Comptador", "Nom", "Instal·lació", "Data lectura", "Activa P1", "Activa P2", "Activa P3", "Consum P1", "Consum P2", "Consum P3", "Validat"}
            For i As Integer = 0 To Titols.Length - 1
                G1.Columns(i + 3).HeaderText = Titols(i)
            Next
        End If
    End Sub

    Private Sub B_Cercar_Click(sender As Object, e As EventArgs) Handles B_Cercar.Click
        Try
            Rutina = Me.Text
            M_Comuns.Hourglass(Me, True)
            Cercar()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            M_Comuns.Hourglass(Me, False)
        End Try
    End Sub

    Private Sub B_Sortir_Click(sender As Object, e As EventArgs) Handles B_Sortir.Click
        Me.Close()
    End Sub

    ' The line opens in its own window, with this screen's licence value, and refreshes this list
    ' when it is saved.
    Private Sub G1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles G1.CellDoubleClick
        If e.RowIndex < 0 OrElse BS.Current Is Nothing Then Exit Sub
        Dim F As New F_LecturaSubConsum
        F.AZ_5333883349634344 = AZ_5333883349634344
        F.Tag = BS.Current
        F.MyCaller = Me
        F.Show(Me.DockPanel)
        F.MdiParent = Me.MdiParent
    End Sub

    Public Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos
        Dim Permis As String = M_Permisos.DictPermisos("P_LECTURESSUB")
        ' Without the licence the lines can be looked at, not changed (F_LecturaSubConsum locks).
        If AZ_5333883349634344 <> 19620328 And Permis = "W" Then Permis = "R"
        B_Cercar.Enabled = (Permis <> "X")
        G1.Enabled = (Permis <> "X")
    End Sub

    Public Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
        For Each Adaptador As OleDbDataAdapter In {DA, DA_GR, DA_AM, DA_INST}
            Adaptador.Dispose()
        Next
        For Each Taula As DataTable In {DT, DT_GR, DT_AM, DT_INST}
            Taula.Dispose()
        Next
        BS.Dispose()
        Me.Dispose()
    End Sub

    Public Sub Guardar(ByVal Registre As DataRow) Implements M_Interfaces.IForms.Guardar

    End Sub

    Public Sub Refrescar() Implements M_Interfaces.IForms.Refrescar
        If DA.SelectCommand Is Nothing Then Exit Sub
        Dim Posicio As Integer = BS.Position
        DT.Clear()
        DA.Fill(DT)
        If Posicio > 0 Then M_Forms.Posicio(G1, Posicio)
    End Sub

    Public Property ControlToolTip As ToolTip Implements M_Interfaces.IForms_TT.ControlToolTip
        Get
            Return _ControlToolTip
        End Get
        Set(value As ToolTip)
            _ControlToolTip = value
        End Set
    End Property
End Class
