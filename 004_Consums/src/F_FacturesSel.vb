Imports OleDb
Imports MelviTor
Imports WeifenLuo.WinFormsUI.Docking

''' <summary>
''' The imported invoice files (FACTURACAP) that meet the criteria at the top, with the sheets
''' (FACTURACAP_FULLS) of the current file below, each with its number of lines. A double-click
''' on a file or on a sheet opens its invoice lines in F_ConsumsSel.
''' </summary>
Public Class F_FacturesSel
    Implements M_Interfaces.IForms
    Implements M_Interfaces.IForms_TT

    ''' <summary>
    ''' Only read by code outside this class; this file never sets or uses it.
    ''' </summary>
    Public MyCaller As Form = Nothing
    ''' <summary>
    ''' Passed unchanged to each F_ConsumsSel opened from here and checked in AplicarPermisos.
    ''' </summary>
    Public AZ_5333883349634344 As Long
    Private DA_FC As New OleDbDataAdapter
    Private DT_FC As New DataTable
    ''' <summary>
    ''' WithEvents lets BS_FC_CurrentChanged refilter the sheet grid whenever the current file
    ''' changes.
    ''' </summary>
    Private WithEvents BS_FC As New BindingSource
    Private DA_FF As New OleDbDataAdapter
    Private DT_FF As New DataTable
    Private BS_FF As New BindingSource
    Private Rutina As String
    Private _ControlToolTip As ToolTip

    ''' <summary>
    ''' LINIES counts each file's lines with a correlated subquery. Cercar appends the WHERE from
    ''' Criteris and an ORDER BY, so this text must end without either.
    ''' </summary>
    Private Const CONSULTA_FC As String = "SELECT ID_FC, NOM_ARXIU_FC, INICI_FC, FI_FC, " &
        "(SELECT COUNT(*) FROM FACTURALIN WHERE ID_FACTURA_FL = ID_FC) AS LINIES FROM FACTURACAP"
    ''' <summary>
    ''' Loads every sheet of every file with no criteria; BS_FF.Filter narrows them on the client.
    ''' It already ends in ORDER BY, so nothing may be appended. NOM_ARXIU_FC is carried along for
    ''' F_ConsumsSel, which puts it in its title.
    ''' </summary>
    Private Const CONSULTA_FF As String = "SELECT ID_FC_FF, ID_FF_FF, FULL_FF, INICI_FF, FI_FF, " &
        "(SELECT COUNT(*) FROM FACTURALIN WHERE ID_FACTURA_FL = ID_FC_FF AND ID_FULL_FL = ID_FF_FF) AS LINIES, NOM_ARXIU_FC " &
        "FROM FACTURACAP_FULLS INNER JOIN FACTURACAP ON ID_FC_FF = ID_FC ORDER BY ID_FC_FF, ID_FF_FF"

    Private Sub F_FacturesSel_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        M_Forms.Carregar_Missatges(Me)
    End Sub

    Private Sub F_FacturesSel_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Finalitzar()
    End Sub

    Private Sub F_FacturesSel_Load(sender As Object, e As EventArgs) Handles Me.Load
        Cursor.Current = Cursors.WaitCursor
        M_Forms.Carregar_Form(Me, TT)
        ControlToolTip = TT
        Cercar()
        Cursor.Current = Cursors.Default
    End Sub

    ' The criteria on the form as a WHERE ("" when none), their values given to CMD in the order of
    ' their ? marks.
    Private Function Criteris(ByVal CMD As OleDbCommand) As String
        Dim SQLSEL As String = ""
        ' A lone "%" counts as no filter. Otherwise the text is wrapped for a contains match, e.g.
        ' "gener" becomes "%gener%".
        If Len(TXT_NOM_ARXIU_FC.Text) > 0 And TXT_NOM_ARXIU_FC.Text <> "%" Then
            SQLSEL = " WHERE NOM_ARXIU_FC LIKE ?"
            CMD.Parameters.AddWithValue("@NOM_ARXIU_FC", "%" & TXT_NOM_ARXIU_FC.Text & "%")
        End If
        If DT_INICI_FC_ENTRE.Checked Then
            ' IIf starts the clause with WHERE for the first criterion and joins later ones with
            ' AND.
            SQLSEL = SQLSEL & IIf(SQLSEL = "", " WHERE ", " AND ") & "INICI_FC >= ?"
            CMD.Parameters.AddWithValue("@INICI_ENTRE", DT_INICI_FC_ENTRE.Value.Date)
        End If
        If DT_INICI_FC_Y.Checked Then
            SQLSEL = SQLSEL & IIf(SQLSEL = "", " WHERE ", " AND ") & "INICI_FC < ?"
            ' The bound is the next day with a strict "<", so the whole chosen day counts. For
            ' example, choosing 10 March sends INICI_FC < 11 March, which still keeps 10 March at
            ' 23:59.
            CMD.Parameters.AddWithValue("@INICI_Y", DT_INICI_FC_Y.Value.Date.AddDays(1))
        End If
        Return SQLSEL
    End Function

    ''' <summary>
    ''' Lists the files that meet the criteria, and all the sheets, shown for the current file.
    ''' </summary>
    Friend Sub Cercar()
        ' A fresh command on each search keeps the parameters Criteris added last time from piling
        ' up on this one.
        DA_FC.SelectCommand = M_Connexio.BD.CreateCommand
        DA_FC.SelectCommand.CommandText = CONSULTA_FC & Criteris(DA_FC.SelectCommand) & " ORDER BY ID_FC DESC"
        DA_FF.SelectCommand = M_Connexio.BD.CreateCommand
        DA_FF.SelectCommand.CommandText = CONSULTA_FF
        ' Fill only adds rows, so each table is cleared first; otherwise the previous search's
        ' rows would stay.
        DT_FF.Clear()
        DA_FF.Fill(DT_FF)
        DT_FC.Clear()
        DA_FC.Fill(DT_FC)
        ' The grids are bound only on the first search; later searches refill the same tables
        ' behind the same binding sources.
        If G_FC.DataSource Is Nothing Then
            BS_FC.DataSource = DT_FC
            G_FC.DataSource = BS_FC
            BS_FF.DataSource = DT_FF
            G_FF.DataSource = BS_FF
            Dim Titols_FC() As String = {"Arxiu", "Nom de l'arxiu", "Inici", "Fi", "Línies"}
            ' Titles go by column position, so they must follow the SELECT order in CONSULTA_FC.
            For i As Integer = 0 To Titols_FC.Length - 1
                G_FC.Columns(i).HeaderText = Titols_FC(i)
            Next
            G_FF.Columns("ID_FC_FF").Visible = False
            G_FF.Columns("NOM_ARXIU_FC").Visible = False
            ' Titles are positional and include the hidden columns, so index 0 labels the hidden
            ' ID_FC_FF.
            Dim Titols_FF() As String = {"Arxiu", "Full", "Nom del full", "Inici", "Fi", "Línies"}
            For i As Integer = 0 To Titols_FF.Length - 1
                G_FF.Columns(i).HeaderText = Titols_FF(i)
            Next
            G_FC.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        End If
        ' Called after every search so the sheet filter matches whichever file is current after
        ' the refill.
        Fulls()
    End Sub

    ' Only the sheets of the current file are shown.
    Private Sub Fulls()
        If BS_FC.Current Is Nothing Then
            ' When no file is current, the filter matches only a sheet with id -1, which leaves
            ' the sheet grid empty.
            BS_FF.Filter = "ID_FC_FF = -1"
        Else
            ' For example, a current file with ID_FC 42 gives the filter "ID_FC_FF = 42".
            BS_FF.Filter = "ID_FC_FF = " & CType(BS_FC.Current, DataRowView)("ID_FC").ToString
        End If
    End Sub

    Private Sub BS_FC_CurrentChanged(sender As Object, e As EventArgs) Handles BS_FC.CurrentChanged
        ' Finalitzar sets BS_FF to Nothing; the guard keeps a later CurrentChanged from touching
        ' it.
        If BS_FF IsNot Nothing Then Fulls()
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

    Private Sub G_FC_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles G_FC.CellDoubleClick
        ' Passes the current file's DataRowView, or Nothing when the list is empty.
        Obrir_Linies(BS_FC.Current)
    End Sub

    Private Sub G_FF_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles G_FF.CellDoubleClick
        Obrir_Linies(BS_FF.Current)
    End Sub

    ''' <summary>
    ''' Opens F_ConsumsSel docked on the lines of the file or sheet held by Registre.
    ''' </summary>
    Private Sub Obrir_Linies(ByVal Registre As Object)
        Try
            Rutina = Me.Text
            ' An empty grid gives Nothing, and then nothing opens.
            If Registre Is Nothing Then Exit Sub
            Dim DockP As DockPanel = Nothing
            ' If MdiParent does not implement I_Principal, this conversion throws and the Catch
            ' below reports it.
            Dim FP As Dependencies.I_Principal = MdiParent
            If FP.Classe_F_Principal(Me.MdiParent) Then DockP = FP.DPanel
            Dim F_C As New F_ConsumsSel
            F_C.AZ_5333883349634344 = AZ_5333883349634344
            ' F_ConsumsSel reads NOM_ARXIU_FC from this row, and FULL_FF only when the row has
            ' that column, so a file row and a sheet row give different titles.
            F_C.Tag = Registre
            F_C.VINC = "F_FACTURESSEL"
            F_C.MyCaller = Me
            F_C.Show(DockP)
            F_C.MdiParent = MdiParent
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub G_FC_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles G_FC.PreviewKeyDown
        M_Forms.TeclatGrid(Me, e)
    End Sub

    Public Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos
        Dim Permis As String = M_Permisos.DictPermisos("P_FACTURES")
        ' The list changes nothing: without the licence it stays readable, and the lines open read-only.
        If AZ_5333883349634344 <> 19620328 And Permis = "W" Then Permis = "R"
        B_Cercar.Enabled = (Permis <> "X")
        G_FC.Enabled = (Permis <> "X")
        G_FF.Enabled = (Permis <> "X")
    End Sub

    Public Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
        If BS_FF IsNot Nothing Then BS_FF.Dispose() : BS_FF = Nothing
        If BS_FC IsNot Nothing Then BS_FC.Dispose() : BS_FC = Nothing
        If DA_FC IsNot Nothing Then DA_FC.Dispose() : DA_FC = Nothing
        If DT_FC IsNot Nothing Then DT_FC.Dispose() : DT_FC = Nothing
        If DA_FF IsNot Nothing Then DA_FF.Dispose() : DA_FF = Nothing
        If DT_FF IsNot Nothing Then DT_FF.Dispose() : DT_FF = Nothing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Nothing here is edited, so there is nothing to save.
    ''' </summary>
    Public Sub Guardar(ByVal Registre As DataRow) Implements M_Interfaces.IForms.Guardar

    End Sub

    Public Sub Refrescar() Implements M_Interfaces.IForms.Refrescar
        ' Searches again with the criteria now on the form, which may differ from those of the
        ' last search.
        Cercar()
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
