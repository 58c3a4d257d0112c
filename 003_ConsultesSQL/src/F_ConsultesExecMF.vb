Imports MelviTor
Imports MelviTor.M_Comuns
Imports MelviTor.M_Forms
Imports MelviTor.M_Connexio
Imports MelviTor.M_Interfaces
Imports OleDb

''' <summary>
''' Runs a stored query (CONSULTES_SQL): opens its connection, asks its criteria in F_Cri_Dinamic
''' when it has a criteria form, puts them in place of the markers of its text and shows the rows.
''' </summary>
Public Class F_ConsultesExecMF : Implements IForms, IForms_TT

#Region "Declaracions"

    Public MyCaller As Form = Nothing
    Public AZ_5333883349634344 As Long

    ' Filled by F_Cri_Dinamic before it calls Refrescar.
    Public SQL_CRITERIS As String = ""
    Public SQL_CRITERIS_X As String = ""
    Public SQL_CRITERIS_V As String = ""
    Public SQL_HAVING As String = ""
    Public SQL_INSTR_HAVING As String = ""

    Private DA_SQL As New OleDbDataAdapter
    Private DT_SQL As New DataTable
    Private DT As DataTable
    Private Rutina As String

#End Region

#Region "Load_Form"

    Private Sub F_ConsultesExecMF_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Carregar_Missatges(Me)
    End Sub

    Private Sub F_ConsultesExecMF_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Finalitzar()
        Catch ex As Exception
            e.Cancel = True
        End Try
    End Sub

    Private Sub F_ConsultesExecMF_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Rutina = Me.Text
        Cursor = Cursors.WaitCursor
        Try
            If BD.State = ConnectionState.Closed Then Conectar()
            CMB_Init()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Carregar_Form(Me, TT)
        ControlToolTip = TT
        Cursor = Cursors.Default
    End Sub

    Private Sub CMB_Init()
        DA_SQL.SelectCommand = BD.CreateCommand
        DA_SQL.SelectCommand.CommandText = "SELECT * FROM CONSULTES_SQL ORDER BY DESC_SQL"
        DA_SQL.Fill(DT_SQL)

        CMB_CONSULTA.DisplayMember = "DESC_SQL"
        CMB_CONSULTA.ValueMember = "CODI_SQL"
        CMB_CONSULTA.DataSource = DT_SQL
    End Sub

#End Region

#Region "Botons"

    Private Sub B_Sortir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Sortir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the query's connection and, when it has a criteria form, hands over to F_Cri_Dinamic,
    ''' which calls Refrescar on OK; otherwise runs it at once.
    ''' </summary>
    Private Sub B_Executar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Executar.Click
        Dim Registre As DataRow
        Dim Forma As F_Cri_Dinamic

        Try
            If CMB_CONSULTA.SelectedIndex < 0 Then Exit Sub
            Registre = CType(CMB_CONSULTA.SelectedItem, DataRowView).Row

            SQL_CRITERIS = ""
            SQL_CRITERIS_X = ""
            SQL_CRITERIS_V = ""
            SQL_HAVING = ""
            SQL_INSTR_HAVING = ""

            SQL_Consulta = NN(Registre("TEXT_SQL"), "")
            Sufixes_X = NN(Registre("SUFIXES_X_SQL"), "")
            Sufixes_V = NN(Registre("SUFIXES_V_SQL"), "")
            Sufixes_Having = NN(Registre("SUFIXES_HAVING_SQL"), "")
            Sufixes_Instr_Having = NN(Registre("SUFIXES_INSTR_HAVING_SQL"), "")

            ExecutarConnexio(NN(Registre("CONNEXIO_SQL"), ""))

            If Len(NN(Registre("CRITERIS_SQL"), "")) > 0 Then
                Forma = New F_Cri_Dinamic
                Forma.MyCaller = Me
                Forma.ExecutionForm = Me
                Forma.Form_Criteris = Registre("CRITERIS_SQL")
                Forma.Nom_Consulta_Agrup = NN(Registre("DESC_SQL"), "")
                Forma.AZ_5333883349634344 = AZ_5333883349634344
                Me.Enabled = False
                Mostrar(Forma)
            Else
                Refrescar()
            End If
        Catch ex As Exception
            ' A connection that failed to open is opened anew on the next run.
            Connexio_Actual = ""
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub B_SQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_SQL.Click
        Dim Forma As New F_SQL
        Forma.MyCaller = Me
        Forma.AZ_5333883349634344 = AZ_5333883349634344
        Me.Enabled = False
        Mostrar(Forma)
    End Sub

    Private Sub Mostrar(ByVal Forma As WeifenLuo.WinFormsUI.Docking.DockContent)
        ' Show(DockPanel) makes it a child of the panel's form itself; setting MdiParent again throws
        ' under Mono.
        If Me.DockPanel IsNot Nothing Then
            Forma.Show(Me.DockPanel)
        Else
            Forma.Show()
        End If
    End Sub

#End Region

#Region "Interface"

    Public Sub AplicarPermisos() Implements IForms.AplicarPermisos
        Dim Permis As String = M_Permisos.DictPermisos("P_CONSULTES")
        ' Running a query only reads, so it stays allowed read-only.
        If AZ_5333883349634344 <> 19620328 Then
            Permis = "R"
        End If
        Select Case Permis
            Case "X"
                B_Executar.Enabled = False
                B_SQL.Enabled = False
            Case "R", "W"
                B_Executar.Enabled = True
                B_SQL.Enabled = True
        End Select
    End Sub

    Public Property ControlToolTip As ToolTip Implements IForms_TT.ControlToolTip

    Public Sub Finalitzar() Implements IForms.Finalitzar
        If DT IsNot Nothing Then
            DT.Dispose()
            DT = Nothing
        End If
        If DT_SQL IsNot Nothing Then
            DT_SQL.Dispose()
            DT_SQL = Nothing
        End If
        If DA_SQL IsNot Nothing Then
            DA_SQL.Dispose()
            DA_SQL = Nothing
        End If
        Me.Dispose()
    End Sub

    Public Sub Guardar(ByVal Registre As DataRow) Implements IForms.Guardar
    End Sub

    ''' <summary>
    ''' Puts the criteria in place of [CRITERIS], [CRITERIS_X], [CRITERIS_V], [HAVING] and
    ''' [INSTR_HAVING], keeps the result in SQL_Consulta (shown by F_SQL) and runs it on CON, or on
    ''' CON_O for an ODBC connection.
    ''' </summary>
    Public Sub Refrescar() Implements IForms.Refrescar
        Dim DA As OleDbDataAdapter
        Dim DA_O As Odbc.OdbcDataAdapter

        Try
            Cursor = Cursors.WaitCursor
            SQL_Consulta = Replace(SQL_Consulta, "[CRITERIS]", SQL_CRITERIS)
            SQL_Consulta = Replace(SQL_Consulta, "[CRITERIS_X]", SQL_CRITERIS_X)
            SQL_Consulta = Replace(SQL_Consulta, "[CRITERIS_V]", SQL_CRITERIS_V)
            SQL_Consulta = Replace(SQL_Consulta, "[HAVING]", SQL_HAVING)
            SQL_Consulta = Replace(SQL_Consulta, "[INSTR_HAVING]", SQL_INSTR_HAVING)

            G1.DataSource = Nothing
            If DT IsNot Nothing Then DT.Dispose()
            DT = New DataTable

            If CON IsNot Nothing Then
                DA = New OleDbDataAdapter
                DA.SelectCommand = CON.CreateCommand
                DA.SelectCommand.CommandText = SQL_Consulta
                DA.Fill(DT)
                DA.Dispose()
            Else
                DA_O = New Odbc.OdbcDataAdapter(SQL_Consulta, CON_O)
                DA_O.Fill(DT)
                DA_O.Dispose()
            End If

            G1.DataSource = DT
            G1.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

End Class
