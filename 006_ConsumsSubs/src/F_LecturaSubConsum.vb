Imports OleDb
Imports MelviTor

''' <summary>
''' One reading line of an own meter (LECTURACOMPTAELLIN), opened from F_LecturesSubConsumsSel with
''' the line in Tag. Leaving a changed reading recalculates the line's consumptions
''' (M_GrupLectures.RecalcularConsumsRegistreCE); the line is saved when the form closes.
''' </summary>
Public Class F_LecturaSubConsum
    Implements M_Interfaces.IForms
    Implements M_Interfaces.IForms_TT

    Private DA As New OleDbDataAdapter
    Private DT As New DataTable
    ' The line's row, read and written by RecalcularConsumsRegistreCE.
    Public BS As New BindingSource
    Public MyCaller As Form = Nothing
    Public AZ_5333883349634344 As Long
    Private Rutina As String
    Private _ControlToolTip As ToolTip

    Private Sub F_LecturaSubConsum_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        M_Forms.Carregar_Missatges(Me)
    End Sub

    Private Sub F_LecturaSubConsum_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Guardar(DT.Rows(0))
            Finalitzar()
        Catch DBExcepcio As DBConcurrencyException
            ' Someone else changed the line meanwhile: the form stays open, B_Refrescar reloads it.
            MessageBox.Show(M_Forms.MSG(1), Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End Try
    End Sub

    Private Sub F_LecturaSubConsum_Load(sender As Object, e As EventArgs) Handles Me.Load
        Cursor = Cursors.WaitCursor
        M_Forms.Carregar_Form(Me, TT)
        Form_Bindings()
        ControlToolTip = TT
        Cursor = Cursors.Default
    End Sub

    Private Sub Form_Bindings()
        ' Tag is the line as a DataRowView of the list or a DataRow.
        Dim Linia As Object = Me.Tag
        DA.SelectCommand = M_Connexio.BD.CreateCommand
        DA.SelectCommand.CommandText = "SELECT * FROM LECTURACOMPTAELLIN WHERE ID_LECTURACOMPTAEL_LEL = ? AND ID_FULL_LEL = ? AND LINIA_LEL = ?"
        For Each Camp As String In {"ID_LECTURACOMPTAEL_LEL", "ID_FULL_LEL", "LINIA_LEL"}
            DA.SelectCommand.Parameters.AddWithValue(Camp, Linia(Camp))
        Next
        Dim DAB As New OleDbCommandBuilder(DA)
        DA.UpdateCommand = DAB.GetUpdateCommand()
        DA.Fill(DT)
        BS.DataSource = DT

        Dim Validat As New List(Of M_Comuns.Tipus)
        M_GrupLectures.GenerarLlistaValidat(Validat)
        CMB_VALIDAT_LEL.DataSource = Validat
        CMB_VALIDAT_LEL.DisplayMember = "Descripcio"
        CMB_VALIDAT_LEL.ValueMember = "Valor"

        ' Each box, picker, check and combo is bound to the column its name carries after the prefix
        ' (TXTN_LECT_ACTIVA_P1_LEL to LECT_ACTIVA_P1_LEL).
        For Each Ctrl As Control In Me.Controls
            Dim Camp As String = Mid(Ctrl.Name, InStr(Ctrl.Name, "_") + 1)
            If Not DT.Columns.Contains(Camp) Then Continue For
            If TypeOf Ctrl Is TextBox Then
                Ctrl.DataBindings.Add(New Binding("Text", BS, Camp, True))
            ElseIf TypeOf Ctrl Is DateTimePicker Then
                Ctrl.DataBindings.Add(New Binding("Value", BS, Camp, True))
            ElseIf TypeOf Ctrl Is CheckBox Then
                Ctrl.DataBindings.Add(New Binding("Checked", BS, Camp, True, DataSourceUpdateMode.OnValidation, False))
            ElseIf TypeOf Ctrl Is ComboBox Then
                Ctrl.DataBindings.Add(New Binding("SelectedValue", BS, Camp, True))
            End If
        Next
    End Sub

    ' A reading typed by the user gives new consumptions as soon as the box is left.
    Private Sub Lectura_Validated(sender As Object, e As EventArgs) Handles TXTN_LECT_ACTIVA_P1_LEL.Validated, TXTN_LECT_ACTIVA_P2_LEL.Validated,
            TXTN_LECT_ACTIVA_P3_LEL.Validated, TXTN_LECT_ACTIVA_P4_LEL.Validated, TXTN_LECT_ACTIVA_P5_LEL.Validated, TXTN_LECT_ACTIVA_P6_LEL.Validated,
            TXTN_LECT_REACTIVA_P1_LEL.Validated, TXTN_LECT_REACTIVA_P2_LEL.Validated, TXTN_LECT_REACTIVA_P3_LEL.Validated,
            TXTN_LECT_REACTIVA_P4_LEL.Validated, TXTN_LECT_REACTIVA_P5_LEL.Validated, TXTN_LECT_REACTIVA_P6_LEL.Validated
        Dim Caixa As TextBox = DirectCast(sender, TextBox)
        If Not Caixa.Modified Then Exit Sub
        Caixa.Modified = False
        Try
            Rutina = Me.Text
            M_GrupLectures.RecalcularConsumsRegistreCE(TXT_C_COMPTAEL_LEL.Text, DT_DATA_LECTURA_LEL.Value, Me)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub B_Sortir_Click(sender As Object, e As EventArgs) Handles B_Sortir.Click
        Me.Close()
    End Sub

    Private Sub B_Refrescar_Click(sender As Object, e As EventArgs) Handles B_Refrescar.Click
        Refrescar()
    End Sub

    Public Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos
        Dim Permis As String = M_Permisos.DictPermisos("P_LECTURESSUB")
        If AZ_5333883349634344 <> 19620328 Then Permis = "X"
        Dim Escriure As Boolean = (Permis = "W")
        ' Only the readings, the date, the state and the notes are written by hand; the keys, the
        ' meter and the consumptions stay locked (the consumptions are worked out).
        For Each Ctrl As Control In Me.Controls
            If TypeOf Ctrl Is TextBox Then
                CType(Ctrl, TextBox).ReadOnly = Not (Escriure And (Ctrl.Name Like "TXTN_LECT_*" Or Ctrl.Name = "TXT_OBSR_LEL"))
            ElseIf TypeOf Ctrl Is ComboBox Or TypeOf Ctrl Is CheckBox Or TypeOf Ctrl Is DateTimePicker Then
                Ctrl.Enabled = Escriure
            End If
        Next
    End Sub

    Public Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
        BS.Dispose()
        DA.Dispose()
        DT.Dispose()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Writes the line if it was changed and refreshes the list that opened it. A line someone else
    ''' changed meanwhile raises DBConcurrencyException to the caller.
    ''' </summary>
    Public Sub Guardar(ByVal Registre As DataRow) Implements M_Interfaces.IForms.Guardar
        Try
            Rutina = Me.Text
            Registre.EndEdit()
            Dim DTCanvis As DataTable = DT.GetChanges(DataRowState.Modified)
            If DTCanvis IsNot Nothing Then
                DA.Update(DTCanvis)
                DT.AcceptChanges()
                CType(MyCaller, M_Interfaces.IForms).Refrescar()
            End If
        Catch Excepcio As Exception When Not TypeOf Excepcio Is DBConcurrencyException
            MessageBox.Show(Excepcio.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Refrescar() Implements M_Interfaces.IForms.Refrescar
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
