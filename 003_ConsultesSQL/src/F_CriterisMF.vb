Imports MelviTor
Imports MelviTor.M_Comuns
Imports MelviTor.M_Forms
Imports MelviTor.M_Connexio
Imports MelviTor.M_Interfaces
Imports OleDb

''' <summary>
''' Maintenance of the criteria forms (FORM_CRITERIS) in the upper grid and of the lines of the
''' current one (FORM_CRITERIS_LIN, one prompt of F_Cri_Dinamic each) in the lower grid. A form row
''' is saved when another is chosen, the lines when another line or form is chosen; Provar opens
''' F_Cri_Dinamic on the current form with the lines' default values.
''' </summary>
Public Class F_CriterisMF : Implements IForms, IForms_TT

#Region "Declaracions"

    ''' <summary>
    ''' DA, DT and BS serve FORM_CRITERIS in G1. DA2, DT2 and BS2 serve FORM_CRITERIS_LIN in G2.
    ''' </summary>
    Private DA As New OleDbDataAdapter
    Private DT As New DataTable, DT_Dif As New DataTable
    Private WithEvents BS As New BindingSource
    ''' <summary>
    ''' DA2 also gets a DELETE command. Lines are added and deleted in DT2 and written through it,
    ''' whereas forms are inserted and deleted by direct SQL.
    ''' </summary>
    Private DA2 As New OleDbDataAdapter
    ''' <summary>
    ''' DT2 holds the lines of every form, and BS2's filter narrows them to the current form.
    ''' </summary>
    Private DT2 As New DataTable
    Private WithEvents BS2 As New BindingSource
    Private FF As New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory
    Public MyCaller As Form = Nothing
    ''' <summary>
    ''' Only AplicarPermisos and B_Provar read this field. B_Provar passes it on to the forms it
    ''' opens.
    ''' </summary>
    Public AZ_5333883349634344 As Long
    ''' <summary>
    ''' CurrentRow is the FORM_CRITERIS row last made current. Guardar writes it, and B_NouLin and
    ''' B_Provar read its code.
    ''' </summary>
    Private CurrentRow As DataRow, Rutina As String

#End Region

#Region "Load_Form"

    Private Sub F_CriterisMF_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Carregar_Missatges(Me)
    End Sub

    Private Sub F_CriterisMF_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The form row is saved before its lines. Both edits are ended first so the last
            ' typing is included.
            BS.EndEdit()
            Guardar(CurrentRow)
            BS2.EndEdit()
            Guardar_Linies()
            ' Finalitzar runs only after both saves have returned. An exception anywhere cancels
            ' the close.
            Finalitzar()
        Catch ex As Exception
            e.Cancel = True
        End Try
    End Sub

    Private Sub F_CriterisMF_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If BD.State = ConnectionState.Closed Then Conectar()
        Rutina = Me.Text

        Cursor = Cursors.WaitCursor
        ' G2 is set up first. Binding G1 raises BS_CurrentChanged, which saves lines through DA2
        ' and filters BS2, so those must already be loaded.
        G2_Init()
        G1_Init()
        CarregarComboFiltreGrid(CMB_Filtre)
        Carregar_Form(Me, TT)
        ControlToolTip = TT
        Cursor = Cursors.Default
    End Sub

    Private Sub G1_Init()
        Dim CB As OleDbCommandBuilder
        DA.SelectCommand = BD.CreateCommand
        ' CRITERI_FQ is the fixed condition that SQLFixFormCriteris reads for the form.
        DA.SelectCommand.CommandText = "SELECT CODI_FQ, DESC_FQ, CRITERI_FQ FROM FORM_CRITERIS ORDER BY CODI_FQ"
        CB = New OleDbCommandBuilder(DA)
        ' The generated UPDATE compares original values, so a row changed elsewhere makes Update
        ' raise DBConcurrencyException, which Guardar handles.
        DA.UpdateCommand = CB.GetUpdateCommand()
        DA.InsertCommand = CB.GetInsertCommand()

        DA.Fill(DT)
        BS.DataSource = DT
        G1.DataSource = BS

        With G1
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .ReadOnly = True
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            .MultiSelect = False
            .Columns("CODI_FQ").HeaderText = "Codi"
            .Columns("DESC_FQ").HeaderText = "Descripció"
            ' The header text marks CRITERI_FQ as the condition added every time.
            .Columns("CRITERI_FQ").HeaderText = "Criteri fix (sempre afegit)"
            CType(.Columns("DESC_FQ"), DataGridViewTextBoxColumn).MaxInputLength = 100
            .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        End With

        FF.DefaultShowDateInBetweenOperator = True
        FF.DefaultShowNumericInBetweenOperator = True
        _extender.FilterFactory = FF
    End Sub

    Private Sub G2_Init()
        Dim CB As OleDbCommandBuilder
        DA2.SelectCommand = BD.CreateCommand
        ' All the lines are held; BS2 shows those of the current form.
        DA2.SelectCommand.CommandText = "SELECT * FROM FORM_CRITERIS_LIN ORDER BY CODI_FQL, LIN_FQL"
        ' The builder takes its table and key from the SELECT, so the SELECT must be set before it
        ' is created.
        CB = New OleDbCommandBuilder(DA2)
        DA2.UpdateCommand = CB.GetUpdateCommand()
        DA2.InsertCommand = CB.GetInsertCommand()
        ' The DELETE command is needed because B_EsborrarLin deletes lines through DT2.
        DA2.DeleteCommand = CB.GetDeleteCommand()

        DA2.Fill(DT2)
        BS2.DataSource = DT2
        ' This filter shows no lines until BS_CurrentChanged sets it to the current form's code.
        BS2.Filter = "CODI_FQL = ''"
        G2.DataSource = BS2

        With G2
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .ReadOnly = True
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            .MultiSelect = False
            ' The form code is hidden because the filter already fixes it for every visible line.
            .Columns("CODI_FQL").Visible = False
            .Columns("LIN_FQL").HeaderText = "Línia"
            .Columns("NOM_FQL").HeaderText = "Nom"
            .Columns("TEXT_FQL").HeaderText = "Etiqueta"
            .Columns("CAMP_FQL").HeaderText = "Criteri ([VALOR1], [VALOR2], [CALCUL])"
            ' Tipus turns these text columns into lists of fixed values. A stored value outside
            ' the list raises the grid's DataError event when it is displayed.
            Tipus(G2, "TIPUS_FQL", "Tipus", "TEXT", "DATE", "DATE2", "COMBO", "CHECK", "CALCUL")
            .Columns("DADES_FQL").HeaderText = "Dades"
            .Columns("CONSULTA_FQL").HeaderText = "Consulta del combo (CODI, DESCRIPCIO)"
            .Columns("VALORS_FQL").HeaderText = "Valors"
            Tipus(G2, "TIPUS_VALORS_FQL", "Tipus valors", "NUMBER", "TEXT", "DATE")
            .Columns("VALOR_DEFAULT1_FQL").HeaderText = "Valor per defecte 1"
            .Columns("VALOR_DEFAULT2_FQL").HeaderText = "Valor per defecte 2"
            .Columns("CONDICIO_FQL").HeaderText = "Condició"
            Tipus(G2, "TIPUS_CALCUL_FQL", "Tipus càlcul", "NUMBER", "TEXT", "DATE")
            .Columns("CALCUL_FQL").HeaderText = "Càlcul"
            .Columns("GEN_SQL_CAMP_FQL").HeaderText = "Generar SQL del camp"
            .Columns("TAMBE_HAVING_FQL").HeaderText = "També HAVING"
            .Columns("HAVING_FQL").HeaderText = "HAVING"
            .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        End With
    End Sub

    ' Puts a list of the allowed values in place of the text column Camp.
    Private Shared Sub Tipus(ByVal G As DataGridView, ByVal Camp As String, ByVal Titol As String, ByVal ParamArray Valors() As String)
        Dim Columna As New DataGridViewComboBoxColumn
        ' The index is read before Remove so the new column goes back in the same place.
        Dim Index As Integer = G.Columns(Camp).Index
        G.Columns.Remove(Camp)
        ' Keeping the same Name lets later G.Columns(Camp) lookups still find the column.
        Columna.Name = Camp
        ' DataPropertyName binds the new column to the same field of DT2.
        Columna.DataPropertyName = Camp
        Columna.HeaderText = Titol
        ' The ParamArray values become the only choices in the cell's list.
        Columna.Items.AddRange(Valors)
        G.Columns.Insert(Index, Columna)
    End Sub

#End Region

#Region "Botons"

    Private Sub B_Sortir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Sortir.Click
        Me.Close()
    End Sub

    Private Sub B_Refrescar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Refrescar.Click
        BS.EndEdit()
        Guardar(CurrentRow)
        BS2.EndEdit()
        Guardar_Linies()
        ' Refrescar clears DT and DT2, so both the form row and the lines are saved before it
        ' runs.
        Refrescar()
    End Sub

    Private Sub B_Nou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Nou.Click
        Dim CM As OleDbCommand
        Dim Codi As String
        Try
            BS.EndEdit()
            Guardar(CurrentRow)
            BS2.EndEdit()
            Guardar_Linies()
            ' Nou_Codi provides the new key. Only CODI_FQ is inserted, and the description and
            ' criterion are filled in afterwards in the grid.
            Codi = Nou_Codi("FORM_CRITERIS")
            CM = BD.CreateCommand
            CM.CommandText = "INSERT INTO FORM_CRITERIS (CODI_FQ) VALUES (?)"
            CM.Parameters.AddWithValue("@CODI_FQ", Codi)
            CM.ExecuteNonQuery()
            CM.Dispose()
            Refrescar()
            ' Find locates the new code in the reloaded DT and makes it current, which also sets
            ' the line filter.
            BS.Position = BS.Find("CODI_FQ", Codi)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current form with its lines, in one transaction.
    ''' </summary>
    Private Sub B_Esborrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_Esborrar.Click
        Dim CM As OleDbCommand
        Dim Codi As String
        Try
            ' With no current row this throws, and the catch shows the message.
            Codi = G1("CODI_FQ", G1.CurrentRow.Index).Value.ToString
            If MessageBox.Show(MSG(1) & " " & Codi & " ?", Rutina, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' TR is the shared transaction. Code that checks TR, such as SQLFixFormCriteris,
                ' enlists its commands in it while it is set.
                TR = BD.BeginTransaction(IsolationLevel.ReadCommitted)
                ' The lines are deleted before their form. Both statements take the same code as
                ' their single "?" parameter.
                For Each SQL As String In {"DELETE * FROM FORM_CRITERIS_LIN WHERE CODI_FQL = ?", "DELETE * FROM FORM_CRITERIS WHERE CODI_FQ = ?"}
                    CM = BD.CreateCommand
                    CM.Transaction = TR
                    CM.CommandText = SQL
                    ' A new command is built for each statement, so each one gets exactly one
                    ' parameter.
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
            ' Rollback undoes the deletion of the lines if deleting the form fails.
            If TR IsNot Nothing Then TR.Rollback()
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' TR is cleared so later commands are not enlisted in a finished transaction.
            If TR IsNot Nothing Then TR.Dispose() : TR = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Saves, then opens F_Cri_Dinamic on the current form as a query would, with no query text
    ''' (its SQL button shows the criteria the answers give). COMBO lines read their lists on the
    ''' open query connection, or on the program's own database when none is open.
    ''' </summary>
    Private Sub B_Provar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Provar.Click
        Dim Forma As F_Cri_Dinamic
        Try
            ' With no current form there is nothing to test.
            If CurrentRow Is Nothing Then Exit Sub
            BS.EndEdit()
            Guardar(CurrentRow)
            BS2.EndEdit()
            Guardar_Linies()

            ' These M_Consultes values are emptied so F_Cri_Dinamic finds no query text and no
            ' suffixes left from an earlier run. GenerarSufixes_* then return "".
            SQL_Consulta = ""
            Sufixes_X = ""
            Sufixes_V = ""
            Sufixes_Having = ""
            Sufixes_Instr_Having = ""
            ' When neither CON (OLEDB) nor CON_O (ODBC) is set, "INTERN" is passed to
            ' ExecutarConnexio.
            If CON Is Nothing AndAlso CON_O Is Nothing Then ExecutarConnexio("INTERN")

            Forma = New F_Cri_Dinamic
            Forma.MyCaller = Me
            ' The execution form gets the same AZ_5333883349634344 value as this form.
            Forma.ExecutionForm = New F_ConsultesExecMF
            Forma.ExecutionForm.AZ_5333883349634344 = AZ_5333883349634344
            ' Form_Criteris receives the code. NN turns a DBNull description into "".
            Forma.Form_Criteris = CurrentRow("CODI_FQ")
            Forma.Nom_Consulta_Agrup = NN(CurrentRow("DESC_FQ"), "")
            Forma.AZ_5333883349634344 = AZ_5333883349634344
            ' This form stays disabled while the test form is shown. This method re-enables it
            ' only when showing fails.
            Me.Enabled = False
            ' Floating, as F_ConsultesExecMF shows it.
            If Me.DockPanel IsNot Nothing Then
                ' The rectangle puts the floating window at this form's top-left corner on screen,
                ' with the test form's own size.
                Forma.Show(Me.DockPanel, New Rectangle(Me.PointToScreen(Point.Empty), Forma.Size))
            Else
                ' Without a DockPanel the test form is shown as an ordinary window.
                Forma.Show()
            End If
        Catch ex As Exception
            Me.Enabled = True
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' A new line of the current form, with the next number, saved at once.
    Private Sub B_NouLin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_NouLin.Click
        Dim Linia As DataRow
        Dim Codi As String
        Try
            If CurrentRow Is Nothing Then Exit Sub
            BS2.EndEdit()
            ' The code is copied into CODI_FQL so the new line passes the current filter and
            ' appears in G2.
            Codi = CurrentRow("CODI_FQ").ToString
            Linia = DT2.NewRow()
            Linia("CODI_FQL") = Codi
            Linia("LIN_FQL") = CInt(NN(DT2.Compute("MAX(LIN_FQL)", "CODI_FQL = '" & Replace(Codi, "'", "''") & "'"), 0)) + 1
            ' As the database stores them, so that the row's later update finds it.
            Linia("GEN_SQL_CAMP_FQL") = False
            Linia("TAMBE_HAVING_FQL") = False
            ' The row is Added. Guardar_Linies inserts it together with every other pending change
            ' in DT2.
            DT2.Rows.Add(Linia)
            Guardar_Linies()
            ' LIN_FQL is unique within the filtered lines, so Find selects the new one.
            BS2.Position = BS2.Find("LIN_FQL", Linia("LIN_FQL"))
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub B_EsborrarLin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_EsborrarLin.Click
        Dim Linia As DataRow
        Try
            ' Nothing to delete when the current form has no lines.
            If BS2.Current Is Nothing Then Exit Sub
            Linia = CType(BS2.Current, DataRowView).Row
            If MessageBox.Show(MSG(1) & " " & Linia("LIN_FQL").ToString & " ?", Rutina, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' Delete marks a saved row Deleted, and Guardar_Linies then sends the DELETE.
                Linia.Delete()
                Guardar_Linies()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "GRID"

    Friend Sub Filtratge(ByVal cas As String)
        ' As in the query form, Like with "*" matches on the start of the combo's text.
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

    ''' <summary>
    ''' One handler serves both grids.
    ''' </summary>
    Private Sub G1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles G1.PreviewKeyDown, G2.PreviewKeyDown
        TeclatGrid(Me, e)
    End Sub

    Private Sub BS_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BS.CurrentChanged
        Try
            ' The row being left, and its lines, are saved before CurrentRow moves on.
            Guardar(CurrentRow)
            ' The lines' edits are ended and saved before the filter changes. A new filter can
            ' hide the line being edited.
            BS2.EndEdit()
            Guardar_Linies()
            CurrentRow = CType(BS.Current, DataRowView).Row
        Catch ex As Exception
            CurrentRow = Nothing
        End Try
        ' CurrentRow is Nothing when DT is empty, and then no line is shown.
        If CurrentRow Is Nothing Then
            BS2.Filter = "CODI_FQL = ''"
        Else
            ' Quotes in the code are doubled so the filter expression stays valid: O'R becomes
            ' 'O''R'.
            BS2.Filter = "CODI_FQL = '" & Replace(CurrentRow("CODI_FQ").ToString, "'", "''") & "'"
        End If
    End Sub

    Private Sub G2_RowValidated(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles G2.RowValidated
        ' Each time a line is left in G2, every pending line change is written.
        Guardar_Linies()
    End Sub

#End Region

#Region "Interface"

    Public Sub AplicarPermisos() Implements IForms.AplicarPermisos
        Dim Permis As String = M_Permisos.DictPermisos("P_CONSULTES")
        ' Any value other than the one compared here forces the permission to "R".
        If AZ_5333883349634344 <> 19620328 Then
            Permis = "R"
        End If
        B_Nou.Enabled = (Permis = "W")
        B_Esborrar.Enabled = (Permis = "W")
        G1.ReadOnly = (Permis <> "W")
        G1.Columns("CODI_FQ").ReadOnly = True
        ' The lines become editable only with "W", like the forms.
        G2.ReadOnly = (Permis <> "W")
        B_NouLin.Enabled = (Permis = "W")
        B_EsborrarLin.Enabled = (Permis = "W")
        ' Provar is enabled for every permission except "X", including read-only.
        B_Provar.Enabled = (Permis <> "X")
    End Sub

    Public Property ControlToolTip As ToolTip Implements IForms_TT.ControlToolTip

    Public Sub Finalitzar() Implements IForms.Finalitzar
        If BS IsNot Nothing Then BS.Dispose() : BS = Nothing
        ' Both binding sources are released before the tables they show.
        If BS2 IsNot Nothing Then BS2.Dispose() : BS2 = Nothing
        If DT IsNot Nothing Then DT.Dispose() : DT = Nothing
        If DT2 IsNot Nothing Then DT2.Dispose() : DT2 = Nothing
        If DA IsNot Nothing Then DA.Dispose() : DA = Nothing
        If DA2 IsNot Nothing Then DA2.Dispose() : DA2 = Nothing
        If DT_Dif IsNot Nothing Then DT_Dif.Dispose() : DT_Dif = Nothing
        Me.Dispose()
    End Sub

    Public Sub Guardar(ByVal Registre As DataRow) Implements IForms.Guardar
        Dim MyRowArray(0) As DataRow
        Try
            If Registre IsNot Nothing Then
                MyRowArray(0) = Registre
                ' GetChanges returns Nothing when no form row is added or modified. Only Registre
                ' is sent, through the one-element array.
                DT_Dif = DT.GetChanges(DataRowState.Added Or DataRowState.Modified)
                If DT_Dif IsNot Nothing Then
                    DA.Update(MyRowArray)
                    Registre.ClearErrors()
                End If
            End If
        Catch ex As DBConcurrencyException
            ' The UPDATE matched no row. MSG(4) becomes the row's error, which the grid shows.
            Registre.RowError = MSG(4)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' Writes the lines added, changed or deleted since the last time.
    Private Sub Guardar_Linies()
        Try
            ' Update sends the pending adds, changes and deletes of all forms' lines in one call.
            If DT2 IsNot Nothing AndAlso DT2.GetChanges() IsNot Nothing Then DA2.Update(DT2)
        Catch ex As DBConcurrencyException
            ' ex.Row is the line that failed. By default Update stops there, and rows written
            ' before it stay written.
            ex.Row.RowError = MSG(4)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Refrescar() Implements IForms.Refrescar
        Dim Row As Integer
        ' The grid index is remembered, and Posicio returns to it after the reload. It is 0 when
        ' there is no current row.
        If G1.CurrentRow IsNot Nothing Then Row = G1.CurrentRow.Index
        ' Clearing CurrentRow first stops the CurrentChanged raised by the reload from saving a
        ' row that is being cleared.
        CurrentRow = Nothing
        ' The lines are reloaded before the forms, so the CurrentChanged raised when DT is
        ' refilled filters fresh lines.
        DT2.Clear()
        DA2.Fill(DT2)
        DT.Clear()
        DA.Fill(DT)
        Posicio(G1, Row)
    End Sub

#End Region

End Class
