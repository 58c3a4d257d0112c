<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_ConsumsSel
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_ConsumsSel))
        Me.B_Cercar = New System.Windows.Forms.Button()
        Me.B_Sortir = New System.Windows.Forms.Button()
        Me.TT = New System.Windows.Forms.ToolTip(Me.components)
        Me.L_C_CUPS_FL = New System.Windows.Forms.Label()
        Me.TXT_C_CUPS_FL = New System.Windows.Forms.TextBox()
        Me.L_NOM_PO = New System.Windows.Forms.Label()
        Me.TXT_NOM_PO = New System.Windows.Forms.TextBox()
        Me.L_GRUP_PO = New System.Windows.Forms.Label()
        Me.CMB_GRUP_PO = New MelviTor.M_Class.MyCombo()
        Me.L_INST = New System.Windows.Forms.Label()
        Me.CMB_INST = New MelviTor.M_Class.MyCombo()
        Me.L_AMBIT = New System.Windows.Forms.Label()
        Me.CMB_AMBIT = New MelviTor.M_Class.MyCombo()
        Me.L_DATA_FACTURA = New System.Windows.Forms.Label()
        Me.DT_DATA_FACTURA_ENTRE = New MelviTor.DateTimePickerBC()
        Me.L_DATA_FACTURA_Y = New System.Windows.Forms.Label()
        Me.DT_DATA_FACTURA_Y = New MelviTor.DateTimePickerBC()
        Me.CHK_VALIDAT_FL = New System.Windows.Forms.CheckBox()
        Me.G1 = New MelviTor.dgvExtended(Me.components)
        CType(Me.G1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'B_Cercar
        '
        Me.B_Cercar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Cercar.AutoEllipsis = True
        Me.B_Cercar.Image = CType(resources.GetObject("B_Cercar.Image"), System.Drawing.Image)
        Me.B_Cercar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Cercar.Location = New System.Drawing.Point(812, 12)
        Me.B_Cercar.Name = "B_Cercar"
        Me.B_Cercar.Size = New System.Drawing.Size(60, 60)
        Me.B_Cercar.TabIndex = 8
        Me.B_Cercar.TabStop = False
        Me.B_Cercar.Text = "Cercar"
        Me.B_Cercar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_Cercar.UseVisualStyleBackColor = True
        '
        'B_Sortir
        '
        Me.B_Sortir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Sortir.AutoEllipsis = True
        Me.B_Sortir.Image = CType(resources.GetObject("B_Sortir.Image"), System.Drawing.Image)
        Me.B_Sortir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Sortir.Location = New System.Drawing.Point(888, 12)
        Me.B_Sortir.Name = "B_Sortir"
        Me.B_Sortir.Size = New System.Drawing.Size(60, 60)
        Me.B_Sortir.TabIndex = 9
        Me.B_Sortir.TabStop = False
        Me.B_Sortir.Text = "Sortir"
        Me.B_Sortir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_Sortir.UseVisualStyleBackColor = True
        '
        'TT
        '
        Me.TT.IsBalloon = True
        '
        'L_C_CUPS_FL
        '
        Me.L_C_CUPS_FL.Location = New System.Drawing.Point(12, 12)
        Me.L_C_CUPS_FL.Name = "L_C_CUPS_FL"
        Me.L_C_CUPS_FL.Size = New System.Drawing.Size(100, 21)
        Me.L_C_CUPS_FL.TabIndex = 20
        Me.L_C_CUPS_FL.Text = "CUPS"
        Me.L_C_CUPS_FL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TXT_C_CUPS_FL
        '
        Me.TXT_C_CUPS_FL.Location = New System.Drawing.Point(118, 12)
        Me.TXT_C_CUPS_FL.Name = "TXT_C_CUPS_FL"
        Me.TXT_C_CUPS_FL.Size = New System.Drawing.Size(250, 20)
        Me.TXT_C_CUPS_FL.TabIndex = 0
        Me.TXT_C_CUPS_FL.Text = "%"
        '
        'L_NOM_PO
        '
        Me.L_NOM_PO.Location = New System.Drawing.Point(12, 38)
        Me.L_NOM_PO.Name = "L_NOM_PO"
        Me.L_NOM_PO.Size = New System.Drawing.Size(100, 21)
        Me.L_NOM_PO.TabIndex = 21
        Me.L_NOM_PO.Text = "Nom"
        Me.L_NOM_PO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TXT_NOM_PO
        '
        Me.TXT_NOM_PO.Location = New System.Drawing.Point(118, 38)
        Me.TXT_NOM_PO.Name = "TXT_NOM_PO"
        Me.TXT_NOM_PO.Size = New System.Drawing.Size(250, 20)
        Me.TXT_NOM_PO.TabIndex = 1
        Me.TXT_NOM_PO.Text = "%"
        '
        'L_GRUP_PO
        '
        Me.L_GRUP_PO.Location = New System.Drawing.Point(12, 64)
        Me.L_GRUP_PO.Name = "L_GRUP_PO"
        Me.L_GRUP_PO.Size = New System.Drawing.Size(100, 21)
        Me.L_GRUP_PO.TabIndex = 22
        Me.L_GRUP_PO.Text = "Grup"
        Me.L_GRUP_PO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CMB_GRUP_PO
        '
        Me.CMB_GRUP_PO.FormattingEnabled = True
        Me.CMB_GRUP_PO.Location = New System.Drawing.Point(118, 64)
        Me.CMB_GRUP_PO.Name = "CMB_GRUP_PO"
        Me.CMB_GRUP_PO.Size = New System.Drawing.Size(250, 21)
        Me.CMB_GRUP_PO.TabIndex = 2
        '
        'L_INST
        '
        Me.L_INST.Location = New System.Drawing.Point(380, 12)
        Me.L_INST.Name = "L_INST"
        Me.L_INST.Size = New System.Drawing.Size(100, 21)
        Me.L_INST.TabIndex = 23
        Me.L_INST.Text = "Instal·lació"
        Me.L_INST.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CMB_INST
        '
        Me.CMB_INST.FormattingEnabled = True
        Me.CMB_INST.Location = New System.Drawing.Point(486, 12)
        Me.CMB_INST.Name = "CMB_INST"
        Me.CMB_INST.Size = New System.Drawing.Size(260, 21)
        Me.CMB_INST.TabIndex = 3
        '
        'L_AMBIT
        '
        Me.L_AMBIT.Location = New System.Drawing.Point(380, 38)
        Me.L_AMBIT.Name = "L_AMBIT"
        Me.L_AMBIT.Size = New System.Drawing.Size(100, 21)
        Me.L_AMBIT.TabIndex = 24
        Me.L_AMBIT.Text = "Àmbit"
        Me.L_AMBIT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CMB_AMBIT
        '
        Me.CMB_AMBIT.FormattingEnabled = True
        Me.CMB_AMBIT.Location = New System.Drawing.Point(486, 38)
        Me.CMB_AMBIT.Name = "CMB_AMBIT"
        Me.CMB_AMBIT.Size = New System.Drawing.Size(260, 21)
        Me.CMB_AMBIT.TabIndex = 4
        '
        'L_DATA_FACTURA
        '
        Me.L_DATA_FACTURA.Location = New System.Drawing.Point(380, 64)
        Me.L_DATA_FACTURA.Name = "L_DATA_FACTURA"
        Me.L_DATA_FACTURA.Size = New System.Drawing.Size(100, 21)
        Me.L_DATA_FACTURA.TabIndex = 25
        Me.L_DATA_FACTURA.Text = "Data factura entre"
        Me.L_DATA_FACTURA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DT_DATA_FACTURA_ENTRE
        '
        Me.DT_DATA_FACTURA_ENTRE.Checked = False
        Me.DT_DATA_FACTURA_ENTRE.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DT_DATA_FACTURA_ENTRE.Location = New System.Drawing.Point(486, 64)
        Me.DT_DATA_FACTURA_ENTRE.Name = "DT_DATA_FACTURA_ENTRE"
        Me.DT_DATA_FACTURA_ENTRE.ShowCheckBox = True
        Me.DT_DATA_FACTURA_ENTRE.Size = New System.Drawing.Size(120, 20)
        Me.DT_DATA_FACTURA_ENTRE.TabIndex = 5
        '
        'L_DATA_FACTURA_Y
        '
        Me.L_DATA_FACTURA_Y.Location = New System.Drawing.Point(606, 64)
        Me.L_DATA_FACTURA_Y.Name = "L_DATA_FACTURA_Y"
        Me.L_DATA_FACTURA_Y.Size = New System.Drawing.Size(20, 21)
        Me.L_DATA_FACTURA_Y.TabIndex = 26
        Me.L_DATA_FACTURA_Y.Text = "i"
        Me.L_DATA_FACTURA_Y.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DT_DATA_FACTURA_Y
        '
        Me.DT_DATA_FACTURA_Y.Checked = False
        Me.DT_DATA_FACTURA_Y.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DT_DATA_FACTURA_Y.Location = New System.Drawing.Point(626, 64)
        Me.DT_DATA_FACTURA_Y.Name = "DT_DATA_FACTURA_Y"
        Me.DT_DATA_FACTURA_Y.ShowCheckBox = True
        Me.DT_DATA_FACTURA_Y.Size = New System.Drawing.Size(120, 20)
        Me.DT_DATA_FACTURA_Y.TabIndex = 6
        '
        'CHK_VALIDAT_FL
        '
        Me.CHK_VALIDAT_FL.AutoSize = True
        Me.CHK_VALIDAT_FL.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.CHK_VALIDAT_FL.Location = New System.Drawing.Point(118, 90)
        Me.CHK_VALIDAT_FL.Name = "CHK_VALIDAT_FL"
        Me.CHK_VALIDAT_FL.Size = New System.Drawing.Size(60, 17)
        Me.CHK_VALIDAT_FL.TabIndex = 7
        Me.CHK_VALIDAT_FL.Text = "Validat"
        Me.CHK_VALIDAT_FL.ThreeState = True
        Me.CHK_VALIDAT_FL.UseVisualStyleBackColor = True
        '
        'G1
        '
        Me.G1.AllowUserToAddRows = False
        Me.G1.AllowUserToDeleteRows = False
        Me.G1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.G1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.G1.Location = New System.Drawing.Point(12, 116)
        Me.G1.MultiSelect = False
        Me.G1.Name = "G1"
        Me.G1.ReadOnly = True
        Me.G1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.G1.Size = New System.Drawing.Size(936, 547)
        Me.G1.TabIndex = 10
        '
        'F_ConsumsSel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(960, 675)
        Me.Controls.Add(Me.TXT_C_CUPS_FL)
        Me.Controls.Add(Me.L_C_CUPS_FL)
        Me.Controls.Add(Me.TXT_NOM_PO)
        Me.Controls.Add(Me.L_NOM_PO)
        Me.Controls.Add(Me.CMB_GRUP_PO)
        Me.Controls.Add(Me.L_GRUP_PO)
        Me.Controls.Add(Me.CMB_INST)
        Me.Controls.Add(Me.L_INST)
        Me.Controls.Add(Me.CMB_AMBIT)
        Me.Controls.Add(Me.L_AMBIT)
        Me.Controls.Add(Me.DT_DATA_FACTURA_ENTRE)
        Me.Controls.Add(Me.L_DATA_FACTURA)
        Me.Controls.Add(Me.DT_DATA_FACTURA_Y)
        Me.Controls.Add(Me.L_DATA_FACTURA_Y)
        Me.Controls.Add(Me.CHK_VALIDAT_FL)
        Me.Controls.Add(Me.G1)
        Me.Controls.Add(Me.B_Cercar)
        Me.Controls.Add(Me.B_Sortir)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.Name = "F_ConsumsSel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Selecció de consums"
        CType(Me.G1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents B_Cercar As System.Windows.Forms.Button
    Friend WithEvents B_Sortir As System.Windows.Forms.Button
    Friend WithEvents TT As System.Windows.Forms.ToolTip
    Friend WithEvents L_C_CUPS_FL As System.Windows.Forms.Label
    Friend WithEvents TXT_C_CUPS_FL As System.Windows.Forms.TextBox
    Friend WithEvents L_NOM_PO As System.Windows.Forms.Label
    Friend WithEvents TXT_NOM_PO As System.Windows.Forms.TextBox
    Friend WithEvents L_GRUP_PO As System.Windows.Forms.Label
    Friend CMB_GRUP_PO As MelviTor.M_Class.MyCombo
    Friend WithEvents L_INST As System.Windows.Forms.Label
    Friend CMB_INST As MelviTor.M_Class.MyCombo
    Friend WithEvents L_AMBIT As System.Windows.Forms.Label
    Friend CMB_AMBIT As MelviTor.M_Class.MyCombo
    Friend WithEvents L_DATA_FACTURA As System.Windows.Forms.Label
    Friend DT_DATA_FACTURA_ENTRE As MelviTor.DateTimePickerBC
    Friend WithEvents L_DATA_FACTURA_Y As System.Windows.Forms.Label
    Friend DT_DATA_FACTURA_Y As MelviTor.DateTimePickerBC
    Friend CHK_VALIDAT_FL As System.Windows.Forms.CheckBox
    Friend WithEvents G1 As MelviTor.dgvExtended
End Class
