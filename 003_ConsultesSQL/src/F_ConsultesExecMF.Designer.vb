<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_ConsultesExecMF
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_ConsultesExecMF))
        Me.G1 = New MelviTor.dgvExtended(Me.components)
        Me.TT = New System.Windows.Forms.ToolTip(Me.components)
        Me.L_CONSULTA = New System.Windows.Forms.Label()
        Me.CMB_CONSULTA = New MelviTor.M_Class.MyCombo()
        Me.B_Executar = New System.Windows.Forms.Button()
        Me.L_AGRUPACIO = New System.Windows.Forms.Label()
        Me.CMB_AGRUPACIO = New MelviTor.M_Class.MyCombo()
        Me.B_ExecutarAgrup = New System.Windows.Forms.Button()
        Me.B_SQL = New System.Windows.Forms.Button()
        Me.B_Sortir = New System.Windows.Forms.Button()
        CType(Me.G1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'G1
        '
        Me.G1.AllowUserToAddRows = False
        Me.G1.AllowUserToDeleteRows = False
        Me.G1.AllowUserToOrderColumns = True
        Me.G1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.G1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.G1.Location = New System.Drawing.Point(12, 87)
        Me.G1.Name = "G1"
        Me.G1.ReadOnly = True
        Me.G1.Size = New System.Drawing.Size(818, 449)
        Me.G1.TabIndex = 3
        '
        'TT
        '
        Me.TT.IsBalloon = True
        '
        'L_CONSULTA
        '
        Me.L_CONSULTA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_CONSULTA.Location = New System.Drawing.Point(12, 35)
        Me.L_CONSULTA.Name = "L_CONSULTA"
        Me.L_CONSULTA.Size = New System.Drawing.Size(80, 18)
        Me.L_CONSULTA.TabIndex = 0
        Me.L_CONSULTA.Text = "Consulta:"
        Me.L_CONSULTA.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CMB_CONSULTA
        '
        Me.CMB_CONSULTA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_CONSULTA.FormattingEnabled = True
        Me.CMB_CONSULTA.Location = New System.Drawing.Point(98, 32)
        Me.CMB_CONSULTA.Name = "CMB_CONSULTA"
        Me.CMB_CONSULTA.Size = New System.Drawing.Size(460, 21)
        Me.CMB_CONSULTA.TabIndex = 1
        '
        'B_Executar
        '
        Me.B_Executar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Executar.AutoEllipsis = True
        Me.B_Executar.Image = CType(resources.GetObject("B_Executar.Image"), System.Drawing.Image)
        Me.B_Executar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Executar.Location = New System.Drawing.Point(638, 12)
        Me.B_Executar.Name = "B_Executar"
        Me.B_Executar.Size = New System.Drawing.Size(60, 60)
        Me.B_Executar.TabIndex = 2
        Me.B_Executar.Text = "Executar"
        Me.B_Executar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_Executar.UseVisualStyleBackColor = True
        '
        'L_AGRUPACIO
        '
        Me.L_AGRUPACIO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_AGRUPACIO.Location = New System.Drawing.Point(12, 61)
        Me.L_AGRUPACIO.Name = "L_AGRUPACIO"
        Me.L_AGRUPACIO.Size = New System.Drawing.Size(80, 18)
        Me.L_AGRUPACIO.TabIndex = 6
        Me.L_AGRUPACIO.Text = "Agrupació:"
        Me.L_AGRUPACIO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CMB_AGRUPACIO
        '
        Me.CMB_AGRUPACIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_AGRUPACIO.FormattingEnabled = True
        Me.CMB_AGRUPACIO.Location = New System.Drawing.Point(98, 58)
        Me.CMB_AGRUPACIO.Name = "CMB_AGRUPACIO"
        Me.CMB_AGRUPACIO.Size = New System.Drawing.Size(460, 21)
        Me.CMB_AGRUPACIO.TabIndex = 7
        '
        'B_ExecutarAgrup
        '
        Me.B_ExecutarAgrup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_ExecutarAgrup.AutoEllipsis = True
        Me.B_ExecutarAgrup.Image = CType(resources.GetObject("B_ExecutarAgrup.Image"), System.Drawing.Image)
        Me.B_ExecutarAgrup.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_ExecutarAgrup.Location = New System.Drawing.Point(572, 12)
        Me.B_ExecutarAgrup.Name = "B_ExecutarAgrup"
        Me.B_ExecutarAgrup.Size = New System.Drawing.Size(60, 60)
        Me.B_ExecutarAgrup.TabIndex = 8
        Me.B_ExecutarAgrup.Text = "Agrupació"
        Me.B_ExecutarAgrup.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_ExecutarAgrup.UseVisualStyleBackColor = True
        '
        'B_SQL
        '
        Me.B_SQL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_SQL.AutoEllipsis = True
        Me.B_SQL.Image = CType(resources.GetObject("B_SQL.Image"), System.Drawing.Image)
        Me.B_SQL.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_SQL.Location = New System.Drawing.Point(704, 12)
        Me.B_SQL.Name = "B_SQL"
        Me.B_SQL.Size = New System.Drawing.Size(60, 60)
        Me.B_SQL.TabIndex = 4
        Me.B_SQL.TabStop = False
        Me.B_SQL.Text = "SQL"
        Me.B_SQL.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_SQL.UseVisualStyleBackColor = True
        '
        'B_Sortir
        '
        Me.B_Sortir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Sortir.AutoEllipsis = True
        Me.B_Sortir.Image = CType(resources.GetObject("B_Sortir.Image"), System.Drawing.Image)
        Me.B_Sortir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Sortir.Location = New System.Drawing.Point(770, 12)
        Me.B_Sortir.Name = "B_Sortir"
        Me.B_Sortir.Size = New System.Drawing.Size(60, 60)
        Me.B_Sortir.TabIndex = 5
        Me.B_Sortir.TabStop = False
        Me.B_Sortir.Text = "Sortir"
        Me.B_Sortir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_Sortir.UseVisualStyleBackColor = True
        '
        'F_ConsultesExecMF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(842, 548)
        Me.Controls.Add(Me.B_Sortir)
        Me.Controls.Add(Me.B_SQL)
        Me.Controls.Add(Me.B_Executar)
        Me.Controls.Add(Me.B_ExecutarAgrup)
        Me.Controls.Add(Me.CMB_AGRUPACIO)
        Me.Controls.Add(Me.L_AGRUPACIO)
        Me.Controls.Add(Me.CMB_CONSULTA)
        Me.Controls.Add(Me.L_CONSULTA)
        Me.Controls.Add(Me.G1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "F_ConsultesExecMF"
        Me.Text = "Executar Consultes"
        CType(Me.G1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents G1 As MelviTor.dgvExtended
    Friend WithEvents TT As System.Windows.Forms.ToolTip
    Friend WithEvents L_CONSULTA As System.Windows.Forms.Label
    Friend WithEvents CMB_CONSULTA As MelviTor.M_Class.MyCombo
    Friend WithEvents B_Executar As System.Windows.Forms.Button
    Friend WithEvents L_AGRUPACIO As System.Windows.Forms.Label
    Friend WithEvents CMB_AGRUPACIO As MelviTor.M_Class.MyCombo
    Friend WithEvents B_ExecutarAgrup As System.Windows.Forms.Button
    Friend WithEvents B_SQL As System.Windows.Forms.Button
    Friend WithEvents B_Sortir As System.Windows.Forms.Button
End Class
