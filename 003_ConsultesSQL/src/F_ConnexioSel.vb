Imports MelviTor
Imports MelviTor.M_Comuns
Imports MelviTor.M_Forms
Imports MelviTor.M_Connexio
Imports MelviTor.M_Interfaces
Imports OleDb

''' <summary>
''' Maintenance of the connections (CONNEXIONS) the stored queries run on: edited in the grid, a
''' row saved when another row is chosen or the form closes; new, copied and deleted through
''' M_Connexions.
''' </summary>
Public Class F_ConnexioSel : Implements IForms

#Region "Declaracions"

    ''' <summary>
    ''' Adapter shared by G1_Init, Guardar and Refrescar; G1_Init sets its SELECT, and the UPDATE
    ''' and INSERT commands built from that SELECT.
    ''' </summary>
    Private DA As New OleDbDataAdapter
    ''' <summary>
    ''' DT holds the rows bound to the grid. DT_Dif is only used in Guardar, to test whether any row
    ''' is added or modified.
    ''' </summary>
    Private DT As New DataTable, DT_Dif As New DataTable
    ''' <summary>
    ''' Declared WithEvents so BS_CurrentChanged can save the row being left.
    ''' </summary>
    Private WithEvents BS As New BindingSource
    Public MyCaller As Form = Nothing
    Public AZ_5333883349634344 As Long
    ''' <summary>
    ''' CurrentRow is the row last made current and is the one saved when focus leaves it. Rutina
    ''' holds the form caption, used as the title of every message box.
    ''' </summary>
    Private CurrentRow As DataRow, Rutina As String

#End Region

#Region "Load_Form"

    Private Sub F_ConnexioSel_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Carregar_Missatges(Me)
    End Sub

    Private Sub F_ConnexioSel_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            BS.EndEdit()
            ' Guardar catches and shows its own errors, so the close is cancelled only when
            ' EndEdit or Finalitzar throws.
            Guardar(CurrentRow)
            Finalitzar()
        Catch ex As Exception
            e.Cancel = True
        End Try
    End Sub

    Private Sub F_ConnexioSel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The connection must be open before G1_Init creates its command on it.
        If BD.State = ConnectionState.Closed Then Conectar()
        Rutina = Me.Text

        Cursor = Cursors.WaitCursor
        G1_Init()
        Carregar_Form(Me, Nothing)
        Cursor = Cursors.Default
    End Sub

    Private Sub G1_Init()
        Dim CB As OleDbCommandBuilder
        Dim ODC As OleDbCommand
        ODC = BD.CreateCommand
        ODC.CommandText = "SELECT CODI_BD, DESC_BD, TIPUS_BD, CONN_BD, RUTA_BD FROM CONNEXIONS ORDER BY CODI_BD"
        DA.SelectCommand = ODC
        ' UPDATE and INSERT come from the SELECT through its key CODI_BD; rows are deleted through
        ' Esborrar_Connexio and a reload.
        CB = New OleDbCommandBuilder(DA)
        DA.UpdateCommand = CB.GetUpdateCommand()
        DA.InsertCommand = CB.GetInsertCommand()

        ' The table is filled before it is bound, so the columns named below exist; those names
        ' must match the SELECT.
        DA.Fill(DT)
        BS.DataSource = DT
        G1.DataSource = BS

        With G1
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            ' The grid starts read-only; only AplicarPermisos, with write permission, makes it
            ' editable.
            .ReadOnly = True
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            .MultiSelect = False

            .Columns("CODI_BD").HeaderText = "Codi"
            CType(.Columns("CODI_BD"), DataGridViewTextBoxColumn).MaxInputLength = 50
            .Columns("DESC_BD").HeaderText = "Descripció"
            .Columns("TIPUS_BD").HeaderText = "Tipus (OLEDB/ODBC)"
            .Columns("CONN_BD").HeaderText = "Cadena de connexió"
            .Columns("RUTA_BD").HeaderText = "Ruta"
            .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        End With
    End Sub

#End Region

#Region "Botons"

    Private Sub B_Sortir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Sortir.Click
        Me.Close()
    End Sub

    Private Sub B_Refrescar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Refrescar.Click
        Refrescar()
    End Sub

    Private Sub B_Nou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Nou.Click
        Dim DR As DataRow
        Try
            ' EndEdit commits a pending cell edit into the row so that Guardar has something to
            ' write.
            BS.EndEdit()
            Guardar(CurrentRow)
            DR = Crear_Connexio()
            Refrescar()
            ' After the reload the new row is found by its code, because Refrescar only restores
            ' the previous index.
            BS.Position = BS.Find("CODI_BD", DR("CODI_BD"))
        Catch ex As Exception
            ' Crear_Connexio has shown the message.
        End Try
    End Sub

    Private Sub B_Copiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Copiar.Click
        Dim DR As DataRow
        Try
            ' With no current row there is nothing to copy.
            If G1.CurrentRow Is Nothing Then Exit Sub
            BS.EndEdit()
            Guardar(CurrentRow)
            DR = CopiarConnexio(G1("CODI_BD", G1.CurrentRow.Index).Value.ToString)
            Refrescar()
            BS.Position = BS.Find("CODI_BD", DR("CODI_BD"))
        Catch ex As Exception
            ' CopiarConnexio has shown the message.
        End Try
    End Sub

    Private Sub B_Esborrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_Esborrar.Click
        Try
            Dim Resp As DialogResult = Windows.Forms.DialogResult.No
            Dim Codi As String = ""

            ' With no current row this line throws, and the handler at the end shows the message.
            Codi = G1("CODI_BD", G1.CurrentRow.Index).Value.ToString
            Resp = MessageBox.Show(MSG(1) & " " & Codi & " ?", Rutina, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If Resp = Windows.Forms.DialogResult.Yes Then
                If Not Esborrar_Connexio(Codi) Then
                    MessageBox.Show(MSG(2), Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' The deleted row is not saved again on leaving it.
                    CurrentRow = Nothing
                    Refrescar()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "GRID"

    Private Sub G1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles G1.PreviewKeyDown
        TeclatGrid(Me, e)
    End Sub

    Private Sub BS_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BS.CurrentChanged
        Try
            ' The row being left is saved before CurrentRow moves on.
            Guardar(CurrentRow)
            ' When the list is empty, BS.Current is Nothing and reading .Row throws. The handler
            ' then clears CurrentRow, so the next save does nothing.
            CurrentRow = CType(BS.Current, DataRowView).Row
        Catch ex As Exception
            CurrentRow = Nothing
        End Try
    End Sub

#End Region

#Region "Interface"

    Public Sub AplicarPermisos() Implements IForms.AplicarPermisos
        Dim Permis As String = M_Permisos.DictPermisos("P_CONSULTES")
        ' Any value other than the one tested forces read-only, whatever the permission dictionary
        ' grants.
        If AZ_5333883349634344 <> 19620328 Then
            Permis = "R"
        End If
        ' A permission other than X, R or W leaves the buttons and the grid as they are.
        Select Case Permis
            Case "X", "R"
                B_Nou.Enabled = False
                B_Copiar.Enabled = False
                B_Esborrar.Enabled = False
                G1.ReadOnly = True
            Case "W"
                B_Nou.Enabled = True
                B_Copiar.Enabled = True
                B_Esborrar.Enabled = True
                G1.ReadOnly = False
        End Select
    End Sub

    ''' <summary>
    ''' Each field is disposed and set to Nothing, so a repeated call skips it. The form itself is
    ''' disposed last, which is why closing calls this after saving.
    ''' </summary>
    Public Sub Finalitzar() Implements IForms.Finalitzar
        If BS IsNot Nothing Then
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
        ' A one-element array makes DA.Update write only this row, not every changed row of DT.
        Dim MyRowArray(0) As DataRow
        Try
            If Registre IsNot Nothing Then
                MyRowArray(0) = Registre
                ' GetChanges returns Nothing when no row of the whole table is added or modified;
                ' then nothing is written.
                DT_Dif = DT.GetChanges(DataRowState.Added Or DataRowState.Modified)
                If DT_Dif IsNot Nothing Then
                    DA.Update(MyRowArray)
                    ' After a successful write, an earlier concurrency mark on the row is removed.
                    Registre.ClearErrors()
                End If
            End If
        Catch ex As DBConcurrencyException
            ' A write that affected no row is flagged on the row itself with MSG(4) instead of
            ' showing a message box.
            Registre.RowError = MSG(4)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Refrescar() Implements IForms.Refrescar
        Dim Row As Integer
        ' Row stays 0 when the grid has no current row.
        If G1.CurrentRow IsNot Nothing Then
            Row = G1.CurrentRow.Index
        End If
        ' Fill would merge into the rows already held, so they are cleared first.
        DT.Clear()
        ' Fill also re-reads rows added or deleted elsewhere, because the table was emptied first.
        DA.Fill(DT)
        ' The index taken before the reload is passed to Posicio together with the grid.
        Posicio(G1, Row)
    End Sub

#End Region

End Class
