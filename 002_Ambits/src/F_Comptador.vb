' Edits one COMPTADORSELEC row, chosen by the C_COMPTAEL_COMP code that the form's Tag carries,
' through controls bound to a single binding source. On load, Form_Bindings fills the row's table
' and four lookup tables that feed the combo boxes, and an OleDbCommandBuilder derives the update
' command from the select. Closing the form saves the row through Guardar. A concurrency conflict
' refills the row, turns the disagreeing fields red and keeps the form open, so a later close can
' retry. Finalitzar then re-enables the calling form and disposes the data objects, and four
' lookup buttons open other forms with this form as their MyCaller.
Imports OleDb
Imports WeifenLuo.WinFormsUI.Docking
Imports MelviTor
Imports Catalegs

Public Class F_Comptador
    Implements M_Interfaces.IForms, M_Interfaces.IForms_TT
    Implements Dependencies.I_Comptador

    ''' <summary>
    ''' Adapter for the edited row; its update command comes from the command builder in
    ''' Form_Bindings, and Finalitzar disposes it.
    ''' </summary>
    Private DA As New OleDbDataAdapter
    ''' <summary>
    ''' Holds at most one row, because the select filters on one code and that code is made the
    ''' primary key; Guardar and FormClosing read it as DT.Rows(0).
    ''' </summary>
    Private DT As New DataTable
    ''' <summary>
    ''' Binding source that every data control on the form is bound to.
    ''' </summary>
    Private BS_C As New BindingSource

    ''' <summary>
    ''' These adapter and table pairs only fill the combo box lists; nothing here writes them back.
    ''' </summary>
    Private DA_AMB As New OleDbDataAdapter
    Private DT_AMB As New DataTable

    Private DA_INST As New OleDbDataAdapter
    Private DT_INST As New DataTable
    '
    Private DA_REL As New OleDbDataAdapter
    Private DT_REL As New DataTable

    Private DA_RU As New OleDbDataAdapter
    Private DT_RU As New DataTable

    ''' <summary>
    ''' Form that opened this one. Guardar and FormClosing call its Refrescar through IForms, and
    ''' Finalitzar reads its Name, so it must be set before the form closes.
    ''' </summary>
    Public MyCaller As Form = Nothing

    ''' <summary>
    ''' Set only after a concurrency conflict, so the next close that gets through asks the caller
    ''' to reload.
    ''' </summary>
    Dim CalRefrescar As Boolean = False

    ''' <summary>
    ''' Caption for the error message boxes, taken from the form title by Guardar and the lookup
    ''' buttons.
    ''' </summary>
    Dim Rutina As String

    Public Property ControlToolTip As System.Windows.Forms.ToolTip Implements M_Interfaces.IForms_TT.ControlToolTip

    ''' <summary>
    ''' Compared with a fixed value in AplicarPermisos and handed on unchanged to every form opened
    ''' from the lookup buttons.
    ''' </summary>
    Public AZ_5333883349634344 As Long

#Region "Propietats"
    ''' <summary>
    ''' Load replaces it with BS_C, so code holding only I_Comptador sees the same binding source as
    ''' the controls.
    ''' </summary>
    Public Property BS As New BindingSource Implements Dependencies.I_Comptador.BS
#End Region

#Region "Metodes"
    ''' <summary>
    ''' Lets code holding only the I_Comptador interface test whether a form is this class; any
    ''' other form, or Nothing, gives False.
    ''' </summary>
    Public Function Classe_F_Comptador(ByVal Formulari As Form) As Boolean Implements Dependencies.I_Comptador.Classe_F_Comptador
        If TypeOf Formulari Is F_Comptador Then
            Return True
        End If
        Return False
    End Function
    Private Sub F_Comptador_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        M_Forms.Carregar_Missatges(Me)
    End Sub

    Private Sub F_Comptador_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Save comes before Finalitzar, which disposes DT and DA and sets them to Nothing.
            ' Nothing may touch them after that. A meter removed elsewhere leaves DT empty: nothing to save.
            If DT.Rows.Count > 0 Then Guardar(DT.Rows(0))
            ' A save that failed (Guardar has shown why) leaves the row modified: the form stays open.
            If DT.GetChanges(DataRowState.Modified) IsNot Nothing Then e.Cancel = True : Exit Sub
            Finalitzar()
            If CalRefrescar Then
                ' A save that had changes has already refreshed the caller inside Guardar; this
                ' covers the close that follows a conflict.
                CType(MyCaller, M_Interfaces.IForms).Refrescar()
            End If
        Catch DBExcepcio As DBConcurrencyException
            ' Guardar has refilled DT and marked the differing fields before raising this. Because
            ' the refill put the stored values in the row's original version, a second close sends
            ' an update whose check matches the database.
            MessageBox.Show(M_Forms.MSG(1), Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CalRefrescar = True
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Form_Bindings must run before BS is assigned, since it is the call that fills BS_C; the wait
    ''' cursor covers its database reads.
    ''' </summary>
    Private Sub F_Comptador_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Cursor = Cursors.WaitCursor
        M_Forms.Carregar_Form(Me, TT)
        Form_Bindings()
        ControlToolTip = TT
        BS = BS_C
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Reads the meter code from Me.Tag, which must hold a DataRowView or a DataRow; anything else
    ''' fails the cast. The code goes onto the given command as a parameter, so the command must be
    ''' the one that later runs the returned text.
    ''' </summary>
    Private Function CComptador(ByVal OLE_CMD As OleDbCommand) As String
        Dim strDades As String
        If TypeOf Me.Tag Is DataRowView Then
            strDades = CType(Me.Tag, DataRowView)("C_COMPTAEL_COMP").ToString
        Else
            strDades = CType(Me.Tag, DataRow)("C_COMPTAEL_COMP").ToString
        End If

        ' OLE DB parameters are positional, so this single value fills the one ? in the returned
        ' query.
        OLE_CMD.Parameters.AddWithValue("C_COMPTAEL_COMP", strDades)
        Return "SELECT * FROM COMPTADORSELEC WHERE C_COMPTAEL_COMP = ?"
    End Function
    ''' <summary>
    ''' Loads the row and the lookup lists and binds every control. The edited row must be filled
    ''' before its bindings are added, and each combo gets its list before its SelectedValue
    ''' binding, so a bound code can be matched to a list entry.
    ''' </summary>
    Private Sub Form_Bindings()
        Dim OLE_CMD As New OleDbCommand
        OLE_CMD = M_Connexio.BD.CreateCommand
        OLE_CMD.CommandText = CComptador(OLE_CMD)
        DA.SelectCommand = OLE_CMD
        ' The builder derives the UPDATE from the SELECT. Its WHERE clause checks the row's
        ' original values, so a row changed elsewhere since the fill updates nothing and Update
        ' raises DBConcurrencyException, which Guardar handles.
        Dim DAB As New OleDbCommandBuilder(DA)
        DA.UpdateCommand = DAB.GetUpdateCommand()
        DA.Fill(DT)
        ' Keyed on the code, a refill after a conflict brings the stored values into the row's
        ' original version and keeps the user's edits as its current one, instead of adding a row.
        DT.PrimaryKey = {DT.Columns("C_COMPTAEL_COMP")}
        DA.FillLoadOption = LoadOption.PreserveChanges
        BS_C.DataSource = DT


        Dim OLE_CMD_AMB As New OleDbCommand
        OLE_CMD_AMB = M_Connexio.BD.CreateCommand
        OLE_CMD_AMB.CommandText = M_BD.CAmbits_Null_CMB
        DA_AMB.SelectCommand = OLE_CMD_AMB
        DA_AMB.Fill(DT_AMB)

        Dim OLE_CMD_INST As New OleDbCommand
        OLE_CMD_INST = M_Connexio.BD.CreateCommand
        OLE_CMD_INST.CommandText = M_BD.CInstalacions_Null_CMB
        DA_INST.SelectCommand = OLE_CMD_INST
        DA_INST.Fill(DT_INST)

        Dim OLE_CMD_REL As New OleDbCommand
        OLE_CMD_REL = M_Connexio.BD.CreateCommand
        OLE_CMD_REL.CommandText = M_BD.CRelacions_Null_CMB
        DA_REL.SelectCommand = OLE_CMD_REL
        DA_REL.Fill(DT_REL)

        '-------------------------------------------
        'Enllaços, propietats i omplim Identificació
        '-------------------------------------------
        TXT_C_COMPTAEL_COMP.DataBindings.Add(New Binding("Text", BS_C, "C_COMPTAEL_COMP", True))
        ' The MaxLength values limit typing only; a longer value already in the database is still
        ' shown.
        TXT_C_COMPTAEL_COMP.MaxLength = 12
        'omple objecte caixa combo

        CMB_CODI_INST_COMP.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        CMB_CODI_INST_COMP.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        CMB_CODI_INST_COMP.FormattingEnabled = True

        CMB_CODI_INST_COMP.DataSource = DT_INST
        CMB_CODI_INST_COMP.DisplayMember = "NOM_INST"
        ' The list shows the name, while the bound field stores the matching code.
        CMB_CODI_INST_COMP.ValueMember = "CODI_INST"

        CMB_CODI_INST_COMP.DataBindings.Add(New Binding("SelectedValue", BS_C, "CODI_INST_COMP", True))

        '-------------------------------------------
        'Enllaços, propietats i omplim Descripció
        '-------------------------------------------

        CMB_AMBIT_COMP.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        CMB_AMBIT_COMP.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        CMB_AMBIT_COMP.FormattingEnabled = True

        CMB_AMBIT_COMP.DataSource = DT_AMB
        CMB_AMBIT_COMP.DisplayMember = "DESCRIPCIO_AM"
        CMB_AMBIT_COMP.ValueMember = "CODI_AM"
        CMB_AMBIT_COMP.DataBindings.Add(New Binding("SelectedValue", BS_C, "AMBIT_COMP", True))

        CMB_RELACIO_COMP.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        CMB_RELACIO_COMP.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        CMB_RELACIO_COMP.FormattingEnabled = True

        CMB_RELACIO_COMP.DataSource = DT_REL
        CMB_RELACIO_COMP.DisplayMember = "DESCRIPCIO_REL"
        CMB_RELACIO_COMP.ValueMember = "CODI_REL"

        CMB_RELACIO_COMP.DataBindings.Add(New Binding("SelectedValue", BS_C, "RELACIO_COMP", True))

        TXT_NOM_COMP.DataBindings.Add(New Binding("Text", BS_C, "NOM_COMP", True))
        TXT_NOM_COMP.MaxLength = 80


        TXT_UBICACIO_COMP.DataBindings.Add(New Binding("Text", BS_C, "UBICACIO_COMP", True))
        TXT_UBICACIO_COMP.MaxLength = 100

        'ruta
        Dim OLE_CMD_RU As New OleDbCommand
        OLE_CMD_RU = M_Connexio.BD.CreateCommand
        OLE_CMD_RU.CommandText = M_BD.CRutes_Null_CMB
        DA_RU.SelectCommand = OLE_CMD_RU
        DA_RU.Fill(DT_RU)
        CMB_RUTA_COMP.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        CMB_RUTA_COMP.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        CMB_RUTA_COMP.FormattingEnabled = True
        CMB_RUTA_COMP.DataSource = DT_RU
        CMB_RUTA_COMP.DisplayMember = "DESCRIPCIO_RU"
        CMB_RUTA_COMP.ValueMember = "CODI_RU"

        CMB_RUTA_COMP.DataBindings.Add(New Binding("SelectedValue", BS_C, "RUTA_COMP", True))

        '-------------------------------------------
        'Configuracio Lectures
        '-------------------------------------------
        CHK_LECT_P1_A_COMP.DataBindings.Add(New Binding("Checked", BS_C, "LECT_P1_A_COMP", True, DataSourceUpdateMode.OnValidation, False))
        CHK_LECT_P2_A_COMP.DataBindings.Add(New Binding("Checked", BS_C, "LECT_P2_A_COMP", True, DataSourceUpdateMode.OnValidation, False))
        CHK_LECT_P3_A_COMP.DataBindings.Add(New Binding("Checked", BS_C, "LECT_P3_A_COMP", True, DataSourceUpdateMode.OnValidation, False))
        CHK_LECT_P4_A_COMP.DataBindings.Add(New Binding("Checked", BS_C, "LECT_P4_A_COMP", True, DataSourceUpdateMode.OnValidation, False))
        CHK_LECT_P5_A_COMP.DataBindings.Add(New Binding("Checked", BS_C, "LECT_P5_A_COMP", True, DataSourceUpdateMode.OnValidation, False))
        CHK_LECT_P6_A_COMP.DataBindings.Add(New Binding("Checked", BS_C, "LECT_P6_A_COMP", True, DataSourceUpdateMode.OnValidation, False))

        CHK_LECT_P1_R_COMP.DataBindings.Add(New Binding("Checked", BS_C, "LECT_P1_R_COMP", True, DataSourceUpdateMode.OnValidation, False))
        CHK_LECT_P2_R_COMP.DataBindings.Add(New Binding("Checked", BS_C, "LECT_P2_R_COMP", True, DataSourceUpdateMode.OnValidation, False))
        CHK_LECT_P3_R_COMP.DataBindings.Add(New Binding("Checked", BS_C, "LECT_P3_R_COMP", True, DataSourceUpdateMode.OnValidation, False))
        CHK_LECT_P4_R_COMP.DataBindings.Add(New Binding("Checked", BS_C, "LECT_P4_R_COMP", True, DataSourceUpdateMode.OnValidation, False))
        CHK_LECT_P5_R_COMP.DataBindings.Add(New Binding("Checked", BS_C, "LECT_P5_R_COMP", True, DataSourceUpdateMode.OnValidation, False))
        CHK_LECT_P6_R_COMP.DataBindings.Add(New Binding("Checked", BS_C, "LECT_P6_R_COMP", True, DataSourceUpdateMode.OnValidation, False))


    End Sub

    Private Sub B_Sortir_Click(sender As System.Object, e As System.EventArgs) Handles B_Sortir.Click
        Close()
    End Sub

    Private Sub B_Refrescar_Click(sender As System.Object, e As System.EventArgs) Handles B_Refrescar.Click
        Refrescar()
    End Sub

    Public Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos

        ' Permission letters handled here: R and X lock the form, W enables its direct children,
        ' and any other value leaves the controls as they are.
        Dim Permis As String = M_Permisos.DictPermisos("P_COMPTADORS")
        ' Without the expected fixed value in this field, the form is locked whatever the
        ' dictionary holds.
        If AZ_5333883349634344 <> 19620328 Then Permis = "X"

        Select Case Permis
            ' "R" and "X" both lock the form: its direct children, the controls on both tab pages and
            ' the reading check boxes.
            Case "R", "X"
                For Each Ctrl As Control In Me.Controls.Cast(Of Control).Concat(TP_Dades.Controls.Cast(Of Control)) _
                        .Concat(TP_CONFIG_LECT.Controls.Cast(Of Control)).Concat(P_CONFIG.Controls.Cast(Of Control))
                    Select Case Ctrl.Name.ToUpper
                        ' The refresh and exit buttons are skipped so a locked form can still be
                        ' reloaded and closed; names are compared uppercased.
                        Case "B_REFRESCAR"

                        Case "B_SORTIR"

                        Case Else
                            ' Text boxes stay enabled but read-only, with a white background so
                            ' they do not look greyed out.
                            If TypeOf Ctrl Is TextBox Then
                                CType(Ctrl, TextBox).ReadOnly = True
                                CType(Ctrl, TextBox).BackColor = Color.White
                            ElseIf TypeOf Ctrl Is ComboBox Then
                                CType(Ctrl, ComboBox).Enabled = False
                            ElseIf TypeOf Ctrl Is CheckBox Then
                                CType(Ctrl, CheckBox).Enabled = False
                            ElseIf TypeOf Ctrl Is Button Then
                                CType(Ctrl, Button).Enabled = False
                            End If
                    End Select

                Next
            Case "W"
                ' Only the form's direct children are walked here, not the controls inside the tab
                ' pages.
                For Each Ctrl As Control In Me.Controls
                    Select Case Ctrl.Name.ToUpper
                        Case "B_REFRESCAR"

                        Case "B_SORTIR"

                        Case Else
                            Ctrl.Enabled = True
                    End Select

                Next
        End Select
    End Sub

    ''' <summary>
    ''' Re-enables the caller if it is still open, then disposes the row's binding source, adapter
    ''' and table and finally the form itself.
    ''' </summary>
    Public Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
        If M_Forms.FormulariObert(MyCaller.Name) Then
            MyCaller.Enabled = True
        End If

        If BS_C IsNot Nothing Then
            BS_C.Dispose()
            BS_C = Nothing
        End If


        If DA IsNot Nothing Then
            DA.Dispose()
            DA = Nothing
        End If


        If DT IsNot Nothing Then
            DT.Dispose()
            DT = Nothing
        End If


        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Works on DT.Rows(0) rather than on the argument. A clean save sends the modified row,
    ''' accepts it and refreshes the caller. On a concurrency conflict it refills DT and either
    ''' drops a row no longer in the database or marks the fields that differ, then raises the
    ''' exception again for FormClosing.
    ''' </summary>
    Public Sub Guardar(ByVal Registre As System.Data.DataRow) Implements M_Interfaces.IForms.Guardar
        Try
            Rutina = Me.Text

            ' Commits an edit still pending on the row so that GetChanges reports it as Modified.
            DT.Rows(0).EndEdit()

            Dim DTCanvis As DataTable
            DTCanvis = DT.GetChanges(DataRowState.Modified)
            If DTCanvis IsNot Nothing Then
                DA.Update(DTCanvis)
                ' Accepting the copy sent to Update does not carry back to DT, so DT is accepted
                ' here; otherwise FormClosing would still find a Modified row and keep the form
                ' open.
                DT.AcceptChanges()
                CType(MyCaller, M_Interfaces.IForms).Refrescar()
            End If

        Catch DBExcepcio As DBConcurrencyException
            ' The refill keeps the user's edits as current values and loads the stored ones as
            ' original, and a count of 0 means no row with this code is left in the database.
            If DA.Fill(DT) = 0 Then
                If DBExcepcio.Row.RowState = DataRowState.Deleted Then
                    ' For a row marked deleted, its deletion is accepted and the save is run
                    ' again.
                    DBExcepcio.Row.AcceptChanges()
                    Guardar(DT.Rows(0))
                Else
                    ' The row is gone from the database, so DT's row is discarded too. The
                    ' exception is passed up so the closing form stays open.
                    DT.Rows(0).Delete()
                    DT.Rows(0).AcceptChanges()
                    Throw DBExcepcio
                End If
            Else
                Dim CurrentDataRow As DataRow
                CurrentDataRow = DT.Rows(0)
                ' Each column's Current (the user's) and Original (the stored) versions are compared as
                ' text. Every column that differs turns its control red, showing where the two disagree.
                For inti As Integer = 0 To DT.Columns.Count - 1
                    ' For example, a NOM_COMP edited here and also changed in the database since
                    ' the fill shows two different texts, so TXT_NOM_COMP turns red; a column that
                    ' only one side changed also differs here.
                    If Not CurrentDataRow(inti, DataRowVersion.Current).ToString = CurrentDataRow(inti, DataRowVersion.Original).ToString Then 'Per seleccionar el nom de les columnes que canven a la bbdd.
                        Select Case DT.Columns(inti).ColumnName
                            Case "C_COMPTAEL_COMP"
                                TXT_C_COMPTAEL_COMP.BackColor = Color.Red
                            Case "CODI_INST_COMP"
                                CMB_CODI_INST_COMP.BackColor = Color.Red
                            Case "AMBIT_COMP"
                                CMB_AMBIT_COMP.BackColor = Color.Red
                            Case "NOM_COMP"
                                TXT_NOM_COMP.BackColor = Color.Red
                            Case "UBICACIO_COMP"
                                TXT_UBICACIO_COMP.BackColor = Color.Red
                            Case "RELACIO_COMP"
                                CMB_RELACIO_COMP.BackColor = Color.Red
                            Case "RUTA_COMP"
                                CMB_RUTA_COMP.BackColor = Color.Red
                            Case "LECT_P1_A_COMP"
                                CHK_LECT_P1_A_COMP.BackColor = Color.Red
                            Case "LECT_P2_A_COMP"
                                CHK_LECT_P2_A_COMP.BackColor = Color.Red
                            Case "LECT_P3_A_COMP"
                                CHK_LECT_P3_A_COMP.BackColor = Color.Red
                            Case "LECT_P4_A_COMP"
                                CHK_LECT_P4_A_COMP.BackColor = Color.Red
                            Case "LECT_P5_A_COMP"
                                CHK_LECT_P5_A_COMP.BackColor = Color.Red
                            Case "LECT_P6_A_COMP"
                                CHK_LECT_P6_A_COMP.BackColor = Color.Red
                            Case "LECT_P1_R_COMP"
                                CHK_LECT_P1_R_COMP.BackColor = Color.Red
                            Case "LECT_P2_R_COMP"
                                CHK_LECT_P2_R_COMP.BackColor = Color.Red
                            Case "LECT_P3_R_COMP"
                                CHK_LECT_P3_R_COMP.BackColor = Color.Red
                            Case "LECT_P4_R_COMP"
                                CHK_LECT_P4_R_COMP.BackColor = Color.Red
                            Case "LECT_P5_R_COMP"
                                CHK_LECT_P5_R_COMP.BackColor = Color.Red
                            Case "LECT_P6_R_COMP"
                                CHK_LECT_P6_R_COMP.BackColor = Color.Red

                        End Select
                    End If
                Next
                ' Thrown from inside a Catch block, so the generic handler below does not catch it
                ' and FormClosing receives it and cancels the close.
                Throw DBExcepcio
            End If

        Catch Excepcio As Exception
            ' Other failures, such as an error from the database driver during Update, are only
            ' shown; DT keeps its modified row, so the closing form stays open.
            MessageBox.Show(Excepcio.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reached through IForms as well as the refresh button. Clearing before the fill drops any
    ''' unsaved edits, so the controls show the stored values again.
    ''' </summary>
    Public Sub Refrescar() Implements M_Interfaces.IForms.Refrescar
        DT.Clear()
        DA.Fill(DT)
    End Sub


#End Region

    ''' <summary>
    ''' Opens the routes form as a child of this form's MDI parent. It is docked in the parent's
    ''' DPanel only when the parent reports itself as the main form; otherwise Show gets Nothing.
    ''' The button is disabled while the form is created, and the new form receives this form as
    ''' MyCaller and the same AZ_5333883349634344 value.
    ''' </summary>
    Private Sub B_RUTA_Click(sender As Object, e As EventArgs) Handles B_RUTA.Click
        M_Comuns.Hourglass(Me, True)
        Rutina = Me.Text
        B_RUTA.Enabled = False
        Dim F_RutesM As New F_RutesM
        ' Me.MdiParent must implement I_Principal, or this assignment or the next call fails.
        Dim MyParent As Dependencies.I_Principal = Me.MdiParent
        Dim MyPanel As DockPanel = Nothing
        If MyParent.Classe_F_Principal(Me.MdiParent) Then MyPanel = MyParent.DPanel
        F_RutesM.AZ_5333883349634344 = AZ_5333883349634344
        F_RutesM.MyCaller = Me
        F_RutesM.Show(MyPanel)
        F_RutesM.MdiParent = Me.MdiParent
        B_RUTA.Enabled = True
        M_Comuns.Hourglass(Me, False)
    End Sub
    ''' <summary>
    ''' Same sequence as B_RUTA_Click, but for the installations form.
    ''' </summary>
    Private Sub B_INSTALACIO_Click(sender As Object, e As EventArgs) Handles B_INSTALACIO.Click
        M_Comuns.Hourglass(Me, True)
        Rutina = Me.Text
        B_INSTALACIO.Enabled = False
        Dim F_InstM As New F_InstM
        Dim MyParent As Dependencies.I_Principal = Me.MdiParent
        Dim MyPanel As DockPanel = Nothing
        If MyParent.Classe_F_Principal(Me.MdiParent) Then MyPanel = MyParent.DPanel
        F_InstM.AZ_5333883349634344 = AZ_5333883349634344
        F_InstM.MyCaller = Me
        ' The installation lookup is opened with editing switched off.
        F_InstM.NoPucEditar = True
        F_InstM.Show(MyPanel)
        F_InstM.MdiParent = Me.MdiParent
        B_INSTALACIO.Enabled = True
        M_Comuns.Hourglass(Me, False)
    End Sub
    ''' <summary>
    ''' Same sequence as B_RUTA_Click, for the ambits form, with editing left as that form sets it.
    ''' </summary>
    Private Sub B_AMBIT_Click(sender As Object, e As EventArgs) Handles B_AMBIT.Click
        M_Comuns.Hourglass(Me, True)
        Rutina = Me.Text
        B_AMBIT.Enabled = False
        Dim F_AmbitsM As New F_AmbitsM
        Dim MyParent As Dependencies.I_Principal = Me.MdiParent
        Dim MyPanel As DockPanel = Nothing
        If MyParent.Classe_F_Principal(Me.MdiParent) Then MyPanel = MyParent.DPanel
        F_AmbitsM.AZ_5333883349634344 = AZ_5333883349634344
        F_AmbitsM.MyCaller = Me
        F_AmbitsM.Show(MyPanel)
        F_AmbitsM.MdiParent = Me.MdiParent
        B_AMBIT.Enabled = True
        M_Comuns.Hourglass(Me, False)
    End Sub
    ''' <summary>
    ''' Same sequence as B_RUTA_Click, for the relations form.
    ''' </summary>
    Private Sub B_RELACIO_Click(sender As Object, e As EventArgs) Handles B_RELACIO.Click
        M_Comuns.Hourglass(Me, True)
        Rutina = Me.Text
        B_RELACIO.Enabled = False
        Dim F_RelacionsM As New F_RelacionsM
        Dim MyParent As Dependencies.I_Principal = Me.MdiParent
        Dim MyPanel As DockPanel = Nothing
        If MyParent.Classe_F_Principal(Me.MdiParent) Then MyPanel = MyParent.DPanel
        F_RelacionsM.AZ_5333883349634344 = AZ_5333883349634344
        F_RelacionsM.MyCaller = Me
        F_RelacionsM.Show(MyPanel)
        F_RelacionsM.MdiParent = Me.MdiParent
        B_RELACIO.Enabled = True
        M_Comuns.Hourglass(Me, False)
    End Sub

End Class
