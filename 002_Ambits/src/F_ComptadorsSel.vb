' Loads three lookup lists (ambits, installations and relations) from the database into
' autocomplete combo boxes, and opens an F_ComptadorsM form inside the main window. On load,
' Form_Bindings fills one adapter and table pair per list, and each table stays bound to its combo
' until closing calls Finalitzar. Finalitzar disposes the pairs and then the form. Activation and
' focus always return the cursor to the ambit combo.
Imports MelviTor
Imports OleDb
Imports GridViewExtensions
Imports Catalegs
Imports System.Drawing.Drawing2D

Public Class F_ComptadorsSel
    Implements M_Interfaces.IForms, M_Interfaces.IForms_TT
    Implements Dependencies.I_ComptadorsSel

    Public MyCaller As System.Windows.Forms.Form = Nothing

    Private CalRefrescar As Boolean = False

    ''' <summary>
    ''' Adapters and tables are fields, not locals, so Finalitzar can dispose them later; each table
    ''' is the DataSource of one combo.
    ''' </summary>
    Private DA_AM As New OleDbDataAdapter
    Private DT_AM As New DataTable

    Private DA_INST As New OleDbDataAdapter
    Private DT_INST As New DataTable

    Dim DA_REL As New OleDb.OleDbDataAdapter
    Dim DT_REL As New DataTable

    Public Property ControlToolTip As ToolTip Implements M_Interfaces.IForms_TT.ControlToolTip


    ''' <summary>
    ''' Copied unchanged to each F_ComptadorsM opened by B_Comptadors_Click.
    ''' </summary>
    Public AZ_5333883349634344 As Long
    Public VINC As String


    Private Sub B_Sortir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Sortir.Click
        'Cridem a tancar el formulari
        Me.Close()
    End Sub

    Public Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos
    End Sub

    ''' <summary>
    ''' Each field is disposed only if it is not Nothing and is then set to Nothing, so a repeated
    ''' call skips it; the form itself is disposed last.
    ''' </summary>
    Public Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
        'Assegurar lliberació de memòria
        If DA_AM IsNot Nothing Then
            DA_AM.Dispose()
            DA_AM = Nothing
        End If
        If DT_AM IsNot Nothing Then
            DT_AM.Dispose()
            DT_AM = Nothing
        End If

        If DA_INST IsNot Nothing Then
            DA_INST.Dispose()
            DA_INST = Nothing
        End If
        If DT_INST IsNot Nothing Then
            DT_INST.Dispose()
            DT_INST = Nothing
        End If


        If DA_REL IsNot Nothing Then
            DA_REL.Dispose()
            DA_REL = Nothing
        End If
        If DT_REL IsNot Nothing Then
            DT_REL.Dispose()
            DT_REL = Nothing
        End If

        Me.Dispose()

    End Sub

    Public Sub Guardar(ByVal Registre As System.Data.DataRow) Implements M_Interfaces.IForms.Guardar

    End Sub

    Public Sub Refrescar() Implements M_Interfaces.IForms.Refrescar

    End Sub

   
    Private Sub F_ComptadorsSel_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        'Carreguem missatges
        M_Forms.Carregar_Missatges(Me)
        CMB_AMBIT.Focus()
        CMB_AMBIT.SelectAll()
    End Sub

    Private Sub F_ComptadorsSel_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Es crida directament des d'aquí per assegurar l'ordre de tancament i evitar errors posteriors de
        'la captura del teclat
        Finalitzar()


    End Sub

    Private Sub F_ComptadorsSel_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        CMB_AMBIT.Focus()
        CMB_AMBIT.SelectAll()
    End Sub

    Private Sub F_ComptadorsSel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Shows the wait cursor while the three queries run, then restores the default.
        Cursor.Current = Cursors.WaitCursor

        M_Forms.Carregar_Form(Me, TT)
        ControlToolTip = TT

        'CREAM ELS ENCADENAMENTS
        Form_Bindings()

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub Form_Bindings()

        Dim COMMAND_AM As New OleDbCommand
        COMMAND_AM = M_Connexio.BD.CreateCommand
        ' The query must return the DESCRIPCIO_AM and CODI_AM columns, because the combo binds its
        ' display text and value to them.
        COMMAND_AM.CommandText = M_BD.CAmbits_Null_CMB

        DA_AM.SelectCommand = COMMAND_AM
        DA_AM.Fill(DT_AM)

        With CMB_AMBIT
            ' Suggestions are drawn from the bound display texts, so they match the loaded rows
            ' only.
            .AutoCompleteMode = AutoCompleteMode.Suggest
            .AutoCompleteSource = AutoCompleteSource.ListItems
            .DisplayMember = "DESCRIPCIO_AM"
            .FormattingEnabled = True
            .ValueMember = "CODI_AM"
            .DataSource = DT_AM
            ' Binding a DataSource selects the first row, so the text is cleared afterwards to
            ' leave the box blank until the user picks a value.
            .Text = ""
        End With


        Dim COMMAND_INST As New OleDbCommand
        COMMAND_INST = M_Connexio.BD.CreateCommand
        ' Same pattern as the ambits list, with NOM_INST shown and CODI_INST as the value.
        COMMAND_INST.CommandText = M_BD.CInstalacions_Null_CMB

        DA_INST.SelectCommand = COMMAND_INST
        DA_INST.Fill(DT_INST)
        With CMB_INST
            .AutoCompleteMode = AutoCompleteMode.Suggest
            .AutoCompleteSource = AutoCompleteSource.ListItems
            .DisplayMember = "NOM_INST"
            .FormattingEnabled = True
            .ValueMember = "CODI_INST"
            .DataSource = DT_INST
            .Text = ""
        End With

        Dim COMMAND_REL As New OleDbCommand
        COMMAND_REL = M_Connexio.BD.CreateCommand
        ' Same pattern again, with DESCRIPCIO_REL shown and CODI_REL as the value.
        COMMAND_REL.CommandText = M_BD.CRelacions_Null_CMB

        DA_REL.SelectCommand = COMMAND_REL
        DA_REL.Fill(DT_REL)

        With CMB_RELACIO
            .AutoCompleteMode = AutoCompleteMode.Suggest
            .AutoCompleteSource = AutoCompleteSource.ListItems
            .DisplayMember = "DESCRIPCIO_REL"
            .FormattingEnabled = True
            .ValueMember = "CODI_REL"
            .DataSource = DT_REL
            .Text = ""
        End With

    End Sub

    Private Sub B_Comptadors_Click(sender As Object, e As EventArgs) Handles B_Comptadors.Click
        Dim F_Vinc As New F_ComptadorsM

        ' The button is disabled while the new form is created and shown, and re-enabled once that
        ' form is attached to the parent.
        B_Comptadors.Enabled = False

        'Situar al panel 
        Dim Principal As Dependencies.I_Principal = CType(Me.MdiParent, Dependencies.I_Principal)
        With Principal

            Dim DPanel As WeifenLuo.WinFormsUI.Docking.DockPanel = Nothing

            ' DPanel stays Nothing unless the parent passes the Classe_F_Principal check, and only
            ' then is the new form shown in its dock panel.
            If .Classe_F_Principal(Me.MdiParent) Then
                DPanel = .DPanel
            End If

            F_Vinc.AZ_5333883349634344 = AZ_5333883349634344
            F_Vinc.MyCaller = Me
            F_Vinc.Show(DPanel)

            ' The MDI parent is assigned after Show, using the same parent as this form.
            F_Vinc.MdiParent = DirectCast(Principal, Global.System.Windows.Forms.Form)
            B_Comptadors.Enabled = True

        End With

    End Sub
    ''' <summary>
    ''' Lets code that holds only an I_ComptadorsSel reference test whether a given form is of this
    ''' type.
    ''' </summary>
    Public Function Classe_F_ComptadorsSel(ByVal Formulari As System.Windows.Forms.Form) As Boolean Implements Dependencies.I_ComptadorsSel.Classe_F_ComptadorsSel

        If TypeOf Formulari Is F_ComptadorsSel Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
