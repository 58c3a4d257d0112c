' Shows the installation types from the TIPUS_INST table in a grid, where they can be filtered,
' edited and deleted, and lets a calling form pick one of them. Load opens the connection if
' needed and fills the grid from an adapter whose update and insert commands are generated from
' the SELECT. Edits are written one row at a time by Guardar whenever the binding source moves to
' another row and when the form closes. If a write finds no row to update, an error is marked on
' the row, and clicking its header then offers to force the save or discard it. Double-clicking a
' row sends the chosen code and description back to an F_INST caller and closes this form.
Option Explicit On
Imports OleDb
Imports MelviTor

Public Class F_Tipus_InstM
    Implements M_Interfaces.IForms
    Implements M_Interfaces.IForms_TT
    ''' <summary>
    ''' Filled in G1_Init and again by Refrescar; Guardar uses its generated commands to send edits.
    ''' </summary>
    Private DA As New OleDbDataAdapter
    Private DT As New DataTable
    ''' <summary>
    ''' Receives only the result of GetChanges in Guardar, where it decides whether an update runs.
    ''' </summary>
    Private DT_Dif As New DataTable
    Private WithEvents BS As New BindingSource
    Private FF As New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory
    ''' <summary>
    ''' Set by the opener; while it is Nothing, double-clicking a row does nothing and the form
    ''' stays open.
    ''' </summary>
    Public MyCaller As Form = Nothing
    Public VINC As String
    ''' <summary>
    ''' The row the binding source last pointed at; it is saved when the position moves, and
    ''' GuardarUltim and DescartarUltim act on it.
    ''' </summary>
    Private CurrentRow As DataRow
    ''' <summary>
    ''' Used as the message box caption, but only B_Esborrar_Click assigns it, from the form title.
    ''' </summary>
    Private Rutina As String
    Private _ControlToolTip As ToolTip
    ''' <summary>
    ''' AplicarPermisos compares this to a fixed value; any other value forces read-only access.
    ''' </summary>
    Public AZ_5333883349634344 As Long   'AZ-ID_5333883349634344 

    Private Sub F_Tipus_InstM_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Call M_Forms.Carregar_Missatges(Me)
    End Sub

    Private Sub F_Tipus_InstM_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' If Finalitzar throws, the close is cancelled and the form stays open.
        Try
            Call Finalitzar()
        Catch ex As Exception
            e.Cancel = True
        End Try
    End Sub

    Private Sub F_Tipus_InstM_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' G1_Init fills the table through this shared connection, so it must be open first.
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
        DA.SelectCommand = Cmd
        ' The builder derives UPDATE and INSERT statements from the single-table SELECT, which
        ' requires that the query return the table's key. No delete command is set, because
        ' deletion goes through M_Tipus_Inst.
        Dim CommandUpdateBuilder As New OleDbCommandBuilder(DA)
        DA.UpdateCommand = CommandUpdateBuilder.GetUpdateCommand
        DA.InsertCommand = CommandUpdateBuilder.GetInsertCommand
        DA.Fill(DT)

        BS.DataSource = DT
        G1.DataSource = BS
        With G1
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            ' The grid starts locked. AplicarPermisos can unlock editing and adding for write
            ' access.
            .ReadOnly = True
            .AutoGenerateColumns = True
            .AllowUserToOrderColumns = True
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = True
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders
            .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            .MultiSelect = False

            With .Columns(0)
                .DataPropertyName = "CODI_TI"
                .HeaderText = "Codi"
            End With
            DirectCast(G1.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 25
            With .Columns(1)
                .DataPropertyName = "DESCRIPCIO_TI"
                .HeaderText = "Tipus Instal·lació"
            End With
            DirectCast(G1.Columns(1), DataGridViewTextBoxColumn).MaxInputLength = 100
        End With
        FF.DefaultShowDateInBetweenOperator = True
        FF.DefaultShowNumericInBetweenOperator = True
        _extender.FilterFactory = FF
    End Sub

    Private Function Consulta() As String
        Consulta = "SELECT CODI_TI, DESCRIPCIO_TI FROM TIPUS_INST ORDER BY DESCRIPCIO_TI"
    End Function

    Private Sub B_Sortir_Click(sender As Object, e As EventArgs) Handles B_Sortir.Click
        Me.Close()
    End Sub

    Private Sub G1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles G1.CellDoubleClick
        ' An empty list, or the blank new row, has nothing to choose.
        If G1.CurrentRow Is Nothing OrElse G1.CurrentRow.IsNewRow Then Exit Sub
        ' The cells are read by column name, which relies on the generated names matching the
        ' field names.
        Dim Codi As String = G1.CurrentRow.Cells("CODI_TI").Value.ToString
        Dim Descripcio As String = G1.CurrentRow.Cells("DESCRIPCIO_TI").Value.ToString
        Dim TC As TabControl = Nothing
        Dim TP As TabPage = Nothing
        Dim CMB1 As ComboBox = Nothing
        Try
            If MyCaller IsNot Nothing Then
                ' The caller is matched by form name, ignoring case. Only F_INST is handled; any
                ' other caller simply closes this form.
                Select Case UCase(MyCaller.Name)
                    Case "F_INST"
                        Dim F1 As Dependencies.I_Inst = DirectCast(MyCaller, Dependencies.I_Inst)
                        If F1.Classe_F_Inst(MyCaller) Then
                            ' The combo box is reached by name through T_INST, then TP_DADES, then
                            ' CMB_TIPUS_INST. If one is missing, an exception is raised, the Catch
                            ' shows it, and the form stays open.
                            TC = DirectCast(MyCaller.Controls("T_INST"), TabControl)
                            TP = TC.TabPages("TP_DADES")
                            CMB1 = DirectCast(TP.Controls("CMB_TIPUS_INST"), ComboBox)
                            Call M_Comuns.SetCombobox(CMB1, Codi, Descripcio, F1.BS, "TIPUS_INST")
                        End If
                End Select
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Friend Sub Filtratge(ByVal cas As String)
        ' Like matches by prefix, so "Or ..." selects OR filtering. Text matching none of the
        ' prefixes only clears the filters and leaves the filter box where it was.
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
        _extender.FilterTextVisible = False
    End Sub

    Private Sub CMB_Filtre_DropDownClosed(sender As Object, e As EventArgs) Handles CMB_Filtre.DropDownClosed
        Call Filtratge(CMB_Filtre.Text)
    End Sub

    Private Sub G1_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles G1.PreviewKeyDown
        Call M_Forms.TeclatGrid(Me, e)
    End Sub

    Private Sub G1_RowHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles G1.RowHeaderMouseClick
        Dim Resp As DialogResult
        ' Guardar sets this error text when a save fails on concurrency. Yes forces the save, No
        ' discards the edits, and Cancel leaves the row marked.
        If Len(G1.CurrentRow.ErrorText) > 0 Then
            Resp = MessageBox.Show(M_Forms.MSG(3), Rutina, _
            MessageBoxButtons.YesNoCancel, MessageBoxIcon.Error)
            If Resp = Windows.Forms.DialogResult.Yes Then
                Call GuardarUltim()
            ElseIf Resp = Windows.Forms.DialogResult.No Then
                Call DescartarUltim()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the current values directly and finds the row by its original code, outside the
    ''' adapter's generated command. For example, changing the code from A to B runs SET CODI_TI = B
    ''' ... WHERE CODI_TI = A. If that original code no longer exists, zero rows are affected and
    ''' the concurrency message is shown.
    ''' </summary>
    Private Sub GuardarUltim()
        Dim MiConsulta As String
        Dim Codi_Or As String
        Dim Codi_Ac As String
        Dim Descripcio_Or As String
        Dim Descripcio_Ac As String
        Dim LinAfect As Integer
        Try
            Codi_Or = CurrentRow.Item("CODI_TI", DataRowVersion.Original).ToString
            Codi_Ac = CurrentRow.Item("CODI_TI", DataRowVersion.Current).ToString
            Descripcio_Or = CurrentRow.Item("DESCRIPCIO_TI", DataRowVersion.Original).ToString
            Descripcio_Ac = CurrentRow.Item("DESCRIPCIO_TI", DataRowVersion.Current).ToString

            MiConsulta = "UPDATE TIPUS_INST SET CODI_TI = ?, DESCRIPCIO_TI = ? WHERE CODI_TI = ?"

            Dim Cmd As OleDbCommand
            Cmd = M_Connexio.BD.CreateCommand
            Cmd.CommandText = MiConsulta
            ' OLE DB parameters bind by position, so these three must stay in the same order as
            ' the question marks.
            Cmd.Parameters.AddWithValue("@CODI_TI", Codi_Ac)
            Cmd.Parameters.AddWithValue("@DESCRIPCIO_TI", Descripcio_Ac)
            Cmd.Parameters.AddWithValue("@CODI_TI_OR", Codi_Or)
            LinAfect = Cmd.ExecuteNonQuery
            If LinAfect = 0 Then Throw New DBConcurrencyException(M_Forms.MSG(4))
            CurrentRow.ClearErrors()
            ' AcceptChanges marks the row Unchanged, so the adapter has nothing to send for it in
            ' the following Guardar.
            CurrentRow.AcceptChanges()
            Call Guardar(CurrentRow)
        Catch Ex1 As DBConcurrencyException
            MessageBox.Show(Ex1.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub DescartarUltim()
        ' Restores the values the row had when it was last accepted. A row that was added and
        ' never saved is removed from the table instead.
        CurrentRow.RejectChanges()
        CurrentRow.ClearErrors()
    End Sub

    Private Sub BS_CurrentChanged(sender As Object, e As EventArgs) Handles BS.CurrentChanged
        Try
            ' The previous row is saved before moving on. On the first move CurrentRow is Nothing,
            ' so Guardar skips it. If BS.Current gives no row, for example on an empty list, the
            ' Catch leaves CurrentRow as Nothing.
            Call Guardar(CurrentRow)
            CurrentRow = CType(BS.Current, DataRowView).Row
        Catch ex As Exception
            CurrentRow = Nothing
        End Try
    End Sub

    Private Sub B_Refrescar_Click(sender As Object, e As EventArgs) Handles B_Refrescar.Click
        Call Refrescar()
    End Sub

    Private Sub B_Esborrar_Click(sender As Object, e As EventArgs) Handles B_Esborrar.Click
        Try
            Dim Codi As String
            Dim Resp As DialogResult = System.Windows.Forms.DialogResult.No
            Dim Esborrat As Boolean = False
            Codi = ""
            Rutina = Me.Text
            ' Confirmem que realment vol eliminar el registre que es mostra
            Resp = MessageBox.Show(M_Forms.MSG(1) & " " & G1("CODI_TI", G1.CurrentRow.Index).Value.ToString & " ?", Rutina, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Resp = Windows.Forms.DialogResult.Yes Then
                Codi = G1("CODI_TI", G1.CurrentRow.Index).Value.ToString
                ' A False result means the module did not delete the row. Only after a successful
                ' deletion is the grid reloaded.
                Esborrat = M_Tipus_Inst.Esborrar_Tipus_Inst(Codi)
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

    Public Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos
        ' Only the value "W" enables deleting, adding and editing; any other value leaves the grid
        ' read-only. Refresh and exit stay available in both cases.
        Dim P_TIPUS_INST As String = M_Permisos.DictPermisos("P_TIPUS_INST")
        If AZ_5333883349634344 <> 19620328 Then P_TIPUS_INST = "R"
        B_Esborrar.Enabled = IIf(P_TIPUS_INST = "W", True, False)
        G1.AllowUserToAddRows = IIf(P_TIPUS_INST = "W", True, False)
        G1.ReadOnly = IIf(P_TIPUS_INST = "W", False, True)
        B_Refrescar.Enabled = True
        B_Sortir.Enabled = True
    End Sub

    Public Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
        ' Each field is set to Nothing after disposal, so a repeated call skips it. The row being
        ' edited is saved first; leaving its cell lets the grid drop a blank new row left empty.
        If BS IsNot Nothing Then G1.CurrentCell = Nothing : BS.EndEdit() : Call Guardar(CurrentRow)
        If BS IsNot Nothing Then BS.Dispose() : BS = Nothing
        If DT IsNot Nothing Then DT.Dispose() : DT = Nothing
        If DA IsNot Nothing Then DA.Dispose() : DA = Nothing
        If DT_Dif IsNot Nothing Then DT_Dif.Dispose() : DT_Dif = Nothing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' A concurrency failure is not shown here. It marks the row with an error text, which
    ''' RowHeaderMouseClick later offers to resolve. Any other error is shown to the user.
    ''' </summary>
    Public Sub Guardar(ByVal Registre As DataRow) Implements M_Interfaces.IForms.Guardar
        Try
            If Registre IsNot Nothing Then
                Dim Reg() As DataRow = {Registre}
                ' This only decides whether to write: if nothing in DT is added or modified,
                ' DT_Dif is Nothing and no update runs. Only Registre is sent to the adapter.
                DT_Dif = DT.GetChanges(DataRowState.Added Or DataRowState.Modified)
                If DT_Dif IsNot Nothing Then
                    DA.Update(Reg)
                    Call Registre.ClearErrors()
                End If
            End If
        Catch ex1 As DBConcurrencyException
            Registre.RowError = M_Forms.MSG(4)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Refrescar() Implements M_Interfaces.IForms.Refrescar
        ' The row index is restored after reloading. For example, with row 7 current,
        ' M_Forms.Posicio is called with 7. With row 0 current, or no current row, Posicio stays 0
        ' and no repositioning is done.
        Dim Posicio As Integer
        If G1.RowCount >= 0 Then
            If G1.CurrentRow IsNot Nothing Then Posicio = G1.CurrentRow.Index
            ' Clear drops every row in DT, including any edits not yet saved, before the table is
            ' refilled.
            DT.Clear()
            DA.Fill(DT)
            If Posicio <> 0 Then Call M_Forms.Posicio(G1, Posicio)
        End If
    End Sub

    ''' <summary>
    ''' Exposes the TT tooltip that Load assigns for the IForms_TT interface.
    ''' </summary>
    Property ControlToolTip As ToolTip Implements M_Interfaces.IForms_TT.ControlToolTip
        Get
            Return _ControlToolTip
        End Get
        Set(value As ToolTip)
            _ControlToolTip = value
        End Set
    End Property
End Class
