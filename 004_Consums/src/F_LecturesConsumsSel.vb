Imports OleDb
Imports MelviTor

''' <summary>
''' Consumptions of the company meters: the LECTURACUPSLIN lines that meet the criteria at the top
''' are listed below on B_Cercar. The criteria work as those of the own meters
''' (ConsumsSubs.M_GrupLectures): an empty box or "%" sets no filter, names match a part, the CUPS
''' the whole code, and the three-state check picks validated, pending or both.
''' </summary>
Public Class F_LecturesConsumsSel
    Implements M_Interfaces.IForms
    Implements M_Interfaces.IForms_TT

    Public MyCaller As Form = Nothing
    ''' <summary>
    ''' Copied from F_GrupLecturesSel when that form opens this one; compared with 19620328 in
    ''' AplicarPermisos.
    ''' </summary>
    Public AZ_5333883349634344 As Long
    ''' <summary>
    ''' DA's SelectCommand is Nothing until the first Cercar, and each Cercar replaces it.
    ''' </summary>
    Private DA As New OleDbDataAdapter
    Private DT As New DataTable
    Private BS As New BindingSource
    ''' <summary>
    ''' DA_GR loads the groups offered in CMB_GRUP_PO.
    ''' </summary>
    Private DA_GR As New OleDbDataAdapter
    Private DT_GR As New DataTable
    Private Rutina As String
    Private _ControlToolTip As ToolTip

    ''' <summary>
    ''' The sheet join needs both the file ID and the sheet ID. The LEFT JOIN keeps lines whose CUPS
    ''' has no policy, with NOM_PO empty. Cercar hides columns 0–2 by position and titles the rest
    ''' in this order, so the titles must change with the select list.
    ''' </summary>
    Private Const CONSULTA As String = "SELECT ID_LECTURACUPS_LL, ID_FULL_LL, LINIA_LL, NOM_ARXIU_LCC, FULL_LF, C_CUPS_LL, NOM_PO, DATA_LECTURA_LL, " &
        "LECT_ACTIVA_P1_LL, LECT_ACTIVA_P2_LL, LECT_ACTIVA_P3_LL, CONSUM_ACTIVA_P1_LL, CONSUM_ACTIVA_P2_LL, CONSUM_ACTIVA_P3_LL, VALIDAT_LL " &
        "FROM ((LECTURACUPSLIN INNER JOIN LECTURACUPSCAP ON ID_LECTURACUPS_LL = ID_LCC) " &
        "INNER JOIN LECTURACUPSCAP_FULLS ON (ID_LECTURACUPS_LL = ID_LCC_LF AND ID_FULL_LL = ID_LF_LF)) " &
        "LEFT JOIN POLISSES ON C_CUPS_LL = C_CUPS_PO"

    Private Sub F_LecturesConsumsSel_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        M_Forms.Carregar_Missatges(Me)
    End Sub

    Private Sub F_LecturesConsumsSel_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Finalitzar()
    End Sub

    Private Sub F_LecturesConsumsSel_Load(sender As Object, e As EventArgs) Handles Me.Load
        Cursor.Current = Cursors.WaitCursor
        M_Forms.Carregar_Form(Me, TT)
        Form_Bindings()
        ControlToolTip = TT
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub Form_Bindings()
        DA_GR.SelectCommand = M_Connexio.BD.CreateCommand
        ' The combo shows DESCRIPCIO_GR, and CODI_GR is the SelectedValue that Criteris compares
        ' with GRUP_PO.
        DA_GR.SelectCommand.CommandText = M_BD.CGrups_Null_CMB
        DA_GR.Fill(DT_GR)
        With CMB_GRUP_PO
            .AutoCompleteMode = AutoCompleteMode.Suggest
            .AutoCompleteSource = AutoCompleteSource.ListItems
            .DisplayMember = "DESCRIPCIO_GR"
            .ValueMember = "CODI_GR"
            .DataSource = DT_GR
            ' Binding the data source selects the first group; clearing the text here makes the
            ' box start with no group filter.
            .Text = ""
        End With
    End Sub

    ' The criteria on the form as a WHERE ("" when none), their values given to CMD in the order of
    ' their ? marks.
    Private Function Criteris(ByVal CMD As OleDbCommand) As String
        Dim Condicions As New List(Of String)
        ' Example: an Arxiu of "ENE" and a CUPS of "ES1" add "NOM_ARXIU_LCC LIKE ?" with "%ENE%"
        ' and then "C_CUPS_LL = ?" with "ES1". Moving these calls would put the values under the
        ' wrong ? marks.
        Afegir(Condicions, CMD, TXT_NOM_ARXIU_LCC.Text, "NOM_ARXIU_LCC LIKE ?", True)
        Afegir(Condicions, CMD, TXT_FULL_LF.Text, "FULL_LF LIKE ?", True)
        Afegir(Condicions, CMD, TXT_C_CUPS_LL.Text, "C_CUPS_LL = ?", False)
        Afegir(Condicions, CMD, TXT_NOM_PO.Text, "NOM_PO LIKE ?", True)
        If Len(CMB_GRUP_PO.Text) > 0 Then
            Condicions.Add("GRUP_PO = ?")
            CMD.Parameters.AddWithValue("GRUP_PO", CMB_GRUP_PO.SelectedValue.ToString)
        End If
        ' .Date drops the picker's time; each bound is applied only while its check box is ticked.
        If DT_DATA_LECTURA_ENTRE.Checked Then
            Condicions.Add("DATA_LECTURA_LL >= ?")
            CMD.Parameters.AddWithValue("DATA_LECTURA_LL", DT_DATA_LECTURA_ENTRE.Value.Date)
        End If
        If DT_DATA_LECTURA_Y.Checked Then
            Condicions.Add("DATA_LECTURA_LL <= ?")
            CMD.Parameters.AddWithValue("DATA_LECTURA_LL", DT_DATA_LECTURA_Y.Value.Date)
        End If
        ' An indeterminate check adds no condition, so both 'S' and 'P' lines are listed.
        Select Case CHK_VALIDAT_LL.CheckState
            Case CheckState.Checked
                Condicions.Add("VALIDAT_LL = 'S'")
            Case CheckState.Unchecked
                Condicions.Add("VALIDAT_LL = 'P'")
        End Select
        If Condicions.Count = 0 Then Return ""
        ' Example: only the Validat box checked gives " WHERE VALIDAT_LL = 'S'".
        Return " WHERE " & String.Join(" AND ", Condicions)
    End Function

    Private Sub Afegir(ByVal Condicions As List(Of String), ByVal CMD As OleDbCommand, ByVal Text As String, ByVal Condicio As String, ByVal Tros As Boolean)
        ' An empty box or a lone "%" adds neither a condition nor a parameter, so conditions and
        ' values stay paired.
        If Len(Text) = 0 Or Text = "%" Then Exit Sub
        Condicions.Add(Condicio)
        ' The parameter name plays no part: each value fills the ? at its position in the text.
        CMD.Parameters.AddWithValue("?", If(Tros, "%" & Text & "%", Text))
    End Sub

    ''' <summary>
    ''' Lists the lines that meet the criteria now on the form.
    ''' </summary>
    Friend Sub Cercar()
        ' A new command on every search means the previous search's parameters do not add up on
        ' it.
        DA.SelectCommand = M_Connexio.BD.CreateCommand
        ' Criteris adds its parameters to this same command while it returns the matching WHERE
        ' text.
        DA.SelectCommand.CommandText = CONSULTA & Criteris(DA.SelectCommand) & " ORDER BY DATA_LECTURA_LL DESC, C_CUPS_LL"
        ' Fill adds rows to what the table already holds, so the previous results are cleared
        ' first.
        DT.Clear()
        DA.Fill(DT)
        ' The grid is bound and titled only on the first search; later searches refill DT, which
        ' BS already shows.
        If G1.DataSource Is Nothing Then
            BS.DataSource = DT
            G1.DataSource = BS
            For i As Integer = 0 To 2
                G1.Columns(i).Visible = False
            Next
            ' The 12 titles go to columns 3–14: NOM_ARXIU_LCC through VALIDAT_LL.
            Dim Titols() As String = {"Arxiu", "Full", "CUPS", "Pòlissa", "Data lectura", "Activa P1", "Activa P2", "Activa P3", "Consum P1", "Consum P2", "Consum P3", "Validat"}
            For i As Integer = 0 To Titols.Length - 1
                G1.Columns(i + 3).HeaderText = Titols(i)
            Next
        End If
    End Sub

    Private Sub B_Cercar_Click(sender As Object, e As EventArgs) Handles B_Cercar.Click
        Try
            Rutina = Me.Text
            M_Comuns.Hourglass(Me, True)
            Cercar()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            M_Comuns.Hourglass(Me, False)
        End Try
    End Sub

    Private Sub B_Sortir_Click(sender As Object, e As EventArgs) Handles B_Sortir.Click
        Me.Close()
    End Sub

    Public Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos
        Dim Permis As String = M_Permisos.DictPermisos("P_LECTURES")
        ' The list changes nothing: without the licence it stays readable.
        If AZ_5333883349634344 <> 19620328 And Permis = "W" Then Permis = "R"
        ' Only "X" is tested here; it disables both the search and the list.
        B_Cercar.Enabled = (Permis <> "X")
        G1.Enabled = (Permis <> "X")
    End Sub

    ''' <summary>
    ''' Runs from FormClosing and releases the adapters, tables and binding source this form
    ''' created.
    ''' </summary>
    Public Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
        BS.Dispose()
        DA.Dispose()
        DT.Dispose()
        DA_GR.Dispose()
        DT_GR.Dispose()
        Me.Dispose()
    End Sub

    Public Sub Guardar(ByVal Registre As DataRow) Implements M_Interfaces.IForms.Guardar

    End Sub

    Public Sub Refrescar() Implements M_Interfaces.IForms.Refrescar
        ' Before the first Cercar there is no command to run. After it, Refrescar repeats the last
        ' search with the values captured then, not with the criteria now on the form.
        If DA.SelectCommand Is Nothing Then Exit Sub
        DT.Clear()
        DA.Fill(DT)
    End Sub

    Public Property ControlToolTip As ToolTip Implements M_Interfaces.IForms_TT.ControlToolTip
        Get
            Return _ControlToolTip
        End Get
        Set(value As ToolTip)
            _ControlToolTip = value
        End Set
    End Property
End Class
