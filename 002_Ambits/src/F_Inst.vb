Imports MelviTor
Imports System.Windows.Forms.ContextMenuStrip
Imports OleDb
Imports Dependencies
Imports System.Windows
Imports WeifenLuo
Imports WeifenLuo.WinFormsUI.Docking
Imports Catalegs

''' <summary>
''' Docked editor for a single INSTALACIONS row chosen through Me.Tag and VINC, with read-only grids
''' of the linked pòlisses and comptadors. The row is saved on every tab change and on close, with
''' no confirmation.
''' </summary>
Public Class F_Inst
    Implements M_Interfaces.IForms, M_Interfaces.IForms_TT, I_Inst

#Region "Declaracions GLOBALS"

    Private DA As New OleDb.OleDbDataAdapter
    Private DT As New DataTable
    ''' <summary>
    ''' BS_I is the only source the detail controls bind to. Load copies it into _BS so the
    ''' IForms.BS property hands out the same object.
    ''' </summary>
    Private BS_I As New BindingSource 'Tenim dos BindingSource, un per les dades de la instal·lació de la pestayna 1 i un altre per les pólisses (es carrega a la pestanya 3). Els dos contenen fila única
    Private _BS As New BindingSource 'Object que implementa la interface an el apartat global, amb les propietats, mètodes i event de IForms

    'Variables per les pólisses
    Private DA_PXI As New OleDb.OleDbDataAdapter
    Private DT_PXI As New DataTable
    Private BS_PXI As New BindingSource

    'Variables pels comptadors
    Private DA_CXI As New OleDb.OleDbDataAdapter
    Private DT_CXI As New DataTable
    Private BS_CXI As New BindingSource

    'Variables pels despesplegables d'aquest formulari
    Private DA_AMB As New OleDb.OleDbDataAdapter
    Private DT_AMB As New DataTable
    Private DA_TI As New OleDb.OleDbDataAdapter
    Private DT_TI As New DataTable

    ''' <summary>
    ''' Must be set before Show to a form implementing IForms. Guardar, FormClosing and Finalitzar
    ''' cast it or read its Name without a null check.
    ''' </summary>
    Public MyCaller As Form = Nothing
    ''' <summary>
    ''' Set when saving on close or on a tab change hits a concurrency conflict. The next close
    ''' that gets through then asks MyCaller to refresh.
    ''' </summary>
    Private CalRefrescar As Boolean = False
    Dim Rutina As String
    Private _ControlToolTip As ToolTip
    ''' <summary>
    ''' AplicarPermisos compares this with a fixed value and treats any other value as permission
    ''' "X". It is copied to every form opened from here.
    ''' </summary>
    Public AZ_5333883349634344 As Long
    ''' <summary>
    ''' One factory shared by both filter extenders, so a change made for one grid applies to the
    ''' other too.
    ''' </summary>
    Dim FF As New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory
    ''' <summary>
    ''' Picks the key column read from Me.Tag: "F_POLISSA" reads CODI_INST_PI, any other value reads
    ''' CODI_INST. It must be set before Load, because all three queries are built there.
    ''' </summary>
    Friend VINC As String

#End Region

    Private Sub F_Inst_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Carregar_Missatges(Me)
    End Sub

    Private Sub F_Inst_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Guardar shows and swallows every error except a DBConcurrencyException, which it
        ' rethrows. That one is caught below and keeps the form open; so does any other failed save.
        Try
            ' No es demana confirmació per guardar: en sortir es guarda automàticament
            ' An installation removed elsewhere leaves DT empty: nothing to save.
            If DT.Rows.Count > 0 Then Guardar(DT.Rows(0))
            ' A save that failed (Guardar has shown why) leaves the row modified: the form stays open.
            If DT.GetChanges(DataRowState.Modified) IsNot Nothing Then e.Cancel = True : Exit Sub
            ' Finalitzar disposes the data objects and the form itself, so it must follow the
            ' save. MyCaller is still set afterwards, which the refresh below needs.
            Finalitzar()
            If CalRefrescar Then
                CType(MyCaller, M_Interfaces.IForms).Refrescar() 'En principi, com que només es pot modificar des d'aquest formulari, no caldria refrescar MyCaller, però per si de cas
            End If
        Catch ex As DBConcurrencyException ' If the original row has been deleted the DataAdapter.Update throws a DBConcurrencyException and you must re-create the original row by calling the AcceptChanges method. 
            MessageBox.Show(MSG(1), Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CalRefrescar = True
            ' Cancelling leaves the conflicting fields, painted red by Guardar, in front of the
            ' user.
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: the grid queries and Form_Bindings read Me.Tag and VINC, and _BS can only
    ''' take BS_I once Form_Bindings has filled it.
    ''' </summary>
    Private Sub F_Inst_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor
        ' Reading Handle makes the grids' windows now, before their columns are set up: Mono makes a
        ' grid's columns anew when its window is made, i.e. when its tab page is first shown.
        Dim Finestres() As IntPtr = {G_PXI.Handle, G_CXI.Handle}
        G_PXI_Init()
        CarregarComboFiltreGrid(CMB_Filtre)
        G_CXI_Init()
        CarregarComboFiltreGrid(CMB_FILTRE_COMP)
        Carregar_Form(Me, TT)
        Form_Bindings()
        _BS = BS_I
        ControlToolTip = TT
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads the pòlisses linked to this installation and sets up their read-only grid.
    ''' </summary>
    Private Sub G_PXI_Init()
        Dim CBD As New OleDb.OleDbCommand
        CBD = BD.CreateCommand
        CBD.CommandText = CPolissesInst()
        DA_PXI.SelectCommand = CBD
        DA_PXI.Fill(DT_PXI)
        ' The column order the grid set-up below expects (Mono does not rebind a renamed DataPropertyName).
        DT_PXI.Columns("CODI_INST_PI").SetOrdinal(0)
        BS_PXI.DataSource = DT_PXI
        G_PXI.DataSource = BS_PXI

        With G_PXI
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
            With .Columns(0)
                .DataPropertyName = "CODI_INST_PI"
                .HeaderText = "Instal·lació"
                .Name = "CODI_INST_PI"
                .Visible = False
            End With
            CType(G_PXI.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 20

            With .Columns(1)
                .DataPropertyName = "C_CUPS_PI"
                .HeaderText = "Pòlissa"
                .Name = "C_CUPS_PI"
            End With
            CType(G_PXI.Columns(1), DataGridViewTextBoxColumn).MaxInputLength = 25

            With .Columns(2)
                .DataPropertyName = "NOM_PO"
                .HeaderText = "Nom"
                .Name = "NOM_PO"
            End With
            CType(G_PXI.Columns(2), DataGridViewTextBoxColumn).MaxInputLength = 80

            .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)

        End With

        ' Turns on the between operators that the designer factory left off, and replaces that
        ' factory on this extender.
        FF.DefaultShowDateInBetweenOperator = True
        FF.DefaultShowNumericInBetweenOperator = True
        _extender.FilterFactory = FF


    End Sub

    Private Sub G_CXI_Init()
        Dim CBD As New OleDb.OleDbCommand
        CBD = BD.CreateCommand
        CBD.CommandText = CComptadorsInst()
        DA_CXI.SelectCommand = CBD
        DA_CXI.Fill(DT_CXI)
        ' The column order the grid set-up below expects (Mono does not rebind a renamed DataPropertyName).
        DT_CXI.Columns("CODI_INST_COMP").SetOrdinal(0)
        BS_CXI.DataSource = DT_CXI
        G_CXI.DataSource = BS_CXI

        With G_CXI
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
            With .Columns(0)
                .DataPropertyName = "CODI_INST_COMP"
                .HeaderText = "Instal·lació"
                .Name = "CODI_INST_COMP"
                .Visible = False
            End With
            CType(G_CXI.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 20

            With .Columns(1)
                .DataPropertyName = "C_COMPTAEL_COMP"
                .HeaderText = "Comptador"
                .Name = "C_COMPTAEL_COMP"
            End With
            CType(G_CXI.Columns(1), DataGridViewTextBoxColumn).MaxInputLength = 25

            With .Columns(2)
                .DataPropertyName = "NOM_COMP"
                .HeaderText = "Nom"
                .Name = "NOM_COMP"
            End With
            CType(G_CXI.Columns(2), DataGridViewTextBoxColumn).MaxInputLength = 80

            .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)

        End With

        FF.DefaultShowDateInBetweenOperator = True
        FF.DefaultShowNumericInBetweenOperator = True
        ' FF is the same object already given to _extender in G_PXI_Init.
        _extender_comp.FilterFactory = FF


    End Sub

    ''' <summary>
    ''' Me.Tag may be a DataRowView, as passed from a grid's BindingSource.Current, or a plain
    ''' DataRow. Any other type fails the cast. Single quotes are doubled so a code like O'B becomes
    ''' 'O''B' inside the literal.
    ''' </summary>
    Private Function CInst() As String
        Dim INSTALACIO As String
        Select Case VINC
            Case "F_POLISSA"
                If TypeOf Me.Tag Is DataRowView Then
                    INSTALACIO = CType(Me.Tag, DataRowView)("CODI_INST_PI").ToString
                Else
                    INSTALACIO = CType(Me.Tag, DataRow)("CODI_INST_PI").ToString
                End If

            Case Else
                If TypeOf Me.Tag Is DataRowView Then
                    INSTALACIO = CType(Me.Tag, DataRowView)("CODI_INST").ToString
                Else
                    INSTALACIO = CType(Me.Tag, DataRow)("CODI_INST").ToString
                End If
        End Select
        CInst = "SELECT * FROM INSTALACIONS WHERE CODI_INST = '" & Replace(INSTALACIO, "'", "''") & "'"
    End Function

    Private Function CPolissesInst() As String
        Dim INSTALACIO As String
        Select Case VINC
            Case "F_POLISSA"
                If TypeOf Me.Tag Is DataRowView Then
                    INSTALACIO = CType(Me.Tag, DataRowView)("CODI_INST_PI").ToString
                Else
                    INSTALACIO = CType(Me.Tag, DataRow)("CODI_INST_PI").ToString
                End If
            Case Else
                If TypeOf Me.Tag Is DataRowView Then
                    INSTALACIO = CType(Me.Tag, DataRowView)("CODI_INST").ToString
                Else
                    INSTALACIO = CType(Me.Tag, DataRow)("CODI_INST").ToString
                End If
        End Select

        ' The RIGHT JOIN keeps link rows whose pòlissa has no POLISSES record. NOM_PO is null for
        ' those.
        CPolissesInst = "SELECT C_CUPS_PI, NOM_PO, CODI_INST_PI" & _
                        " FROM POLISSES RIGHT JOIN" & _
                        " POLISSESxINSTALACIONS" & _
                        " ON POLISSES.C_CUPS_PO = POLISSESxINSTALACIONS.C_CUPS_PI WHERE CODI_INST_PI = '" & Replace(INSTALACIO, "'", "''") & "'"

    End Function

    Private Function CComptadorsInst() As String
        Dim INSTALACIO As String
        Select Case VINC
            Case "F_POLISSA"
                If TypeOf Me.Tag Is DataRowView Then
                    INSTALACIO = CType(Me.Tag, DataRowView)("CODI_INST_PI").ToString
                Else
                    INSTALACIO = CType(Me.Tag, DataRow)("CODI_INST_PI").ToString
                End If
            Case Else
                If TypeOf Me.Tag Is DataRowView Then
                    INSTALACIO = CType(Me.Tag, DataRowView)("CODI_INST").ToString
                Else
                    INSTALACIO = CType(Me.Tag, DataRow)("CODI_INST").ToString
                End If
        End Select

        CComptadorsInst = "SELECT C_COMPTAEL_COMP, NOM_COMP, CODI_INST_COMP" & _
               " FROM COMPTADORSELEC" & _
               " WHERE CODI_INST_COMP = '" & Replace(INSTALACIO, "'", "''") & "'"

    End Function

    Private Sub Form_Bindings()
        'Bindings Detall instal·lació
        Dim CBD As New OleDb.OleDbCommand
        CBD = BD.CreateCommand
        CBD.CommandText = CInst()

        DA.SelectCommand = CBD
        ' The builder derives the UPDATE from SELECT *, which needs a primary key in the result.
        ' No insert or delete command is set, so only modified rows can be saved. Its WHERE clause
        ' matches the original values, so a row changed or deleted elsewhere updates nothing and
        ' raises DBConcurrencyException.
        Dim cb As New OleDb.OleDbCommandBuilder(DA)
        DA.UpdateCommand = cb.GetUpdateCommand
        DA.Fill(DT)
        ' Keyed on the code, a refill after a conflict brings the stored values into the row's
        ' original version and keeps the user's edits as its current one, instead of adding a row.
        DT.PrimaryKey = {DT.Columns("CODI_INST")}
        DA.FillLoadOption = LoadOption.PreserveChanges
        BS_I.DataSource = DT

        'DT del despleglable d'ambits
        Dim CBD1 As New OleDb.OleDbCommand
        CBD1 = BD.CreateCommand
        CBD1.CommandText = M_BD.CAmbits_Null_CMB()
        DA_AMB.SelectCommand = CBD1
        DA_AMB.Fill(DT_AMB)

        'DT del despleglable de tipus d'instalacions
        Dim CBD2 As New OleDb.OleDbCommand
        CBD2 = BD.CreateCommand
        CBD2.CommandText = M_BD.CTipus_Inst_Null_CMB()
        DA_TI.SelectCommand = CBD2
        DA_TI.Fill(DT_TI)

        'Objecte Textbox codi_inst
        Me.TXT_CODI_INST.DataBindings.Add(New Binding("Text", BS_I, "CODI_INST", True))
        Me.TXT_CODI_INST.MaxLength = 20
        'Objecte texbox nom_inst
        Me.TXT_NOM_INST.DataBindings.Add(New Binding("Text", BS_I, "NOM_INST", True))
        Me.TXT_NOM_INST.MaxLength = 80

        'Objecte Combobox ambit_inst
        Me.CMB_AMBIT_INST.AutoCompleteMode = AutoCompleteMode.Suggest
        Me.CMB_AMBIT_INST.AutoCompleteSource = AutoCompleteSource.ListItems
        Me.CMB_AMBIT_INST.FormattingEnabled = True
        Me.CMB_AMBIT_INST.DataSource = DT_AMB 'Genero el despleglable abans que el bind donat que el despleglable és de taula auxiliar
        Me.CMB_AMBIT_INST.DisplayMember = "DESCRIPCIO_AM"
        Me.CMB_AMBIT_INST.ValueMember = "CODI_AM"
        Me.CMB_AMBIT_INST.DataBindings.Add(New Binding("SelectedValue", BS_I, "AMBIT_INST", True))

        'Objecte Combobox tipus_inst
        Me.CMB_TIPUS_INST.AutoCompleteMode = AutoCompleteMode.Suggest
        Me.CMB_TIPUS_INST.AutoCompleteSource = AutoCompleteSource.ListItems
        Me.CMB_TIPUS_INST.FormattingEnabled = True
        Me.CMB_TIPUS_INST.DataSource = DT_TI
        Me.CMB_TIPUS_INST.DisplayMember = "DESCRIPCIO_TI"
        Me.CMB_TIPUS_INST.ValueMember = "CODI_TI"
        Me.CMB_TIPUS_INST.DataBindings.Add(New Binding("SelectedValue", BS_I, "TIPUS_INST", True))

        'Objecte Textbox adreça
        Me.TXT_ADREÇA_INST.DataBindings.Add(New Binding("Text", BS_I, "ADREÇA_INST", True))
        Me.TXT_ADREÇA_INST.MaxLength = 100

        'Objecte Textbox equips alimentats
        Me.TXT_EQUIPS_ALIMENTATS_INST.DataBindings.Add(New Binding("Text", BS_I, "EQUIPS_ALIMENTATS_INST", True))
        Me.TXT_EQUIPS_ALIMENTATS_INST.MaxLength = 255

        'Objecte NumericTextBox horesHivern
        Me.NTXT_HORES_DIA_HIVERN_INST.DataBindings.Add(New Binding("Text", BS_I, "HORES_DIA_HIVERN_INST", True))
        'Objecte NumericTextBox horesEstiu
        Me.NTXT_HORES_DIA_ESTIU_INST.DataBindings.Add(New Binding("Text", BS_I, "HORES_DIA_ESTIU_INST", True))
        ' An empty box is no value (Mono's Binding cannot parse "" as a number and keeps the focus in the box).
        AddHandler NTXT_HORES_DIA_HIVERN_INST.DataBindings(0).Parse, Sub(s, ev) If ev.Value.Equals("") Then ev.Value = DBNull.Value
        AddHandler NTXT_HORES_DIA_ESTIU_INST.DataBindings(0).Parse, Sub(s, ev) If ev.Value.Equals("") Then ev.Value = DBNull.Value

        'Objecte checkBox

        Me.CHK_GESTIOPOLISSA_INST.DataBindings.Add(New Binding("Checked", BS_I, "GESTIOPOLISSA_INST", True, DataSourceUpdateMode.OnValidation, False))

        'Objecte Textbox observacions
        Me.TXT_OBSR_INST.DataBindings.Add(New Binding("Text", BS_I, "OBSR_INST", True))
        Me.TXT_OBSR_INST.MaxLength = 255

    End Sub

    Private Sub B_Sortir_Click(sender As System.Object, e As System.EventArgs) Handles B_Sortir.Click
        Me.Close()
    End Sub

    Private Sub B_Refrescar_Click(sender As System.Object, e As System.EventArgs) Handles B_Refrescar.Click
        Refrescar()
    End Sub

    Public Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos
        Dim ctl As Control
        Dim P_INST As String
        P_INST = DictPermisos("P_INST")
        ' Any AZ value other than the expected one overrides the user's permission with "X".
        If AZ_5333883349634344 <> 19620328 Then P_INST = "X"
        Select Case P_INST
            Case "R", "X"
                ' The form's direct children (the code and name boxes, the labels, the tab control
                ' and the two top buttons) and the data controls of the first tab are visited.
                For Each ctl In Me.Controls.Cast(Of Control).Concat(TP_DADES.Controls.Cast(Of Control))
                    Select Case ctl.Name.ToUpper
                        Case "B_REFRESCAR"
                            Continue For ' Continue For Used To Skip A Loop Iteration
                        Case "B_SORTIR"
                            Continue For
                    End Select

                    If TypeOf ctl Is TextBox Then
                        CType(ctl, TextBox).ReadOnly = True
                        CType(ctl, TextBox).BackColor = Color.White
                    ElseIf TypeOf ctl Is ComboBox Then
                        CType(ctl, ComboBox).Enabled = False
                    ElseIf TypeOf ctl Is CheckBox Then
                        CType(ctl, CheckBox).Enabled = False
                    ElseIf TypeOf ctl Is Button Then
                        CType(ctl, Button).Enabled = False

                    End If

                Next

            Case "W"
                For Each ctl In Me.Controls
                    Select Case ctl.Name.ToUpper
                        Case "B_REFRESCAR"
                            Continue For
                        Case "B_SORTIR"
                            Continue For
                    End Select

                    ' Enabling does not undo ReadOnly set by an earlier "R" or "X" pass.
                    ctl.Enabled = True

                Next
        End Select

        ' These run for every permission value, including ones neither branch matches. The grids
        ' stay visible unless "X", and the add and unlink buttons work only with "W".
        G_PXI.ReadOnly = True
        G_PXI.AllowUserToAddRows = False
        G_PXI.Visible = IIf(P_INST = "X", False, True)
        B_ESBORRAR_POLISSA.Enabled = IIf(P_INST = "W", True, False)
        B_NOVA_POLISSA.Enabled = IIf(P_INST = "W", True, False)
        G_CXI.ReadOnly = True
        G_CXI.AllowUserToAddRows = False
        G_CXI.Visible = IIf(P_INST = "X", False, True)
    End Sub

    Public Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
        ' A caller that has already closed is skipped. MyCaller itself must not be Nothing.
        If FormulariObert(MyCaller.Name) Then MyCaller.Enabled = True 'En el cas de que no estigui obert, vol dir que ja és tancat. 
        If BS_I IsNot Nothing Then
            BS_I.Dispose()
            BS_I = Nothing
        End If
        If DA IsNot Nothing Then
            DA.Dispose()
            DA = Nothing
        End If
        If DT IsNot Nothing Then
            DT.Dispose()
            DT = Nothing
        End If
        If BS_PXI IsNot Nothing Then
            BS_PXI.Dispose()
            BS_PXI = Nothing
        End If
        If DA_PXI IsNot Nothing Then
            DA_PXI.Dispose()
            DA_PXI = Nothing
        End If
        If DT_PXI IsNot Nothing Then
            DT_PXI.Dispose()
            DT_PXI = Nothing
        End If
        If BS_CXI IsNot Nothing Then
            BS_CXI.Dispose()
            BS_CXI = Nothing
        End If
        If DA_CXI IsNot Nothing Then
            DA_CXI.Dispose()
            DA_CXI = Nothing
        End If
        If DT_CXI IsNot Nothing Then
            DT_CXI.Dispose()
            DT_CXI = Nothing
        End If
        ' The form is disposed here, inside its own FormClosing, so nothing may use DT, DA or the
        ' binding sources after this call.
        Me.Dispose()
    End Sub

    Public Sub Guardar(ByVal Registre As DataRow) Implements M_Interfaces.IForms.Guardar

        Dim CAMBIS As DataTable
        'El que es guarda és el DT, que en definitiva és el que és ligat al BS
        Try
            Rutina = Me.Text
            ' Precondition: DT holds the single row loaded by Form_Bindings. EndEdit pushes the
            ' pending edit from the bound controls into it so GetChanges can see it.
            DT.Rows(0).EndEdit()
            'Amb GetChanges, els registres sense modificar no formen part del nou objecte Table i per tant no seran "Actualitzats".
            CAMBIS = DT.GetChanges(DataRowState.Modified)
            ' Nothing means no field changed, so no command is sent and the caller is not
            ' refreshed.
            If Not CAMBIS Is Nothing Then
                DA.Update(CAMBIS)
                ' GetChanges returned a copy, so DT itself has to be accepted too. Otherwise the
                ' same change would be sent again on the next save.
                DT.AcceptChanges()
                CType(MyCaller, M_Interfaces.IForms).Refrescar()
            End If
        Catch ex As DBConcurrencyException ' If the original row has been deleted the DataAdapter.Update throws a DBConcurrencyException and you must re-create the original row by calling the AcceptChanges method. 
            ' Fill reports 0 rows when the record no longer exists in the database.
            If DA.Fill(DT) = 0 Then
                If ex.Row.RowState = DataRowState.Deleted Then
                    ' A locally deleted row is accepted and the save retried.
                    ex.Row.AcceptChanges()
                    Guardar(DT.Rows(0))
                Else
                    ' DT's row is dropped and the error passed on.
                    DT.Rows(0).Delete()
                    DT.Rows(0).AcceptChanges()
                    Throw ex
                End If
            Else
                'Es comparen les columnes de la fila recuperada amb les versions originals per veure quina ha canviat (només de la primera, ja
                'que no hi ha més files al DT)
                Dim FilaActual As DataRow = DT.Rows(0)

                ' Each column whose current value (the user's) differs from its original one (the
                ' stored one) paints its control red, showing the user where the two disagree.
                For j As Integer = 0 To DT.Columns.Count - 1
                    If FilaActual(j, DataRowVersion.Current).ToString <> FilaActual(j, DataRowVersion.Original).ToString Then
                        Select Case DT.Columns(j).ColumnName
                            Case "CODI_INST"
                                TXT_CODI_INST.BackColor = Color.Red
                            Case "NOM_INST"
                                TXT_NOM_INST.BackColor = Color.Red
                            Case "AMBIT_INST"
                                CMB_AMBIT_INST.BackColor = Color.Red
                            Case "ADREÇA_INST"
                                TXT_ADREÇA_INST.BackColor = Color.Red
                            Case "TIPUS_INST"
                                CMB_TIPUS_INST.BackColor = Color.Red
                            Case "EQUIPS_ALIMENTATS_INST"
                                TXT_EQUIPS_ALIMENTATS_INST.BackColor = Color.Red
                            Case "HORES_DIA_HIVERN_INST"
                                NTXT_HORES_DIA_HIVERN_INST.BackColor = Color.Red
                            Case "HORES_DIA_ESTIU_INST"
                                NTXT_HORES_DIA_ESTIU_INST.BackColor = Color.Red
                            Case "GESTIOPOLISSA_INST"
                                CHK_GESTIOPOLISSA_INST.BackColor = Color.Red
                            Case "OBSR_INST"
                                TXT_OBSR_INST.BackColor = Color.Red
                        End Select
                    End If
                Next
                ' A Throw inside a Catch block is not caught by a later Catch of the same Try, so
                ' this reaches the caller: FormClosing or the tab change.
                Throw ex
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Public Sub Refrescar() Implements M_Interfaces.IForms.Refrescar
        Dim PosicioG As Integer

        ' Clearing drops any edit not yet saved from the bound controls.
        DT.Clear() 'Les excepcions de processament d'errors "d'accés" no les controlem en aquest nivell. 
        'En principi les continuem capturant en els pares, ja que l'usuari gaire cosa pot fer.
        DA.Fill(DT)

        ' RowCount is never negative, so both grids are always reloaded.
        If G_PXI.RowCount >= 0 Then
            If G_PXI.CurrentRow IsNot Nothing Then
                PosicioG = G_PXI.CurrentRow.Index
            End If

            DT_PXI.Clear()
            DA_PXI.Fill(DT_PXI)
            If PosicioG <> 0 Then Posicio(G_PXI, PosicioG)

            G_PXI.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        End If

        If G_CXI.RowCount >= 0 Then
            PosicioG = 0
            If G_CXI.CurrentRow IsNot Nothing Then
                PosicioG = G_CXI.CurrentRow.Index
            End If

            DT_CXI.Clear()
            DA_CXI.Fill(DT_CXI)
            If PosicioG <> 0 Then Posicio(G_CXI, PosicioG)

            G_CXI.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        End If


    End Sub

#Region "Propietats del formulari"

    'Version amb IForms_TT

    Public Property ControlToolTip() As ToolTip Implements M_Interfaces.IForms_TT.ControlToolTip
        Get
            Return _ControlToolTip
        End Get
        Set(ByVal value As ToolTip)
            _ControlToolTip = value
        End Set
    End Property
#End Region

    Friend Sub Filtratge(ByVal cas As String)
        ' The texts come from the filter combo. "Off" clears and hides the filter boxes, "And" and
        ' "Or" show them with that operator, and anything else, such as "Reset", only clears the
        ' filters.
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
        ' Kept hidden after every change, as set in the designer.
        _extender.FilterTextVisible = False
    End Sub

    Friend Sub Filtratge_COMP(ByVal cas As String)
        If cas Like "Off*" Then
            _extender_comp.ClearFilters()
            _extender_comp.FilterBoxPosition = GridViewExtensions.FilterPosition.Off
        ElseIf cas Like "And*" Then
            _extender_comp.FilterBoxPosition = GridViewExtensions.FilterPosition.Top
            _extender_comp.Operator = GridViewExtensions.LogicalOperators.And
        ElseIf cas Like "Or*" Then
            _extender_comp.FilterBoxPosition = GridViewExtensions.FilterPosition.Top
            _extender_comp.Operator = GridViewExtensions.LogicalOperators.Or
        Else
            _extender_comp.ClearFilters()
        End If
        _extender_comp.FilterTextVisible = False
    End Sub

    Private Sub G_PXI_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles G_PXI.CellDoubleClick
        Try
            ' Disabled while the form opens, so a second double-click cannot start another one.
            G_PXI.Enabled = False
            Dim DockP As DockPanel
            Dim F_P As New F_Polissa
            'Per obtenir el DockPanel
            Dim FP As Dependencies.I_Principal = MdiParent
            DockP = Nothing

            If FP.Classe_F_Principal(Me.MdiParent) Then
                DockP = FP.DPanel
            End If


            Rutina = Me.Text
            ' The current DataRowView becomes the Tag of F_Polissa, and VINC "F_INST" tells it
            ' which key to read.
            F_P.AZ_5333883349634344 = AZ_5333883349634344
            F_P.Tag = BS_PXI.Current
            F_P.VINC = "F_INST"
            F_P.MyCaller = Me


            F_P.Show(DockP)
            F_P.MdiParent = MdiParent

            G_PXI.Enabled = True
        Catch ex As Exception
            G_PXI.Enabled = True
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub G_PXI_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles G_PXI.PreviewKeyDown
        TeclatGrid(Me, e)
    End Sub

    Private Sub B_NOVA_POLISSA_Click(sender As System.Object, e As System.EventArgs) Handles B_NOVA_POLISSA.Click
        'Per obtenir el DockPanel
        Dim DockP As DockPanel
        Dim F_PM As New F_PolissesM

        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Rutina = Me.Text
        B_NOVA_POLISSA.Enabled = False
        Dim FP As Dependencies.I_Principal = MdiParent
        DockP = Nothing
        If FP.Classe_F_Principal(Me.MdiParent) Then
            'Obtenció de les propietats de la classe
            DockP = FP.DPanel
        End If
        'Call parametrització i apertura

        F_PM.AZ_5333883349634344 = AZ_5333883349634344
        F_PM.MyCaller = Me
        F_PM.NoPucEditar = True
        F_PM.VINC = "B_NOVA_POLISSA"
        F_PM.Show(DockP)
        F_PM.MdiParent = MdiParent

        'Reactivem els empenyadors
        B_NOVA_POLISSA.Enabled = True

        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub B_ESBORRAR_POLISSA_Click(sender As Object, e As System.EventArgs) Handles B_ESBORRAR_POLISSA.Click
        Try
            Dim Resposta As DialogResult = Windows.Forms.DialogResult.No
            Dim Esborrat As Boolean = False

            Dim CODI_INST As String = ""
            Dim C_CUPS As String = ""

            Rutina = Me.Text
            ' With an empty grid nothing is asked or deleted. The installation code is read from
            ' the hidden column by the Name set in G_PXI_Init.
            If G_PXI.RowCount > 0 Then
                'demaneu confirmació. Amb el text corresponent
                CODI_INST = G_PXI.Item("CODI_INST_PI", G_PXI.CurrentRow.Index).Value.ToString
                C_CUPS = G_PXI.Item("C_CUPS_PI", G_PXI.CurrentRow.Index).Value.ToString
                Resposta = MessageBox.Show(MSG(2) & " " & C_CUPS & " ?", Rutina, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Resposta = DialogResult.Yes Then
                    ' A False result is reported with MSG(3) and the grid is left as is. On
                    ' success Refrescar reloads the detail row and both grids.
                    Esborrat = M_Inst.Esborrar_Polissa_Inst(C_CUPS, CODI_INST)              'Esborrar linia.

                    If Esborrat = False Then
                        MessageBox.Show(MSG(3), Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        Refrescar()
                    End If
                End If
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub CMB_Filtre_DropDownClosed(sender As Object, e As System.EventArgs) Handles CMB_Filtre.DropDownClosed
        Filtratge(CMB_Filtre.Text)
    End Sub

    Private Sub G_CXI_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles G_CXI.CellDoubleClick
        Try
            G_CXI.Enabled = False
            Dim DockP As DockPanel
            Dim F_C As New F_Comptador
            'Per obtenir el DockPanel
            Dim FP As Dependencies.I_Principal = MdiParent
            DockP = Nothing

            If FP.Classe_F_Principal(Me.MdiParent) Then
                DockP = FP.DPanel
            End If


            Rutina = Me.Text
            F_C.AZ_5333883349634344 = AZ_5333883349634344
            F_C.Tag = BS_CXI.Current
            F_C.MyCaller = Me


            F_C.Show(DockP)
            F_C.MdiParent = MdiParent

            G_CXI.Enabled = True
        Catch ex As Exception
            G_CXI.Enabled = True
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub G_CXI_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles G_CXI.PreviewKeyDown
        TeclatGrid(Me, e)
    End Sub

    Private Sub CMB_FILTRE_COMP_DropDownClosed(sender As Object, e As System.EventArgs) Handles CMB_FILTRE_COMP.DropDownClosed
        Filtratge_COMP(CMB_FILTRE_COMP.Text)
    End Sub

    Private Sub T_Inst_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles T_Inst.SelectedIndexChanged
        ' Every tab switch saves. A DBConcurrencyException passed on by Guardar is shown as on close.
        Try
            If DT.Rows.Count > 0 Then Guardar(DT.Rows(0))
        Catch ex As DBConcurrencyException
            MessageBox.Show(MSG(1), Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CalRefrescar = True
        End Try
    End Sub

    Private Sub B_AMBIT_Click(sender As System.Object, e As System.EventArgs) Handles B_AMBIT.Click
        Call Hourglass(Me, True)
        Rutina = Me.Text
        B_AMBIT.Enabled = False

        Dim DockP As DockPanel
        Dim F_A As New F_AmbitsM

        Dim FP As Dependencies.I_Principal = MdiParent
        DockP = Nothing

        If FP.Classe_F_Principal(Me.MdiParent) Then DockP = FP.DPanel
        F_A.AZ_5333883349634344 = AZ_5333883349634344
        F_A.MyCaller = Me
        F_A.Show(DockP)
        F_A.MdiParent = MdiParent
        B_AMBIT.Enabled = True
        Call Hourglass(Me, False)

    End Sub

#Region "Propietats"
    Public Property BS As System.Windows.Forms.BindingSource Implements Dependencies.I_Inst.BS
        Get
            ' _BS refers to BS_I from Load onward.
            Return _BS
        End Get

        Set(ByVal value As System.Windows.Forms.BindingSource)
            _BS = value
        End Set
    End Property
#End Region


#Region "Implementació interficie I_Inst"
    Public Function Classe_F_Inst(ByVal Formulari As Form) As Boolean Implements Dependencies.I_Inst.Classe_F_Inst
        If TypeOf Formulari Is F_Inst Then Return True Else Return False
    End Function
#End Region

    Private Sub B_TIPUS_INST_Click(sender As System.Object, e As System.EventArgs) Handles B_TIPUS_INST.Click
        Call Hourglass(Me, True)
        Rutina = Me.Text
        B_TIPUS_INST.Enabled = False

        Dim DockP As DockPanel
        Dim F_TI As New F_Tipus_InstM
        Dim FP As Dependencies.I_Principal = MdiParent
        DockP = Nothing

        If FP.Classe_F_Principal(Me.MdiParent) Then DockP = FP.DPanel
        F_TI.AZ_5333883349634344 = AZ_5333883349634344
        F_TI.MyCaller = Me
        F_TI.Show(DockP)
        F_TI.MdiParent = MdiParent
        B_TIPUS_INST.Enabled = True
        Call Hourglass(Me, False)

    End Sub


End Class
