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
            ' Assumes DT holds the line's row; an empty table throws here, and only concurrency
            ' errors are caught below.
            Guardar(DT.Rows(0))
            Finalitzar()
            ' The caller is refreshed only after the save succeeds, or after an earlier close was
            ' cancelled by a conflict.
            If CalRefrescar Then
                ' MyCaller must implement IForms whenever CalRefrescar is set, or this cast fails.
                CType(MyCaller, MelviTor.M_Interfaces.IForms).Refrescar()
            End If
        Catch ex As System.Data.DBConcurrencyException
            System.Windows.Forms.MessageBox.Show(MelviTor.M_Forms.MSG(1), Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Guardar threw before Finalitzar ran, so the form stays open, and the next successful
            ' close refreshes the caller.
            CalRefrescar = True
            e.Cancel = True
        End Try
    End Sub
    Private Sub F_Consum_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor
        MelviTor.M_Forms.Carregar_Form(Me, TT)
        Form_Bindings()
        ControlToolTip = TT
        Me.Cursor = Cursors.Default
    End Sub

    'Funcions
    Private Function CFacturalin() As String
        Dim ID_Factura As Integer
        Dim ID_Full As Integer
        Dim Linia As Integer
        ' Tag holds either a DataRowView or a DataRow; any other type fails the cast below.
        If TypeOf Me.Tag Is DataRowView Then
            ' A DBNull key column cannot convert to Integer and throws.
            ID_Factura = CType(Me.Tag, DataRowView)("ID_FACTURA_FL")
            ID_Full = CType(Me.Tag, DataRowView)("ID_FULL_FL")
            Linia = CType(Me.Tag, DataRowView)("LINIA_FL")
        Else
            ID_Factura = CType(Me.Tag, DataRow)("ID_FACTURA_FL")
            ID_Full = CType(Me.Tag, DataRow)("ID_FULL_FL")
            Linia = CType(Me.Tag, DataRow)("LINIA_FL")
        End If
        ' The three integer keys pick out one line, e.g. 12, 3, 5 gives "... ID_FACTURA_FL = 12
        ' AND ID_FULL_FL = 3 AND LINIA_FL = 5".
        Return "SELECT * FROM FACTURALIN WHERE ID_FACTURA_FL = " & ID_Factura & " AND ID_FULL_FL = " & ID_Full & " AND LINIA_FL = " & Linia
    End Function
End Class
