Imports MelviTor
Imports MelviTor.M_Comuns
Imports MelviTor.M_Forms
Imports MelviTor.M_Connexio
Imports MelviTor.M_Interfaces
Imports OleDb

''' <summary>
''' Maintenance of the groupings of queries (AGRUPACAP) in the upper grid, with the criteria form
''' asked once when one runs chosen beside it, and of the queries of the current grouping
''' (AGRUPALIN, run in line order from Executar Consultes) in the lower grid, the query of the
''' current line chosen beside it. Rows are saved as in F_CriterisMF.
''' </summary>
Public Class F_AgrupacionsMF : Implements IForms, IForms_TT

#Region "Declaracions"

    ''' <summary>
    ''' Holds the select plus the command-builder update and insert for AGRUPACAP. It has no delete
    ''' command, so groupings are removed only by the SQL in B_Esborrar_Click.
    ''' </summary>
    Private DA As New OleDbDataAdapter
    ''' <summary>
    ''' DT_Dif serves only Guardar, to test whether DT has any added or modified row.
    ''' </summary>
    Private DT As New DataTable, DT_Dif As New DataTable
    ''' <summary>
    ''' Declared WithEvents so that BS_CurrentChanged saves and re-filters the lines each time the
    ''' current grouping changes.
    ''' </summary>
    Private WithEvents BS As New BindingSource
    ''' <summary>
    ''' Holds every line of every grouping. Unlike DA it also gets a delete command, so a line
    ''' marked deleted in DT2 is removed from AGRUPALIN by Guardar_Linies.
    ''' </summary>
    Private DA2 As New OleDbDataAdapter
    Private DT2 As New DataTable
    Private WithEvents BS2 As New BindingSource
    ''' <summary>
    ''' Lookup tables of code and description. Descripcio reads the code from their first column and
    ''' the description from the second, so the order of their SELECT columns matters.
    ''' </summary>
    Private DT_CRITERIS As New DataTable, DT_CONSULTES As New DataTable
    Private FF As New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory
    Public MyCaller As Form = Nothing
    Public AZ_5333883349634344 As Long
    ''' <summary>
    ''' CurrentRow is the grouping last made current, the one Guardar writes when it is left.
    ''' Nothing means there is no row to save and no lines are shown.
    ''' </summary>
    Private CurrentRow As DataRow, Rutina As String

#End Region

#Region "Load_Form"

    Private Sub F_AgrupacionsMF_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Carregar_Missatges(Me)
    End Sub

    Private Sub F_AgrupacionsMF_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Pending grid edits are ended first so that Guardar and Guardar_Linies see them;
            ' Finalitzar then disposes the data. Both save routines catch their own errors, so the
            ' Cancel below applies to anything else that throws.
            BS.EndEdit()
            Guardar(CurrentRow)
            BS2.EndEdit()
            Guardar_Linies()
            Finalitzar()
        Catch ex As Exception
            e.Cancel = True
        End Try
    End Sub

    Private Sub F_AgrupacionsMF_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If BD.State = ConnectionState.Closed Then Conectar()
        Rutina = Me.Text

        Cursor = Cursors.WaitCursor
        ' The lookup tables are filled before the grids, since the combos bind to them and
        ' CellFormatting reads them.
        Omplir(DT_CRITERIS, M_BD.CCriteris_Null_CMB())
        Omplir(DT_CONSULTES, "SELECT CODI_SQL, DESC_SQL FROM CONSULTES_SQL ORDER BY DESC_SQL")
        ' G2 is set up before G1 because binding BS in G1_Init can raise BS_CurrentChanged, which
        ' saves through DA2 and filters BS2; the lines must already be loaded to show those of the
        ' first grouping.
        G2_Init()
        G1_Init()
        CarregarComboFiltreGrid(CMB_Filtre)
        Carregar_Form(Me, TT)
        ControlToolTip = TT
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The table is cleared first, so a later call from Refrescar replaces the rows rather than
    ''' adding to them. The adapter lives only for this fill.
    ''' </summary>
    Private Shared Sub Omplir(ByVal Taula As DataTable, ByVal SQL As String)
        Dim DA_CMB As New OleDbDataAdapter
        DA_CMB.SelectCommand = BD.CreateCommand
        DA_CMB.SelectCommand.CommandText = SQL
        Taula.Clear()
        DA_CMB.Fill(Taula)
        DA_CMB.Dispose()
    End Sub

    Private Sub G1_Init()
        Dim CB As OleDbCommandBuilder
        DA.SelectCommand = BD.CreateCommand
        DA.SelectCommand.CommandText = "SELECT CODI_ACAP, DESC_ACAP, CRITERIS_ACAP FROM AGRUPACAP ORDER BY CODI_ACAP"
        ' The builder derives the UPDATE and INSERT from this SELECT, so the table's key column
        ' must stay among the selected ones.
        CB = New OleDbCommandBuilder(DA)
        DA.UpdateCommand = CB.GetUpdateCommand()
        DA.InsertCommand = CB.GetInsertCommand()

        DA.Fill(DT)
        BS.DataSource = DT
        G1.DataSource = BS

        With G1
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            ' Read-only until AplicarPermisos opens it for "W".
            .ReadOnly = True
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            .MultiSelect = False
            .Columns("CODI_ACAP").HeaderText = "Codi"
            .Columns("DESC_ACAP").HeaderText = "Descripció"
            ' Limits a description typed in the grid to 100 characters.
            CType(.Columns("DESC_ACAP"), DataGridViewTextBoxColumn).MaxInputLength = 100
            .Columns("CRITERIS_ACAP").HeaderText = "Criteris"
            .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        End With

        ' The criteria form of the current row, written to it as it changes.
        CMB_CRITERIS.DisplayMember = "DESC_FQ"
        CMB_CRITERIS.ValueMember = "CODI_FQ"
        CMB_CRITERIS.DataSource = DT_CRITERIS
        CMB_CRITERIS.DataBindings.Add("SelectedValue", BS, "CRITERIS_ACAP", False, DataSourceUpdateMode.OnPropertyChanged)

        FF.DefaultShowDateInBetweenOperator = True
        FF.DefaultShowNumericInBetweenOperator = True
        _extender.FilterFactory = FF
    End Sub

    Private Sub G2_Init()
        Dim CB As OleDbCommandBuilder
        DA2.SelectCommand = BD.CreateCommand
        ' All the lines are held; BS2 shows those of the current grouping.
        DA2.SelectCommand.CommandText = "SELECT CODI_ALIN, LIN_ALIN, CODI_SQL_ALIN FROM AGRUPALIN ORDER BY CODI_ALIN, LIN_ALIN"
        ' Built as in G1_Init, plus the DELETE used when a line is removed.
        CB = New OleDbCommandBuilder(DA2)
        DA2.UpdateCommand = CB.GetUpdateCommand()
        DA2.InsertCommand = CB.GetInsertCommand()
        DA2.DeleteCommand = CB.GetDeleteCommand()

        DA2.Fill(DT2)
        BS2.DataSource = DT2
        ' Shows only lines with an empty grouping code until BS_CurrentChanged sets the filter for
        ' a real grouping.
        BS2.Filter = "CODI_ALIN = ''"
        G2.DataSource = BS2

        With G2
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .ReadOnly = True
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            .MultiSelect = False
            ' Hidden because B_NouLin fills it and the filter already limits it to one grouping.
            .Columns("CODI_ALIN").Visible = False
            .Columns("LIN_ALIN").HeaderText = "Ordre"
            .Columns("CODI_SQL_ALIN").HeaderText = "Consulta"
            .Columns("CODI_SQL_ALIN").Width = 300
        End With

        CMB_CONSULTA.DisplayMember = "DESC_SQL"
        CMB_CONSULTA.ValueMember = "CODI_SQL"
        CMB_CONSULTA.DataSource = DT_CONSULTES
        ' Bound through BS2, so the combo shows and changes the query of the current line.
        CMB_CONSULTA.DataBindings.Add("SelectedValue", BS2, "CODI_SQL_ALIN", False, DataSourceUpdateMode.OnPropertyChanged)
    End Sub

    ' The grids show the description of the criteria form and of the query, chosen in the combos.
    Private Sub G_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles G1.CellFormatting, G2.CellFormatting
        ' Only the displayed text changes; the cell value in DT stays the code, so saving still
        ' writes codes.
        Select Case CType(sender, DataGridView).Columns(e.ColumnIndex).Name
            Case "CRITERIS_ACAP"
                e.Value = Descripcio(DT_CRITERIS, e.Value)
                e.FormattingApplied = True
            Case "CODI_SQL_ALIN"
                e.Value = Descripcio(DT_CONSULTES, e.Value)
                e.FormattingApplied = True
        End Select
    End Sub

    ' The second column of the row of Taula whose first column is Codi.
    Private Shared Function Descripcio(ByVal Taula As DataTable, ByVal Codi As Object) As String
        For Each R As DataRow In Taula.Rows
            ' Codes are compared as strings, so a DBNull value becomes "" and matches only an
            ' empty code. A code with no matching row shows "".
            If R(0).ToString = Codi.ToString Then Return R(1).ToString
        Next
        Return ""
    End Function

#End Region

#Region "Botons"

    Private Sub B_Sortir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Sortir.Click
        Me.Close()
    End Sub

    Private Sub B_Refrescar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Refrescar.Click
        ' Edits are written before the reload, which would otherwise drop them along with the
        ' cleared tables.
        BS.EndEdit()
        Guardar(CurrentRow)
        BS2.EndEdit()
        Guardar_Linies()
        Refrescar()
    End Sub

    Private Sub B_Nou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Nou.Click
        Dim CM As OleDbCommand
        Dim Codi As String
        Try
            BS.EndEdit()
            ' Pending edits are saved first, since Refrescar below clears both tables.
            Guardar(CurrentRow)
            BS2.EndEdit()
            Guardar_Linies()
            Codi = Nou_Codi("AGRUPACAP")
            CM = BD.CreateCommand
            ' Only the code is inserted. The description and criteria form are filled in
            ' afterwards and saved by Guardar.
            CM.CommandText = "INSERT INTO AGRUPACAP (CODI_ACAP) VALUES (?)"
            CM.Parameters.AddWithValue("@CODI_ACAP", Codi)
            CM.ExecuteNonQuery()
            CM.Dispose()
            Refrescar()
            ' After the reload the new grouping is made current, which also filters BS2 to its
            ' lines, of which there are none yet.
            BS.Position = BS.Find("CODI_ACAP", Codi)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current grouping with its lines (not its queries), in one transaction.
    ''' </summary>
    Private Sub B_Esborrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_Esborrar.Click
        Dim CM As OleDbCommand
        Dim Codi As String
        Try
            Codi = G1("CODI_ACAP", G1.CurrentRow.Index).Value.ToString
            If MessageBox.Show(MSG(1) & " " & Codi & " ?", Rutina, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                TR = BD.BeginTransaction(IsolationLevel.ReadCommitted)
                ' Lines are deleted before the head, and each statement binds the same code to its
                ' single ? mark. A failure rolls both back.
                For Each SQL As String In {"DELETE * FROM AGRUPALIN WHERE CODI_ALIN = ?", "DELETE * FROM AGRUPACAP WHERE CODI_ACAP = ?"}
                    CM = BD.CreateCommand
                    CM.Transaction = TR
                    CM.CommandText = SQL
                    CM.Parameters.AddWithValue("@CODI", Codi)
                    CM.ExecuteNonQuery()
                    CM.Dispose()
                Next
                TR.Commit()
                ' The deleted rows are not saved again on leaving them.
                CurrentRow = Nothing
                Refrescar()
            End If
        Catch ex As Exception
            ' Rolled back only when a transaction is open.
            If TR IsNot Nothing Then TR.Rollback()
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' TR is not local, so it is disposed and reset to Nothing whatever the outcome.
            If TR IsNot Nothing Then TR.Dispose() : TR = Nothing
        End Try
    End Sub

    ' A new line of the current grouping, with the next number, saved at once.
    Private Sub B_NouLin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_NouLin.Click
        Dim Linia As DataRow
        Dim Codi As String
        Try
            ' Without a current grouping there is no code to give the line.
            If CurrentRow Is Nothing Then Exit Sub
            ' Ends the edit of the current line before the new row is added.
            BS2.EndEdit()
            Codi = CurrentRow("CODI_ACAP").ToString
            Linia = DT2.NewRow()
            Linia("CODI_ALIN") = Codi
            Linia("LIN_ALIN") = CInt(NN(DT2.Compute("MAX(LIN_ALIN)", "CODI_ALIN = '" & Replace(Codi, "'", "''") & "'"), 0)) + 1
            DT2.Rows.Add(Linia)
            ' The line is written at once, so it exists in AGRUPALIN even before a query is chosen
            ' for it.
            Guardar_Linies()
            ' Find runs over BS2's filtered view, so it finds this grouping's line with that
            ' number.
            BS2.Position = BS2.Find("LIN_ALIN", Linia("LIN_ALIN"))
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub B_EsborrarLin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_EsborrarLin.Click
        Dim Linia As DataRow
        Try
            If BS2.Current Is Nothing Then Exit Sub
            Linia = CType(BS2.Current, DataRowView).Row
            If MessageBox.Show(MSG(1) & " " & Linia("LIN_ALIN").ToString & " ?", Rutina, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' Delete only marks the row; the DELETE reaches AGRUPALIN through Guardar_Linies.
                ' The remaining lines keep their numbers: deleting 2 of 1, 2, 3 leaves 1 and 3,
                ' and the next new line gets 4.
                Linia.Delete()
                Guardar_Linies()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "GRID"

    ''' <summary>
    ''' The combo text is matched by prefix. "Off..." clears and hides the filter box; "And..." or
    ''' "Or..." shows it on top with that operator; anything else just clears the filters.
    ''' </summary>
    Friend Sub Filtratge(ByVal cas As String)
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

    Private Sub CMB_Filtre_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs) Handles CMB_Filtre.DropDownClosed
        Filtratge(CMB_Filtre.Text)
    End Sub

    Private Sub G1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles G1.PreviewKeyDown, G2.PreviewKeyDown
        TeclatGrid(Me, e)
    End Sub

    Private Sub BS_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BS.CurrentChanged
        Try
            ' The row being left, and its lines, are saved before CurrentRow moves on.
            Guardar(CurrentRow)
            BS2.EndEdit()
            Guardar_Linies()
            ' BS.Current is Nothing when DT is empty or being cleared. The .Row access then
            ' throws, and the Catch turns that into CurrentRow = Nothing.
            CurrentRow = CType(BS.Current, DataRowView).Row
        Catch ex As Exception
            CurrentRow = Nothing
        End Try
        If CurrentRow Is Nothing Then
            BS2.Filter = "CODI_ALIN = ''"
        Else
            ' Quotes in the code are doubled for the filter expression; for example, a code a'b
            ' filters on 'a''b'.
            BS2.Filter = "CODI_ALIN = '" & Replace(CurrentRow("CODI_ACAP").ToString, "'", "''") & "'"
        End If
    End Sub

    Private Sub G2_RowValidated(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles G2.RowValidated
        ' Each line left in G2 is written at once, not only when the grouping changes.
        Guardar_Linies()
    End Sub

#End Region

#Region "Interface"

    Public Sub AplicarPermisos() Implements IForms.AplicarPermisos
        Dim Permis As String = M_Permisos.DictPermisos("P_CONSULTES")
        ' Any AZ value other than the fixed one forces read-only access.
        If AZ_5333883349634344 <> 19620328 Then
            Permis = "R"
        End If
        B_Nou.Enabled = (Permis = "W")
        B_Esborrar.Enabled = (Permis = "W")
        G1.ReadOnly = (Permis <> "W")
        ' Even with "W", the code and criteria columns stay read-only in the grid. The criteria
        ' form is changed only through CMB_CRITERIS, and a line's query only through CMB_CONSULTA.
        G1.Columns("CODI_ACAP").ReadOnly = True
        G1.Columns("CRITERIS_ACAP").ReadOnly = True
        CMB_CRITERIS.Enabled = (Permis = "W")
        G2.ReadOnly = (Permis <> "W")
        G2.Columns("CODI_SQL_ALIN").ReadOnly = True
        CMB_CONSULTA.Enabled = (Permis = "W")
        B_NouLin.Enabled = (Permis = "W")
        B_EsborrarLin.Enabled = (Permis = "W")
    End Sub

    Public Property ControlToolTip As ToolTip Implements IForms_TT.ControlToolTip

    Public Sub Finalitzar() Implements IForms.Finalitzar
        If BS IsNot Nothing Then BS.Dispose() : BS = Nothing
        If BS2 IsNot Nothing Then BS2.Dispose() : BS2 = Nothing
        If DT IsNot Nothing Then DT.Dispose() : DT = Nothing
        If DT2 IsNot Nothing Then DT2.Dispose() : DT2 = Nothing
        If DA IsNot Nothing Then DA.Dispose() : DA = Nothing
        If DA2 IsNot Nothing Then DA2.Dispose() : DA2 = Nothing
        ' May hold the changes returned by the last Guardar, so it is disposed with the rest.
        If DT_Dif IsNot Nothing Then DT_Dif.Dispose() : DT_Dif = Nothing
        If DT_CRITERIS IsNot Nothing Then DT_CRITERIS.Dispose() : DT_CRITERIS = Nothing
        If DT_CONSULTES IsNot Nothing Then DT_CONSULTES.Dispose() : DT_CONSULTES = Nothing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Writes only Registre, not every changed row of DT. DT_Dif only tells whether DT has any
    ''' added or modified row; if Registre itself has no change, Update does nothing. For example,
    ''' editing grouping A's description and then moving to B makes BS_CurrentChanged call
    ''' Guardar(A), which sends one UPDATE.
    ''' </summary>
    Public Sub Guardar(ByVal Registre As DataRow) Implements IForms.Guardar
        Dim MyRowArray(0) As DataRow
        Try
            If Registre IsNot Nothing Then
                MyRowArray(0) = Registre
                DT_Dif = DT.GetChanges(DataRowState.Added Or DataRowState.Modified)
                If DT_Dif IsNot Nothing Then
                    DA.Update(MyRowArray)
                    Registre.ClearErrors()
                End If
            End If
        Catch ex As DBConcurrencyException
            ' A concurrency conflict marks the row with MSG(4), shown as the row's error in the
            ' grid, instead of raising a message box.
            Registre.RowError = MSG(4)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' Writes the lines added, changed or deleted since the last time.
    Private Sub Guardar_Linies()
        Try
            ' One Update writes the pending lines of all groupings, since DT2 holds them all.
            If DT2 IsNot Nothing AndAlso DT2.GetChanges() IsNot Nothing Then DA2.Update(DT2)
        Catch ex As DBConcurrencyException
            ' ex.Row is the line that failed, and it keeps MSG(4) as its error.
            ex.Row.RowError = MSG(4)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the groupings, their lines and the lists of criteria forms and queries.
    ''' </summary>
    Public Sub Refrescar() Implements IForms.Refrescar
        Dim Row As Integer
        If G1.CurrentRow IsNot Nothing Then Row = G1.CurrentRow.Index
        ' CurrentRow is cleared before the tables, so the CurrentChanged raised while they empty
        ' and refill saves no stale row. Callers write their edits before calling this.
        CurrentRow = Nothing
        DT2.Clear()
        DT.Clear()
        Omplir(DT_CRITERIS, M_BD.CCriteris_Null_CMB())
        Omplir(DT_CONSULTES, "SELECT CODI_SQL, DESC_SQL FROM CONSULTES_SQL ORDER BY DESC_SQL")
        ' Lines are loaded before the groupings, so they are there to filter when the groupings'
        ' CurrentChanged runs.
        DA2.Fill(DT2)
        DA.Fill(DT)
        ' Row is 0 when no row was current.
        Posicio(G1, Row)
    End Sub

#End Region

End Class
