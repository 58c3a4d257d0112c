' Implements the form's interface members: permissions, saving, reloading and closing for the
' record held in the first row of DT, which is read and written through DA. AplicarPermisos locks
' or unlocks the form's controls from a permission code. Guardar writes the edited row back
' through DA and then refreshes the calling form. Refrescar reloads DT, and Finalitzar re-enables
' the caller and releases BS and DA. Guardar and Refrescar need DT and DA to be set, and
' Finalitzar sets DA to Nothing, so neither may run after it. On a concurrency conflict, Guardar
' refills DT, paints the differing fields red and passes the exception on to its own caller.
Imports GridViewExtensions
Imports MelviTor.M_Interfaces
Imports MelviTor

Partial Public Class F_Consum
  Inherits WeifenLuo.WinFormsUI.Docking.DockContent
  Implements IForms, IForms_TT

  Private Sub B_Sortir_Click(sender As Object, e As EventArgs) Handles B_Sortir.Click
    Me.Close()
  End Sub

  ''' <summary>
  ''' Reloads DT from the database through Refrescar, so any unsaved edits in the bound controls are
  ''' discarded.
  ''' </summary>
  Private Sub B_Refrescar_Click(sender As Object, e As EventArgs) Handles B_Refrescar.Click
    Refrescar()
  End Sub

  ''' <summary>
  ''' Locks or unlocks the controls from the permission code for "P_FACTURES". "R" and "X" make the
  ''' controls read-only, and "W" enables them. Any other code leaves the controls as they are. The
  ''' key fields below are locked in every case.
  ''' </summary>
  Sub AplicarPermisos() Implements IForms.AplicarPermisos
    'Comprobem els permisos d'aquest formulari
    Dim CtrlPermisos As Control
    Dim vPermisos As String = M_Permisos.DictPermisos("P_FACTURES")
    ' When this check fails, the code is forced to "X", so the form opens read-only whatever the
    ' permission dictionary says.
    If AZ_5333883349634344 <> 19620328 Then vPermisos = "X"

    Select Case vPermisos
      Case "R", "X"   'NOMÉS DE LECTURA o NO VEURE EL BOTÓ D'ACTUALITZAR
        ' The direct children of the form and those of the tab pages of T_CONSUM.
        For Each CtrlPermisos In Me.Controls.Cast(Of Control).Concat(T_CONSUM.TabPages.Cast(Of TabPage).SelectMany(Function(TP) TP.Controls.Cast(Of Control)))
          Select Case CtrlPermisos.Name.ToUpper
            Case "B_REFRESCAR"
            Case "B_SORTIR"
            Case Else
              ' TextBoxes are made ReadOnly instead of disabled, so their text can still be
              ' selected and copied. The white BackColor keeps them looking like the normal,
              ' editable fields.
              If TypeOf (CtrlPermisos) Is TextBox Then
                DirectCast(CtrlPermisos, TextBox).ReadOnly = True
                DirectCast(CtrlPermisos, TextBox).BackColor = Color.White
              ElseIf TypeOf (CtrlPermisos) Is ComboBox Then
                DirectCast(CtrlPermisos, ComboBox).Enabled = False
              ElseIf TypeOf (CtrlPermisos) Is CheckBox Then
                DirectCast(CtrlPermisos, CheckBox).Enabled = False
              ElseIf TypeOf (CtrlPermisos) Is Button Then
                DirectCast(CtrlPermisos, Button).Enabled = False
              ElseIf TypeOf (CtrlPermisos) Is DateTimePicker Then
                DirectCast(CtrlPermisos, DateTimePicker).Enabled = False
              End If
          End Select
        Next
      Case "W"
        For Each CtrlPermisos In Me.Controls.Cast(Of Control).Concat(T_CONSUM.TabPages.Cast(Of TabPage).SelectMany(Function(TP) TP.Controls.Cast(Of Control)))
          Select Case CtrlPermisos.Name.ToUpper
            Case "B_REFRESCAR"
            Case "B_SORTIR"
            Case Else
              ' Write access enables every control except the two buttons, which keep their
              ' current state.
              CtrlPermisos.Enabled = True
          End Select
        Next
    End Select

    ' These lines run after both permission branches, so the "W" case cannot leave the three key
    ' fields editable. Changing a key here would stop DA.Update and the concurrency refill from
    ' finding the row.
    TXT_ID_FACTURA_FL.Enabled = False
    TXT_ID_FULL_FL.Enabled = False
    TXT_LINIA_FL.Enabled = False
    NTXT_NOM_PO.ReadOnly = True
    NTXT_ADREÇA_PO.ReadOnly = True

  End Sub

  ''' <summary>
  ''' Call this to close the form. Setting BS and DA to Nothing after disposing them lets a second
  ''' call skip them.
  ''' </summary>
  Sub Finalitzar() Implements IForms.Finalitzar
    ' The calling form, if any, is enabled again only if it is still open.
    If MyCaller IsNot Nothing AndAlso M_Forms.FormulariObert(MyCaller.Name) Then
      MyCaller.Enabled = True
    End If
    If BS IsNot Nothing Then BS.Dispose() : BS = Nothing
    If DA IsNot Nothing Then DA.Dispose() : DA = Nothing
    Me.Dispose()
  End Sub

  ''' <summary>
  ''' The Registre argument is never read. The method always saves DT.Rows(0).
  ''' </summary>
  Sub Guardar(Registre As DataRow) Implements IForms.Guardar
    '#Aquest no és un Regstre sino un parametre qualsevol per complir l'interface
    Try

      ' Rutina is kept as the caption for the error message shown in the general Catch.
      Rutina = Me.Text
      '#Aquest Update(DataTable) funciona uan vegada rejectchanges, tenir en compte que s'ha de fer Clear del DataTable
      Dim dtaux As DataTable
      ' EndEdit commits any edit still pending on the bound row. Without it, GetChanges would not
      ' see the user's latest values.
      DT.Rows(0).EndEdit()
      ' GetChanges returns Nothing when no row is Modified. In that case nothing is sent to the
      ' database and the caller is not refreshed.
      dtaux = DT.GetChanges(DataRowState.Modified)
      If dtaux IsNot Nothing Then
        ' Update runs on the copy returned by GetChanges, so DT's own row stays Modified until
        ' AcceptChanges is called on DT.
        DA.Update(dtaux)
        DT.AcceptChanges()
        ' MyCaller, if any, must implement IForms. Otherwise DirectCast throws, and the error is
        ' shown by the general Catch below.
        If MyCaller IsNot Nothing Then DirectCast(MyCaller, IForms).Refrescar()
      End If

    Catch ex As DBConcurrencyException

      ' On a concurrency conflict, refill DT from the database. The key lets Fill find the row, and
      ' PreserveChanges keeps the user's values as current and takes the database's as original.
      ' Fill returns the number of rows it added or refreshed, so 0 means the record is no longer
      ' there.
      DT.PrimaryKey = {DT.Columns("ID_FACTURA_FL"), DT.Columns("ID_FULL_FL"), DT.Columns("LINIA_FL")}
      DA.FillLoadOption = LoadOption.PreserveChanges
      ' The return value decides the branch below. For example, 1 means the record still exists
      ' and was merged into DT.
      Dim di As Integer = DA.Fill(DT) 'Provem de cridar al refresh, per actualitzar les dades del DT i poder realitzar un update del DT. 

      'PODEN SUCCEIR 2 COSES CORR0MPER quan di=0 el cas es que algu l'hagi esborrat els get change el filtrem i tot fi de proces
      'O bé que Quan es selecciona es mostren dades diferents
      If di = 0 Then
        ' The record vanished from the database. When the failed row is marked Deleted, its change
        ' is accepted and Guardar is called again to retry with DT's current state.
        If ex.Row.RowState = DataRowState.Deleted Then
          ex.Row.AcceptChanges()
          Guardar(DT.Rows(0))
        Else
          ' Drop the form's row (ex.Row is the GetChanges copy), then pass the conflict to the
          ' caller.
          DT.Rows(0).Delete()
          ' AcceptChanges after Delete detaches the row from DT, leaving DT empty instead of
          ' holding a pending deletion.
          DT.Rows(0).AcceptChanges()
          ' A Throw inside this Catch is not caught by the sibling Catch ex As Exception below, so
          ' it leaves Guardar and reaches whoever called it.
          Throw ex
        End If
      Else
        Dim regact As DataRow
        Dim i As Integer
        regact = DT.Rows(0)

        ' Every column whose current value (the user's) differs from its original value (the
        ' database's) after the refill gets its control painted red, so the user sees which fields
        ' do not match. The next save then sends the user's values.
        For i = 0 To DT.Columns.Count - 1
          ' The values are compared as text, so DBNull and an empty string both give "" and do not
          ' count as different. A column holding Nothing would throw here.
          If regact(i, DataRowVersion.Current).ToString <> regact(i, DataRowVersion.Original).ToString Then
            ' A column that differs but has no Case, such as LINIA_FL, changes no colour. A new
            ' column bound to a control needs its own Case to be highlighted.
            Select Case DT.Columns(i).ColumnName
              Case "ID_FACTURA_FL"
                TXT_ID_FACTURA_FL.BackColor = Color.Red
              Case "ID_FULL_FL"
                TXT_ID_FULL_FL.BackColor = Color.Red
              Case "C_CUPS_FL"
                TXT_C_CUPS_FL.BackColor = Color.Red
              Case "POT_CONTRACTADA_FL"
                TXTN_POT_CONTRACTADA_FL.BackColor = Color.Red
              Case "POT_CONTRACTADA1_FL"
                TXTN_POT_CONTRACTADA1_FL.BackColor = Color.Red
              Case "POT_CONTRACTADA2_FL"
                TXTN_POT_CONTRACTADA2_FL.BackColor = Color.Red
              Case "POT_CONTRACTADA3_FL"
                TXTN_POT_CONTRACTADA3_FL.BackColor = Color.Red
              Case "LECTURA_MAX_P1_P6_FL"
                TXTN_LECTURA_MAX_P1_P6_FL.BackColor = Color.Red
              Case "POT_FACTURADA1_FL"
                TXTN_POT_FACTURADA1_FL.BackColor = Color.Red
              Case "POT_FACTURADA2_FL"
                TXTN_POT_FACTURADA2_FL.BackColor = Color.Red
              Case "POT_FACTURADA3_FL"
                TXTN_POT_FACTURADA3_FL.BackColor = Color.Red
              Case "ACTIVA1_FL"
                TXTN_ACTIVA1_FL.BackColor = Color.Red
              Case "ACTIVA2_FL"
                TXTN_ACTIVA2_FL.BackColor = Color.Red
              Case "ACTIVA3_FL"
                TXTN_ACTIVA3_FL.BackColor = Color.Red
              Case "ACTIVA4_FL"
                TXTN_ACTIVA4_FL.BackColor = Color.Red
              Case "ACTIVA5_FL"
                TXTN_ACTIVA5_FL.BackColor = Color.Red
              Case "ACTIVA6_FL"
                TXTN_ACTIVA6_FL.BackColor = Color.Red
              Case "TOTAL_CONSUM_ACTIVA_FL"
                TXTN_TOTAL_CONSUM_ACTIVA_FL.BackColor = Color.Red
              Case "TOTAL_ENERGIA_REACTIVA_FL"
                TXTN_TOTAL_ENERGIA_REACTIVA_FL.BackColor = Color.Red
              Case "TOTAL_ENERGIA_REACTIVA_FACT_FL"
                TXTN_TOTAL_ENERGIA_REACTIVA_FACT_FL.BackColor = Color.Red
              Case "COST_POTENCIA_FL"
                TXTN_COST_POTENCIA_FL.BackColor = Color.Red
              Case "COST_ENERGIA_ACTIVA_FL"
                TXTN_COST_ENERGIA_ACTIVA_FL.BackColor = Color.Red
              Case "COST_ENERGIA_REACTIVA_FL"
                TXTN_COST_ENERGIA_REACTIVA_FL.BackColor = Color.Red
              Case "COST_LLOGUER_EQUIPS_FL"
                TXTN_COST_LLOGUER_EQUIPS_FL.BackColor = Color.Red
              Case "COST_IMPOSTOS_ELECTRICS_FL"
                TXTN_COST_IMPOSTOS_ELECTRICS_FL.BackColor = Color.Red
              Case "COST_IVA_FL"
                TXTN_COST_IVA_FL.BackColor = Color.Red
              Case "COST_TOTAL_MENSUAL_FL"
                TXTN_COST_TOTAL_MENSUAL_FL.BackColor = Color.Red
              Case "COST_UNITARI_MENSUAL_ACTIVA_FL"
                TXTN_COST_UNITARI_MENSUAL_ACTIVA_FL.BackColor = Color.Red
              Case "TERME_ENERGIA_FL"
                TXTN_TERME_ENERGIA_FL.BackColor = Color.Red
              Case "TERME_POTENCIA_FL"
                TXTN_TERME_POTENCIA_FL.BackColor = Color.Red
              Case "CONSUM_PER_KW_CONTRACTAT_FL"
                TXTN_CONSUM_PER_KW_CONTRACTAT_FL.BackColor = Color.Red
              Case "DATA_FACTURA_FL"
                DT_DATA_FACTURA_FL.BackColor = Color.Red
              Case "CONSUM_DESDE_FL"
                DT_CONSUM_DESDE_FL.BackColor = Color.Red
              Case "CONSUM_FINS_FL"
                DT_CONSUM_FINS_FL.BackColor = Color.Red
              Case "INHABIL_FL"
                CHK_INHABIL_FL.BackColor = Color.Red
              Case "EST_FL"
                TXT_EST_FL.BackColor = Color.Red
              Case "EN_ALERTA_FL"
                CHK_EN_ALERTA_FL.BackColor = Color.Red
              Case "CODI_ALERTA_FL"
                TXT_CODI_ALERTA_FL.BackColor = Color.Red
              Case "VALIDAT_FL"
                CMB_VALIDAT_FL.BackColor = Color.Red
              Case "COSPHI_FL"
                TXTN_COSPHI_FL.BackColor = Color.Red
              Case "OBSR_FL"
                TXT_OBSR_FL.BackColor = Color.Red
              Case "LECT_HASTA_MAX_1_FL"
                TXTN_LECT_HASTA_MAX_1_FL.BackColor = Color.Red
              Case "LECT_HASTA_MAX_2_FL"
                TXTN_LECT_HASTA_MAX_2_FL.BackColor = Color.Red
              Case "LECT_HASTA_MAX_3_FL"
                TXTN_LECT_HASTA_MAX_3_FL.BackColor = Color.Red
              Case "LECT_HASTA_MAX_4_FL"
                TXTN_LECT_HASTA_MAX_4_FL.BackColor = Color.Red
              Case "LECT_HASTA_MAX_5_FL"
                TXTN_LECT_HASTA_MAX_5_FL.BackColor = Color.Red
              Case "LECT_HASTA_MAX_6_FL"
                TXTN_LECT_HASTA_MAX_6_FL.BackColor = Color.Red
              Case "LECT_DESDE_ACTIVA_P1_FL"
                TXTN_LECT_DESDE_ACTIVA_P1_FL.BackColor = Color.Red
              Case "LECT_HASTA_ACTIVA_P1_FL"
                TXTN_LECT_HASTA_ACTIVA_P1_FL.BackColor = Color.Red
              Case "LECT_DESDE_ACTIVA_P2_FL"
                TXTN_LECT_DESDE_ACTIVA_P2_FL.BackColor = Color.Red
              Case "LECT_HASTA_ACTIVA_P2_FL"
                TXTN_LECT_HASTA_ACTIVA_P2_FL.BackColor = Color.Red
              Case "LECT_DESDE_ACTIVA_P3_FL"
                TXTN_LECT_DESDE_ACTIVA_P3_FL.BackColor = Color.Red
              Case "LECT_HASTA_ACTIVA_P3_FL"
                TXTN_LECT_HASTA_ACTIVA_P3_FL.BackColor = Color.Red
              Case "LECT_DESDE_ACTIVA_P4_FL"
                TXTN_LECT_DESDE_ACTIVA_P4_FL.BackColor = Color.Red
              Case "LECT_HASTA_ACTIVA_P4_FL"
                TXTN_LECT_HASTA_ACTIVA_P4_FL.BackColor = Color.Red
              Case "LECT_DESDE_ACTIVA_P5_FL"
                TXTN_LECT_DESDE_ACTIVA_P5_FL.BackColor = Color.Red
              Case "LECT_HASTA_ACTIVA_P5_FL"
                TXTN_LECT_HASTA_ACTIVA_P5_FL.BackColor = Color.Red
              Case "LECT_DESDE_ACTIVA_P6_FL"
                TXTN_LECT_DESDE_ACTIVA_P6_FL.BackColor = Color.Red
              Case "LECT_HASTA_ACTIVA_P6_FL"
                TXTN_LECT_HASTA_ACTIVA_P6_FL.BackColor = Color.Red
              Case "LECT_DESDE_TOT_REACTIVA_FL"
                TXTN_LECT_DESDE_TOT_REACTIVA_FL.BackColor = Color.Red
              Case "LECT_HASTA_TOT_REACTIVA_FL"
                TXTN_LECT_HASTA_TOT_REACTIVA_FL.BackColor = Color.Red
              Case "REACTIVA_FACTURAR1_FL"
                TXTN_REACTIVA_FACTURAR1_FL.BackColor = Color.Red
              Case "REACTIVA_FACTURAR2_FL"
                TXTN_REACTIVA_FACTURAR2_FL.BackColor = Color.Red
              Case "REACTIVA_FACTURAR3_FL"
                TXTN_REACTIVA_FACTURAR3_FL.BackColor = Color.Red
              Case "LECT_DESDE_TOT_ACTIVA_FL"
                TXTN_LECT_DESDE_TOT_ACTIVA_FL.BackColor = Color.Red
              Case "LECT_HASTA_TOT_ACTIVA_FL"
                TXTN_LECT_HASTA_TOT_ACTIVA_FL.BackColor = Color.Red
              Case "POT_DEMANDADA1_FL"
                TXTN_POT_DEMANDADA1_FL.BackColor = Color.Red
              Case "POT_DEMANDADA2_FL"
                TXTN_POT_DEMANDADA2_FL.BackColor = Color.Red
              Case "POT_DEMANDADA3_FL"
                TXTN_POT_DEMANDADA3_FL.BackColor = Color.Red
              Case "PREU_MIG_KW_FL"
                TXTN_PREU_MIG_KW_FL.BackColor = Color.Red
              Case "LECT_DESDE_REACTIVA_P1_FL"
                TXTN_LECT_DESDE_REACTIVA_P1_FL.BackColor = Color.Red
              Case "LECT_HASTA_REACTIVA_P1_FL"
                TXTN_LECT_HASTA_REACTIVA_P1_FL.BackColor = Color.Red
              Case "LECT_DESDE_REACTIVA_P2_FL"
                TXTN_LECT_DESDE_REACTIVA_P2_FL.BackColor = Color.Red
              Case "LECT_HASTA_REACTIVA_P2_FL"
                TXTN_LECT_HASTA_REACTIVA_P2_FL.BackColor = Color.Red
              Case "LECT_DESDE_REACTIVA_P3_FL"
                TXTN_LECT_DESDE_REACTIVA_P3_FL.BackColor = Color.Red
              Case "LECT_HASTA_REACTIVA_P3_FL"
                TXTN_LECT_HASTA_REACTIVA_P3_FL.BackColor = Color.Red
              Case "LECT_DESDE_REACTIVA_P4_FL"
                TXTN_LECT_DESDE_REACTIVA_P4_FL.BackColor = Color.Red
              Case "LECT_HASTA_REACTIVA_P4_FL"
                TXTN_LECT_HASTA_REACTIVA_P4_FL.BackColor = Color.Red
              Case "LECT_DESDE_REACTIVA_P5_FL"
                TXTN_LECT_DESDE_REACTIVA_P5_FL.BackColor = Color.Red
              Case "LECT_HASTA_REACTIVA_P5_FL"
                TXTN_LECT_HASTA_REACTIVA_P5_FL.BackColor = Color.Red
              Case "LECT_DESDE_REACTIVA_P6_FL"
                TXTN_LECT_DESDE_REACTIVA_P6_FL.BackColor = Color.Red
              Case "LECT_HASTA_REACTIVA_P6_FL"
                TXTN_LECT_HASTA_REACTIVA_P6_FL.BackColor = Color.Red
              Case "POT_CONTRACTADA4_FL"
                TXTN_POT_CONTRACTADA4_FL.BackColor = Color.Red
              Case "POT_CONTRACTADA5_FL"
                TXTN_POT_CONTRACTADA5_FL.BackColor = Color.Red
              Case "POT_CONTRACTADA6_FL"
                TXTN_POT_CONTRACTADA6_FL.BackColor = Color.Red
              Case "POT_FACTURADA4_FL"
                TXTN_POT_FACTURADA4_FL.BackColor = Color.Red
              Case "POT_FACTURADA5_FL"
                TXTN_POT_FACTURADA5_FL.BackColor = Color.Red
              Case "POT_FACTURADA6_FL"
                TXTN_POT_FACTURADA6_FL.BackColor = Color.Red
              Case "REACTIVA_FACTURAR4_FL"
                TXTN_REACTIVA_FACTURAR4_FL.BackColor = Color.Red
              Case "REACTIVA_FACTURAR5_FL"
                TXTN_REACTIVA_FACTURAR5_FL.BackColor = Color.Red
              Case "REACTIVA_FACTURAR6_FL"
                TXTN_REACTIVA_FACTURAR6_FL.BackColor = Color.Red
              Case "COST_EXCES_POTENCIA_FL"
                TXTN_COST_EXCES_POTENCIA_FL.BackColor = Color.Red

            End Select
          End If
        Next

        ' This Throw also escapes the Try and goes to Guardar's caller, after the red fields are
        ' set. The colours stay red until something resets them.
        Throw ex

      End If

    Catch ex As Exception
      ' Any other failure, including a cast of MyCaller to IForms that fails, is shown to the user
      ' and is not passed on.
      MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Try

  End Sub

  ''' <summary>
  ''' Clear comes first because, while DT has no primary key, Fill appends rows instead of replacing
  ''' them. Without Clear, DT.Rows(0) could still hold the old data after the reload.
  ''' </summary>
  Sub Refrescar() Implements IForms.Refrescar
    DT.Clear()
    DA.Fill(DT)
  End Sub

  ''' <summary>
  ''' Auto-implemented property that holds the ToolTip for the IForms_TT contract. It is not read
  ''' anywhere in this file.
  ''' </summary>
  Public Property ControlToolTip As ToolTip Implements IForms_TT.ControlToolTip

  Private Sub T_CONSUM_SelectedIndexChanged(sender As Object, e As EventArgs) Handles T_CONSUM.SelectedIndexChanged

    ' Assigning Nothing to an Integer gives 0, so the query below only considers controls whose
    ' TabIndex is above zero.
    Dim indice As Integer = Nothing

    ' SelectedIndex is -1 when no tab is selected, and SelectedTab would then be Nothing in the
    ' query.
    If T_CONSUM.SelectedIndex < 0 Then Exit Sub

    ' Only the tab page's direct children with TabStop set are searched. The one with the lowest
    ' TabIndex wins. For example, for TabIndex values 0, 2 and 5, it picks the control at 2.
    Dim proximo As Control = (From a As Control In T_CONSUM.SelectedTab.Controls Where a.TabStop And a.TabIndex > indice Order By a.TabIndex).FirstOrDefault

    If proximo IsNot Nothing Then proximo.Focus()

  End Sub

End Class
