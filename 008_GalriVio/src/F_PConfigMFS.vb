Imports MelviTor
Imports MelviTor.M_BD
Imports MelviTor.M_Connexio
Imports MelviTor.M_Interfaces

''' <summary>
''' Configuration window (Mestres > Config): the CONFIG keys the inbox import reads, and the button
''' that imports the workbooks of the inbox (M_Importar.Comprovar_Bustia_Entrada) and then
''' reconciles the N-S-Y invoice alerts, with the progress in the main window's status line.
''' </summary>
Public Class F_PConfigMFS
    Implements IForms, IForms_TT

    Public MyCaller As Form = Nothing
    Private Rutina As String = "Configuració"
    Public Property ControlToolTip As ToolTip Implements IForms_TT.ControlToolTip

    ' Each key is edited in the text box named T_ and the key; COMPARAR_POLISSES ("S" or "N") in
    ' the check box.
    Private ReadOnly Claus As String() = {"RUTA_FACTURES_IN", "RUTA_FACTURES_LOGS", "RUTA_FACTURES_ERROR", "RUTA_FACTURES_HIST", "IMPORTAR_FULLS_FACTURA"}

    Private Sub F_PConfigMFS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If BD.State = ConnectionState.Closed Then Conectar()
        Refrescar()
        M_Forms.Carregar_Form(Me, TT)
        ControlToolTip = TT
    End Sub

    Private Sub B_Guardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Guardar.Click
        Guardar(Nothing)
    End Sub

    ' The import reads the saved configuration (DictConfig), not what is typed and not yet saved.
    Private Sub B_Importar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Importar.Click
        Cursor = Cursors.WaitCursor
        M_Importar.Comprovar_Bustia_Entrada(Me)
        M_Importar.Comprovar_Alertes_N_S_Y(Me)
        Cursor = Cursors.Default
    End Sub

    Private Sub B_Sortir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Sortir.Click
        Me.Close()
    End Sub

#Region "Interface"

    Public Sub AplicarPermisos() Implements IForms.AplicarPermisos
        Dim Permis As String = M_Permisos.DictPermisos("P_CONFIG")
        ' Without the program's expected value the window is read-only, whatever the permission.
        If M_Principal.AZ_5333883349634344 <> 19620328 Then
            Permis = "R"
        End If
        Select Case Permis
            Case "X", "R"
                Bloquejar(True)
            Case "W"
                Bloquejar(False)
        End Select
    End Sub

    Private Sub Bloquejar(ByVal Bloquejat As Boolean)
        For Each Clau As String In Claus
            CType(Controls("T_" & Clau), TextBox).ReadOnly = Bloquejat
        Next
        CHK_COMPARAR_POLISSES.Enabled = Not Bloquejat
        B_Guardar.Enabled = Not Bloquejat
        B_Importar.Enabled = Not Bloquejat
    End Sub

    Public Sub Finalitzar() Implements IForms.Finalitzar

    End Sub

    ' Writes every key and reloads DictConfig, which the importer reads.
    Public Sub Guardar(ByVal Registre As DataRow) Implements IForms.Guardar
        Try
            For Each Clau As String In Claus
                GrabarConfig(Clau, Controls("T_" & Clau).Text)
            Next
            GrabarConfig("COMPARAR_POLISSES", If(CHK_COMPARAR_POLISSES.Checked, "S", "N"))
            CarregarConfig(DictConfig)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Refrescar() Implements IForms.Refrescar
        CarregarConfig(DictConfig)
        For Each Clau As String In Claus
            Controls("T_" & Clau).Text = DictConfig(Clau)
        Next
        CHK_COMPARAR_POLISSES.Checked = (UCase(DictConfig("COMPARAR_POLISSES")) = "S")
    End Sub

#End Region

End Class
