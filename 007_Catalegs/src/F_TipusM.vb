' Shows the CUPS_REALFICT code list in a grid where the user can filter, edit, delete and pick an
' entry. G1_Init loads the table through DA into DT, and BS binds DT to G1. Edits are saved one
' row at a time by Guardar, each time BS moves to another row and once more in Finalitzar when the
' form closes. When a save hits a DBConcurrencyException, the row is marked with an error, and
' clicking its row header then offers a direct UPDATE retry or a revert. Double-clicking a row
' copies its code and description into a combo on a calling F_POLISSA form and closes this one.
Option Explicit On

Imports MelviTor
Imports MelviTor.M_Class
Imports MelviTor.M_Comuns
Imports MelviTor.M_Forms
Imports MelviTor.M_Connexio

Imports MelviTor.M_Interfaces

Imports System.ComponentModel
Imports GridViewExtensions
Imports GridViewExtensions.GridFilters
Imports GridViewExtensions.GridFilterFactories

Imports System.Object
Imports System.Data
Imports OleDb
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Drawing
Imports Dependencies

Public Class F_TipusM : Implements IForms, IForms_TT

#Region "Declaracions"

    Private DA As New OleDbDataAdapter
    ''' <summary>
    ''' DT_Dif only receives the result of the GetChanges test in Guardar.
    ''' </summary>
    Private DT As New DataTable, DT_Dif As New DataTable
    Private WithEvents BS As New BindingSource
    Private FF As New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory
    Public MyCaller As Form = Nothing, VINC As String
    ''' <summary>
    ''' CurrentRow is the row BS last made current, the one Guardar saves when the user leaves it.
    ''' Rutina is the message caption and is set only in B_Esborrar_Click.
    ''' </summary>
    Private CurrentRow As DataRow, Rutina As String

#End Region

#Region "Load_Form"

    Private Sub F_TipusM_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        '____________________________________________________________
        '
        Carregar_Missatges(Me)
    End Sub
    Private Sub F_TipusM_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '____________________________________________________________
        '
        Try
            Finalitzar()
        Catch ex As Exception
            ' Any failure while Finalitzar saves or releases data cancels the close, so the form
            ' stays open instead of closing with the edit lost.
            e.Cancel = True
        End Try
    End Sub
    Private Sub F_TipusM_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '____________________________________________________________
        '
        If BD.State = ConnectionState.Closed Then Conectar()

        Cursor = Cursors.WaitCursor

        ' G1_Init binds the data and sets up the grid and filter extender before the filter combo
        ' is filled and the shared form loader runs.
        G1_Init()
        CarregarComboFiltreGrid(CMB_Filtre)

        Carregar_Form(Me, TT)
        ' The same ToolTip is exposed through IForms_TT.
        ControlToolTip = TT
        Cursor = Cursors.Default
    End Sub

    Private Sub G1_Init()
        '______________________________________________________________________________
        '
        Dim CB As OleDbCommandBuilder
        Dim ODC As New OleDbCommand 'creamos objeto comando ODC
        ODC = BD.CreateCommand 'le asignamos la conexión con BD
        ODC.CommandText = Consulta ' ' le asignamos instruccion sql
        DA.SelectCommand = ODC
        ' OleDbCommandBuilder derives the UPDATE and INSERT from the single-table SELECT in
        ' Consulta. It needs a key or unique column among the selected ones. No delete command is
        ' set; deletion goes through M_Tipus.Esborrar_Tipus.
        CB = New OleDbCommandBuilder(DA)
        DA.UpdateCommand = CB.GetUpdateCommand()
        DA.InsertCommand = CB.GetInsertCommand()

        ' Rellenamos datos
        DA.Fill(DT)
        BS.DataSource = DT

        G1.DataSource = BS

        ''____________________________________Formatos_______________________________________________
        ''
        With G1
            .AllowUserToAddRows = False     ' Evita añadar filas
            .AllowUserToDeleteRows = False  ' Evita borrar filas
            ' The grid starts read-only with no adding; AplicarPermisos lifts both only for the
            ' "W" permission.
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
                .DataPropertyName = "CODI_CU"
                .HeaderText = "Codi"
            End With
           
            With CType(G1.Columns(0), DataGridViewTextBoxColumn)
                .MaxInputLength = 10
            End With

            With .Columns(1)
                .DataPropertyName = "DESCRIPCIO_CU"
                .HeaderText = "Tipus"
            End With

            With CType(G1.Columns(1), DataGridViewTextBoxColumn)
                .MaxInputLength = 50
            End With

        End With

        ''____________________________________________________________________________________________

        FF.DefaultShowDateInBetweenOperator = True
        FF.DefaultShowNumericInBetweenOperator = True

        ' _extender is the filter extender that Filtratge later switches on and off; FF supplies
        ' its filter boxes, with "between" allowed for dates and numbers.
        _extender.FilterFactory = FF
    End Sub
    ''' <summary>
    ''' Rows come sorted by description, so grid positions follow DESCRIPCIO_CU rather than the
    ''' code.
    ''' </summary>
    Private Function Consulta() As String
        '______________________________________________________________________________
        '
        Return "SELECT CODI_CU, DESCRIPCIO_CU FROM CUPS_REALFICT " & _
               "ORDER BY DESCRIPCIO_CU"
    End Function

#End Region

#Region "Botons"

    Private Sub B_Sortir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Sortir.Click
        '______________________________________________________________________________
        '
        Me.Close()
    End Sub
    Private Sub G1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles G1.CellDoubleClick
        Dim Cmb As System.Windows.Forms.ComboBox = Nothing, T As System.Windows.Forms.TabControl = Nothing
        Dim TP As TabPage = Nothing, Codi As String, Descripcio As String
        ' The values come from the current row, not from e.RowIndex. An empty list, or the blank
        ' new row, has nothing to choose.
        If G1.CurrentRow Is Nothing OrElse G1.CurrentRow.IsNewRow Then Exit Sub
        Codi = G1.CurrentRow.Cells("CODI_CU").Value.ToString
        Descripcio = G1.CurrentRow.Cells("DESCRIPCIO_CU").Value.ToString
       
#Region "Inserta el codi al CMB que crida"
        Try
            If MyCaller IsNot Nothing Then
                ' The caller's name is compared in upper case. Only F_POLISSA, after passing its
                ' own Classe_F_Polissa check, gets the values; they go into the
                ' CMB_CUPS_REALFICT_PO combo on tab TP_POLISSA and are bound to the
                ' CUPS_REALFICT_PO field of the caller's BS.
                Select Case UCase(MyCaller.Name)
                    Case "F_POLISSA"
                        Dim F_PO As Dependencies.I_Polissa = CType(MyCaller, Dependencies.I_Polissa)
                        If F_PO.Classe_F_Polissa(MyCaller) Then
                            T = CType(MyCaller.Controls("T_POLISSA"), TabControl)
                            TP = T.TabPages("TP_POLISSA")
                            Cmb = CType(TP.Controls("CMB_CUPS_REALFICT_PO"), ComboBox)
                            SetCombobox(Cmb, Codi, Descripcio, F_PO.BS, "CUPS_REALFICT_PO")
                        End If

                End Select
                ' The form closes for any caller, even one the Select does not handle; with no
                ' caller the double click only reads the values.
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

#End Region
    End Sub

#End Region

#Region "Filtre_Formularis"

    ''' <summary>
    ''' The choice is matched by prefix. "Off…" clears filters and hides the boxes. "And…" and "Or…"
    ''' show the boxes on top and combine them with that operator. Anything else only clears filters
    ''' and keeps the current box position.
    ''' </summary>
    Friend Sub Filtratge(ByVal cas As String)
        '______________________________________________________________________________
        '
        If cas Like "Off*" Then
            _extender.ClearFilters()
            _extender.FilterBoxPosition = FilterPosition.Off
        ElseIf cas Like "And*" Then
            _extender.FilterBoxPosition = FilterPosition.Top
            _extender.Operator = LogicalOperators.And

        ElseIf cas Like "Or*" Then
            _extender.FilterBoxPosition = FilterPosition.Top
            _extender.Operator = LogicalOperators.Or
        Else
            _extender.ClearFilters()
        End If

        _extender.FilterTextVisible = False

    End Sub
    Private Sub CMB_Filtre_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_Filtre.DropDownClosed
        '____________________________________________________________
        '
        Filtratge(CMB_Filtre.Text)
    End Sub

#End Region

#Region "GRID"

    Private Sub G1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles G1.PreviewKeyDown
        '______________________________________________________________________________
        '
        TeclatGrid(Me, e)
    End Sub
    ''' <summary>
    ''' ErrorText mirrors the bound row's RowError, which Guardar sets on a concurrency failure. Yes
    ''' retries with a direct UPDATE, No reverts, and Cancel leaves the row marked.
    ''' </summary>
    Private Sub G1_RowHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles G1.RowHeaderMouseClick
        '______________________________________________________________________________
        '
        If Len(G1.CurrentRow.ErrorText) > 0 Then
            Select Case MessageBox.Show(MSG(3), Rutina, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Stop)
                Case DialogResult.Yes
                    GuardarUltim()
                Case DialogResult.No
                    DescartarUltim()
                Case Else
            End Select
        End If
    End Sub
    Private Sub GuardarUltim()
        '______________________________________________________________________________
        '
        Dim Cmd As OleDbCommand, Columna_Codi As String, Columna_Tipus As String, Columna_Codi_Original As String
        Dim SQLString As String, n As Integer, Columna_Tipus1 As String
        Try
            ' The original code is the WHERE key, so a row whose code was edited is still found.
            ' For example, changing A1 to A2 sends SET CODI_CU = A2 … WHERE CODI_CU = A1.
            Columna_Codi_Original = CurrentRow("CODI_CU", DataRowVersion.Original).ToString
            Columna_Codi = CurrentRow("CODI_CU", DataRowVersion.Current).ToString

            Columna_Tipus1 = CurrentRow("DESCRIPCIO_CU", DataRowVersion.Original).ToString
            Columna_Tipus = CurrentRow("DESCRIPCIO_CU", DataRowVersion.Current).ToString

            SQLString = "UPDATE CUPS_REALFICT SET CODI_CU = ?, " & _
                        "DESCRIPCIO_CU = ? WHERE CODI_CU = ?"

            Cmd = BD.CreateCommand
            Cmd.CommandText = SQLString
            ' OleDb parameters are positional, so these three must be added in the same order as
            ' the ? marks; their names are not used for matching.
            Cmd.Parameters.AddWithValue("CODI_CU", Columna_Codi)
            Cmd.Parameters.AddWithValue("DESCRIPCIO_CU", Columna_Tipus)
            Cmd.Parameters.AddWithValue("CODI_CU_ORIG", Columna_Codi_Original)
            n = Cmd.ExecuteNonQuery
            ' Zero affected rows means the original code no longer exists in the table; the
            ' exception is caught below and shown.
            If n = 0 Then Throw New DBConcurrencyException(MSG(4))
            CurrentRow.ClearErrors()
            ' AcceptChanges marks the row unchanged, so the adapter update in the following
            ' Guardar call has nothing to send for it.
            CurrentRow.AcceptChanges()
            Guardar(CurrentRow)

        Catch e As DBConcurrencyException
            MessageBox.Show(e.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Restores the row's last accepted values and clears the error mark that triggered the prompt.
    ''' </summary>
    Private Sub DescartarUltim()
        '______________________________________________________________________________
        '
        CurrentRow.RejectChanges()
        CurrentRow.ClearErrors()
    End Sub
    ''' <summary>
    ''' Fires when the grid moves to another row. The row being left is saved first, then CurrentRow
    ''' is set to the new one. If BS has no current row, the cast fails and CurrentRow becomes
    ''' Nothing, so Guardar skips it next time.
    ''' </summary>
    Private Sub BS_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BS.CurrentChanged
        '______________________________________________________________________________
        '
        Try
            Guardar(CurrentRow)
            CurrentRow = CType(BS.Current, DataRowView).Row
        Catch ex As Exception
            CurrentRow = Nothing
        End Try
    End Sub
    Private Sub B_Refrescar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Refrescar.Click
        '______________________________________________________________________________
        '
        Refrescar()

    End Sub
    Private Sub B_Esborrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_Esborrar.Click
        '______________________________________________________________________________
        '
        Try
            Dim Resp As DialogResult = Windows.Forms.DialogResult.No, Eliminat As Boolean = False
            Dim Codi As String = ""
            Rutina = Me.Text

            ' The prompt shows MSG(1) followed by the code of the grid's current row and " ?". The
            ' same cell is read again after Yes.
            Resp = MessageBox.Show(MSG(1) & " " & G1("CODI_CU", G1.CurrentRow.Index).Value.ToString & " ?", Rutina, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If Resp = Windows.Forms.DialogResult.Yes Then
                Codi = G1("CODI_CU", G1.CurrentRow.Index).Value.ToString
                ' A False result means the delete did not succeed and MSG(2) is shown; only on
                ' success is the table reloaded.
                Eliminat = M_Tipus.Esborrar_Tipus(Codi)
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

 
#Region "Interface"

    Public AZ_5333883349634344 As Long
    Public Sub AplicarPermisos() Implements IForms.AplicarPermisos
        '______________________________________________________________________________
        'Aplicació de Permisos
        Dim ACC As String

        Dim Permis As String = M_Permisos.DictPermisos("P_TIPUS")
        ' Unless this public field holds exactly that value, the permission from DictPermisos is
        ' replaced by read-only "R".
        If AZ_5333883349634344 <> 19620328 Then
            Permis = "R"
        End If
        ACC = Permis
        ' "X" and "R" lock the grid and the delete button, and "W" unlocks them. Any other value
        ' leaves the read-only setup from G1_Init.
        Select Case ACC
            Case "X", "R"
                B_Esborrar.Enabled = False
                G1.AllowUserToAddRows = False
                G1.ReadOnly = True

            Case "W"
                B_Esborrar.Enabled = True
                G1.AllowUserToAddRows = True
                G1.ReadOnly = False

        End Select


    End Sub
    Public Property ControlToolTip As ToolTip Implements IForms_TT.ControlToolTip

    ''' <summary>
    ''' Saves the pending edit, then releases BS, DT, DA and DT_Dif in turn and disposes the form.
    ''' Each field is set to Nothing, so a repeated call skips its block.
    ''' </summary>
    Public Sub Finalitzar() Implements IForms.Finalitzar
        If BS IsNot Nothing Then
            ' The row being edited is saved before the table is released; leaving its cell first
            ' lets the grid drop a blank new row nothing was typed in.
            G1.CurrentCell = Nothing
            BS.EndEdit()
            Guardar(CurrentRow)
            BS.Dispose()
            BS = Nothing
        End If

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


    Public Sub Guardar(ByVal Registre As DataRow) Implements IForms.Guardar
        '____________________________________________________________
        '
        Dim MyRowArray(0) As DataRow
        Try
            If Registre IsNot Nothing Then
                MyRowArray(0) = Registre
                ' GetChanges returns Nothing when no row in the whole table is added or modified,
                ' and then the update is skipped. Only the one passed row is sent to DA.Update,
                ' through the builder's INSERT or UPDATE.
                DT_Dif = DT.GetChanges(DataRowState.Added Or DataRowState.Modified)
                If DT_Dif IsNot Nothing Then
                    DA.Update(MyRowArray)
                    Registre.ClearErrors()
                End If
            End If
        Catch ex As DBConcurrencyException
            ' A concurrency failure is not shown here. It marks the row, and
            ' G1_RowHeaderMouseClick later asks how to resolve it.
            Registre.RowError = MSG(4)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Refrescar() Implements IForms.Refrescar
        '______________________________________________________________________________
        '
        If G1.RowCount >= 0 Then
            Dim Row As Integer
            If G1.CurrentRow IsNot Nothing Then
                Row = G1.CurrentRow.Index
            End If

            ' Clear followed by Fill reloads every row from the database, so unsaved edits still
            ' in DT are dropped.
            DT.Clear()
            DA.Fill(DT)

            ' An Integer compared with Nothing is compared with 0. A saved index of 5 calls
            ' Posicio(G1, 5), while index 0 skips Posicio and leaves the position that Fill
            ' produces.
            If Row <> Nothing Then
                Posicio(G1, Row)
            End If
        End If
    End Sub

#End Region
End Class
