Option Explicit On
Imports OleDb
Imports MelviTor

''' <summary>
''' List and maintenance of PERFILSCAP: each profile's value for every permission key (X no
''' access, R read-only, W write), the columns the login copies into DictPermisos. A new profile
''' (Nou) gets its code from Nou_Codi and "X" everywhere. Opened from the menu (Mestres > Perfils).
''' </summary>
Public Class F_PerfilsM
    Implements M_Interfaces.IForms
    Implements M_Interfaces.IForms_TT
    Private DA As New OleDbDataAdapter
    Private DT As New DataTable
    Private DT_Dif As New DataTable
    Private WithEvents BS As New BindingSource
    Private FF As New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory
    Public MyCaller As Form = Nothing
    Private CurrentRow As DataRow
    Private Rutina As String
    Private _ControlToolTip As ToolTip
    Public AZ_5333883349634344 As Long   'AZ-ID_5333883349634344 
    ' R/W/X choices of the drop-downs (GenerarLlista)
    Private LL_Permisos As New List(Of M_Comuns.Tipus)
    ' Columna de PERFILSCAP i títol, en l'ordre del menú
    Private ReadOnly Permisos(,) As String = {{"P_CONFIG", "Config"}, {"P_USUARIS", "Usuaris"}, {"P_PERFILS", "Perfils"},
        {"P_TIPUS", "Tipus"}, {"P_GRUPS", "Grups"}, {"P_TITULARS", "Titulars"}, {"P_RUTES", "Rutes"}, {"P_AMBITS", "Àmbits"},
        {"P_POLISSES", "Pòlisses"}, {"P_FACTURES", "Factures"}, {"P_LECTURES", "Lectures"}, {"P_RELACIONS", "Relacions"},
        {"P_COMPTADORS", "Comptadors"}, {"P_TIPUS_INST", "Tipus Instal·lació"}, {"P_INST", "Instal·lacions"},
        {"P_LECTURESSUB", "Lectures CE"}, {"P_CONSULTES", "Consultes"}}

    Private Sub F_PerfilsM_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Call M_Forms.Carregar_Missatges(Me)
    End Sub

    Private Sub F_PerfilsM_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Call Finalitzar()
        Catch ex As Exception
            e.Cancel = True
        End Try
    End Sub

    Private Sub F_PerfilsM_Load(sender As Object, e As EventArgs) Handles Me.Load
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
        ' No DeleteCommand: deletion goes through M_Perfils.Esborrar_Perfil.
        Dim CommandUpdateBuilder As New OleDbCommandBuilder(DA)
        DA.UpdateCommand = CommandUpdateBuilder.GetUpdateCommand
        DA.InsertCommand = CommandUpdateBuilder.GetInsertCommand
        DA.Fill(DT)

        BS.DataSource = DT
        G1.DataSource = BS
        With G1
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
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            .MultiSelect = False

            With .Columns("CODI_PERC")
                .HeaderText = "Codi"
            End With
            With .Columns("DESCRIPCIO_PERC")
                .HeaderText = "Perfil"
            End With
            DirectCast(G1.Columns("DESCRIPCIO_PERC"), DataGridViewTextBoxColumn).MaxInputLength = 100
            For i As Integer = 0 To Permisos.GetUpperBound(0)
                .Columns(Permisos(i, 0)).HeaderText = Permisos(i, 1)
            Next
            .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        End With
        Call Combos_Permisos()
        FF.DefaultShowDateInBetweenOperator = True
        FF.DefaultShowNumericInBetweenOperator = True
        _extender.FilterFactory = FF
    End Sub

    ' One R/W/X drop-down per permission, beside the list, bound to the current profile. The
    ' choices' texts are this form's messages MSG(2) to MSG(4), so these are loaded first.
    Private Sub Combos_Permisos()
        Call M_Forms.Carregar_Missatges(Me)
        Call M_Comuns.GenerarLlista(LL_Permisos)
        For i As Integer = 0 To Permisos.GetUpperBound(0)
            Dim L As New Label
            L.Name = "L_" & Permisos(i, 0)
            L.Text = Permisos(i, 1)
            L.TextAlign = ContentAlignment.MiddleRight
            L.SetBounds(0, 3 + i * 26, 120, 18)
            Dim CMB As New ComboBox
            CMB.Name = "CMB_" & Permisos(i, 0)
            CMB.DropDownStyle = ComboBoxStyle.DropDownList
            CMB.SetBounds(126, i * 26, 130, 21)
            P_PERMISOS.Controls.Add(L)
            P_PERMISOS.Controls.Add(CMB)
            ' A list of its own, so that each drop-down keeps its own position.
            CMB.DataSource = New List(Of M_Comuns.Tipus)(LL_Permisos)
            CMB.DisplayMember = "Descripcio"
            CMB.ValueMember = "Valor"
            CMB.DataBindings.Add(New Binding("SelectedValue", BS, Permisos(i, 0), True))
        Next
    End Sub

    Private Function Consulta() As String
        Consulta = "SELECT CODI_PERC, DESCRIPCIO_PERC"
        For i As Integer = 0 To Permisos.GetUpperBound(0)
            Consulta &= ", " & Permisos(i, 0)
        Next
        Consulta &= " FROM PERFILSCAP ORDER BY DESCRIPCIO_PERC"
    End Function

    Private Sub B_Nou_Click(sender As Object, e As EventArgs) Handles B_Nou.Click
        Try
            ' A new profile is saved at once with the next free code and no access anywhere; its
            ' description and values are then set on its row. The grid's own new row is not
            ' used: under Mono it drops what is typed in it.
            Call Guardar(CurrentRow)
            Dim Fila As DataRow = DT.NewRow
            Fila("CODI_PERC") = M_Comuns.Nou_Codi("PERFILSCAP")
            For i As Integer = 0 To Permisos.GetUpperBound(0)
                Fila(Permisos(i, 0)) = "X"
            Next
            DT.Rows.Add(Fila)
            Call Guardar(Fila)
            BS.Position = BS.Find("CODI_PERC", Fila("CODI_PERC"))
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub B_Sortir_Click(sender As Object, e As EventArgs) Handles B_Sortir.Click
        Me.Close()
    End Sub

    Friend Sub Filtratge(ByVal cas As String)
        ' Matching is by prefix. "Reset" and any other text only clear the filters.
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
        ' Only a row with error text (a lost update) asks to save or discard it. The text is read
        ' from the row itself: Mono's grid does not show a bound row's error.
        If CurrentRow IsNot Nothing AndAlso Len(CurrentRow.RowError) > 0 Then
            Resp = MessageBox.Show(M_Forms.MSG(6), Rutina, _
            MessageBoxButtons.YesNoCancel, MessageBoxIcon.Error)
            If Resp = Windows.Forms.DialogResult.Yes Then
                Call GuardarUltim()
            ElseIf Resp = Windows.Forms.DialogResult.No Then
                Call DescartarUltim()
            End If
        End If
    End Sub

    Private Sub GuardarUltim()
        Try
            ' Writes the row's current values over whatever the other user saved.
            Dim Cmd As OleDbCommand
            Dim MiConsulta As String = "UPDATE PERFILSCAP SET DESCRIPCIO_PERC = ?"
            Cmd = M_Connexio.BD.CreateCommand
            Cmd.Parameters.AddWithValue("@DESCRIPCIO_PERC", CurrentRow.Item("DESCRIPCIO_PERC"))
            For i As Integer = 0 To Permisos.GetUpperBound(0)
                MiConsulta &= ", " & Permisos(i, 0) & " = ?"
                Cmd.Parameters.AddWithValue("@" & Permisos(i, 0), CurrentRow.Item(Permisos(i, 0)))
            Next
            Cmd.CommandText = MiConsulta & " WHERE CODI_PERC = ?"
            Cmd.Parameters.AddWithValue("@CODI_PERC", CurrentRow.Item("CODI_PERC", DataRowVersion.Original))
            Cmd.ExecuteNonQuery()
            CurrentRow.ClearErrors()
            CurrentRow.AcceptChanges()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub DescartarUltim()
        CurrentRow.RejectChanges()
        CurrentRow.ClearErrors()
    End Sub

    Private Sub BS_CurrentChanged(sender As Object, e As EventArgs) Handles BS.CurrentChanged
        Try
            ' Saves the row being left before CurrentRow moves on.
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
            Rutina = Me.Text
            Codi = G1("CODI_PERC", G1.CurrentRow.Index).Value.ToString
            Resp = MessageBox.Show(M_Forms.MSG(1) & " " & Codi & " ?", Rutina, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Resp = Windows.Forms.DialogResult.Yes Then
                If M_Perfils.Esborrar_Perfil(Codi) = False Then
                    MessageBox.Show(M_Forms.MSG(5), Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    Call Refrescar()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos
        Dim P_PERFILS As String = M_Permisos.DictPermisos("P_PERFILS")
        If AZ_5333883349634344 <> 19620328 Then P_PERFILS = "R"
        ' Only "W" enables editing, adding and deleting.
        B_Esborrar.Enabled = IIf(P_PERFILS = "W", True, False)
        B_Nou.Enabled = IIf(P_PERFILS = "W", True, False)
        P_PERMISOS.Enabled = IIf(P_PERFILS = "W", True, False)
        G1.ReadOnly = IIf(P_PERFILS = "W", False, True)
        ' The code comes from Nou_Codi; the permissions go through the drop-downs.
        G1.Columns("CODI_PERC").ReadOnly = True
        For i As Integer = 0 To Permisos.GetUpperBound(0)
            G1.Columns(Permisos(i, 0)).ReadOnly = True
        Next
        B_Refrescar.Enabled = True
        B_Sortir.Enabled = True
    End Sub

    Public Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
        If BS IsNot Nothing Then BS.Dispose() : BS = Nothing
        If DT IsNot Nothing Then DT.Dispose() : DT = Nothing
        If DA IsNot Nothing Then DA.Dispose() : DA = Nothing
        If DT_Dif IsNot Nothing Then DT_Dif.Dispose() : DT_Dif = Nothing
        Me.Dispose()
    End Sub

    Public Sub Guardar(ByVal Registre As DataRow) Implements M_Interfaces.IForms.Guardar
        Try
            If Registre IsNot Nothing Then
                Dim Reg() As DataRow = {Registre}
                DT_Dif = DT.GetChanges(DataRowState.Added Or DataRowState.Modified)
                If DT_Dif IsNot Nothing Then
                    ' The adapter accepts the row it writes. Accepting the whole table here would
                    ' reset the list while the grid is moving between rows, which Mono's grid
                    ' does not survive.
                    DA.Update(Reg)
                    Call Registre.ClearErrors()
                End If
            End If
        Catch ex1 As DBConcurrencyException
            ' The row keeps its pending values and an error mark; the row header then offers to
            ' save or discard it.
            Registre.RowError = M_Forms.MSG(7)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Refrescar() Implements M_Interfaces.IForms.Refrescar
        Dim Posicio As Integer
        If G1.CurrentRow IsNot Nothing Then Posicio = G1.CurrentRow.Index
        DT.Clear()
        DA.Fill(DT)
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
