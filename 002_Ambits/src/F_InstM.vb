Option Explicit On
Imports OleDb
Imports MelviTor
Imports WeifenLuo.WinFormsUI.Docking

''' <summary>
''' List of INSTALACIONS. From F_InstSel it shows the installations that meet its criteria and
''' opens F_Inst on a double-click; from F_Comptador (NoPucEditar) a double-click picks the
''' installation back into the meter.
''' </summary>
Public Class F_InstM
    Implements M_Interfaces.IForms
    Implements M_Interfaces.IForms_TT
    ''' <summary>
    ''' Lists INSTALACIONS read-only, narrowed by F_InstSel's criteria when that form is the caller,
    ''' and works in one of two modes decided at the double-click. In lookup mode (NoPucEditar), the
    ''' chosen code and name go into the meter form's installation combo and the list closes.
    ''' Otherwise the installation opens in a docked F_Inst. New and deleted installations go
    ''' through M_Inst.Crear_Inst and Esborrar_Inst, each followed by Refrescar, and Guardar has
    ''' nothing to write.
    ''' </summary>
    Private DA As New OleDbDataAdapter
    Private DT As New DataTable
    Private BS As New BindingSource
    Private FF As New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory
    Public MyCaller As Form = Nothing
    ''' <summary>
    ''' Lookup mode. F_Comptador sets it after Show, so it is read at the double-click, not on Load.
    ''' </summary>
    Public NoPucEditar As Boolean = False
    Private Rutina As String
    Private _ControlToolTip As ToolTip
    ''' <summary>
    ''' AplicarPermisos forces "R" unless this holds 19620328; Obrir_Inst hands it to F_Inst.
    ''' </summary>
    Public AZ_5333883349634344 As Long   'AZ-ID_5333883349634344 

    Private Sub F_InstM_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Call M_Forms.Carregar_Missatges(Me)
    End Sub

    Private Sub F_InstM_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Call Finalitzar()
        Catch ex As Exception
            e.Cancel = True
        End Try
    End Sub

    Private Sub F_InstM_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The shared connection is opened only when it is closed, so G1_Init can fill the list.
        If M_Connexio.BD.State = ConnectionState.Closed Then Call M_Connexio.Conectar()
        Me.Cursor = Cursors.WaitCursor
        Call G1_Init()
        Call M_Comuns.CarregarComboFiltreGrid(CMB_Filtre)
        Call M_Forms.Carregar_Form(Me, TT)
        ControlToolTip = TT
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub G1_Init()
        Dim Cmd As New OleDbCommand
        Cmd = M_Connexio.BD.CreateCommand
        Cmd.CommandText = Consulta()
        ' DA gets only a SelectCommand, so the list is never written back.
        DA.SelectCommand = Cmd
        DA.Fill(DT)

        BS.DataSource = DT
        G1.DataSource = BS
        With G1
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .ReadOnly = True
            .AutoGenerateColumns = True
            .AllowUserToOrderColumns = True
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = True
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            .MultiSelect = False
            ' Captions follow the SELECT's order: CODI_INST, NOM_INST, AMBIT_INST, TIPUS_INST,
            ' ADREÇA_INST.
            .Columns(0).HeaderText = "Codi"
            .Columns(1).HeaderText = "Nom"
            .Columns(2).HeaderText = "Àmbit"
            .Columns(3).HeaderText = "Tipus"
            .Columns(4).HeaderText = "Adreça"
            .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        End With
        FF.DefaultShowDateInBetweenOperator = True
        FF.DefaultShowNumericInBetweenOperator = True
        _extender.FilterFactory = FF
    End Sub

    Private Function Consulta() As String
        Dim Criteris As String = ""
        ' Criteria are read only when the caller is F_InstSel; from F_Comptador or the menu, every
        ' installation is listed.
        If TypeOf MyCaller Is F_InstSel Then Criteris = M_Inst.GenerarSQLCriteris_FInstSel(MyCaller)
        ' The criteria text is joined straight after the table name, so any non-empty text must
        ' begin with its own separator. Rows are sorted by name.
        Consulta = "SELECT CODI_INST, NOM_INST, AMBIT_INST, TIPUS_INST, ADREÇA_INST FROM INSTALACIONS" & Criteris & " ORDER BY NOM_INST"
    End Function

    Private Sub B_Sortir_Click(sender As Object, e As EventArgs) Handles B_Sortir.Click
        Me.Close()
    End Sub

    Private Sub G1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles G1.CellDoubleClick
        Dim TC As TabControl = Nothing
        Dim TP As TabPage = Nothing
        Dim CMB1 As ComboBox = Nothing
        Try
            Rutina = Me.Text
            ' Code and name are read by column name from the grid's current row, in both modes.
            Dim Codi As String = G1.CurrentRow.Cells("CODI_INST").Value.ToString
            Dim Nom As String = G1.CurrentRow.Cells("NOM_INST").Value.ToString
            If NoPucEditar Then
                ' A caller other than F_COMPTADOR, or no caller, receives nothing, but the list
                ' still closes.
                If MyCaller IsNot Nothing Then
                    Select Case UCase(MyCaller.Name)
                        Case "F_COMPTADOR"
                            Dim F1 As Dependencies.I_Comptador = DirectCast(MyCaller, Dependencies.I_Comptador)
                            ' The caller's type is confirmed, then its controls are found by name:
                            ' tab T_COMPTADOR, page TP_DADES, combo CMB_CODI_INST_COMP.
                            ' SetCombobox also gets the caller's BS and its CODI_INST_COMP field.
                            If F1.Classe_F_Comptador(MyCaller) Then
                                TC = DirectCast(MyCaller.Controls("T_COMPTADOR"), TabControl)
                                TP = TC.TabPages("TP_DADES")
                                CMB1 = DirectCast(TP.Controls("CMB_CODI_INST_COMP"), ComboBox)
                                Call M_Comuns.SetCombobox(CMB1, Codi, Nom, F1.BS, "CODI_INST_COMP")
                            End If
                    End Select
                End If
                Me.Close()
            Else
                ' Outside lookup mode, the clicked row's DataRowView opens in F_Inst.
                Call Obrir_Inst(BS.Current)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens F_Inst docked on the installation held by Registre (a DataRowView of this list or the
    ''' DataRow Crear_Inst returns).
    ''' </summary>
    Private Sub Obrir_Inst(ByVal Registre As Object)
        Dim DockP As DockPanel = Nothing
        Dim F_I As New F_Inst
        Dim FP As Dependencies.I_Principal = MdiParent
        ' The docking panel comes from the main form when MdiParent passes Classe_F_Principal;
        ' otherwise DockP stays Nothing.
        If FP.Classe_F_Principal(Me.MdiParent) Then DockP = FP.DPanel
        F_I.AZ_5333883349634344 = AZ_5333883349634344
        ' F_Inst receives the record in Tag and this list as MyCaller.
        F_I.Tag = Registre
        F_I.MyCaller = Me
        F_I.Show(DockP)
        F_I.MdiParent = MdiParent
    End Sub

    Private Sub B_Nou_Click(sender As Object, e As EventArgs) Handles B_Nou.Click
        Dim Registre As DataRow
        Try
            Rutina = Me.Text
            Registre = M_Inst.Crear_Inst()
        Catch ex As Exception
            ' Crear_Inst has already shown its error.
            Exit Sub
        End Try
        Try
            ' Reloading first puts the new installation in the list; the editor then opens on the
            ' DataRow that Crear_Inst returned.
            Call Refrescar()
            Call Obrir_Inst(Registre)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub B_Esborrar_Click(sender As Object, e As EventArgs) Handles B_Esborrar.Click
        Try
            Dim Codi As String
            Dim Resp As DialogResult = System.Windows.Forms.DialogResult.No
            Dim Esborrat As Boolean = False
            Rutina = Me.Text
            ' The prompt shows MSG(1), the code and a question mark; once confirmed, the code is
            ' read again by column name.
            Resp = MessageBox.Show(M_Forms.MSG(1) & " " & G1("CODI_INST", G1.CurrentRow.Index).Value.ToString & " ?", Rutina, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Resp = Windows.Forms.DialogResult.Yes Then
                Codi = G1("CODI_INST", G1.CurrentRow.Index).Value.ToString
                ' False from Esborrar_Inst shows MSG(2) and keeps the list unchanged; True reloads
                ' it.
                Esborrat = M_Inst.Esborrar_Inst(Codi)
                If Esborrat = False Then
                    MessageBox.Show(M_Forms.MSG(2), Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    Call Refrescar()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub B_Refrescar_Click(sender As Object, e As EventArgs) Handles B_Refrescar.Click
        Call Refrescar()
    End Sub

    Friend Sub Filtratge(ByVal cas As String)
        ' Prefix match on the combo text. Off clears and hides the filters, And or Or shows the
        ' boxes on top and sets the combining operator, and any other text only clears.
        If cas Like "Off*" Then
            _extender.ClearFilters()
            _extender.FilterBoxPosition = GridViewExtensions.FilterPosition.Off
        ElseIf cas Like "And*" Then
            _extender.FilterBoxPosition = GridViewExtensions.FilterPosition.Top
            _extender.Operator = GridViewExtensions.LogicalOperators.And
        ElseIf cas Like "Or*" Then
            _extender.FilterBoxPosition = GridViewExtensions.FilterPosition.Top
            _extender.Operator = GridViewExtensions.LogicalOperators.Or
        Else
            _extender.ClearFilters()
        End If
        ' The filter text stays hidden whatever was chosen.
        _extender.FilterTextVisible = False
    End Sub

    Private Sub CMB_Filtre_DropDownClosed(sender As Object, e As EventArgs) Handles CMB_Filtre.DropDownClosed
        Call Filtratge(CMB_Filtre.Text)
    End Sub

    Private Sub G1_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles G1.PreviewKeyDown
        Call M_Forms.TeclatGrid(Me, e)
    End Sub

    Public Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos
        Dim P_INST As String = M_Permisos.DictPermisos("P_INST")
        ' The permission is read under P_INST and forced to "R" unless the ID field holds
        ' 19620328.
        If AZ_5333883349634344 <> 19620328 Then P_INST = "R"
        ' Only "W" creates and deletes; the list itself is never edited in place.
        B_Nou.Enabled = IIf(P_INST = "W", True, False)
        B_Esborrar.Enabled = IIf(P_INST = "W", True, False)
        B_Refrescar.Enabled = True
        B_Sortir.Enabled = True
    End Sub

    Public Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
        ' Disposes the binding source, table and adapter once each, then the form.
        If BS IsNot Nothing Then BS.Dispose() : BS = Nothing
        If DT IsNot Nothing Then DT.Dispose() : DT = Nothing
        If DA IsNot Nothing Then DA.Dispose() : DA = Nothing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' There is nothing to write: the grid stays read-only, and installations are changed in
    ''' F_Inst.
    ''' </summary>
    Public Sub Guardar(ByVal Registre As DataRow) Implements M_Interfaces.IForms.Guardar

    End Sub

    Public Sub Refrescar() Implements M_Interfaces.IForms.Refrescar
        Dim Posicio As Integer
        ' The current index is kept and restored after the reload, except for index 0.
        If G1.CurrentRow IsNot Nothing Then Posicio = G1.CurrentRow.Index
        DT.Clear()
        ' The reload reruns the query built at load time, so the F_InstSel criteria are those of
        ' that moment.
        DA.Fill(DT)
        If Posicio <> 0 Then Call M_Forms.Posicio(G1, Posicio)
    End Sub

    Property ControlToolTip As ToolTip Implements M_Interfaces.IForms_TT.ControlToolTip
        Get
            Return _ControlToolTip
        End Get
        Set(value As ToolTip)
            _ControlToolTip = value
        End Set
    End Property
End Class
