Imports MelviTor
Imports MelviTor.M_Comuns
Imports MelviTor.M_Forms
Imports MelviTor.M_Connexio
Imports MelviTor.M_Interfaces
Imports OleDb

''' <summary>
''' Maintenance of the stored queries (CONSULTES_SQL): code, description and suffix lists in the
''' grid; the text of the current query (holding [CRITERIS]), its connection and its criteria form
''' beside it. A row is saved when another row is chosen or the form closes.
''' </summary>
Public Class F_ConsultesSqlMF : Implements IForms, IForms_TT

#Region "Declaracions"

    ''' <summary>
    ''' DA both reads and writes CONSULTES_SQL for the grid. Its SELECT, UPDATE and INSERT commands
    ''' are set once in G1_Init, and Guardar reuses them for every row it saves.
    ''' </summary>
    Private DA As New OleDbDataAdapter
    ''' <summary>
    ''' DT holds every stored query. DT_Dif only receives the result of GetChanges in Guardar, where
    ''' it is tested for pending changes, and it is replaced on each save.
    ''' </summary>
    Private DT As New DataTable, DT_Dif As New DataTable
    ''' <summary>
    ''' These are the lists behind the two combos. Omplir refills them in place, so each combo keeps
    ''' the same DataSource object across refreshes.
    ''' </summary>
    Private DT_CONNEXIO As New DataTable, DT_CRITERIS As New DataTable
    ''' <summary>
    ''' WithEvents lets BS_CurrentChanged save the row being left each time the grid position
    ''' changes.
    ''' </summary>
    Private WithEvents BS As New BindingSource
    Private FF As New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory
    Public MyCaller As Form = Nothing
    ''' <summary>
    ''' Only AplicarPermisos reads this field. Unless it holds the value compared there, the form is
    ''' made read-only whatever the stored permission says.
    ''' </summary>
    Public AZ_5333883349634344 As Long
    ''' <summary>
    ''' CurrentRow is the row last made current, and it is the one Guardar writes when the user
    ''' moves away. Rutina holds the form's caption and is the title of every message box here.
    ''' </summary>
    Private CurrentRow As DataRow, Rutina As String

#End Region

#Region "Load_Form"

    Private Sub F_ConsultesSqlMF_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Carregar_Missatges(Me)
    End Sub

    Private Sub F_ConsultesSqlMF_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Guardar shows its own errors and does not throw. A cancelled close therefore comes from
        ' EndEdit or Finalitzar, and the form then stays open with its data.
        Try
            ' EndEdit pushes any pending cell or control edit into the DataRow first. Without it,
            ' the last keystrokes would be missing from the row Guardar writes.
            BS.EndEdit()
            Guardar(CurrentRow)
            Finalitzar()
        Catch ex As Exception
            e.Cancel = True
        End Try
    End Sub

    Private Sub F_ConsultesSqlMF_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' BD is the shared connection, and it is opened here only if it is closed.
        If BD.State = ConnectionState.Closed Then Conectar()
        Rutina = Me.Text

        Cursor = Cursors.WaitCursor
        ' CMB_Init runs before G1_Init because G1_Init binds SelectedValue of both combos to BS.
        ' That binding needs each combo's DataSource and ValueMember to be set already.
        CMB_Init()
        G1_Init()
        CarregarComboFiltreGrid(CMB_Filtre)
        Carregar_Form(Me, TT)
        ControlToolTip = TT
        Cursor = Cursors.Default
    End Sub

    Private Sub CMB_Init()
        ' CONNEXIO_SQL stores CODI_BD, while the combo shows DESC_BD, so the list is sorted by the
        ' text the user reads.
        Omplir(DT_CONNEXIO, "SELECT CODI_BD, DESC_BD FROM CONNEXIONS ORDER BY DESC_BD")
        CMB_CONNEXIO.DisplayMember = "DESC_BD"
        CMB_CONNEXIO.ValueMember = "CODI_BD"
        CMB_CONNEXIO.DataSource = DT_CONNEXIO

        ' CRITERIS_SQL stores the CODI_FQ of a FORM_CRITERIS row, and DESC_FQ is what is
        ' displayed. The SQL text itself comes from M_BD.CCriteris_Null_CMB.
        Omplir(DT_CRITERIS, M_BD.CCriteris_Null_CMB())
        CMB_CRITERIS.DisplayMember = "DESC_FQ"
        CMB_CRITERIS.ValueMember = "CODI_FQ"
        CMB_CRITERIS.DataSource = DT_CRITERIS
    End Sub

    Private Shared Sub Omplir(ByVal Taula As DataTable, ByVal SQL As String)
        Dim DA_CMB As New OleDbDataAdapter
        DA_CMB.SelectCommand = BD.CreateCommand
        DA_CMB.SelectCommand.CommandText = SQL
        ' Clearing first makes a refill replace the rows instead of appending a second copy of
        ' them, which Refrescar depends on.
        Taula.Clear()
        ' Fill opens the connection if it is closed and leaves it in the state it found it.
        DA_CMB.Fill(Taula)
        DA_CMB.Dispose()
    End Sub

    Private Sub G1_Init()
        Dim CB As OleDbCommandBuilder
        DA.SelectCommand = BD.CreateCommand
        DA.SelectCommand.CommandText = "SELECT CODI_SQL, DESC_SQL, SUFIXES_X_SQL, SUFIXES_V_SQL, SUFIXES_HAVING_SQL, SUFIXES_INSTR_HAVING_SQL, TEXT_SQL, CONNEXIO_SQL, CRITERIS_SQL FROM CONSULTES_SQL ORDER BY CODI_SQL"
        ' UPDATE comes from the SELECT through its key CODI_SQL; rows are added with Nou_Codi and
        ' deleted by code, each followed by a reload.
        CB = New OleDbCommandBuilder(DA)
        ' The generated UPDATE compares the row's original values in its WHERE clause. If another
        ' change means no row matches, Update raises DBConcurrencyException, which Guardar turns
        ' into a row error.
        DA.UpdateCommand = CB.GetUpdateCommand()
        DA.InsertCommand = CB.GetInsertCommand()

        ' Fill runs before BS and the grid are attached, so the grid shows its rows as soon as it
        ' is bound.
        DA.Fill(DT)
        BS.DataSource = DT
        G1.DataSource = BS

        With G1
            ' Rows are added and deleted only through B_Nou and B_Esborrar. The grid starts
            ' read-only, and AplicarPermisos may open it for editing.
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .ReadOnly = True
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            .MultiSelect = False

            .Columns("CODI_SQL").HeaderText = "Codi"
            .Columns("DESC_SQL").HeaderText = "Descripció"
            .Columns("SUFIXES_X_SQL").HeaderText = "Sufixos X"
            .Columns("SUFIXES_V_SQL").HeaderText = "Sufixos V"
            .Columns("SUFIXES_HAVING_SQL").HeaderText = "Sufixos HAVING"
            .Columns("SUFIXES_INSTR_HAVING_SQL").HeaderText = "Sufixos INSTR HAVING"
            ' The description cell accepts at most 100 typed characters.
            CType(.Columns("DESC_SQL"), DataGridViewTextBoxColumn).MaxInputLength = 100
            ' These three columns are edited in TXT_TEXT_SQL and the two combos instead of the
            ' grid.
            .Columns("TEXT_SQL").Visible = False
            .Columns("CONNEXIO_SQL").Visible = False
            .Columns("CRITERIS_SQL").Visible = False
            .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        End With

        ' The text, connection and criteria form of the current row, written to it as they change.
        TXT_TEXT_SQL.DataBindings.Add("Text", BS, "TEXT_SQL", False, DataSourceUpdateMode.OnPropertyChanged)
        ' OnPropertyChanged writes a selection into the row at once. The row becomes Modified as
        ' soon as a value is picked and is saved when another row is chosen.
        CMB_CONNEXIO.DataBindings.Add("SelectedValue", BS, "CONNEXIO_SQL", False, DataSourceUpdateMode.OnPropertyChanged)
        CMB_CRITERIS.DataBindings.Add("SelectedValue", BS, "CRITERIS_SQL", False, DataSourceUpdateMode.OnPropertyChanged)

        ' Adds the "between" operator to the date and numeric filter boxes that _extender shows.
        FF.DefaultShowDateInBetweenOperator = True
        FF.DefaultShowNumericInBetweenOperator = True
        _extender.FilterFactory = FF
    End Sub

#End Region

#Region "Botons"

    Private Sub B_Sortir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Sortir.Click
        Me.Close()
    End Sub

    Private Sub B_Refrescar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Refrescar.Click
        ' Refrescar clears DT, so the current row's edits are saved here first or they would be
        ' lost.
        BS.EndEdit()
        Guardar(CurrentRow)
        Refrescar()
    End Sub

    Private Sub B_Nou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Nou.Click
        Dim CM As OleDbCommand
        Dim Codi As String
        Try
            BS.EndEdit()
            Guardar(CurrentRow)
            ' Nou_Codi provides the new key. Only the key is inserted, and the other columns stay
            ' as the database leaves them until they are edited.
            Codi = Nou_Codi("CONSULTES_SQL")
            CM = BD.CreateCommand
            ' The row goes straight to the table, not through DT, and Refrescar then reloads it
            ' with the rest. OleDb fills "?" by position; the parameter name is only a label.
            CM.CommandText = "INSERT INTO CONSULTES_SQL (CODI_SQL) VALUES (?)"
            CM.Parameters.AddWithValue("@CODI_SQL", Codi)
            CM.ExecuteNonQuery()
            CM.Dispose()
            Refrescar()
            ' Find looks up the new code among the reloaded rows and makes that row current.
            BS.Position = BS.Find("CODI_SQL", Codi)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub B_Esborrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_Esborrar.Click
        Dim CM As OleDbCommand
        Dim Codi As String
        Try
            ' The code is read from the grid's current row. With no current row this throws, and
            ' the catch shows the message.
            Codi = G1("CODI_SQL", G1.CurrentRow.Index).Value.ToString
            ' MSG(1) supplies the confirmation text. Nothing is deleted unless the answer is Yes.
            If MessageBox.Show(MSG(1) & " " & Codi & " ?", Rutina, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                CM = BD.CreateCommand
                CM.CommandText = "DELETE * FROM CONSULTES_SQL WHERE CODI_SQL = ?"
                CM.Parameters.AddWithValue("@CODI_SQL", Codi)
                CM.ExecuteNonQuery()
                CM.Dispose()
                ' The deleted row is not saved again on leaving it.
                CurrentRow = Nothing
                Refrescar()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "GRID"

    Friend Sub Filtratge(ByVal cas As String)
        ' Like with a trailing "*" matches the start of the text, so any choice beginning with
        ' Off, And or Or selects its branch. Off both clears the filters and hides the filter
        ' boxes.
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
            ' Any other text clears the filters but leaves the filter boxes where they are.
            _extender.ClearFilters()
        End If
        _extender.FilterTextVisible = False
    End Sub

    Private Sub CMB_Filtre_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs) Handles CMB_Filtre.DropDownClosed
        Filtratge(CMB_Filtre.Text)
    End Sub

    Private Sub G1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles G1.PreviewKeyDown
        ' TeclatGrid handles the grid's key presses for this form.
        TeclatGrid(Me, e)
    End Sub

    Private Sub BS_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BS.CurrentChanged
        Try
            ' The row being left is saved before CurrentRow moves on.
            Guardar(CurrentRow)
            ' With an empty list BS.Current is Nothing, so reading Row throws. The catch then sets
            ' CurrentRow to Nothing, and the next save is skipped.
            CurrentRow = CType(BS.Current, DataRowView).Row
        Catch ex As Exception
            CurrentRow = Nothing
        End Try
    End Sub

#End Region

#Region "Interface"

    Public Sub AplicarPermisos() Implements IForms.AplicarPermisos
        Dim Permis As String = M_Permisos.DictPermisos("P_CONSULTES")
        ' Any value other than the one compared here forces the permission to "R".
        If AZ_5333883349634344 <> 19620328 Then
            Permis = "R"
        End If
        ' Only "W" enables adding, deleting and editing. Every other permission leaves the form
        ' read-only.
        B_Nou.Enabled = (Permis = "W")
        B_Esborrar.Enabled = (Permis = "W")
        G1.ReadOnly = (Permis <> "W")
        ' The code column stays read-only even with "W", because it is the row's key.
        G1.Columns("CODI_SQL").ReadOnly = True
        TXT_TEXT_SQL.ReadOnly = (Permis <> "W")
        CMB_CONNEXIO.Enabled = (Permis = "W")
        CMB_CRITERIS.Enabled = (Permis = "W")
    End Sub

    Public Property ControlToolTip As ToolTip Implements IForms_TT.ControlToolTip

    Public Sub Finalitzar() Implements IForms.Finalitzar
        ' Each object is disposed only once and then set to Nothing, so a second call skips every
        ' object and only reaches Me.Dispose.
        If BS IsNot Nothing Then BS.Dispose() : BS = Nothing
        If DT IsNot Nothing Then DT.Dispose() : DT = Nothing
        If DA IsNot Nothing Then DA.Dispose() : DA = Nothing
        If DT_Dif IsNot Nothing Then DT_Dif.Dispose() : DT_Dif = Nothing
        If DT_CONNEXIO IsNot Nothing Then DT_CONNEXIO.Dispose() : DT_CONNEXIO = Nothing
        If DT_CRITERIS IsNot Nothing Then DT_CRITERIS.Dispose() : DT_CRITERIS = Nothing
        Me.Dispose()
    End Sub

    Public Sub Guardar(ByVal Registre As DataRow) Implements IForms.Guardar
        ' A one-element array makes DA.Update write only this row and not every changed row in DT.
        Dim MyRowArray(0) As DataRow
        Try
            If Registre IsNot Nothing Then
                MyRowArray(0) = Registre
                ' GetChanges returns Nothing when no row of DT is added or modified, and then
                ' nothing is sent.
                DT_Dif = DT.GetChanges(DataRowState.Added Or DataRowState.Modified)
                If DT_Dif IsNot Nothing Then
                    DA.Update(MyRowArray)
                    ' After a successful update, any earlier conflict mark on the row is removed.
                    Registre.ClearErrors()
                End If
            End If
        Catch ex As DBConcurrencyException
            ' The UPDATE matched no row. Instead of a dialog, MSG(4) is set as the row's error,
            ' and the grid shows it on that row.
            Registre.RowError = MSG(4)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the queries and the lists of the two combos (connections and criteria forms may have
    ''' been added meanwhile).
    ''' </summary>
    Public Sub Refrescar() Implements IForms.Refrescar
        Dim Row As Integer
        ' The grid index is remembered, not the code. After the reload Posicio returns to the same
        ' position, which may hold a different row if rows before it changed. Row stays 0 when
        ' there is no current row.
        If G1.CurrentRow IsNot Nothing Then Row = G1.CurrentRow.Index
        ' The rows go first, so that refilling the combos writes nothing into them.
        CurrentRow = Nothing
        DT.Clear()
        Omplir(DT_CONNEXIO, "SELECT CODI_BD, DESC_BD FROM CONNEXIONS ORDER BY DESC_BD")
        Omplir(DT_CRITERIS, M_BD.CCriteris_Null_CMB())
        DA.Fill(DT)
        Posicio(G1, Row)
    End Sub

#End Region

End Class
