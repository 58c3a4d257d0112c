Imports OleDb
Imports MelviTor
Imports WeifenLuo.WinFormsUI.Docking

''' <summary>
''' Selection of invoice lines (FACTURALIN): the criteria at the top (as F_PolissesSel's, with the
''' invoice date and the validation state) list the lines below on B_Cercar, and a double-click
''' opens the line in F_Consum. From the menu VINC is "MENU"; from F_FacturesSel it is
''' "F_FACTURESSEL" with the chosen file or sheet in Tag, and the lines are listed at once.
''' </summary>
Public Class F_ConsumsSel
    Implements M_Interfaces.IForms
    Implements M_Interfaces.IForms_TT

    Public MyCaller As Form = Nothing
    Public AZ_5333883349634344 As Long
    Public VINC As String
    Private DA As New OleDbDataAdapter
    Private DT As New DataTable
    Private BS As New BindingSource
    Private DA_GR As New OleDbDataAdapter
    Private DT_GR As New DataTable
    Private DA_INST As New OleDbDataAdapter
    Private DT_INST As New DataTable
    Private DA_AM As New OleDbDataAdapter
    Private DT_AM As New DataTable
    Private Rutina As String
    Private _ControlToolTip As ToolTip

    Private Const CONSULTA As String = "SELECT ID_FACTURA_FL, ID_FULL_FL, LINIA_FL, NOM_ARXIU_FC, FULL_FF, C_CUPS_FL, NOM_PO, DATA_FACTURA_FL, " &
        "CONSUM_DESDE_FL, CONSUM_FINS_FL, TOTAL_CONSUM_ACTIVA_FL, COST_TOTAL_MENSUAL_FL, VALIDAT_FL " &
        "FROM ((FACTURALIN LEFT JOIN FACTURACAP ON ID_FACTURA_FL = ID_FC) " &
        "LEFT JOIN FACTURACAP_FULLS ON (ID_FACTURA_FL = ID_FC_FF AND ID_FULL_FL = ID_FF_FF)) " &
        "LEFT JOIN POLISSES ON C_CUPS_FL = C_CUPS_PO"

    Private Sub F_ConsumsSel_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        M_Forms.Carregar_Missatges(Me)
    End Sub

    Private Sub F_ConsumsSel_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Finalitzar()
    End Sub

    Private Sub F_ConsumsSel_Load(sender As Object, e As EventArgs) Handles Me.Load
        Cursor.Current = Cursors.WaitCursor
        M_Forms.Carregar_Form(Me, TT)
        Form_Bindings()
        ControlToolTip = TT
        If VINC = "F_FACTURESSEL" Then
            Dim Fila As DataRowView = Me.Tag
            Me.Text = Me.Text & " - " & Fila("NOM_ARXIU_FC").ToString
            If Fila.Row.Table.Columns.Contains("FULL_FF") Then Me.Text = Me.Text & " / " & Fila("FULL_FF").ToString
            Cercar()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The three combos as in F_PolissesSel: a blank first row, then the codes; Text is cleared so
    ''' no filter is set until the user picks one.
    ''' </summary>
    Private Sub Form_Bindings()
        Omplir(CMB_GRUP_PO, DA_GR, DT_GR, M_BD.CGrups_Null_CMB, "DESCRIPCIO_GR", "CODI_GR")
        Omplir(CMB_INST, DA_INST, DT_INST, M_BD.CInstalacions_Null_CMB, "NOM_INST", "CODI_INST")
        Omplir(CMB_AMBIT, DA_AM, DT_AM, M_BD.CAmbits_Null_CMB, "DESCRIPCIO_AM", "CODI_AM")
    End Sub

    Private Sub Omplir(ByVal CMB As ComboBox, ByVal DA_C As OleDbDataAdapter, ByVal DT_C As DataTable, ByVal SQL As String, ByVal Display As String, ByVal Valor As String)
        DA_C.SelectCommand = M_Connexio.BD.CreateCommand
        DA_C.SelectCommand.CommandText = SQL
        DA_C.Fill(DT_C)
        With CMB
            .AutoCompleteMode = AutoCompleteMode.Suggest
            .AutoCompleteSource = AutoCompleteSource.ListItems
            .DisplayMember = Display
            .FormattingEnabled = True
            .ValueMember = Valor
            .DataSource = DT_C
            .Text = ""
        End With
    End Sub

    ''' <summary>
    ''' Lists the lines that meet the criteria now on the form.
    ''' </summary>
    Friend Sub Cercar()
        DA.SelectCommand = M_Connexio.BD.CreateCommand
        DA.SelectCommand.CommandText = CONSULTA & M_Factures.GenerarSQLCriteris_FConsumsSel(Me, DA.SelectCommand) & " ORDER BY DATA_FACTURA_FL DESC, C_CUPS_FL"
        DT.Clear()
        DA.Fill(DT)
        If G1.DataSource Is Nothing Then
            BS.DataSource = DT
            G1.DataSource = BS
            Dim Titols() As String = {"Factura", "Full", "Línia", "Arxiu", "Full", "CUPS", "Pòlissa", "Data factura", "Des de", "Fins", "Activa", "Cost total", "Validat"}
            For i As Integer = 0 To Titols.Length - 1
                G1.Columns(i).HeaderText = Titols(i)
            Next
            G1.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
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

    ''' <summary>
    ''' Opens the chosen line in F_Consum, docked as the other detail forms are; F_Consum refreshes
    ''' this list after saving.
    ''' </summary>
    Private Sub G1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles G1.CellDoubleClick
        Try
            Rutina = Me.Text
            If BS.Current Is Nothing Then Exit Sub
            Dim DockP As DockPanel = Nothing
            Dim FP As Dependencies.I_Principal = MdiParent
            If FP.Classe_F_Principal(Me.MdiParent) Then DockP = FP.DPanel
            Dim F_C As New F_Consum
            F_C.AZ_5333883349634344 = AZ_5333883349634344
            F_C.Tag = BS.Current
            F_C.MyCaller = Me
            F_C.Show(DockP)
            F_C.MdiParent = MdiParent
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub G1_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles G1.PreviewKeyDown
        M_Forms.TeclatGrid(Me, e)
    End Sub

    Public Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos
        Dim Permis As String = M_Permisos.DictPermisos("P_FACTURES")
        ' The list changes nothing: without the licence it stays readable, and F_Consum opens read-only.
        If AZ_5333883349634344 <> 19620328 And Permis = "W" Then Permis = "R"
        B_Cercar.Enabled = (Permis <> "X")
        G1.Enabled = (Permis <> "X")
    End Sub

    Public Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
        If BS IsNot Nothing Then BS.Dispose() : BS = Nothing
        If DA IsNot Nothing Then DA.Dispose() : DA = Nothing
        If DT IsNot Nothing Then DT.Dispose() : DT = Nothing
        If DA_GR IsNot Nothing Then DA_GR.Dispose() : DA_GR = Nothing
        If DT_GR IsNot Nothing Then DT_GR.Dispose() : DT_GR = Nothing
        If DA_INST IsNot Nothing Then DA_INST.Dispose() : DA_INST = Nothing
        If DT_INST IsNot Nothing Then DT_INST.Dispose() : DT_INST = Nothing
        If DA_AM IsNot Nothing Then DA_AM.Dispose() : DA_AM = Nothing
        If DT_AM IsNot Nothing Then DT_AM.Dispose() : DT_AM = Nothing
        Me.Dispose()
    End Sub

    Public Sub Guardar(ByVal Registre As DataRow) Implements M_Interfaces.IForms.Guardar

    End Sub

    ''' <summary>
    ''' Lists the lines again with the same query, keeping the current row.
    ''' </summary>
    Public Sub Refrescar() Implements M_Interfaces.IForms.Refrescar
        Dim Posicio As Integer
        If G1.CurrentRow IsNot Nothing Then Posicio = G1.CurrentRow.Index
        DT.Clear()
        DA.Fill(DT)
        M_Forms.Posicio(G1, Posicio)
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
