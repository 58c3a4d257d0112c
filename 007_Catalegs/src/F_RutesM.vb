' Lists the routes of table RUTES in grid G1 and lets a user edit, filter, delete or pick one. DA
' fills DT, BS binds DT to G1, and CurrentRow follows BS's current row. Edits are written a row at
' a time: Guardar writes the row being left when BS changes row, and Finalitzar writes the current
' row when the form closes. A write that hits no stored row marks that row with an error, and a
' click on its row header offers GuardarUltim or DescartarUltim. A double-click hands the chosen
' route to an F_COMPTADOR caller and closes the form.
Imports System.Data
Imports OleDb
Imports System.Windows.Forms
Imports MelviTor
Public Class F_RutesM
    Implements MelviTor.M_Interfaces.IForms
    Implements MelviTor.M_Interfaces.IForms_TT

    Dim DA As New OleDbDataAdapter
    Dim DT As New DataTable
    ''' <summary>
    ''' Only used by Guardar to test whether DT holds pending changes; it is disposed in Finalitzar.
    ''' </summary>
    Dim DT_Dif As New DataTable
    Dim WithEvents BS As New BindingSource
    Private FF As New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory
    Public MyCaller As Form = Nothing
    Public VINC As String
    ''' <summary>
    ''' The DataRow behind BS's current position, kept by BS_CurrentChanged so the row can still be
    ''' written after the user has moved off it.
    ''' </summary>
    Dim CurrentRow As DataRow
    Dim Rutina As String
    Public Property ControlToolTip As System.Windows.Forms.ToolTip Implements M_Interfaces.IForms_TT.ControlToolTip
    Public AZ_5333883349634344 As Long


    Private Sub F_RutesM_Activated(sender As Object, e As System.EventArgs) Handles MyBase.Activated
        M_Forms.Carregar_Missatges(Me)
    End Sub

    Private Sub F_RutesM_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            Me.Finalitzar()
        Catch ex As Exception
            ' Any failure while saving or releasing keeps the form open.
            e.Cancel = True
        End Try
    End Sub

    Private Sub F_RutesM_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The grid is filled in G1_Init, so the shared connection has to be open before it runs.
        If M_Connexio.BD.State = ConnectionState.Closed Then
            M_Connexio.Conectar()
        End If
        Me.Cursor = Cursors.WaitCursor
        G1_Init()
        M_Comuns.CarregarComboFiltreGrid(CMB_Filtre)
        M_Forms.Carregar_Form(Me, TT)
        ControlToolTip = TT
        Me.Cursor = Cursors.Default
    End Sub

#Region "Funcions de la pantalla"

#Region "DataGrid"

    Private Sub G1_Init()
        Dim UPCMD As OleDbCommandBuilder
        Dim myCmd As New OleDbCommand

        myCmd = BD.CreateCommand
        myCmd.CommandText = Consulta()

        DA.SelectCommand = myCmd
        ' The builder derives the update and insert commands from the SELECT, so the query must
        ' keep returning the key column CODI_RU. No delete command is built here; deletion goes
        ' through M_Rutes.Esborrar_Ruta.
        UPCMD = New OleDbCommandBuilder(DA)
        DA.UpdateCommand = UPCMD.GetUpdateCommand
        DA.InsertCommand = UPCMD.GetInsertCommand
        DA.Fill(DT)
        BS.DataSource = DT

        G1.DataSource = BS

        With G1
            ' The grid starts locked; AplicarPermisos opens adding and editing only for "W".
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

            ' Columns are generated in SELECT order, so index 0 is CODI_RU and index 1 is
            ' DESCRIPCIO_RU. Reordering the query breaks these settings.
            With .Columns(0)
                .DataPropertyName = "CODI_RU"
                .HeaderText = "Codi"
            End With

            ' Columns generated from string fields are text box columns, so the cast holds; the
            ' lengths cap what can be typed into a code or a description.
            CType(G1.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 25

            With .Columns(1)
                .DataPropertyName = "DESCRIPCIO_RU"
                .HeaderText = "Descripció"
            End With

            CType(G1.Columns(1), DataGridViewTextBoxColumn).MaxInputLength = 100

        End With

        ' The filter boxes built by FF offer a between operator on date and numeric columns.
        FF.DefaultShowDateInBetweenOperator = True
        FF.DefaultShowNumericInBetweenOperator = True
        _extender.FilterFactory = FF

    End Sub

    Private Function Consulta() As String
        'Cercar rutes
        Return "SELECT CODI_RU, DESCRIPCIO_RU FROM RUTES ORDER BY DESCRIPCIO_RU"
    End Function

    Private Sub B_Sortir_Click(sender As System.Object, e As System.EventArgs) Handles B_Sortir.Click
        Me.Close()
    End Sub

    Private Sub G1_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles G1.CellDoubleClick
        ' An empty list, or the blank new row, has nothing to choose.
        If G1.CurrentRow Is Nothing OrElse G1.CurrentRow.IsNewRow Then Exit Sub
        ' Cells are read by column name, so this does not depend on the order of the columns.
        Dim CODI As String = G1.CurrentRow.Cells("CODI_RU").Value.ToString
        Dim DESCRIPCIO As String = G1.CurrentRow.Cells("DESCRIPCIO_RU").Value.ToString
        Dim myCMB As ComboBox
        Dim C1 As TabControl = Nothing
        Dim TP1 As TabPage = Nothing
        myCMB = Nothing
        Try
            ' With no caller, a double-click does nothing and the form stays open. With a caller
            ' other than F_COMPTADOR, the form closes without selecting anything.
            If Not MyCaller Is Nothing Then
                Select Case UCase(MyCaller.Name)
                Case "F_COMPTADOR"
                    ' A caller named F_COMPTADOR that does not implement I_Comptador makes the
                    ' cast throw, and the Catch shows the message.
                    Dim I_Comp As Dependencies.I_Comptador = DirectCast(MyCaller, Dependencies.I_Comptador)
                    If I_Comp.Classe_F_Comptador(MyCaller) Then
                        C1 = CType(MyCaller.Controls("T_COMPTADOR"), TabControl)
                        TP1 = C1.TabPages("TP_CONFIG_LECT")
                        myCMB = CType(TP1.Controls("CMB_RUTA_COMP"), ComboBox)
                        ' Fills the meter form's route combo with the chosen code and description
                        ' and ties it to RUTA_COMP of that form's binding source.
                        M_Comuns.SetCombobox(myCMB, CODI, DESCRIPCIO, I_Comp.BS, "RUTA_COMP")
                    End If
                End Select
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' Full de les brigades de lectura de la ruta triada.
    Private Sub B_Brigades_Click(sender As Object, e As EventArgs) Handles B_Brigades.Click
        If G1.CurrentRow Is Nothing Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        ' Passes the current row's code and description to M_Rutes.Generar_Excel_Brigades.
        M_Rutes.Generar_Excel_Brigades(G1.Item("CODI_RU", G1.CurrentRow.Index).Value.ToString, G1.Item("DESCRIPCIO_RU", G1.CurrentRow.Index).Value.ToString)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The combo text is matched by prefix. "Off" clears the filters and hides the filter boxes.
    ''' "And" and "Or" show the boxes on top and set the operator. "Reset" falls to the last branch
    ''' and only clears the filters.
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
        ' In every branch the filter text stays hidden.
        _extender.FilterTextVisible = False
    End Sub

    Private Sub CMB_Filtre_DropDownClosed(sender As System.Object, e As System.EventArgs) Handles CMB_Filtre.DropDownClosed
        Filtratge(CMB_Filtre.Text)
    End Sub

    Private Sub G1_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles G1.PreviewKeyDown
        M_Forms.TeclatGrid(Me, e)
    End Sub

    Private Sub G1_RowHeaderMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles G1.RowHeaderMouseClick
        ' A concurrency failure in Guardar sets RowError on the DataRow, and the bound grid shows
        ' it as this row's ErrorText. Yes writes the row, No rolls it back, and Cancel leaves it
        ' marked.
        If Len(G1.CurrentRow.ErrorText) > 0 Then
            Select Case MessageBox.Show(M_Forms.MSG(3), Rutina, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Error)
            Case DialogResult.Yes
                Me.GuardarUltim()
            Case DialogResult.No
                Me.DescartarUltim()
            Case Else
                Return
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The WHERE clause uses the original code, so changing a route's code still finds the stored
    ''' row.
    ''' </summary>
    Private Sub GuardarUltim()
        Dim myCmd As OleDbCommand

        Dim NewCODI_RU, OLDCODI, NewDESCRIPCIO_RU, OLDDESCRIPCIO As String
        Dim numrows As Integer
        Dim CMD As String
        Try
            'Rutes
            OLDCODI = CurrentRow("CODI_RU", DataRowVersion.Original).ToString
            NewCODI_RU = CurrentRow("CODI_RU", DataRowVersion.Current).ToString
            OLDDESCRIPCIO = CurrentRow("DESCRIPCIO_RU", DataRowVersion.Original).ToString
            NewDESCRIPCIO_RU = CurrentRow("DESCRIPCIO_RU", DataRowVersion.Current).ToString

            CMD = "UPDATE RUTES SET CODI_RU = ?, DESCRIPCIO_RU = ? WHERE CODI_RU = ?"

            myCmd = BD.CreateCommand
            myCmd.CommandText = CMD
            myCmd.Parameters.AddWithValue("@NOU_CODI_RU", NewCODI_RU)
            myCmd.Parameters.AddWithValue("@DESCRIPCIO_RU", NewDESCRIPCIO_RU)
            myCmd.Parameters.AddWithValue("@ANTIC_CODI_RU", OLDCODI)
            numrows = myCmd.ExecuteNonQuery
            ' Zero rows means the stored route was deleted or its code changed meanwhile.
            If numrows = 0 Then Throw New DBConcurrencyException(M_Forms.MSG(4))

            Me.CurrentRow.ClearErrors()
            ' Marking the row Unchanged means the Guardar below finds nothing left to write for
            ' it.
            Me.CurrentRow.AcceptChanges()
            Guardar(Me.CurrentRow)

        Catch DBex As DBConcurrencyException
            MessageBox.Show(DBex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Puts back the values last loaded or accepted and removes the error mark.
    ''' </summary>
    Private Sub DescartarUltim()
        Me.CurrentRow.RejectChanges()
        Me.CurrentRow.ClearErrors()
    End Sub

    Private Sub BS_CurrentChanged(sender As Object, e As System.EventArgs) Handles BS.CurrentChanged
        Try
            ' Writes the row being left before switching. On the first call CurrentRow is Nothing
            ' and Guardar does nothing.
            Guardar(CurrentRow)
            ' When BS has no current item, the cast gives Nothing and .Row throws. The Catch then
            ' leaves CurrentRow as Nothing.
            CurrentRow = CType(BS.Current, DataRowView).Row
        Catch ex As Exception
            CurrentRow = Nothing
        End Try
    End Sub

    Private Sub B_Refrescar_Click(sender As System.Object, e As System.EventArgs) Handles B_Refrescar.Click
        Refrescar()
    End Sub

    Private Sub B_Esborrar_Click(sender As Object, e As EventArgs) Handles B_Esborrar.Click
        Dim myRes As DialogResult = Windows.Forms.DialogResult.No
        Dim Eliminat As Boolean = False
        Dim ActualCodi As String = ""
        Try
            Rutina = Me.Text
            ' With no current row, the lookup throws and the Catch shows the message.
            myRes = MessageBox.Show(M_Forms.MSG(1) & " " & G1.Item("CODI_RU", G1.CurrentRow.Index).Value.ToString & " ?", Rutina, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If myRes = DialogResult.Yes Then
                ActualCodi = G1.Item("CODI_RU", G1.CurrentRow.Index).Value.ToString
                ' A False result leaves the list as it is; a True result reloads it so the deleted
                ' route disappears.
                Eliminat = M_Rutes.Esborrar_Ruta(ActualCodi)
                If Not Eliminat Then
                    MessageBox.Show(M_Forms.MSG(2), Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                Else
                    Refrescar()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#End Region

#Region "IFORMS"
    Public Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos
        Dim p As String = M_Permisos.DictPermisos("P_RUTES")
        ' Any value other than this exact one forces read-only access, whatever P_RUTES holds in
        ' the permission dictionary.
        If Me.AZ_5333883349634344 <> 19620328 Then p = "R"

        B_Esborrar.Enabled = IIf(p = "W", True, False)
        G1.AllowUserToAddRows = IIf(p = "W", True, False)
        G1.ReadOnly = IIf(p = "W", False, True)
        B_Refrescar.Enabled = True
        B_Sortir.Enabled = True
    End Sub

    Public Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
        If Not BS Is Nothing Then
            ' The row being edited is saved before the table is released; leaving its cell first
            ' lets the grid drop a blank new row nothing was typed in.
            G1.CurrentCell = Nothing
            BS.EndEdit()
            Guardar(CurrentRow)
            BS.Dispose()
            ' Setting the fields to Nothing makes a second call of Finalitzar skip each release.
            BS = Nothing
        End If
        If Not DT Is Nothing Then
            DT.Dispose()
            DT = Nothing
        End If
        If Not DA Is Nothing Then
            DA.Dispose()
            DA = Nothing
        End If
        If Not DT_Dif Is Nothing Then
            DT_Dif.Dispose()
            DT_Dif = Nothing
        End If
        Me.Dispose()
    End Sub

    Public Sub Guardar(Registre As DataRow) Implements M_Interfaces.IForms.Guardar
        Try
            If Not Registre Is Nothing Then
                Dim arrRows() As DataRow = New DataRow() {Registre}
                ' Obtenim cada registre nou (Afegit) i els seu camps modificats
                DT_Dif = DT.GetChanges(DataRowState.Added Or DataRowState.Modified)
                If Not DT_Dif Is Nothing Then
                    ' The builder's UPDATE checks the original values, so a row changed by someone
                    ' else matches nothing and raises DBConcurrencyException.
                    DA.Update(arrRows)
                    Registre.ClearErrors()
                End If
            Else

            End If
        Catch dbcEx As DBConcurrencyException
            ' The row stays modified and marked, so G1_RowHeaderMouseClick can resolve it later.
            Registre.RowError = M_Forms.MSG(4)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Refrescar() Implements M_Interfaces.IForms.Refrescar
        Dim CurrentPos As Integer
        If G1.RowCount >= 0 Then
            If Not G1.CurrentRow Is Nothing Then
                ' The position is kept by index, not by code. After a reload that adds or removes
                ' routes above it, another route can end up current.
                CurrentPos = G1.CurrentRow.Index
            End If
            DT.Clear()
            DA.Fill(DT)
            ' A current row at index 0, or no current row, leaves the grid at the position Fill
            ' gives it.
            If CurrentPos <> 0 Then
                M_Forms.Posicio(G1, CurrentPos)
            End If
        Else

        End If
    End Sub

#End Region

End Class
