' A dockable form that edits one FACTURALIN row, keyed by the three key columns of the row held in
' Tag. On load it sets up the form, its bindings and tooltips, and turns an empty number box into
' DBNull. On closing it saves the first row of DT, finalizes, and refreshes the calling form when
' CalRefrescar is set. If a concurrency conflict occurs, closing is cancelled and the form stays
' open.
Partial Public Class F_Consum
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent
    Implements MelviTor.M_Interfaces.IForms, MelviTor.M_Interfaces.IForms_TT

    'Properties

    'Fields

    Private Sub F_Consum_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        MelviTor.M_Forms.Carregar_Missatges(Me)
    End Sub
    Private Sub F_Consum_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A line deleted before the form loaded leaves DT empty: nothing to save.
            If DT.Rows.Count > 0 Then Guardar(DT.Rows(0))
            Finalitzar()
            If CalRefrescar And MyCaller IsNot Nothing Then
                CType(MyCaller, MelviTor.M_Interfaces.IForms).Refrescar()
            End If
        Catch ex As System.Data.DBConcurrencyException
            ' The close is cancelled and CalRefrescar is forced on, so that a later successful
            ' close refreshes the caller.
            System.Windows.Forms.MessageBox.Show(MelviTor.M_Forms.MSG(1), Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CalRefrescar = True
            e.Cancel = True
        End Try
    End Sub
    Private Sub F_Consum_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor
        MelviTor.M_Forms.Carregar_Form(Me, TT)
        Form_Bindings()
        ' An empty number box is no value (Mono's Binding cannot parse "" as a number and keeps the
        ' focus in the box).
        For Each Caixa As MelviTor.NumericTextBox In T_CONSUM.TabPages.Cast(Of TabPage).SelectMany(Function(TP) TP.Controls.OfType(Of MelviTor.NumericTextBox)())
            ' Only the first binding of each box gets this handler, so each box's number binding
            ' must be DataBindings(0).
            AddHandler Caixa.DataBindings(0).Parse, Sub(s, ev) If ev.Value.Equals("") Then ev.Value = DBNull.Value
        Next
        ControlToolTip = TT
        Me.Cursor = Cursors.Default
    End Sub

    'Funcions
    Private Function CFacturalin() As String
        Dim ID_Factura As Integer
        Dim ID_Full As Integer
        Dim Linia As Integer
        ' Tag may hold a DataRowView or a DataRow; any other type fails the cast in the Else
        ' branch.
        If TypeOf Me.Tag Is DataRowView Then
            ID_Factura = CType(Me.Tag, DataRowView)("ID_FACTURA_FL")
            ID_Full = CType(Me.Tag, DataRowView)("ID_FULL_FL")
            Linia = CType(Me.Tag, DataRowView)("LINIA_FL")
        Else
            ID_Factura = CType(Me.Tag, DataRow)("ID_FACTURA_FL")
            ID_Full = CType(Me.Tag, DataRow)("ID_FULL_FL")
            Linia = CType(Me.Tag, DataRow)("LINIA_FL")
        End If
        ' The keys are Integers, so only digits reach the SQL; for example 12, 3 and 1 give "...
        ' ID_FACTURA_FL = 12 AND ID_FULL_FL = 3 AND LINIA_FL = 1".
        Return "SELECT * FROM FACTURALIN WHERE ID_FACTURA_FL = " & ID_Factura & " AND ID_FULL_FL = " & ID_Full & " AND LINIA_FL = " & Linia
    End Function
End Class
