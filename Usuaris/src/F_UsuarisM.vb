Option Explicit On
Imports OleDb
Imports MelviTor

''' <summary>
''' List and maintenance of USUARIS: name, password, language (IDIOMES) and profile (PERFILSCAP)
''' of each user. A new user (Nou) gets its code from Nou_Codi. Opened from the menu (Mestres > Usuaris).
''' </summary>
Public Class F_UsuarisM
    Implements M_Interfaces.IForms
    Implements M_Interfaces.IForms_TT
    Private DA As New OleDbDataAdapter
    Private DT As New DataTable
    Private DT_Dif As New DataTable
    Private DT_ID As New DataTable
    Private DT_PERC As New DataTable
    Private WithEvents BS As New BindingSource
    Private FF As New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory
    Public MyCaller As Form = Nothing
    Private CurrentRow As DataRow
    Private Rutina As String
    Private _ControlToolTip As ToolTip
    Public AZ_5333883349634344 As Long   'AZ-ID_5333883349634344 

    Private Sub F_UsuarisM_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Call M_Forms.Carregar_Missatges(Me)
    End Sub

    Private Sub F_UsuarisM_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Call Finalitzar()
        Catch ex As Exception
            e.Cancel = True
        End Try
    End Sub

    Private Sub F_UsuarisM_Load(sender As Object, e As EventArgs) Handles Me.Load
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
        ' No DeleteCommand: deletion goes through M_Usuaris.Esborrar_Usuari.
        Dim CommandUpdateBuilder As New OleDbCommandBuilder(DA)
        DA.UpdateCommand = CommandUpdateBuilder.GetUpdateCommand
        DA.InsertCommand = CommandUpdateBuilder.GetInsertCommand
        DA.Fill(DT)

        'DT del desplegable d'idiomes: el codi pren el tipus de IDIOMA_USU perquè el desplegable el trobi
        Dim CBD1 As OleDbCommand = M_Connexio.BD.CreateCommand
        CBD1.CommandText = M_BD.CIdiomes_CMB()
        DT_ID.Columns.Add("CODI_ID", DT.Columns("IDIOMA_USU").DataType)
        Dim DA_ID As New OleDbDataAdapter
        DA_ID.SelectCommand = CBD1
        DA_ID.Fill(DT_ID)
        Call Carregar_Perfils()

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

            With .Columns("CODI_USU")
                .HeaderText = "Codi"
            End With
            With .Columns("NOM_USU")
                .HeaderText = "Usuari"
            End With
            DirectCast(G1.Columns("NOM_USU"), DataGridViewTextBoxColumn).MaxInputLength = 50
            With .Columns("CONTRASENYA_USU")
                .HeaderText = "Contrasenya"
            End With
            DirectCast(G1.Columns("CONTRASENYA_USU"), DataGridViewTextBoxColumn).MaxInputLength = 50
            ' The language and the profile are chosen in the drop-downs above the list; the list
            ' shows their descriptions (G1_CellFormatting).
            .Columns("IDIOMA_USU").HeaderText = "Idioma"
            .Columns("PERFIL_USU").HeaderText = "Perfil"
            .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        End With

        'Objecte Combobox idioma_usu
        Me.CMB_IDIOMA_USU.DropDownStyle = ComboBoxStyle.DropDownList
        Me.CMB_IDIOMA_USU.DataSource = DT_ID
        Me.CMB_IDIOMA_USU.DisplayMember = "DESCRIPCIO_ID"
        Me.CMB_IDIOMA_USU.ValueMember = "CODI_ID"
        Me.CMB_IDIOMA_USU.DataBindings.Add(New Binding("SelectedValue", BS, "IDIOMA_USU", True))
        'Objecte Combobox perfil_usu
        Me.CMB_PERFIL_USU.DropDownStyle = ComboBoxStyle.DropDownList
        Me.CMB_PERFIL_USU.DataSource = DT_PERC
        Me.CMB_PERFIL_USU.DisplayMember = "DESCRIPCIO_PERC"
        Me.CMB_PERFIL_USU.ValueMember = "CODI_PERC"
        Me.CMB_PERFIL_USU.DataBindings.Add(New Binding("SelectedValue", BS, "PERFIL_USU", True))

        FF.DefaultShowDateInBetweenOperator = True
        FF.DefaultShowNumericInBetweenOperator = True
        _extender.FilterFactory = FF
    End Sub

    'DT del desplegable de perfils
    Private Sub Carregar_Perfils()
        Dim CBD2 As OleDbCommand = M_Connexio.BD.CreateCommand
        CBD2.CommandText = M_BD.CPerfils_CMB()
        Dim DA_PERC As New OleDbDataAdapter
        DA_PERC.SelectCommand = CBD2
        DT_PERC.Clear()
        DA_PERC.Fill(DT_PERC)
    End Sub

    Private Function Consulta() As String
        Consulta = "SELECT CODI_USU, NOM_USU, CONTRASENYA_USU, IDIOMA_USU, PERFIL_USU FROM USUARIS ORDER BY NOM_USU"
    End Function

    Private Sub B_Nou_Click(sender As Object, e As EventArgs) Handles B_Nou.Click
        Try
            ' A new user is saved at once with the next free code, and its name, password,
            ' language and profile are then filled in on its row. The grid's own new row is not
            ' used: under Mono it drops what is typed in it.
            Call Guardar(CurrentRow)
            Dim Fila As DataRow = DT.NewRow
            Fila("CODI_USU") = M_Comuns.Nou_Codi("USUARIS")
            Fila("IDIOMA_USU") = 0
            DT.Rows.Add(Fila)
            Call Guardar(Fila)
            BS.Position = BS.Find("CODI_USU", Fila("CODI_USU"))
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub G1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles G1.CellFormatting
        ' Language and profile by description, as in their drop-downs.
        Dim Font As DataTable = Nothing
        Select Case G1.Columns(e.ColumnIndex).Name
            Case "IDIOMA_USU" : Font = DT_ID
            Case "PERFIL_USU" : Font = DT_PERC
        End Select
        If Font IsNot Nothing AndAlso Not IsDBNull(e.Value) AndAlso e.Value IsNot Nothing Then
            Dim Fila() As DataRow = Font.Select(Font.Columns(0).ColumnName & " = '" & e.Value.ToString.Replace("'", "''") & "'")
            If Fila.Length > 0 Then
                e.Value = Fila(0)(1).ToString
                e.FormattingApplied = True
            End If
        End If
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
            Resp = MessageBox.Show(M_Forms.MSG(3), Rutina, _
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
            Cmd = M_Connexio.BD.CreateCommand
            Cmd.CommandText = "UPDATE USUARIS SET NOM_USU = ?, CONTRASENYA_USU = ?, IDIOMA_USU = ?, PERFIL_USU = ? WHERE CODI_USU = ?"
            Cmd.Parameters.AddWithValue("@NOM_USU", CurrentRow.Item("NOM_USU"))
            Cmd.Parameters.AddWithValue("@CONTRASENYA_USU", CurrentRow.Item("CONTRASENYA_USU"))
            Cmd.Parameters.AddWithValue("@IDIOMA_USU", CurrentRow.Item("IDIOMA_USU"))
            Cmd.Parameters.AddWithValue("@PERFIL_USU", CurrentRow.Item("PERFIL_USU"))
            Cmd.Parameters.AddWithValue("@CODI_USU", CurrentRow.Item("CODI_USU", DataRowVersion.Original))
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
            Codi = G1("CODI_USU", G1.CurrentRow.Index).Value.ToString
            Resp = MessageBox.Show(M_Forms.MSG(1) & " " & Codi & " ?", Rutina, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Resp = Windows.Forms.DialogResult.Yes Then
                If M_Usuaris.Esborrar_Usuari(Codi) = False Then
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
        Dim P_USUARIS As String = M_Permisos.DictPermisos("P_USUARIS")
        If AZ_5333883349634344 <> 19620328 Then P_USUARIS = "R"
        ' Only "W" enables editing, adding and deleting.
        B_Esborrar.Enabled = IIf(P_USUARIS = "W", True, False)
        B_Nou.Enabled = IIf(P_USUARIS = "W", True, False)
        CMB_IDIOMA_USU.Enabled = IIf(P_USUARIS = "W", True, False)
        CMB_PERFIL_USU.Enabled = IIf(P_USUARIS = "W", True, False)
        G1.ReadOnly = IIf(P_USUARIS = "W", False, True)
        ' The code comes from Nou_Codi; language and profile go through the drop-downs.
        G1.Columns("CODI_USU").ReadOnly = True
        G1.Columns("IDIOMA_USU").ReadOnly = True
        G1.Columns("PERFIL_USU").ReadOnly = True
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
            Registre.RowError = M_Forms.MSG(4)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Refrescar() Implements M_Interfaces.IForms.Refrescar
        Dim Posicio As Integer
        If G1.CurrentRow IsNot Nothing Then Posicio = G1.CurrentRow.Index
        ' The profiles may have changed in F_PerfilsM since this form was opened.
        Call Carregar_Perfils()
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
