Imports MelviTor
Imports MelviTor.M_Comuns
Imports MelviTor.M_Forms
Imports MelviTor.M_Connexio
Imports MelviTor.M_Interfaces
Imports OleDb

''' <summary>
''' Runs a stored query (CONSULTES_SQL): opens its connection, asks its criteria in F_Cri_Dinamic
''' when it has a criteria form, puts them in place of the markers of its text and shows the rows.
''' A grouping (AGRUPACAP) runs the same way: its criteria asked once, then each of its queries.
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
    Private DT_AGRUP As New DataTable
    ' The queries of the grouping being run, in order; Nothing when one query runs.
    Private Consultes_Agrup As DataTable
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

        DA_SQL.SelectCommand.CommandText = "SELECT * FROM AGRUPACAP ORDER BY DESC_ACAP"
        DA_SQL.Fill(DT_AGRUP)
        CMB_AGRUPACIO.DisplayMember = "DESC_ACAP"
        CMB_AGRUPACIO.ValueMember = "CODI_ACAP"
        CMB_AGRUPACIO.DataSource = DT_AGRUP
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

        Try
            If CMB_CONSULTA.SelectedIndex < 0 Then Exit Sub
            Registre = CType(CMB_CONSULTA.SelectedItem, DataRowView).Row
            Consultes_Agrup = Nothing

            SQL_Consulta = NN(Registre("TEXT_SQL"), "")
            Sufixes_X = NN(Registre("SUFIXES_X_SQL"), "")
            Sufixes_V = NN(Registre("SUFIXES_V_SQL"), "")
            Sufixes_Having = NN(Registre("SUFIXES_HAVING_SQL"), "")
            Sufixes_Instr_Having = NN(Registre("SUFIXES_INSTR_HAVING_SQL"), "")

            ExecutarConnexio(NN(Registre("CONNEXIO_SQL"), ""))
            Demanar_Criteris(NN(Registre("CRITERIS_SQL"), ""), NN(Registre("DESC_SQL"), ""))
        Catch ex As Exception
            ' A connection that failed to open is opened anew on the next run.
            Connexio_Actual = ""
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the chosen grouping: its queries in line order, with the suffix lists of them all and
    ''' the criteria of the grouping's form. The first query decides whether the criteria begin
    ''' with WHERE or AND, and its connection gives the lists of COMBO lines.
    ''' </summary>
    Private Sub B_ExecutarAgrup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ExecutarAgrup.Click
        Dim Registre As DataRow
        Dim DA As OleDbDataAdapter

        Try
            If CMB_AGRUPACIO.SelectedIndex < 0 Then Exit Sub
            Registre = CType(CMB_AGRUPACIO.SelectedItem, DataRowView).Row

            Consultes_Agrup = New DataTable
            DA = New OleDbDataAdapter
            DA.SelectCommand = BD.CreateCommand
            DA.SelectCommand.CommandText = "SELECT CONSULTES_SQL.* FROM AGRUPALIN INNER JOIN CONSULTES_SQL ON AGRUPALIN.CODI_SQL_ALIN = CONSULTES_SQL.CODI_SQL WHERE AGRUPALIN.CODI_ALIN = ? ORDER BY AGRUPALIN.LIN_ALIN"
            DA.SelectCommand.Parameters.AddWithValue("@CODI_ALIN", Registre("CODI_ACAP"))
            DA.Fill(Consultes_Agrup)
            DA.Dispose()
            If Consultes_Agrup.Rows.Count = 0 Then Exit Sub

            SQL_Consulta = NN(Consultes_Agrup.Rows(0)("TEXT_SQL"), "")
            Sufixes_X = Sufixes(Consultes_Agrup, "SUFIXES_X_SQL")
            Sufixes_V = Sufixes(Consultes_Agrup, "SUFIXES_V_SQL")
            Sufixes_Having = Sufixes(Consultes_Agrup, "SUFIXES_HAVING_SQL")
            Sufixes_Instr_Having = Sufixes(Consultes_Agrup, "SUFIXES_INSTR_HAVING_SQL")

            ExecutarConnexio(NN(Consultes_Agrup.Rows(0)("CONNEXIO_SQL"), ""))
            Demanar_Criteris(NN(Registre("CRITERIS_ACAP"), ""), NN(Registre("DESC_ACAP"), ""))
        Catch ex As Exception
            Connexio_Actual = ""
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' The non-empty lists of Camp of the queries, joined with commas.
    Private Shared Function Sufixes(ByVal Consultes As DataTable, ByVal Camp As String) As String
        Return String.Join(",", Consultes.Rows.Cast(Of DataRow).Select(Function(R) CStr(NN(R(Camp), ""))).Where(Function(S) Len(Trim(S)) > 0))
    End Function

    ''' <summary>
    ''' With a criteria form, hands over to F_Cri_Dinamic, which calls Refrescar on OK; otherwise
    ''' runs at once.
    ''' </summary>
    Private Sub Demanar_Criteris(ByVal Criteris As String, ByVal Nom As String)
        Dim Forma As F_Cri_Dinamic

        SQL_CRITERIS = ""
        SQL_CRITERIS_X = ""
        SQL_CRITERIS_V = ""
        SQL_HAVING = ""
        SQL_INSTR_HAVING = ""

        If Len(Criteris) > 0 Then
            Forma = New F_Cri_Dinamic
            Forma.MyCaller = Me
            Forma.ExecutionForm = Me
            Forma.Form_Criteris = Criteris
            Forma.Nom_Consulta_Agrup = Nom
            Forma.AZ_5333883349634344 = AZ_5333883349634344
            Me.Enabled = False
            Mostrar(Forma)
        Else
            Refrescar()
        End If
    End Sub

    Private Sub B_SQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_SQL.Click
        Dim Forma As New F_SQL
        Forma.MyCaller = Me
        Forma.AZ_5333883349634344 = AZ_5333883349634344
        Me.Enabled = False
        Mostrar(Forma)
    End Sub

    Private Sub Mostrar(ByVal Forma As WeifenLuo.WinFormsUI.Docking.DockContent)
        ' Floating over the main window: a document disposed as it closes, its caller disabled, fails
        ' under Mono.
        If Me.DockPanel IsNot Nothing Then
            Forma.Show(Me.DockPanel, New Rectangle(Me.PointToScreen(Point.Empty), Forma.Size))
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
                B_ExecutarAgrup.Enabled = False
                B_SQL.Enabled = False
            Case "R", "W"
                B_Executar.Enabled = True
                B_ExecutarAgrup.Enabled = True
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
        If DT_AGRUP IsNot Nothing Then
            DT_AGRUP.Dispose()
            DT_AGRUP = Nothing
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
        Dim Textos As String = ""

        Try
            Cursor = Cursors.WaitCursor
            G1.DataSource = Nothing
            If DT IsNot Nothing Then DT.Dispose()
            DT = New DataTable

            If Consultes_Agrup Is Nothing Then
                SQL_Consulta = Marcadors(SQL_Consulta)
                ' A criteria form tried from F_CriterisMF comes with no text: nothing to run.
                If Len(Trim(SQL_Consulta)) > 0 Then Omplir(SQL_Consulta)
            Else
                ' Each query of the grouping on its own connection, its rows added to the grid.
                For Each Registre As DataRow In Consultes_Agrup.Rows
                    ExecutarConnexio(NN(Registre("CONNEXIO_SQL"), ""))
                    SQL_Consulta = Marcadors(NN(Registre("TEXT_SQL"), ""))
                    Omplir(SQL_Consulta)
                    Textos = Textos & SQL_Consulta & vbCrLf & vbCrLf
                Next
                SQL_Consulta = Textos
            End If

            G1.DataSource = DT
            G1.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Function Marcadors(ByVal SQL As String) As String
        SQL = Replace(SQL, "[CRITERIS]", SQL_CRITERIS)
        SQL = Replace(SQL, "[CRITERIS_X]", SQL_CRITERIS_X)
        SQL = Replace(SQL, "[CRITERIS_V]", SQL_CRITERIS_V)
        SQL = Replace(SQL, "[HAVING]", SQL_HAVING)
        SQL = Replace(SQL, "[INSTR_HAVING]", SQL_INSTR_HAVING)
        Return SQL
    End Function

    ' Runs SQL on CON, or on CON_O for an ODBC connection, adding its rows to DT.
    Private Sub Omplir(ByVal SQL As String)
        Dim DA As OleDbDataAdapter
        Dim DA_O As Odbc.OdbcDataAdapter

        If CON IsNot Nothing Then
            DA = New OleDbDataAdapter
            DA.SelectCommand = CON.CreateCommand
            DA.SelectCommand.CommandText = SQL
            DA.Fill(DT)
            DA.Dispose()
        Else
            DA_O = New Odbc.OdbcDataAdapter(SQL, CON_O)
            DA_O.Fill(DT)
            DA_O.Dispose()
        End If
    End Sub

#End Region

End Class
