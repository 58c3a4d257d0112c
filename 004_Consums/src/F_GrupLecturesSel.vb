Imports OleDb
Imports MelviTor

''' <summary>
''' The imported reading files of the company meters (LECTURACUPSCAP) with the sheets of the chosen
''' one (LECTURACUPSCAP_FULLS). A double-click opens the file's lines in F_LecturesConsumsSel;
''' B_Esborrar deletes the whole file through M_BD.Esborrar_Grup_Lectures.
''' </summary>
Public Class F_GrupLecturesSel
    Implements M_Interfaces.IForms
    Implements M_Interfaces.IForms_TT

    ''' <summary>
    ''' Set by the form that opens this one; double-clicking a file passes this form on as MyCaller
    ''' of the consumption screen.
    ''' </summary>
    Public MyCaller As Form = Nothing
    ''' <summary>
    ''' Compared with 19620328 in AplicarPermisos, and copied to the consumption screen when a file
    ''' is opened.
    ''' </summary>
    Public AZ_5333883349634344 As Long
    ''' <summary>
    ''' DA fills DT with the file list shown in G1; DA_F fills DT_F with the sheets of BS's current
    ''' file, shown in G2.
    ''' </summary>
    Private DA, DA_F As New OleDbDataAdapter
    Private DT, DT_F As New DataTable
    ''' <summary>
    ''' WithEvents lets BS_CurrentChanged follow the row chosen in G1.
    ''' </summary>
    Private WithEvents BS As New BindingSource
    Private BS_F As New BindingSource
    ''' <summary>
    ''' Holds the form's caption, used as the title of its message boxes.
    ''' </summary>
    Private Rutina As String
    Private _ControlToolTip As ToolTip

    Private Sub F_GrupLecturesSel_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        M_Forms.Carregar_Missatges(Me)
    End Sub

    Private Sub F_GrupLecturesSel_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Finalitzar()
    End Sub

    Private Sub F_GrupLecturesSel_Load(sender As Object, e As EventArgs) Handles Me.Load
        Cursor.Current = Cursors.WaitCursor
        M_Forms.Carregar_Form(Me, TT)
        Form_Bindings()
        ControlToolTip = TT
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub Form_Bindings()
        ' The sheet adapter is set up before the file list is bound, because BS_CurrentChanged
        ' reads DA_F's command and its first parameter as soon as BS has a current row.
        DA_F.SelectCommand = M_Connexio.BD.CreateCommand
        DA_F.SelectCommand.CommandText = "SELECT FULL_LF, INICI_LF, FI_LF FROM LECTURACUPSCAP_FULLS WHERE ID_LCC_LF = ? ORDER BY ID_LF_LF"
        ' The 0 only gives the first fill a value; BS_CurrentChanged replaces it with the chosen
        ' file's ID_LCC.
        DA_F.SelectCommand.Parameters.AddWithValue("ID_LCC_LF", 0)
        DA_F.Fill(DT_F)
        BS_F.DataSource = DT_F
        G2.DataSource = BS_F
        ' Column indexes follow the SELECT order: FULL_LF, INICI_LF, FI_LF.
        G2.Columns(0).HeaderText = "Full"
        G2.Columns(1).HeaderText = "Inici"
        G2.Columns(2).HeaderText = "Fi"

        DA.SelectCommand = M_Connexio.BD.CreateCommand
        ' Highest ID_LCC first, and ID_LCC is column 0, headed "Núm.".
        DA.SelectCommand.CommandText = "SELECT ID_LCC, NOM_ARXIU_LCC, INICI_LCC, FI_LCC FROM LECTURACUPSCAP ORDER BY ID_LCC DESC"
        DA.Fill(DT)
        BS.DataSource = DT
        G1.DataSource = BS
        G1.Columns(0).HeaderText = "Núm."
        G1.Columns(1).HeaderText = "Arxiu"
        G1.Columns(2).HeaderText = "Inici"
        G1.Columns(3).HeaderText = "Fi"
    End Sub

    ' The sheets follow the file chosen above.
    Private Sub BS_CurrentChanged(sender As Object, e As EventArgs) Handles BS.CurrentChanged
        ' With no current file, for example after Refrescar leaves DT empty, -1 is used as the ID.
        DA_F.SelectCommand.Parameters(0).Value = If(BS.Current Is Nothing, -1, BS.Current("ID_LCC"))
        ' Fill adds rows to what the table already holds, so the previous file's sheets are
        ' removed first.
        DT_F.Clear()
        DA_F.Fill(DT_F)
    End Sub

    ' The file's lines, in the consumption screen with the file name as its criterion.
    Private Sub G1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles G1.CellDoubleClick
        ' A row index below 0 is a header double-click and opens nothing.
        If e.RowIndex < 0 OrElse BS.Current Is Nothing Then Exit Sub
        Try
            Rutina = Me.Text
            Dim F As New F_LecturesConsumsSel
            F.AZ_5333883349634344 = AZ_5333883349634344
            F.MyCaller = Me
            ' Cercar wraps this name in % signs, so it is matched as a part of NOM_ARXIU_LCC.
            F.TXT_NOM_ARXIU_LCC.Text = BS.Current("NOM_ARXIU_LCC").ToString
            F.Show(Me.DockPanel)
            F.MdiParent = Me.MdiParent
            ' Called after Show, once Load has run Form_Bindings and emptied the group box, so the
            ' only criterion is the file name.
            F.Cercar()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub B_Esborrar_Click(sender As Object, e As EventArgs) Handles B_Esborrar.Click
        If BS.Current Is Nothing Then Exit Sub
        Rutina = Me.Text
        Dim Arxiu As String = BS.Current("NOM_ARXIU_LCC").ToString
        ' Any answer other than Yes leaves the file in place.
        If MessageBox.Show(M_Forms.MSG(1) & " " & Arxiu & " ?", Rutina, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        If M_BD.Esborrar_Grup_Lectures(CInt(BS.Current("ID_LCC"))) Then
            ' Reloading DT moves BS's current row, and its CurrentChanged handler then refills the
            ' sheets.
            Refrescar()
        Else
            MessageBox.Show(M_Forms.MSG(2), Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub B_Refrescar_Click(sender As Object, e As EventArgs) Handles B_Refrescar.Click
        Refrescar()
    End Sub

    Private Sub B_Sortir_Click(sender As Object, e As EventArgs) Handles B_Sortir.Click
        Me.Close()
    End Sub

    Public Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos
        Dim Permis As String = M_Permisos.DictPermisos("P_LECTURES")
        ' Example: P_LECTURES = "W" with AZ_5333883349634344 at any value other than 19620328
        ' gives "R", which disables B_Esborrar but keeps G1 usable; "X" disables both.
        If AZ_5333883349634344 <> 19620328 And Permis = "W" Then Permis = "R"
        B_Esborrar.Enabled = (Permis = "W")
        G1.Enabled = (Permis <> "X")
    End Sub

    Public Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
        ' Runs from FormClosing and releases the binding sources, adapters and tables this form
        ' created.
        BS.Dispose()
        BS_F.Dispose()
        DA.Dispose()
        DA_F.Dispose()
        DT.Dispose()
        DT_F.Dispose()
        Me.Dispose()
    End Sub

    Public Sub Guardar(ByVal Registre As DataRow) Implements M_Interfaces.IForms.Guardar

    End Sub

    Public Sub Refrescar() Implements M_Interfaces.IForms.Refrescar
        ' The same SELECT runs again; a deleted file drops out of the list.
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
