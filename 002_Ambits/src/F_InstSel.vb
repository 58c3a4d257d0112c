' Lets the user pick an ambit and an installation type from two database-filled combo boxes, and
' opens an F_InstM form inside the main window. On Load, Form_Bindings fills the two DataTables
' through their adapters and binds each combo to its table. B_Inst passes AZ_5333883349634344 and
' this form on to the new F_InstM. Closing the form runs Finalitzar, which releases the adapters
' and tables.
Imports MelviTor
Imports OleDb
Imports Dependencies

Public Class F_InstSel
    Public MyCaller As Form = Nothing 'necessario para refrescar
    Private CalRefrescar As Boolean = False

    ''' <summary>
    ''' Adapters and tables are kept as fields so Finalitzar can release them. DT_AM feeds CMB_AMBIT
    ''' and DT_TI feeds CMB_TIPUS_INST.
    ''' </summary>
    Private DA_AM As OleDbDataAdapter = New OleDbDataAdapter
    Private DT_AM As DataTable = New DataTable
    Private DA_TI As OleDbDataAdapter = New OleDbDataAdapter
    Private DT_TI As DataTable = New DataTable

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#Region "IForms"
    Private Sub B_Sortir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Sortir.Click
        Me.Close()
    End Sub
    Public Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos

    End Sub
    ''' <summary>
    ''' Each field is set to Nothing after Dispose, and the null checks skip it on a later call.
    ''' FormClosing calls this, and it ends by disposing the form itself.
    ''' </summary>
    Public Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
        If Not (DA_AM Is Nothing) Then
            DA_AM.Dispose()
            DA_AM = Nothing
        End If
        If Not (DT_AM Is Nothing) Then
            DT_AM.Dispose()
            DT_AM = Nothing
        End If

        If Not (DA_TI Is Nothing) Then
            DA_TI.Dispose()
            DA_TI = Nothing
        End If
        If Not (DT_TI Is Nothing) Then
            DT_TI.Dispose()
            DT_TI = Nothing
        End If

        Me.Dispose()
    End Sub
    Public Sub Guardar(ByVal Registre As DataRow) Implements M_Interfaces.IForms.Guardar

    End Sub
    Public Sub Refrescar() Implements M_Interfaces.IForms.Refrescar

    End Sub
#End Region

#Region "Form"
    Private Sub F_InstSel_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Focus goes to the ambit combo with its text selected, so typing replaces whatever is
        ' shown.
        Carregar_Missatges(Me)
        Me.CMB_AMBIT.Focus()
        Me.CMB_AMBIT.SelectAll()
    End Sub
    Private Sub F_InstSel_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Finalitzar()
    End Sub
    Private Sub F_InstSel_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        Me.CMB_AMBIT.Focus()
        Me.CMB_AMBIT.SelectAll()
    End Sub
    Private Sub F_InstSel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The wait cursor covers form setup and both lookup queries in Form_Bindings.
        Cursor.Current = Cursors.WaitCursor
        Carregar_Form(Me, TT)
        ControlToolTip = TT
        Form_Bindings()
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub Form_Bindings()
        Dim DB_Command As OleDbCommand = New OleDbCommand
        ' The command from the shared connection replaces the one created on the line above.
        DB_Command = MelviTor.M_Connexio.BD.CreateCommand
        DB_Command.CommandText = MelviTor.M_BD.CAmbits_Null_CMB
        DA_AM.SelectCommand = DB_Command
        DA_AM.Fill(DT_AM)
        With CMB_AMBIT
            .AutoCompleteMode = AutoCompleteMode.Suggest
            .AutoCompleteSource = AutoCompleteSource.ListItems
            ' DisplayMember and ValueMember are set before DataSource, so the list shows
            ' descriptions and SelectedValue returns codes. Clearing Text afterwards leaves no
            ' item shown at first.
            .DisplayMember = "DESCRIPCIO_AM"
            .FormattingEnabled = True
            .ValueMember = "CODI_AM"
            .DataSource = DT_AM
            .Text = ""
        End With

        ' The same variable is reused; DA_AM already holds the first command.
        DB_Command = MelviTor.M_Connexio.BD.CreateCommand
        DB_Command.CommandText = MelviTor.M_BD.CTipus_Inst_Null_CMB
        DA_TI.SelectCommand = DB_Command
        DA_TI.Fill(DT_TI)
        With CMB_TIPUS_INST
            .AutoCompleteMode = AutoCompleteMode.Suggest
            .AutoCompleteSource = AutoCompleteSource.ListItems
            .DisplayMember = "DESCRIPCIO_TI"
            .FormattingEnabled = True
            .ValueMember = "CODI_TI"
            .DataSource = DT_TI
            .Text = ""
        End With

    End Sub
#End Region

    Private Sub B_Inst_Click(sender As Object, e As EventArgs) Handles B_Inst.Click
        Dim NouFormulari As F_InstM = New F_InstM
        Dim Pare As I_Principal
        Dim DP As WeifenLuo.WinFormsUI.Docking.DockPanel

        ' The button stays disabled while the child form opens, which blocks a second click.
        ' MdiParent must implement I_Principal. DP is a DockPanel only when the parent passes
        ' Classe_F_Principal; otherwise Show gets Nothing.
        Me.B_Inst.Enabled = False
        Pare = CType(Me.MdiParent, I_Principal)
        DP = Nothing
        If Pare.Classe_F_Principal(Me.MdiParent) Then
            DP = Pare.DPanel
        End If
        NouFormulari.AZ_5333883349634344 = Me.AZ_5333883349634344
        NouFormulari.MyCaller = Me
        NouFormulari.Show(DP)
        NouFormulari.MdiParent = CType(Pare, Form)
        Me.B_Inst.Enabled = True

    End Sub

    Property ControlToolTip As System.Windows.Forms.ToolTip Implements MelviTor.M_Interfaces.IForms_TT.ControlToolTip
	Public AZ_5333883349634344 As Long
	Public VINC As String

	''' <summary>
	''' Returns True for F_InstSel or any subclass, so callers can test the type through the
	''' interface.
	''' </summary>
	Public Function Classe_F_InstSel(ByVal Formulari As System.Windows.Forms.Form) As Boolean Implements Dependencies.I_InstSel.Classe_F_InstSel
		If TypeOf Formulari Is F_InstSel Then
			Return True
		Else
			Return False
		End If
	End Function
End Class
