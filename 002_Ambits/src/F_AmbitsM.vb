Option Explicit On
Imports OleDb
Imports MelviTor

''' <summary>
''' List and maintenance of AMBITS. Opened from the menu, or from F_Comptador / F_Inst to pick an
''' àmbit back into them with a double-click.
''' </summary>
Public Class F_AmbitsM
    Implements M_Interfaces.IForms
    Implements M_Interfaces.IForms_TT
    ''' <summary>
    ''' Lists the AMBITS table in grid G1. With write permission, rows can be edited and added in
    ''' place, and deleted through M_Ambits.Esborrar_Ambit. DA reads the table into DT, and BS binds
    ''' DT to the grid. Each time the current row changes, Guardar writes the row being left with
    ''' the commands OleDbCommandBuilder derives. A concurrency failure leaves an error mark on the
    ''' row; a click on its row header then forces the save with a direct UPDATE or discards the
    ''' edit. When MyCaller is a meter or installation form, a double-click passes the chosen àmbit
    ''' into that form's combo and closes this list.
    ''' </summary>
    Private DA As New OleDbDataAdapter
    Private DT As New DataTable
    ''' <summary>
    ''' Declared WithEvents so that BS_CurrentChanged can save the row being left whenever the grid
    ''' moves to another row.
    ''' </summary>
    Private WithEvents BS As New BindingSource
    Private FF As New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory
    Public MyCaller As Form = Nothing
    ''' <summary>
    ''' The DataRow behind BS.Current, kept by BS_CurrentChanged. Guardar, GuardarUltim and
    ''' DescartarUltim act on it, and it is Nothing when the list has no current item.
    ''' </summary>
    Private CurrentRow As DataRow
    ''' <summary>
    ''' Caption of the message boxes; only B_Esborrar_Click sets it from Me.Text.
    ''' </summary>
    Private Rutina As String
    Private _ControlToolTip As ToolTip
    ''' <summary>
    ''' Compared with 19620328 in AplicarPermisos; any other value forces read-only permission.
    ''' </summary>
    Public AZ_5333883349634344 As Long   'AZ-ID_5333883349634344 

    Private Sub F_AmbitsM_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Call M_Forms.Carregar_Missatges(Me)
    End Sub

    Private Sub F_AmbitsM_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' If releasing the data objects throws, the close is cancelled and the form stays
            ' open.
            Call Finalitzar()
        Catch ex As Exception
            e.Cancel = True
        End Try
    End Sub

    Private Sub F_AmbitsM_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The shared connection is opened only when it is closed, so the Fill in G1_Init has a
        ' live connection.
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
        ' No DeleteCommand: deletion goes through M_Ambits.Esborrar_Ambit.
        Dim CommandUpdateBuilder As New OleDbCommandBuilder(DA)
        ' The builder derives UPDATE and INSERT from the SELECT on AMBITS, so they cover only the
        ' two selected columns and need the table's key among them. Guardar depends on these
        ' commands for DA.Update.
        DA.UpdateCommand = CommandUpdateBuilder.GetUpdateCommand
        DA.InsertCommand = CommandUpdateBuilder.GetInsertCommand
        ' Fill loads every row as Unchanged, so nothing is written until a row is edited or added.
        DA.Fill(DT)

        BS.DataSource = DT
        G1.DataSource = BS
        With G1
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            ' The grid starts read-only with no new-row line. AplicarPermisos opens editing and
            ' adding only for the "W" permission.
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
                .DataPropertyName = "CODI_AM"
                .HeaderText = "Codi"
            End With
            ' Typing in the cells stops at 25 characters for the code and 100 for the description.
            DirectCast(G1.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 25
            With .Columns(1)
                .DataPropertyName = "DESCRIPCIO_AM"
                .HeaderText = "Àmbit"
            End With
            DirectCast(G1.Columns(1), DataGridViewTextBoxColumn).MaxInputLength = 100
        End With
        ' The filter factory offers "between" operators for date and numeric columns in the filter
        ' boxes.
        FF.DefaultShowDateInBetweenOperator = True
        FF.DefaultShowNumericInBetweenOperator = True
        _extender.FilterFactory = FF
    End Sub

    Private Function Consulta() As String
        ' Rows come sorted by description, not by code.
        Consulta = "SELECT CODI_AM, DESCRIPCIO_AM FROM AMBITS ORDER BY DESCRIPCIO_AM"
    End Function

    Private Sub B_Sortir_Click(sender As Object, e As EventArgs) Handles B_Sortir.Click
        Me.Close()
    End Sub

    Private Sub G1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles G1.CellDoubleClick
        ' Code and description are read by column name from the grid's current row.
        Dim Codi As String = G1.CurrentRow.Cells("CODI_AM").Value.ToString
        Dim Descripcio As String = G1.CurrentRow.Cells("DESCRIPCIO_AM").Value.ToString
        Dim TC As TabControl = Nothing
        Dim TP As TabPage = Nothing
        Dim CMB1 As ComboBox = Nothing
        Try
            ' With no caller, as when the form is opened from the menu, a double-click does
            ' nothing.
            If MyCaller IsNot Nothing Then
                ' F_COMPTADOR and F_INST get the chosen àmbit; any other caller just closes this form.
                Select Case UCase(MyCaller.Name)
                    Case "F_COMPTADOR"
                        Dim F1 As Dependencies.I_Comptador = DirectCast(MyCaller, Dependencies.I_Comptador)
                        ' The caller's type is confirmed before its controls are reached by name:
                        ' tab T_COMPTADOR, page TP_DADES, combo CMB_AMBIT_COMP. SetCombobox also
                        ' gets the caller's BS and its AMBIT_COMP field.
                        If F1.Classe_F_Comptador(MyCaller) Then
                            TC = DirectCast(MyCaller.Controls("T_COMPTADOR"), TabControl)
                            TP = TC.TabPages("TP_DADES")
                            CMB1 = DirectCast(TP.Controls("CMB_AMBIT_COMP"), ComboBox)
                            Call M_Comuns.SetCombobox(CMB1, Codi, Descripcio, F1.BS, "AMBIT_COMP")
                        End If
                    Case "F_INST"
                        Dim F2 As Dependencies.I_Inst = DirectCast(MyCaller, Dependencies.I_Inst)
                        ' Same path for an installation: T_INST, TP_DADES, CMB_AMBIT_INST, and the
                        ' AMBIT_INST field of the caller's BS.
                        If F2.Classe_F_Inst(MyCaller) Then
                            TC = DirectCast(MyCaller.Controls("T_INST"), TabControl)
                            TP = TC.TabPages("TP_DADES")
                            CMB1 = DirectCast(TP.Controls("CMB_AMBIT_INST"), ComboBox)
                            Call M_Comuns.SetCombobox(CMB1, Codi, Descripcio, F2.BS, "AMBIT_INST")
                        End If
                End Select
                ' The list closes after the value is passed, whatever the caller's name.
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Friend Sub Filtratge(ByVal cas As String)
        ' Like matches by prefix, so the combo text only has to start with Off, And or Or. "Off"
        ' clears the filters and hides the filter boxes.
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
            ' Any other text clears the filters but leaves the boxes where they were.
            _extender.ClearFilters()
        End If
        ' The filter expression text is hidden in every case.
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
        ' In this form, only Guardar sets error text on a row, after it catches a concurrency
        ' conflict.
        If Len(G1.CurrentRow.ErrorText) > 0 Then
            Resp = MessageBox.Show(M_Forms.MSG(3), Rutina, _
            MessageBoxButtons.YesNoCancel, MessageBoxIcon.Error)
            ' Yes forces this user's values in, No restores the loaded ones, and Cancel leaves the
            ' row marked.
            If Resp = Windows.Forms.DialogResult.Yes Then
                Call GuardarUltim()
            ElseIf Resp = Windows.Forms.DialogResult.No Then
                Call DescartarUltim()
            End If
        End If
    End Sub

    Private Sub GuardarUltim()
        Dim MiConsulta As String
        Dim Codi_Or As String
        Dim Codi_Ac As String
        Dim Descripcio_Ac As String
        Try
            ' The original code finds the stored row even when the code itself was edited. For
            ' example, changing code A1 to A2 sends A2, the description, and then A1 for the
            ' WHERE.
            Codi_Or = CurrentRow.Item("CODI_AM", DataRowVersion.Original).ToString
            Codi_Ac = CurrentRow.Item("CODI_AM", DataRowVersion.Current).ToString
            Descripcio_Ac = CurrentRow.Item("DESCRIPCIO_AM", DataRowVersion.Current).ToString

            ' Unlike the builder's command, which compares the loaded values, this UPDATE matches
            ' on the code alone and so overwrites what was stored meanwhile.
            MiConsulta = "UPDATE AMBITS SET CODI_AM = ?, DESCRIPCIO_AM = ? WHERE CODI_AM = ?"

            Dim Cmd As OleDbCommand
            Cmd = M_Connexio.BD.CreateCommand
            Cmd.CommandText = MiConsulta
            ' OleDb parameters are positional: their names are ignored, and the order must follow
            ' the ? marks.
            Cmd.Parameters.AddWithValue("@CODI_AM", Codi_Ac)
            Cmd.Parameters.AddWithValue("@DESCRIPCIO_AM", Descripcio_Ac)
            Cmd.Parameters.AddWithValue("@CODI_AM_OR", Codi_Or)
            Cmd.ExecuteNonQuery()
            ' The row is marked Unchanged, so the Guardar call after it finds nothing left to
            ' write.
            CurrentRow.ClearErrors()
            CurrentRow.AcceptChanges()
            Call Guardar(CurrentRow)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub DescartarUltim()
        ' RejectChanges returns the row to the values it had when loaded and drops the pending
        ' edit.
        CurrentRow.RejectChanges()
        CurrentRow.ClearErrors()
    End Sub

    Private Sub BS_CurrentChanged(sender As Object, e As EventArgs) Handles BS.CurrentChanged
        Try
            ' Saves the row being left before CurrentRow moves on.
            Call Guardar(CurrentRow)
            ' When BS has no current item, the cast yields Nothing and .Row throws, so CurrentRow
            ' ends as Nothing.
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
            Rutina = Me.Text
            ' The prompt shows MSG(1) followed by the selected code and a question mark.
            Resp = MessageBox.Show(M_Forms.MSG(1) & " " & G1("CODI_AM", G1.CurrentRow.Index).Value.ToString & " ?", Rutina, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Resp = Windows.Forms.DialogResult.Yes Then
                Codi = G1("CODI_AM", G1.CurrentRow.Index).Value.ToString
                ' Esborrar_Ambit reports the result as a Boolean: False shows MSG(2), and True
                ' reloads the list.
                Esborrat = M_Ambits.Esborrar_Ambit(Codi)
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
        Dim P_AMBITS As String = M_Permisos.DictPermisos("P_AMBITS")
        ' The permission comes from DictPermisos under P_AMBITS and drops to "R" unless the ID
        ' field holds exactly 19620328.
        If AZ_5333883349634344 <> 19620328 Then P_AMBITS = "R"
        ' Only "W" enables editing, adding and deleting.
        B_Esborrar.Enabled = IIf(P_AMBITS = "W", True, False)
        ' For example, "W" gives a delete button, a new-row line and editable cells; "R" or any
        ' other value leaves the grid read-only.
        G1.AllowUserToAddRows = IIf(P_AMBITS = "W", True, False)
        G1.ReadOnly = IIf(P_AMBITS = "W", False, True)
        B_Refrescar.Enabled = True
        B_Sortir.Enabled = True
    End Sub

    Public Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
        ' Each object is disposed once and set to Nothing, then the form itself is disposed.
        If BS IsNot Nothing Then BS.Dispose() : BS = Nothing
        If DT IsNot Nothing Then DT.Dispose() : DT = Nothing
        If DA IsNot Nothing Then DA.Dispose() : DA = Nothing
        Me.Dispose()
    End Sub

    Public Sub Guardar(ByVal Registre As DataRow) Implements M_Interfaces.IForms.Guardar
        Try
            ' Only this row is written, and only when it was added or changed.
            If Registre IsNot Nothing AndAlso (Registre.RowState = DataRowState.Added Or Registre.RowState = DataRowState.Modified) Then
                ' A one-row array limits the write to this row: the builder's INSERT for an Added
                ' row, or its UPDATE for a Modified one. Update then marks the row Unchanged.
                DA.Update(New DataRow() {Registre})
                Call Registre.ClearErrors()
            End If
        Catch ex1 As DBConcurrencyException
            ' The row keeps its pending values and an error mark; the row header then offers to
            ' save or discard it.
            Registre.RowError = M_Forms.MSG(4)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Refrescar() Implements M_Interfaces.IForms.Refrescar
        Dim Posicio As Integer
        If G1.CurrentRow IsNot Nothing Then Posicio = G1.CurrentRow.Index
        ' Clear drops every row, including any edit not yet saved, before the table is read again.
        DT.Clear()
        DA.Fill(DT)
        ' Index 0, meaning the first row or no current row, is not passed to M_Forms.Posicio.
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
