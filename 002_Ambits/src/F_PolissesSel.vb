' A form that fills three lookup combo boxes (CMB_GRUP_PO, CMB_INST, CMB_AMBIT) from database
' queries when it loads, and opens F_PolissesM from the B_POLISSES button. Each combo has its own
' adapter and table held in fields. Form_Bindings fills them once during Load, and Finalitzar
' disposes them when the form closes. Focus goes back to TXT_C_CUPS_PO, with its text selected,
' whenever the form is activated or gains focus.
Imports Dependencies
Imports MelviTor

Public Class F_PolissesSel
    Implements MelviTor.M_Interfaces.IForms
    Implements MelviTor.M_Interfaces.IForms_TT
    Implements Dependencies.I_PolissesSel

    ''' <summary>
    ''' The form that opened this one. B_POLISSES_Click sets this same field to this form on each
    ''' F_PolissesM it opens.
    ''' </summary>
    Public MyCaller As Windows.Forms.Form = Nothing
    Private CalRefrescar As Boolean = False
    ''' <summary>
    ''' Each adapter and table pair backs one combo box and lives as long as the form, because the
    ''' combo's DataSource keeps pointing at the table.
    ''' </summary>
    Private DA_GR As New OleDb.OleDbDataAdapter
    Private DT_GR As New DataTable
    Private DA_INST As New OleDb.OleDbDataAdapter
    Private DT_INST As New DataTable
    Private DA_AM As New OleDb.OleDbDataAdapter
    Private DT_AM As New DataTable
    Private _ControlToolTip As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' Copied onto each F_PolissesM opened from B_POLISSES. Nothing in this form assigns it, so the
    ''' caller must set it first.
    ''' </summary>
    Public AZ_5333883349634344 As Long
    Public VINC As String

    Private Sub B_Sortir_Click(sender As Object, e As EventArgs) Handles B_Sortir.Click
        Me.Close()
    End Sub

    Public Sub AplicarPermisos() Implements MelviTor.M_Interfaces.IForms.AplicarPermisos

    End Sub

    Public Sub Finalitzar() Implements MelviTor.M_Interfaces.IForms.Finalitzar
        ' Each field is disposed and then set to Nothing, so a later call skips it instead of
        ' disposing it a second time.
        If DA_GR IsNot Nothing Then DA_GR.Dispose() : DA_GR = Nothing
        If DT_GR IsNot Nothing Then DT_GR.Dispose() : DT_GR = Nothing

        If DA_INST IsNot Nothing Then DA_INST.Dispose() : DA_INST = Nothing
        If DT_INST IsNot Nothing Then DT_INST.Dispose() : DT_INST = Nothing

        If DA_AM IsNot Nothing Then DA_AM.Dispose() : DA_AM = Nothing
        If DT_AM IsNot Nothing Then DT_AM.Dispose() : DT_AM = Nothing

        Me.Dispose()
    End Sub

    Public Sub Guardar(ByVal Registre As DataRow) Implements MelviTor.M_Interfaces.IForms.Guardar

    End Sub

    Public Sub Refrescar() Implements MelviTor.M_Interfaces.IForms.Refrescar

    End Sub

    Private Sub F_PolissesSel_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        M_Forms.Carregar_Missatges(Me)

        ' Activated fires on every switch back to this form, not only the first, so the focus
        ' reset repeats each time.
        Me.TXT_C_CUPS_PO.Focus()
        Me.TXT_C_CUPS_PO.SelectAll()

    End Sub

    Private Sub F_PolissesSel_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Finalitzar()
    End Sub

    Private Sub F_PolissesSel_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        Me.TXT_C_CUPS_PO.Focus()
        Me.TXT_C_CUPS_PO.SelectAll()

    End Sub

    Private Sub F_PolissesSel_Load(sender As Object, e As EventArgs) Handles Me.Load
        Cursor.Current = Cursors.WaitCursor
        ' Carregar_Form receives the designer ToolTip TT, which ControlToolTip then exposes. The
        ' wait cursor covers the three queries run in Form_Bindings.
        Call M_Forms.Carregar_Form(Me, TT)
        ControlToolTip = TT
        Form_Bindings()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub Form_Bindings()
        Dim CMD_AM As OleDb.OleDbCommand
        Dim CMD_GR As New OleDb.OleDbCommand
        CMD_GR = M_Connexio.BD.CreateCommand
        CMD_GR.CommandText = M_BD.CGrups_Null_CMB
        DA_GR.SelectCommand = CMD_GR
        ' Fill adds rows to the existing table. Form_Bindings runs only from Load, so each table
        ' is filled once.
        DA_GR.Fill(DT_GR)
        Dim CMD_INST As OleDb.OleDbCommand
        With CMB_GRUP_PO
            .AutoCompleteMode = Windows.Forms.AutoCompleteMode.Suggest
            .AutoCompleteSource = Windows.Forms.AutoCompleteSource.ListItems
            .DisplayMember = "DESCRIPCIO_GR"
            .FormattingEnabled = True
            .ValueMember = "CODI_GR"
            .DataSource = DT_GR
            ' Text is cleared after binding so the box starts blank instead of showing the first
            ' row's description.
            .Text = ""
        End With

        CMD_INST = M_Connexio.BD.CreateCommand
        CMD_INST.CommandText = M_BD.CInstalacions_Null_CMB
        DA_INST.SelectCommand = CMD_INST
        DA_INST.Fill(DT_INST)
        With CMB_INST
            .AutoCompleteMode = Windows.Forms.AutoCompleteMode.Suggest
            .AutoCompleteSource = Windows.Forms.AutoCompleteSource.ListItems
            .DisplayMember = "NOM_INST"
            .FormattingEnabled = True
            .ValueMember = "CODI_INST"
            .DataSource = DT_INST
            .Text = ""
        End With

        CMD_AM = M_Connexio.BD.CreateCommand
        CMD_AM.CommandText = M_BD.CAmbits_Null_CMB
        DA_AM.SelectCommand = CMD_AM
        DA_AM.Fill(DT_AM)
        With CMB_AMBIT
            .AutoCompleteMode = Windows.Forms.AutoCompleteMode.Suggest
            .AutoCompleteSource = Windows.Forms.AutoCompleteSource.ListItems
            .DisplayMember = "DESCRIPCIO_AM"
            .FormattingEnabled = True
            .ValueMember = "CODI_AM"
            .DataSource = DT_AM
            .Text = ""
        End With

    End Sub

    Private Sub B_POLISSES_Click(sender As Object, e As EventArgs) Handles B_POLISSES.Click
        M_Comuns.Hourglass(Me, True)

        Dim F As New F_PolissesM
        ' The button stays disabled while the child form is built and shown, so repeated clicks in
        ' that time do nothing.
        Me.B_POLISSES.Enabled = False
        Dim Pare As I_Principal = Me.MdiParent
        Dim DP As WeifenLuo.WinFormsUI.Docking.DockPanel = Nothing
        ' The MDI parent is used through I_Principal. DP stays Nothing unless Classe_F_Principal
        ' accepts the parent, in which case its DPanel hosts the new form.
        If Pare.Classe_F_Principal(Me.MdiParent) Then
            DP = Pare.DPanel
        End If

        F.AZ_5333883349634344 = Me.AZ_5333883349634344

        F.MyCaller = Me
        F.Show(DP)
        F.MdiParent = Pare
        Me.B_POLISSES.Enabled = True
        M_Comuns.Hourglass(Me, False)
    End Sub

    Public Function Classe_F_PolissesSel(Formulari As Form) As Boolean Implements Dependencies.I_PolissesSel.Classe_F_PolissesSel
        ' TypeOf also returns True for classes derived from F_PolissesSel.
        If TypeOf Formulari Is F_PolissesSel Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Property ControlToolTip As ToolTip Implements M_Interfaces.IForms_TT.ControlToolTip
        Get
            Return _ControlToolTip
        End Get
        Set(value As ToolTip)
            _ControlToolTip = value
        End Set
    End Property
End Class
