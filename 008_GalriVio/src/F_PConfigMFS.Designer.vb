<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_PConfigMFS
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TT = New System.Windows.Forms.ToolTip(Me.components)
        Me.B_Guardar = New System.Windows.Forms.Button()
        Me.B_Importar = New System.Windows.Forms.Button()
        Me.B_Sortir = New System.Windows.Forms.Button()
        Me.L_RUTA_FACTURES_IN = New System.Windows.Forms.Label()
        Me.T_RUTA_FACTURES_IN = New System.Windows.Forms.TextBox()
        Me.L_RUTA_FACTURES_LOGS = New System.Windows.Forms.Label()
        Me.T_RUTA_FACTURES_LOGS = New System.Windows.Forms.TextBox()
        Me.L_RUTA_FACTURES_ERROR = New System.Windows.Forms.Label()
        Me.T_RUTA_FACTURES_ERROR = New System.Windows.Forms.TextBox()
        Me.L_RUTA_FACTURES_HIST = New System.Windows.Forms.Label()
        Me.T_RUTA_FACTURES_HIST = New System.Windows.Forms.TextBox()
        Me.L_IMPORTAR_FULLS_FACTURA = New System.Windows.Forms.Label()
        Me.T_IMPORTAR_FULLS_FACTURA = New System.Windows.Forms.TextBox()
        Me.CHK_COMPARAR_POLISSES = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'B_Guardar
        '
        Me.B_Guardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_Guardar.Location = New System.Drawing.Point(12, 12)
        Me.B_Guardar.Name = "B_Guardar"
        Me.B_Guardar.Size = New System.Drawing.Size(60, 60)
        Me.B_Guardar.TabIndex = 7
        Me.B_Guardar.Text = "Guardar"
        Me.B_Guardar.UseVisualStyleBackColor = True
        '
        'B_Importar
        '
        Me.B_Importar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_Importar.Location = New System.Drawing.Point(90, 12)
        Me.B_Importar.Name = "B_Importar"
        Me.B_Importar.Size = New System.Drawing.Size(60, 60)
        Me.B_Importar.TabIndex = 8
        Me.B_Importar.Text = "Importar"
        Me.B_Importar.UseVisualStyleBackColor = True
        '
        'B_Sortir
        '
        Me.B_Sortir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Sortir.Location = New System.Drawing.Point(548, 12)
        Me.B_Sortir.Name = "B_Sortir"
        Me.B_Sortir.Size = New System.Drawing.Size(60, 60)
        Me.B_Sortir.TabIndex = 9
        Me.B_Sortir.Text = "Sortir"
        Me.B_Sortir.UseVisualStyleBackColor = True
        '
        'L_RUTA_FACTURES_IN
        '
        Me.L_RUTA_FACTURES_IN.Location = New System.Drawing.Point(12, 93)
        Me.L_RUTA_FACTURES_IN.Name = "L_RUTA_FACTURES_IN"
        Me.L_RUTA_FACTURES_IN.Size = New System.Drawing.Size(150, 13)
        Me.L_RUTA_FACTURES_IN.Text = "Bústia d'entrada"
        '
        'T_RUTA_FACTURES_IN
        '
        Me.T_RUTA_FACTURES_IN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_RUTA_FACTURES_IN.Location = New System.Drawing.Point(168, 90)
        Me.T_RUTA_FACTURES_IN.Name = "T_RUTA_FACTURES_IN"
        Me.T_RUTA_FACTURES_IN.Size = New System.Drawing.Size(440, 20)
        Me.T_RUTA_FACTURES_IN.TabIndex = 0
        '
        'L_RUTA_FACTURES_LOGS
        '
        Me.L_RUTA_FACTURES_LOGS.Location = New System.Drawing.Point(12, 123)
        Me.L_RUTA_FACTURES_LOGS.Name = "L_RUTA_FACTURES_LOGS"
        Me.L_RUTA_FACTURES_LOGS.Size = New System.Drawing.Size(150, 13)
        Me.L_RUTA_FACTURES_LOGS.Text = "Registres (log)"
        '
        'T_RUTA_FACTURES_LOGS
        '
        Me.T_RUTA_FACTURES_LOGS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_RUTA_FACTURES_LOGS.Location = New System.Drawing.Point(168, 120)
        Me.T_RUTA_FACTURES_LOGS.Name = "T_RUTA_FACTURES_LOGS"
        Me.T_RUTA_FACTURES_LOGS.Size = New System.Drawing.Size(440, 20)
        Me.T_RUTA_FACTURES_LOGS.TabIndex = 1
        '
        'L_RUTA_FACTURES_ERROR
        '
        Me.L_RUTA_FACTURES_ERROR.Location = New System.Drawing.Point(12, 153)
        Me.L_RUTA_FACTURES_ERROR.Name = "L_RUTA_FACTURES_ERROR"
        Me.L_RUTA_FACTURES_ERROR.Size = New System.Drawing.Size(150, 13)
        Me.L_RUTA_FACTURES_ERROR.Text = "Arxius amb error"
        '
        'T_RUTA_FACTURES_ERROR
        '
        Me.T_RUTA_FACTURES_ERROR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_RUTA_FACTURES_ERROR.Location = New System.Drawing.Point(168, 150)
        Me.T_RUTA_FACTURES_ERROR.Name = "T_RUTA_FACTURES_ERROR"
        Me.T_RUTA_FACTURES_ERROR.Size = New System.Drawing.Size(440, 20)
        Me.T_RUTA_FACTURES_ERROR.TabIndex = 2
        '
        'L_RUTA_FACTURES_HIST
        '
        Me.L_RUTA_FACTURES_HIST.Location = New System.Drawing.Point(12, 183)
        Me.L_RUTA_FACTURES_HIST.Name = "L_RUTA_FACTURES_HIST"
        Me.L_RUTA_FACTURES_HIST.Size = New System.Drawing.Size(150, 13)
        Me.L_RUTA_FACTURES_HIST.Text = "Històric"
        '
        'T_RUTA_FACTURES_HIST
        '
        Me.T_RUTA_FACTURES_HIST.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_RUTA_FACTURES_HIST.Location = New System.Drawing.Point(168, 180)
        Me.T_RUTA_FACTURES_HIST.Name = "T_RUTA_FACTURES_HIST"
        Me.T_RUTA_FACTURES_HIST.Size = New System.Drawing.Size(440, 20)
        Me.T_RUTA_FACTURES_HIST.TabIndex = 3
        '
        'L_IMPORTAR_FULLS_FACTURA
        '
        Me.L_IMPORTAR_FULLS_FACTURA.Location = New System.Drawing.Point(12, 213)
        Me.L_IMPORTAR_FULLS_FACTURA.Name = "L_IMPORTAR_FULLS_FACTURA"
        Me.L_IMPORTAR_FULLS_FACTURA.Size = New System.Drawing.Size(150, 13)
        Me.L_IMPORTAR_FULLS_FACTURA.Text = "Fulls a importar (;)"
        '
        'T_IMPORTAR_FULLS_FACTURA
        '
        Me.T_IMPORTAR_FULLS_FACTURA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_IMPORTAR_FULLS_FACTURA.Location = New System.Drawing.Point(168, 210)
        Me.T_IMPORTAR_FULLS_FACTURA.Name = "T_IMPORTAR_FULLS_FACTURA"
        Me.T_IMPORTAR_FULLS_FACTURA.Size = New System.Drawing.Size(440, 20)
        Me.T_IMPORTAR_FULLS_FACTURA.TabIndex = 4
        '
        'CHK_COMPARAR_POLISSES
        '
        Me.CHK_COMPARAR_POLISSES.Location = New System.Drawing.Point(168, 240)
        Me.CHK_COMPARAR_POLISSES.Name = "CHK_COMPARAR_POLISSES"
        Me.CHK_COMPARAR_POLISSES.Size = New System.Drawing.Size(440, 20)
        Me.CHK_COMPARAR_POLISSES.TabIndex = 5
        Me.CHK_COMPARAR_POLISSES.Text = "Anotar al log els canvis de les pòlisses"
        '
        'F_PConfigMFS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(620, 280)
        Me.Controls.Add(Me.B_Guardar)
        Me.Controls.Add(Me.B_Importar)
        Me.Controls.Add(Me.B_Sortir)
        Me.Controls.Add(Me.L_RUTA_FACTURES_IN)
        Me.Controls.Add(Me.T_RUTA_FACTURES_IN)
        Me.Controls.Add(Me.L_RUTA_FACTURES_LOGS)
        Me.Controls.Add(Me.T_RUTA_FACTURES_LOGS)
        Me.Controls.Add(Me.L_RUTA_FACTURES_ERROR)
        Me.Controls.Add(Me.T_RUTA_FACTURES_ERROR)
        Me.Controls.Add(Me.L_RUTA_FACTURES_HIST)
        Me.Controls.Add(Me.T_RUTA_FACTURES_HIST)
        Me.Controls.Add(Me.L_IMPORTAR_FULLS_FACTURA)
        Me.Controls.Add(Me.T_IMPORTAR_FULLS_FACTURA)
        Me.Controls.Add(Me.CHK_COMPARAR_POLISSES)
        Me.Name = "F_PConfigMFS"
        Me.Text = "Configuració"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TT As System.Windows.Forms.ToolTip
    Friend WithEvents B_Guardar As System.Windows.Forms.Button
    Friend WithEvents B_Importar As System.Windows.Forms.Button
    Friend WithEvents B_Sortir As System.Windows.Forms.Button
    Friend WithEvents L_RUTA_FACTURES_IN As System.Windows.Forms.Label
    Friend WithEvents T_RUTA_FACTURES_IN As System.Windows.Forms.TextBox
    Friend WithEvents L_RUTA_FACTURES_LOGS As System.Windows.Forms.Label
    Friend WithEvents T_RUTA_FACTURES_LOGS As System.Windows.Forms.TextBox
    Friend WithEvents L_RUTA_FACTURES_ERROR As System.Windows.Forms.Label
    Friend WithEvents T_RUTA_FACTURES_ERROR As System.Windows.Forms.TextBox
    Friend WithEvents L_RUTA_FACTURES_HIST As System.Windows.Forms.Label
    Friend WithEvents T_RUTA_FACTURES_HIST As System.Windows.Forms.TextBox
    Friend WithEvents L_IMPORTAR_FULLS_FACTURA As System.Windows.Forms.Label
    Friend WithEvents T_IMPORTAR_FULLS_FACTURA As System.Windows.Forms.TextBox
    Friend WithEvents CHK_COMPARAR_POLISSES As System.Windows.Forms.CheckBox
End Class
