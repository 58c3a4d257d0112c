' Shows the codes and descriptions of the TITULAR_PO table in a grid, lets users with write
' permission edit, add and delete them, and lets a calling policy form pick one by double-click.
' Data flows from one OleDbDataAdapter into a DataTable, then through BindingSource BS into grid
' G1. Edits are written back one row at a time, when the current row changes and when the form
' closes. CurrentRow is shared state: BS_CurrentChanged saves it before moving it, Guardar marks
' it with a row error on a concurrency clash, and a row-header click then offers to force the
' write or discard the edit. G1_Init must run before anything that uses DA, DT or the filter
' extender.
Imports OleDb
Imports MelviTor

Public Class F_TitularsM
    Implements MelviTor.M_Interfaces.IForms
    Implements MelviTor.M_Interfaces.IForms_TT
    Private DA As New OleDbDataAdapter
    Private DT As New DataTable
    ''' <summary>
    ''' Holds the last result of DT.GetChanges; it serves only as a test for whether the table has
    ''' any pending changes.
    ''' </summary>
    Private DT_Dif As New DataTable
    Private WithEvents BS As New BindingSource
    Private FF As New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory
    ''' <summary>
    ''' The form that opened this one; double-click selection acts only when it is set.
    ''' </summary>
    Public MyCaller As Form = Nothing
    Public VINC As String

    ''' <summary>
    ''' The row that BS was positioned on before the latest position change, so it can be saved when
    ''' the user leaves it.
    ''' </summary>
    Private CurrentRow As DataRow
    ''' <summary>
    ''' Caption for message boxes; it is filled from the form text only when delete is clicked, and
    ''' holds Nothing until then.
    ''' </summary>
    Private Rutina As String
    Public Property ControlToolTip As ToolTip Implements MelviTor.M_Interfaces.IForms_TT.ControlToolTip
    ''' <summary>
    ''' AplicarPermisos compares this with a fixed value; any other value, including the default 0,
    ''' forces read-only access.
    ''' </summary>
    Public AZ_5333883349634344 As Long
#Region "Formularis (Inicialització)"
    Private Sub F_TitularsM_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        M_Forms.Carregar_Missatges(Me)
    End Sub
    Private Sub F_TitularsM_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Finalitzar()
        Catch ex As Exception
            ' If saving or releasing resources fails, the close is cancelled so the form stays
            ' open with its data.
            e.Cancel = True
        End Try
    End Sub

    Private Sub F_TitularsM_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The shared connection must be open before G1_Init fills the table.
        If BD.State = ConnectionState.Closed Then Conectar()
        Me.Cursor = Cursors.WaitCursor
        G1_Init()
        CarregarComboFiltreGrid(CMB_Filtre)
        M_Forms.Carregar_Form(Me, TT)
        Me.ControlToolTip = Me.TT
        Me.Cursor = Cursors.Default
    End Sub
#End Region
#Region "Dades"
    Private Sub G1_Init()
        Dim CMD As New OleDbCommand ' Ini commmand
        Dim CMDB As OleDbCommandBuilder
        ' The command builder derives the update and insert statements from this select, so its
        ' columns decide what can be written back. Deletes go through Esborrar_Titular and a
        ' refresh, not through the adapter.
        CMD = BD.CreateCommand
        CMD.CommandText = Consulta()
        DA.SelectCommand = CMD ' asignamos la select que hemos creado
        CMDB = New OleDbCommandBuilder(DA)
        DA.UpdateCommand = CMDB.GetUpdateCommand
        DA.InsertCommand = CMDB.GetInsertCommand
        DA.Fill(DT)

        BS.DataSource = DT
        Me.G1.DataSource = BS
        With G1
            ' These read-only defaults are overridden by AplicarPermisos when the user has "W"
            ' permission.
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

            .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            .MultiSelect = False
            ' The columns are generated from the select in its order, so index 0 is CODI_TIT and
            ' index 1 is DESCRIPCIO_TIT; reordering the select would mislabel them.
            With .Columns(0)
                .DataPropertyName = "CODI_TIT"
                .HeaderText = "Codi"
            End With
            ' The input limits of 25 and 100 characters apply to typing in the grid only.
            DirectCast(Me.G1.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 25
            With .Columns(1)
                .DataPropertyName = "DESCRIPCIO_TIT"
                .HeaderText = "Titular"
            End With
            DirectCast(Me.G1.Columns(1), DataGridViewTextBoxColumn).MaxInputLength = 100
        End With
        FF.DefaultShowDateInBetweenOperator = True
        FF.DefaultShowNumericInBetweenOperator = True
        _extender.FilterFactory = FF

    End Sub
    Private Function Consulta() As String
        Consulta = "SELECT CODI_TIT, DESCRIPCIO_TIT FROM TITULAR_PO ORDER BY DESCRIPCIO_TIT"
    End Function
#End Region
#Region "Botons"
    Private Sub B_Sortir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Sortir.Click
        Me.Close()
    End Sub
#End Region
#Region "Accio"
    Private Sub G1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles G1.CellDoubleClick
        Dim Codi As String, Titular As String
        ' An empty list, or the blank new row, has nothing to choose.
        If G1.CurrentRow Is Nothing OrElse G1.CurrentRow.IsNewRow Then Exit Sub
        Codi = G1.CurrentRow.Cells("CODI_TIT").Value.ToString
        Titular = G1.CurrentRow.Cells("DESCRIPCIO_TIT").Value.ToString

        Dim Aux_Polissa As Dependencies.I_Polissa
        Dim CMB_Aux As ComboBox = Nothing
        Dim TC As TabControl = Nothing
        Dim TP As TabPage = Nothing

        CMB_Aux = Nothing
        Try
            If MyCaller IsNot Nothing Then
                ' The caller's name is compared in upper case, so "F_Polissa" also matches. Any
                ' other caller closes this form without receiving a value.
                Select Case UCase(MyCaller.Name)
                    Case "F_POLISSA"
                        Aux_Polissa = MyCaller
                        If Aux_Polissa.Classe_F_Polissa(MyCaller) Then
                            ' A missing tab, page or combo leaves a Nothing reference that throws
                            ' here; the catch below reports it and the form stays open.
                            TC = DirectCast(MyCaller.Controls("T_POLISSA"), TabControl)
                            TP = TC.TabPages("TP_POLISSA")
                            CMB_Aux = DirectCast(TP.Controls("CMB_TITULAR_PO"), ComboBox)
                            SetCombobox(CMB_Aux, Codi, Titular, Aux_Polissa.BS, "TITULAR_PO")
                        End If
                    Case Else
                End Select
                ' The form closes only when a caller exists; opened without one, a double-click
                ' does nothing.
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Friend Sub Filtratge(ByVal cas As String)
        ' This matches on prefix. "Reset" and any other text only clear the filters and keep the
        ' box where it is; "Off" also hides the box.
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
        ' Every branch hides the filter text, including "Off".
        _extender.FilterTextVisible = False
    End Sub
    Private Sub CMB_Filtre_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_Filtre.DropDownClosed
        ' The combo's text at the moment the list closes picks the filter mode.
        Filtratge(CMB_Filtre.Text)

    End Sub
    Private Sub G1_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles G1.PreviewKeyDown
        M_Forms.TeclatGrid(Me, e)
    End Sub
    Private Sub G1_RowHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles G1.RowHeaderMouseClick

        ' DataGridView shows the bound DataRow's RowError as ErrorText, so this detects a row that
        ' Guardar marked after a concurrency clash. Yes forces the write, No restores the loaded
        ' values, and Cancel leaves the row marked.
        If Len(G1.CurrentRow.ErrorText) > 0 Then
            'hi ha hagut un error, no ha passat la prova, advertim...
            Select Case MessageBox.Show(MSG(3), Rutina, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Error)
                Case Windows.Forms.DialogResult.Yes
                    GuardarUltim()
                Case Windows.Forms.DialogResult.No
                    DescartarUltim()
                Case Else
                    Exit Sub
            End Select
        End If
    End Sub

    Private Sub GuardarUltim()
        Dim CMD As OleDbCommand
        Dim CMD_update As String
        Dim LinAfect As Integer
        Try
            ' The original code is kept so the WHERE clause finds the row even when the user
            ' changed its key. Only the key is matched, so this overwrites whatever another user
            ' saved for that code.
            Dim oldCODI_TIT As String = CurrentRow("CODI_TIT", DataRowVersion.Original).ToString
            Dim newCODI_TIT As String = CurrentRow("CODI_TIT", DataRowVersion.Current).ToString
            Dim oldDESCRIPCIO_TIT As String = CurrentRow("DESCRIPCIO_TIT", DataRowVersion.Original).ToString
            Dim newDESCRIPCIO_TIT As String = CurrentRow("DESCRIPCIO_TIT", DataRowVersion.Current).ToString
            CMD_update = "UPDATE TITULAR_PO SET " & _
                "CODI_TIT = ?, " & _
                "DESCRIPCIO_TIT = ?" & _
                " WHERE CODI_TIT = ?"
            CMD = BD.CreateCommand
            CMD.CommandText = CMD_update
            CMD.Parameters.AddWithValue("CODI_TIT", newCODI_TIT)
            CMD.Parameters.AddWithValue("DESCRIPCIO_TIT", newDESCRIPCIO_TIT)
            CMD.Parameters.AddWithValue("OLD_CODI_TIT", oldCODI_TIT)
            LinAfect = CMD.ExecuteNonQuery
            ' Zero rows affected means the original code no longer exists on the server.
            If LinAfect = 0 Then Throw New DBConcurrencyException(MSG(4))
            CurrentRow.ClearErrors()
            ' AcceptChanges makes the row Unchanged, so the Guardar call that follows writes
            ' nothing for this row.
            CurrentRow.AcceptChanges()
            Call Guardar(CurrentRow)
        Catch DBexc As DBConcurrencyException
            MessageBox.Show(DBexc.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub DescartarUltim()
        CurrentRow.RejectChanges()
        CurrentRow.ClearErrors()
    End Sub

    Private Sub BS_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BS.CurrentChanged
        Try
            ' Saves the row being left before CurrentRow moves to the new position.
            Guardar(CurrentRow) 'Només el canvi de fila

            ' When BS has no current item, the cast yields Nothing and .Row throws, so the catch
            ' leaves CurrentRow as Nothing.
            CurrentRow = DirectCast(BS.Current, DataRowView).Row
        Catch ex As Exception
            CurrentRow = Nothing
        End Try
    End Sub

    Private Sub B_Refrescar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Refrescar.Click
        Refrescar()
    End Sub
    Private Sub B_Esborrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Esborrar.Click
        Try
            Dim Resposta As DialogResult = DialogResult.No
            Dim Eliminat As Boolean = False
            Dim Codi As String = ""

            Rutina = Me.Text
            ' With no current row, G1.CurrentRow.Index throws, and the catch shows the message.
            Resposta = MessageBox.Show(MSG(1) & " " & G1("CODI_TIT", G1.CurrentRow.Index).Value.ToString & " ?", Rutina, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Resposta = DialogResult.Yes Then
                Codi = G1("CODI_TIT", G1.CurrentRow.Index).Value.ToString
                ' Esborrar_Titular reports success as a Boolean; the grid reloads only on success.
                Eliminat = Esborrar_Titular(Codi)
                If Not Eliminat Then
                    MessageBox.Show(MSG(2), Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    Refrescar()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region
#Region "Subrutines"
    Public Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos
        Dim Perm As String = DictPermisos.Item("P_TITULARS")
        'Esborrar
        If AZ_5333883349634344 <> 19620328 Then
            Perm = "R"
        End If
        ' Only "W" enables delete, adding rows and editing; any other value gives read-only
        ' access. Refresh and exit stay enabled in every case.
        Me.B_Esborrar.Enabled = IIf(Perm = "W", True, False)
        Me.G1.AllowUserToAddRows = IIf(Perm = "W", True, False)
        Me.G1.ReadOnly = IIf(Perm = "W", False, True)
        Me.B_Refrescar.Enabled = True
        Me.B_Sortir.Enabled = True
    End Sub

#End Region
#Region "Interfície"
    Public Sub Finalitzar() Implements MelviTor.M_Interfaces.IForms.Finalitzar
        If BS IsNot Nothing Then
            ' The row being edited is saved before the table is released; leaving its cell first
            ' lets the grid drop a blank new row nothing was typed in.
            G1.CurrentCell = Nothing
            BS.EndEdit()
            Guardar(CurrentRow)
            BS.Dispose()
            BS = Nothing
        End If
        ' Fields are set to Nothing after disposal, so a second call skips these blocks.
        If DT IsNot Nothing Then
            DT.Dispose()
            DT = Nothing
        End If
        If DA IsNot Nothing Then
            DA.Dispose()
            DA = Nothing
        End If
        If DT_Dif IsNot Nothing Then
            DT_Dif.Dispose()
            DT_Dif = Nothing
        End If
        Me.Dispose()
    End Sub

    Public Sub Guardar(ByVal Registre As DataRow) Implements MelviTor.M_Interfaces.IForms.Guardar
        Dim r() As DataRow
        Try
            If Not Registre Is Nothing Then
                r = New DataRow() {Registre}
                ' This checks the whole table for any added or modified row, but only Registre is
                ' sent to the adapter. An unchanged Registre makes Update a no-op.
                DT_Dif = DT.GetChanges(DataRowState.Added Or DataRowState.Modified)
                If DT_Dif IsNot Nothing Then
                    DA.Update(r)
                    Registre.ClearErrors()
                End If
            End If
        Catch DBexc As DBConcurrencyException
            ' The clash is recorded on the row, not shown to the user; it surfaces later in
            ' G1_RowHeaderMouseClick.
            Registre.RowError = MSG(4)      'Actualitzat pel Servidor
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Refrescar() Implements MelviTor.M_Interfaces.IForms.Refrescar
        Dim IndexG1 As Integer
        If G1.RowCount >= 0 Then
            If G1.CurrentRow IsNot Nothing Then
                IndexG1 = G1.CurrentRow.Index
            End If
            ' Clear followed by Fill reloads every row from the server and discards local changes
            ' that were not saved.
            DT.Clear()
            DA.Fill(DT)
            ' An Integer compared with Nothing compares with 0, so a saved index of 0 skips
            ' Posicio and the grid keeps the position that Fill leaves.
            If IndexG1 <> Nothing Then Posicio(G1, IndexG1)
        End If
    End Sub
#End Region
End Class
