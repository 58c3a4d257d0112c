Imports OleDb
Imports WeifenLuo.WinFormsUI.Docking
Imports MelviTor
Imports Catalegs

''' <summary>
''' Docked editor for a single POLISSES row chosen through Me.Tag and VINC, with the installations
''' the contract is linked to. The row is saved on close, with no confirmation.
''' </summary>
Public Class F_Polissa
    Implements M_Interfaces.IForms, M_Interfaces.IForms_TT
    Implements Dependencies.I_Polissa

    ''' <summary>
    ''' Edits one row of POLISSES, whose key CodiPolissa reads from the record in Me.Tag, and lists
    ''' the installations linked to it through POLISSESxINSTALACIONS. Load fills the link grid
    ''' first. Form_Bindings then loads the contract into DT, binds its fields and the four
    ''' catalogue combos to BS_P, and Load exposes BS_P as BS. On closing, Guardar writes changed
    ''' fields and refreshes MyCaller before Finalitzar re-enables the caller and releases the data
    ''' objects. The catalogue buttons open list forms that write back into this form, and the link
    ''' grid opens F_Inst.
    ''' </summary>
    Private DA As New OleDbDataAdapter
    Private DT As New DataTable
    Private BS_P As New BindingSource

    ''' <summary>
    ''' Adapter, table and binding source for the installations linked to the contract, shown in
    ''' G_IXP.
    ''' </summary>
    Private DA_IXP As New OleDbDataAdapter
    Private DT_IXP As New DataTable
    Private BS_IXP As New BindingSource

    ''' <summary>
    ''' Catalogue lookups for the group, holder, type and route combos; Omplir_Combo fills each pair
    ''' once.
    ''' </summary>
    Private DA_GR As New OleDbDataAdapter
    Private DT_GR As New DataTable
    Private DA_TIT As New OleDbDataAdapter
    Private DT_TIT As New DataTable
    Private DA_CU As New OleDbDataAdapter
    Private DT_CU As New DataTable
    Private DA_RU As New OleDbDataAdapter
    Private DT_RU As New DataTable

    Public MyCaller As Form = Nothing
    ''' <summary>
    ''' "F_INST": Me.Tag is a row of F_Inst's contract grid and the key is read from C_CUPS_PI;
    ''' any other value reads C_CUPS_PO. It must be set before Show.
    ''' </summary>
    Public VINC As String

    ''' <summary>
    ''' Caption for message boxes, set from Me.Text by Guardar and the click handlers.
    ''' </summary>
    Dim Rutina As String

    Public Property ControlToolTip As System.Windows.Forms.ToolTip Implements M_Interfaces.IForms_TT.ControlToolTip

    ''' <summary>
    ''' AplicarPermisos forces "X" unless this holds 19620328; it is passed on to the forms this one
    ''' opens.
    ''' </summary>
    Public AZ_5333883349634344 As Long

#Region "Propietats"
    ''' <summary>
    ''' Replaced by BS_P on Load; until then it is a separate, empty binding source.
    ''' </summary>
    Public Property BS As New BindingSource Implements Dependencies.I_Polissa.BS
#End Region

#Region "Metodes"
    Public Function Classe_F_Polissa(ByVal Formulari As Form) As Boolean Implements Dependencies.I_Polissa.Classe_F_Polissa
        ' True only for an instance of F_Polissa, whichever form asks.
        If TypeOf Formulari Is F_Polissa Then
            Return True
        End If
        Return False
    End Function

    Private Sub F_Polissa_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        M_Forms.Carregar_Missatges(Me)
    End Sub

    Private Sub F_Polissa_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Saved with no confirmation before Finalitzar releases DT and DA.
            If DT.Rows.Count > 0 Then Guardar(DT.Rows(0))
            Finalitzar()
        Catch DBExcepcio As DBConcurrencyException
            ' Changed or deleted by someone else: the form stays open; Carregar reloads the row.
            MessageBox.Show(M_Forms.MSG(1), Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End Try
    End Sub

    Private Sub F_Polissa_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Cursor = Cursors.WaitCursor
        ' G_IXP_Init and Form_Bindings both call CodiPolissa, so VINC and Tag must already be set.
        G_IXP_Init()
        M_Forms.Carregar_Form(Me, TT)
        Form_Bindings()
        ControlToolTip = TT
        ' Exposes the contract's binding source through I_Polissa once it is filled.
        BS = BS_P
        Cursor = Cursors.Default
    End Sub

    Private Function CodiPolissa() As String
        ' For example, VINC "F_INST" reads C_CUPS_PI from a link row of F_Inst's grid; Nothing or
        ' any other value reads C_CUPS_PO.
        Dim Camp As String = IIf(VINC = "F_INST", "C_CUPS_PI", "C_CUPS_PO")
        ' Tag may hold a grid row (DataRowView) or a plain DataRow; with a Nothing Tag the field
        ' read fails.
        If TypeOf Me.Tag Is DataRowView Then
            CodiPolissa = CType(Me.Tag, DataRowView)(Camp).ToString
        Else
            CodiPolissa = CType(Me.Tag, DataRow)(Camp).ToString
        End If
    End Function

    ''' <summary>
    ''' The installations linked to this contract, for the grid of the third tab.
    ''' </summary>
    Private Sub G_IXP_Init()
        Dim OLE_CMD As OleDbCommand = M_Connexio.BD.CreateCommand
        ' The LEFT JOIN keeps a link whose installation is missing from INSTALACIONS, with
        ' NOM_INST empty.
        OLE_CMD.CommandText = "SELECT CODI_INST_PI, NOM_INST, C_CUPS_PI FROM POLISSESxINSTALACIONS LEFT JOIN INSTALACIONS" & _
                              " ON POLISSESxINSTALACIONS.CODI_INST_PI = INSTALACIONS.CODI_INST WHERE C_CUPS_PI = ? ORDER BY NOM_INST"
        ' The single ? takes the contract key, which OleDb binds by position.
        OLE_CMD.Parameters.AddWithValue("C_CUPS_PI", CodiPolissa())
        DA_IXP.SelectCommand = OLE_CMD
        DA_IXP.Fill(DT_IXP)
        BS_IXP.DataSource = DT_IXP
        G_IXP.DataSource = BS_IXP
        With G_IXP
            ' The grid is read-only; links are not added or removed from this form.
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .ReadOnly = True
            .AutoGenerateColumns = True
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            .MultiSelect = False
        End With
    End Sub

    ''' <summary>
    ''' Captions and the hidden key column, set each time the grid binds: Mono binds a grid again,
    ''' with new columns, when its tab page is first shown.
    ''' </summary>
    Private Sub G_IXP_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles G_IXP.DataBindingComplete
        With G_IXP
            .Columns("CODI_INST_PI").HeaderText = "Instal·lació"
            .Columns("NOM_INST").HeaderText = "Nom"
            ' C_CUPS_PI is hidden because every row shares the contract's key.
            .Columns("C_CUPS_PI").Visible = False
            .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        End With
    End Sub

    Private Sub Form_Bindings()
        Dim OLE_CMD As OleDbCommand = M_Connexio.BD.CreateCommand
        ' SELECT * loads every field of the contract, so the bindings below can name any of them.
        OLE_CMD.CommandText = "SELECT * FROM POLISSES WHERE C_CUPS_PO = ?"
        OLE_CMD.Parameters.AddWithValue("C_CUPS_PO", CodiPolissa())
        DA.SelectCommand = OLE_CMD
        ' Only an UpdateCommand is built: this form changes the contract but never inserts or
        ' deletes it.
        Dim DAB As New OleDbCommandBuilder(DA)
        DA.UpdateCommand = DAB.GetUpdateCommand()
        ' DT normally holds the one contract with that key; FormClosing saves only Rows(0).
        DA.Fill(DT)
        BS_P.DataSource = DT

        Omplir_Combo(CMB_GRUP_PO, DA_GR, DT_GR, M_BD.CGrups_Null_CMB, "DESCRIPCIO_GR", "CODI_GR", "GRUP_PO")
        Omplir_Combo(CMB_TITULAR_PO, DA_TIT, DT_TIT, M_BD.CTitulars_Null_CMB, "DESCRIPCIO_TIT", "CODI_TIT", "TITULAR_PO")
        Omplir_Combo(CMB_CUPS_REALFICT_PO, DA_CU, DT_CU, M_BD.CTipus_Null_CMB, "DESCRIPCIO_CU", "CODI_CU", "CUPS_REALFICT_PO")
        Omplir_Combo(CMB_RUTA_PO, DA_RU, DT_RU, M_BD.CRutes_Null_CMB, "DESCRIPCIO_RU", "CODI_RU", "RUTA_PO")

        TXT_C_CUPS_PO.DataBindings.Add(New Binding("Text", BS_P, "C_CUPS_PO", True))
        ' MaxLength limits typing to 25 characters for the key and 80 for the name, and to 2 for
        ' district and BT/MT below.
        TXT_C_CUPS_PO.MaxLength = 25
        TXT_NOM_PO.DataBindings.Add(New Binding("Text", BS_P, "NOM_PO", True))
        TXT_NOM_PO.MaxLength = 80
        TXT_ADREÇA_PO.DataBindings.Add(New Binding("Text", BS_P, "ADREÇA_PO", True))
        TXT_NUM_CONTRACTE_PO.DataBindings.Add(New Binding("Text", BS_P, "NUM_CONTRACTE_PO", True))
        TXT_TARIFA_PO.DataBindings.Add(New Binding("Text", BS_P, "TARIFA_PO", True))
        NTXT_POTENCIA_PO.DataBindings.Add(New Binding("Text", BS_P, "POTENCIA_PO", True))
        TXT_DISTRICTE_PO.DataBindings.Add(New Binding("Text", BS_P, "DISTRICTE_PO", True))
        TXT_DISTRICTE_PO.MaxLength = 2
        TXT_CONTRACTE_BT_MT_PO.DataBindings.Add(New Binding("Text", BS_P, "CONTRACTE_BT_MT_PO", True))
        TXT_CONTRACTE_BT_MT_PO.MaxLength = 2
        TXT_DATAALTA_PO.DataBindings.Add(New Binding("Text", BS_P, "DATAALTA_PO", True))
        ' These check boxes update the source on validation and show DBNull as unchecked.
        CHK_REVISAR_PO.DataBindings.Add(New Binding("Checked", BS_P, "REVISAR_PO", True, DataSourceUpdateMode.OnValidation, False))

        '-------------------------------------------
        'Configuracio Lectures
        '-------------------------------------------
        For P As Integer = 1 To 6
            ' Twelve check boxes are bound, one per period 1 to 6 and per A or R. For example, P=3
            ' with AR="R" binds CHK_LECT_P3_R_PO inside P_CONFIG to LECT_P3_R_PO.
            For Each AR As String In {"A", "R"}
                Dim Camp As String = "LECT_P" & P & "_" & AR & "_PO"
                ' The control is looked up by name in P_CONFIG, so a missing check box makes this
                ' line throw.
                P_CONFIG.Controls("CHK_" & Camp).DataBindings.Add(New Binding("Checked", BS_P, Camp, True, DataSourceUpdateMode.OnValidation, False))
            Next
        Next
    End Sub

    ''' <summary>
    ''' Fills a lookup combo from its catalogue query and binds its value to the contract's field.
    ''' </summary>
    Private Sub Omplir_Combo(ByVal CMB As ComboBox, ByVal DA_C As OleDbDataAdapter, ByVal DT_C As DataTable, ByVal SQL As String, ByVal Descripcio As String, ByVal Codi As String, ByVal Camp As String)
        Dim OLE_CMD As OleDbCommand = M_Connexio.BD.CreateCommand
        OLE_CMD.CommandText = SQL
        DA_C.SelectCommand = OLE_CMD
        ' The catalogue is filled before it becomes the DataSource. DisplayMember and ValueMember
        ' then pick the description to show and the code to store.
        DA_C.Fill(DT_C)
        CMB.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        CMB.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        CMB.DataSource = DT_C
        CMB.DisplayMember = Descripcio
        CMB.ValueMember = Codi
        ' SelectedValue writes the chosen code into field Camp of the contract through BS_P.
        CMB.DataBindings.Add(New Binding("SelectedValue", BS_P, Camp, True))
    End Sub

    Private Sub B_Sortir_Click(sender As System.Object, e As System.EventArgs) Handles B_Sortir.Click
        Close()
    End Sub

    Private Sub B_Refrescar_Click(sender As System.Object, e As System.EventArgs) Handles B_Refrescar.Click
        Refrescar()
    End Sub

    Public Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos
        Dim Permis As String = M_Permisos.DictPermisos("P_POLISSES")
        ' Forced to "X" unless the ID field holds 19620328. "R" and "X" lock the editors, "X" also
        ' hides the link grid, and any other value changes nothing.
        If AZ_5333883349634344 <> 19620328 Then Permis = "X"
        Select Case Permis
            Case "R", "X"
                ' The form's own controls and those on the tab pages are locked.
                For Each Ctrl As Control In Me.Controls.Cast(Of Control).Concat(TP_POLISSA.Controls.Cast(Of Control)).Concat(TP_CONFIG_LECT.Controls.Cast(Of Control)).Concat(P_CONFIG.Controls.Cast(Of Control))
                    Select Case Ctrl.Name.ToUpper
                        ' The refresh and exit buttons stay usable.
                        Case "B_REFRESCAR", "B_SORTIR"
                        Case Else
                            If TypeOf Ctrl Is TextBox Then
                                CType(Ctrl, TextBox).ReadOnly = True
                                CType(Ctrl, TextBox).BackColor = Color.White
                            ElseIf TypeOf Ctrl Is ComboBox Or TypeOf Ctrl Is CheckBox Or TypeOf Ctrl Is Button Then
                                Ctrl.Enabled = False
                            End If
                    End Select
                Next
        End Select
        G_IXP.Visible = IIf(Permis = "X", False, True)
    End Sub

    Public Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
        ' The caller is re-enabled only if a form with its name is still open.
        If MyCaller IsNot Nothing AndAlso M_Forms.FormulariObert(MyCaller.Name) Then MyCaller.Enabled = True
        ' The contract and link objects are disposed and set to Nothing, then the form itself is
        ' disposed.
        If BS_P IsNot Nothing Then BS_P.Dispose() : BS_P = Nothing
        If DA IsNot Nothing Then DA.Dispose() : DA = Nothing
        If DT IsNot Nothing Then DT.Dispose() : DT = Nothing
        If BS_IXP IsNot Nothing Then BS_IXP.Dispose() : BS_IXP = Nothing
        If DA_IXP IsNot Nothing Then DA_IXP.Dispose() : DA_IXP = Nothing
        If DT_IXP IsNot Nothing Then DT_IXP.Dispose() : DT_IXP = Nothing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Writes the contract if it changed and refreshes the caller. A DBConcurrencyException (the row
    ''' was changed or deleted meanwhile) is passed on to the caller.
    ''' </summary>
    Public Sub Guardar(ByVal Registre As System.Data.DataRow) Implements M_Interfaces.IForms.Guardar
        Try
            Rutina = Me.Text
            ' EndEdit commits any edit still open on the row before changes are collected.
            Registre.EndEdit()
            ' GetChanges returns Nothing when no row is Modified; nothing is then written and the
            ' caller is not refreshed.
            Dim DTCanvis As DataTable = DT.GetChanges(DataRowState.Modified)
            If DTCanvis IsNot Nothing Then
                ' Update runs the builder's UPDATE, which fails with DBConcurrencyException when
                ' no stored row matches the loaded values.
                DA.Update(DTCanvis)
                DT.AcceptChanges()
                ' MyCaller must implement IForms; its Refrescar reloads the caller so it shows the
                ' saved values.
                If MyCaller IsNot Nothing Then CType(MyCaller, M_Interfaces.IForms).Refrescar()
            End If
        Catch DBExcepcio As DBConcurrencyException
            ' Rethrown so that FormClosing can cancel the close.
            Throw
        Catch Excepcio As Exception
            MessageBox.Show(Excepcio.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Refrescar() Implements M_Interfaces.IForms.Refrescar
        ' Clearing first drops any unsaved edit; the catalogue combos are not reloaded.
        DT.Clear()
        DA.Fill(DT)
        DT_IXP.Clear()
        DA_IXP.Fill(DT_IXP)
    End Sub
#End Region

    Private Sub G_IXP_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles G_IXP.CellDoubleClick
        Try
            Rutina = Me.Text
            ' A double-click with no current link row does nothing.
            If BS_IXP.Current Is Nothing Then Exit Sub
            Dim DockP As DockPanel = Nothing
            Dim F_I As New F_Inst
            Dim FP As Dependencies.I_Principal = MdiParent
            If FP.Classe_F_Principal(Me.MdiParent) Then DockP = FP.DPanel
            ' F_Inst reads CODI_INST_PI from this row when VINC is "F_POLISSA".
            F_I.AZ_5333883349634344 = AZ_5333883349634344
            F_I.Tag = BS_IXP.Current
            F_I.VINC = "F_POLISSA"
            F_I.MyCaller = Me
            ' The form is shown in the main form's docking panel when MdiParent passes
            ' Classe_F_Principal.
            F_I.Show(DockP)
            F_I.MdiParent = MdiParent
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub G_IXP_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles G_IXP.PreviewKeyDown
        M_Forms.TeclatGrid(Me, e)
    End Sub

    ''' <summary>
    ''' Opens a catalogue list docked, with this form as the caller its double-click writes into.
    ''' </summary>
    Private Sub Obrir_Cataleg(ByVal F As Object, ByVal B As Button)
        M_Comuns.Hourglass(Me, True)
        Rutina = Me.Text
        ' The button stays disabled while the list is created and shown.
        B.Enabled = False
        Dim MyParent As Dependencies.I_Principal = Me.MdiParent
        Dim MyPanel As DockPanel = Nothing
        If MyParent.Classe_F_Principal(Me.MdiParent) Then MyPanel = MyParent.DPanel
        ' F is late-bound: the list form must expose AZ_5333883349634344 and MyCaller and be a
        ' DockContent.
        F.AZ_5333883349634344 = AZ_5333883349634344
        F.MyCaller = Me
        Dim D As DockContent = F
        D.Show(MyPanel)
        D.MdiParent = Me.MdiParent
        B.Enabled = True
        M_Comuns.Hourglass(Me, False)
    End Sub

    Private Sub B_GRUP_Click(sender As Object, e As EventArgs) Handles B_GRUP.Click
        ' F_GrupsM, F_TitularsM and F_TipusM each open as a fresh list, with this form as the
        ' caller.
        Obrir_Cataleg(New F_GrupsM, B_GRUP)
    End Sub

    Private Sub B_TITULAR_Click(sender As Object, e As EventArgs) Handles B_TITULAR.Click
        Obrir_Cataleg(New F_TitularsM, B_TITULAR)
    End Sub

    Private Sub B_TIPUS_Click(sender As Object, e As EventArgs) Handles B_TIPUS.Click
        Obrir_Cataleg(New F_TipusM, B_TIPUS)
    End Sub

End Class
