' Shows the relations catalogue (table RELACIO_COMPTAEL) in a grid filled through an OleDb
' adapter, a DataTable and a BindingSource. It offers optional column filtering, and a
' double-click sends the chosen code and description back to the calling form. Edits are saved one
' row at a time: each time the binding source's current row changes, Guardar sends the row that
' was current before through the adapter's generated commands. A concurrency failure marks that
' row with an error, and clicking the header of such a row offers to force the update
' (GuardarUltim) or discard it. G1_Init must run before DA, DT or BS are used, and Finalitzar
' releases them in order when the form closes.
Imports OleDb
Imports MelviTor
Imports GridViewExtensions
Imports Dependencies
Public Class F_RelacionsM : Implements IForms, IForms_TT

    Private DA As New OleDb.OleDbDataAdapter
    Private DT As New DataTable
    ''' <summary>
    ''' Snapshot of the added or modified rows, used only to check whether the table has any pending
    ''' change.
    ''' </summary>
    Private DT_Dif As New DataTable
    Private WithEvents BS As New BindingSource
    Private FF As New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory()
    ''' <summary>
    ''' The row last made current; Guardar saves it before BS_CurrentChanged replaces it, and
    ''' GuardarUltim and DescartarUltim act on it.
    ''' </summary>
    Dim CurrentRow As DataRow
    ''' <summary>
    ''' Caption for the message boxes; it is assigned only in B_Esborrar_Click, from the form's
    ''' text.
    ''' </summary>
    Dim Rutina As String
    ''' <summary>
    ''' When set, a double-click on a row hands the selection to this form and closes this one.
    ''' </summary>
    Public MyCaller As Form = Nothing
    Public VINC As String
    Public Property ControlToolTip As ToolTip Implements MelviTor.M_Interfaces.IForms_TT.ControlToolTip

    ''' <summary>
    ''' Read by AplicarPermisos; any value other than the one tested there forces read-only
    ''' permission.
    ''' </summary>
    Public AZ_5333883349634344 As Long

    Private Sub F_RelacionsM_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        M_Forms.Carregar_Missatges(Me)
    End Sub

    Private Sub F_RelacionsM_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Finalitzar()
        Catch ex As Exception
            ' If tearing down or the final save throws, closing is cancelled and the form stays
            ' open.
            e.Cancel = True
        End Try
    End Sub

    Private Sub F_RelacionsM_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        '
        ' Open BD
        '
        If M_Connexio.BD.State = ConnectionState.Closed Then M_Connexio.Conectar()
        Me.Cursor = Cursors.WaitCursor
        '
        ' Carregar cataleg Relacions
        '
        G1_Init()
        '
        ' Carregar combo
        '
        M_Comuns.CarregarComboFiltreGrid(CMB_Filtre)
        '
        ' Missatges d'ajuda
        '
        M_Forms.Carregar_Form(Me, TT)
        '
        ' Assignar ControlToolTip
        '
        ControlToolTip = TT
        '
        ' Restablim cursor
        '
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub G1_Init()
        '
        ' Crear commands
        '
        Dim Command As New OleDbCommand
        Dim CommandBuilder As OleDbCommandBuilder
        Command = M_Connexio.BD.CreateCommand
        Command.CommandText = Consulta()
        DA.SelectCommand = Command
        ' The builder derives the UPDATE and INSERT from the SELECT; no delete command is set
        ' here, because deletions go through M_Relacions.Esborrar_Relacio.
        CommandBuilder = New OleDbCommandBuilder(DA)
        DA.UpdateCommand = CommandBuilder.GetUpdateCommand
        DA.InsertCommand = CommandBuilder.GetInsertCommand
        '
        ' Afegir lectura del DT i crear DS
        '
        DA.Fill(DT)
        BS.DataSource = DT
        G1.DataSource = BS
        '
        ' Format del Grid
        '
        With G1
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            ' The grid starts read-only; AplicarPermisos lifts this only for write permission.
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
                .DataPropertyName = "CODI_REL"
                .HeaderText = "Codi"
            End With
            ' The input caps of 25 and 100 characters apply to typing in the grid cells.
            CType(G1.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 25
            With .Columns(1)
                .DataPropertyName = "DESCRIPCIO_REL"
                .HeaderText = "Relació"
            End With
            CType(G1.Columns(1), DataGridViewTextBoxColumn).MaxInputLength = 100
        End With
        '
        ' Asignar DefaultGridFilterFactory del Filter
        '
        FF.DefaultShowDateInBetweenOperator = True
        FF.DefaultShowNumericInBetweenOperator = True
        ' The filter boxes built by this factory also offer a between operator for date and
        ' numeric columns.
        _extender.FilterFactory = FF
    End Sub

    Private Function Consulta() As String
        '
        ' Create Select comand
        ' 
        ' Column order must stay as is, because G1_Init addresses the columns by index 0 and 1.
        Return "SELECT CODI_REL, DESCRIPCIO_REL FROM RELACIO_COMPTAEL ORDER BY DESCRIPCIO_REL"
    End Function

    Private Sub B_Sortir_Click(sender As Object, e As System.EventArgs) Handles B_Sortir.Click
        Me.Close()
    End Sub

    Private Sub G1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles G1.CellDoubleClick
        ' An empty list, or the blank new row, has nothing to choose.
        If G1.CurrentRow Is Nothing OrElse G1.CurrentRow.IsNewRow Then Exit Sub
        Dim Codi As String = G1.CurrentRow.Cells("CODI_REL").Value.ToString
        Dim Rel As String = G1.CurrentRow.Cells("DESCRIPCIO_REL").Value.ToString
        Dim F_Combo As ComboBox = Nothing
        '
        ' Iniciar
        '
        Try
            If MyCaller IsNot Nothing Then
                ' Only an F_COMPTADOR caller gets its relation combo set, and only when
                ' Classe_F_Comptador accepts it; any other non-null caller just sees this form
                ' close.
                Select Case UCase(MyCaller.Name)
                    Case "F_COMPTADOR"
                        Dim TC As TabControl = MyCaller.Controls("T_COMPTADOR")
                        Dim TP As TabPage = TC.TabPages("TP_DADES")
                        Dim I_Comp As I_Comptador = MyCaller
                        If I_Comp.Classe_F_Comptador(MyCaller) Then
                            F_Combo = TP.Controls("CMB_RELACIO_COMP")
                            M_Comuns.SetCombobox(F_Combo, Codi, Rel, I_Comp.BS, "RELACIO_COMP")
                        End If
                End Select
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Friend Sub Filtratge(cas As String)
        ' Like with a trailing * matches by prefix, so any combo text starting with Off, And or Or
        ' selects that mode.
        If cas Like "Off*" Then
            '
            ' Desactivar el Filtre
            '
            _extender.ClearFilters()
            _extender.FilterBoxPosition = FilterPosition.Off
        ElseIf cas Like "And*" Then
            '
            ' Activar el Filtre
            '
            _extender.FilterBoxPosition = FilterPosition.Top
            _extender.Operator = LogicalOperators.And
        ElseIf cas Like "Or*" Then
            '
            ' Activar el Filtre
            '
            _extender.FilterBoxPosition = FilterPosition.Top
            _extender.Operator = LogicalOperators.Or
        Else
            ' Text matching none of the modes clears the filters but leaves the filter boxes where
            ' they are.
            _extender.ClearFilters()
        End If
        _extender.FilterTextVisible = False
    End Sub

    Private Sub CMB_Filtre_DropDownClosed(sender As Object, e As System.EventArgs) Handles CMB_Filtre.DropDownClosed
        Filtratge(CMB_Filtre.Text)
    End Sub

    Private Sub G1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles G1.PreviewKeyDown
        M_Forms.TeclatGrid(Me, e)
    End Sub

    Private Sub G1_RowHeaderMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles G1.RowHeaderMouseClick
        '
        ' Update si s'ha canviat de row
        '
        If Len(G1.CurrentRow.ErrorText) > 0 Then
            Select Case MessageBox.Show(M_Forms.MSG(3), Rutina, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Error)
                Case DialogResult.Yes
                    GuardarUltim()
                Case DialogResult.No
                    DescartarUltim()
                Case DialogResult.Cancel
            End Select
        End If
    End Sub

    Private Sub GuardarUltim()
        Dim Command As OleDbCommand
        Try
            Dim Codi, CodiOriginal, Rel, RelOriginal, SQL As String
            Dim LinAfect As Integer
            ' The Original version holds the value as loaded, so the WHERE finds the row by its
            ' stored code even if the user changed the code.
            CodiOriginal = CurrentRow.Item("CODI_REL", DataRowVersion.Original).ToString
            Codi = CurrentRow.Item("CODI_REL", DataRowVersion.Current).ToString
            RelOriginal = CurrentRow.Item("DESCRIPCIO_REL", DataRowVersion.Original).ToString
            Rel = CurrentRow.Item("DESCRIPCIO_REL", DataRowVersion.Current).ToString
            '
            ' Update Taules Relacio
            '
            SQL = "UPDATE RELACIO_COMPTAEL SET" _
                        & " CODI_REL = ?" _
                        & ", DESCRIPCIO_REL = ?" _
                        & " WHERE CODI_REL = ?"
            Command = M_Connexio.BD.CreateCommand
            Command.CommandText = SQL
            ' OleDb binds ? placeholders by position, not by name, so these three must be added in
            ' the same order as the placeholders in the SQL.
            Command.Parameters.AddWithValue("@Codi", Codi)
            Command.Parameters.AddWithValue("@Rel", Rel)
            Command.Parameters.AddWithValue("@CodiOriginal", CodiOriginal)
            LinAfect = Command.ExecuteNonQuery
            ' Zero affected rows means no record with the original code exists any more.
            If LinAfect = 0 Then Throw New DBConcurrencyException(M_Forms.MSG(4))
            '
            ' Netejem errors abans de tornar a guardar
            '
            CurrentRow.ClearErrors()
            ' AcceptChanges makes the saved values the row's originals, so the following Guardar
            ' has nothing left to send for this row.
            CurrentRow.AcceptChanges()

            Guardar(CurrentRow)

        Catch ex As DBConcurrencyException
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub DescartarUltim()
        ' RejectChanges restores the loaded values, or removes the row from the table if it was
        ' newly added.
        CurrentRow.RejectChanges()
        CurrentRow.ClearErrors()
    End Sub

    Private Sub BS_CurrentChanged(sender As Object, e As System.EventArgs) Handles BS.CurrentChanged
        Try
            ' Saves the outgoing row before tracking the new one. On the first call CurrentRow is
            ' Nothing and Guardar does nothing. With no current item, the cast fails and the catch
            ' clears CurrentRow.
            Guardar(CurrentRow)
            CurrentRow = CType(BS.Current, DataRowView).Row
        Catch ex As Exception
            CurrentRow = Nothing
        End Try
    End Sub

    Private Sub B_Refrescar_Click(sender As Object, e As System.EventArgs) Handles B_Refrescar.Click
        Refrescar()
    End Sub

    ''' <summary>
    ''' Control a l'esborrar una relació
    ''' </summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">Event</param>
    Private Sub B_Esborrar_Click(sender As System.Object, e As System.EventArgs) Handles B_Esborrar.Click
        Try
            Dim Resp As DialogResult = Windows.Forms.DialogResult.No
            Dim Eliminat As Boolean = False
            Dim Codi As String = ""
            '
            ' Resposta
            '
            Rutina = Me.Text
            ' The confirmation joins MSG(1), the code and " ?". With no current row, the exception
            ' goes to the catch below, which shows it.
            Resp = MessageBox.Show(M_Forms.MSG(1) & " " & G1.Item("CODI_REL", G1.CurrentRow.Index).Value.ToString & " ?", Rutina _
                                   , MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If Resp = Windows.Forms.DialogResult.Yes Then
                Codi = G1.Item("CODI_REL", G1.CurrentRow.Index).Value.ToString
                ' A failed deletion shows MSG(2); a successful one reloads the grid.
                Eliminat = M_Relacions.Esborrar_Relacio(Codi)
                If Not Eliminat Then
                    MessageBox.Show(M_Forms.MSG(2), Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    Refrescar()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub AplicarPermisos() Implements IForms.AplicarPermisos
        Dim Perm As String = M_Permisos.DictPermisos.Item("P_RELACIONS")
        If AZ_5333883349634344 <> 19620328 Then Perm = "R"
        ' Only "W" grants write access, enabling deletion, new rows and editing; any other value
        ' leaves the grid read-only with those actions disabled.
        B_Esborrar.Enabled = CBool(IIf(Perm = "W", True, False))
        G1.AllowUserToAddRows = CBool(IIf(Perm = "W", True, False))
        G1.ReadOnly = CBool(IIf(Perm = "W", False, True))
        B_Refrescar.Enabled = True
        B_Sortir.Enabled = True
    End Sub

    Public Sub Finalitzar() Implements IForms.Finalitzar
        ' The row being edited is saved (leaving its cell first lets the grid drop a blank new row
        ' nothing was typed in), and the binding source released, before the table it is bound to.
        If BS IsNot Nothing Then G1.CurrentCell = Nothing : BS.EndEdit() : Guardar(CurrentRow)
        If BS IsNot Nothing Then BS.Dispose()
        BS = Nothing
        If DT IsNot Nothing Then DT.Dispose()
        DT = Nothing
        If DA IsNot Nothing Then DA.Dispose()
        DA = Nothing
        If DT_Dif IsNot Nothing Then DT_Dif.Dispose()
        DT_Dif = Nothing
        ' The form itself is disposed last, after its data objects.
        Me.Dispose()
    End Sub

    Sub Guardar(Registre As DataRow) Implements IForms.Guardar
        Dim RegActual() As DataRow
        Try
            If Registre IsNot Nothing Then
                RegActual = {Registre}
                ' Added (4) plus Modified (16) gives the combined flag value 20. GetChanges
                ' returns Nothing when no row in the whole table has changed, so the adapter is
                ' called whenever any row has changed, not only Registre.
                DT_Dif = DT.GetChanges(DataRowState.Added + DataRowState.Modified)
                '
                ' Desar
                '
                If DT_Dif IsNot Nothing Then
                    ' Only Registre is passed to the adapter.
                    DA.Update(RegActual)
                    ' Clearing the errors after a successful save removes any earlier concurrency
                    ' mark from the row.
                    Registre.ClearErrors()
                End If
            End If
        Catch ex As DBConcurrencyException
            ' An update that matches no row marks the row with error text instead of showing a
            ' message; the grid displays it, and the row-header click then offers to force the
            ' update or discard it.
            Registre.RowError = M_Forms.MSG(4)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Refrescar() Implements IForms.Refrescar
        Dim PosInicial As Integer
        '
        ' Desar Posició inicial del 
        ' grid
        '
        If G1.RowCount < 0 Then Exit Sub
        ' With no current row, PosInicial stays 0.
        If G1.CurrentRow IsNot Nothing Then PosInicial = G1.CurrentRow.Index
        ' Clearing and refilling reloads every row from the database, so unsaved edits in the
        ' table are lost.
        DT.Clear()
        DA.Fill(DT)
        '
        ' Retornar posició a la fila
        ' Actualitzada
        '
        If PosInicial <> 0 Then M_Forms.Posicio(G1, PosInicial)
    End Sub
End Class
