<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_FacturesSel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_FacturesSel))
        Me.B_Cercar = New System.Windows.Forms.Button()
        Me.B_Sortir = New System.Windows.Forms.Button()
        Me.TT = New System.Windows.Forms.ToolTip(Me.components)
        Me.L_NOM_ARXIU_FC = New System.Windows.Forms.Label()
        Me.TXT_NOM_ARXIU_FC = New System.Windows.Forms.TextBox()
        Me.L_INICI_FC = New System.Windows.Forms.Label()
        Me.DT_INICI_FC_ENTRE = New MelviTor.DateTimePickerBC()
        Me.L_INICI_FC_Y = New System.Windows.Forms.Label()
        Me.DT_INICI_FC_Y = New MelviTor.DateTimePickerBC()
        Me.G_FC = New MelviTor.dgvExtended(Me.components)
        Me.L_FULLS = New System.Windows.Forms.Label()
        Me.G_FF = New MelviTor.dgvExtended(Me.components)
        CType(Me.G_FC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.G_FF, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.B_Cercar.TabIndex = 3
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
        Me.B_Sortir.TabIndex = 4
        Me.B_Sortir.TabStop = False
        Me.B_Sortir.Text = "Sortir"
        Me.B_Sortir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_Sortir.UseVisualStyleBackColor = True
        '
        'TT
        '
        Me.TT.IsBalloon = True
        '
        'L_NOM_ARXIU_FC
        '
        Me.L_NOM_ARXIU_FC.Location = New System.Drawing.Point(12, 12)
        Me.L_NOM_ARXIU_FC.Name = "L_NOM_ARXIU_FC"
        Me.L_NOM_ARXIU_FC.Size = New System.Drawing.Size(100, 21)
        Me.L_NOM_ARXIU_FC.TabIndex = 20
        Me.L_NOM_ARXIU_FC.Text = "Arxiu"
        Me.L_NOM_ARXIU_FC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TXT_NOM_ARXIU_FC
        '
        Me.TXT_NOM_ARXIU_FC.Location = New System.Drawing.Point(118, 12)
        Me.TXT_NOM_ARXIU_FC.Name = "TXT_NOM_ARXIU_FC"
        Me.TXT_NOM_ARXIU_FC.Size = New System.Drawing.Size(386, 20)
        Me.TXT_NOM_ARXIU_FC.TabIndex = 0
        Me.TXT_NOM_ARXIU_FC.Text = "%"
        '
        'L_INICI_FC
        '
        Me.L_INICI_FC.Location = New System.Drawing.Point(12, 38)
        Me.L_INICI_FC.Name = "L_INICI_FC"
        Me.L_INICI_FC.Size = New System.Drawing.Size(100, 21)
        Me.L_INICI_FC.TabIndex = 21
        Me.L_INICI_FC.Text = "Importat entre"
        Me.L_INICI_FC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DT_INICI_FC_ENTRE
        '
        Me.DT_INICI_FC_ENTRE.Checked = False
        Me.DT_INICI_FC_ENTRE.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DT_INICI_FC_ENTRE.Location = New System.Drawing.Point(118, 38)
        Me.DT_INICI_FC_ENTRE.Name = "DT_INICI_FC_ENTRE"
        Me.DT_INICI_FC_ENTRE.ShowCheckBox = True
        Me.DT_INICI_FC_ENTRE.Size = New System.Drawing.Size(120, 20)
        Me.DT_INICI_FC_ENTRE.TabIndex = 1
        '
        'L_INICI_FC_Y
        '
        Me.L_INICI_FC_Y.Location = New System.Drawing.Point(238, 38)
        Me.L_INICI_FC_Y.Name = "L_INICI_FC_Y"
        Me.L_INICI_FC_Y.Size = New System.Drawing.Size(20, 21)
        Me.L_INICI_FC_Y.TabIndex = 22
        Me.L_INICI_FC_Y.Text = "i"
        Me.L_INICI_FC_Y.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DT_INICI_FC_Y
        '
        Me.DT_INICI_FC_Y.Checked = False
        Me.DT_INICI_FC_Y.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DT_INICI_FC_Y.Location = New System.Drawing.Point(258, 38)
        Me.DT_INICI_FC_Y.Name = "DT_INICI_FC_Y"
        Me.DT_INICI_FC_Y.ShowCheckBox = True
        Me.DT_INICI_FC_Y.Size = New System.Drawing.Size(120, 20)
        Me.DT_INICI_FC_Y.TabIndex = 2
        '
        'G_FC
        '
        Me.G_FC.AllowUserToAddRows = False
        Me.G_FC.AllowUserToDeleteRows = False
        Me.G_FC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.G_FC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.G_FC.Location = New System.Drawing.Point(12, 84)
        Me.G_FC.MultiSelect = False
        Me.G_FC.Name = "G_FC"
        Me.G_FC.ReadOnly = True
        Me.G_FC.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.G_FC.Size = New System.Drawing.Size(936, 320)
        Me.G_FC.TabIndex = 5
        '
        'L_FULLS
        '
        Me.L_FULLS.Location = New System.Drawing.Point(12, 410)
        Me.L_FULLS.Name = "L_FULLS"
        Me.L_FULLS.Size = New System.Drawing.Size(200, 18)
        Me.L_FULLS.TabIndex = 23
        Me.L_FULLS.Text = "Fulls de l'arxiu"
        '
        'G_FF
        '
        Me.G_FF.AllowUserToAddRows = False
        Me.G_FF.AllowUserToDeleteRows = False
        Me.G_FF.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.G_FF.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.G_FF.Location = New System.Drawing.Point(12, 431)
        Me.G_FF.MultiSelect = False
        Me.G_FF.Name = "G_FF"
        Me.G_FF.ReadOnly = True
        Me.G_FF.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.G_FF.Size = New System.Drawing.Size(936, 232)
        Me.G_FF.TabIndex = 6
        '
        'F_FacturesSel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(960, 675)
        Me.Controls.Add(Me.TXT_NOM_ARXIU_FC)
        Me.Controls.Add(Me.L_NOM_ARXIU_FC)
        Me.Controls.Add(Me.DT_INICI_FC_ENTRE)
        Me.Controls.Add(Me.L_INICI_FC)
        Me.Controls.Add(Me.DT_INICI_FC_Y)
        Me.Controls.Add(Me.L_INICI_FC_Y)
        Me.Controls.Add(Me.G_FC)
        Me.Controls.Add(Me.L_FULLS)
        Me.Controls.Add(Me.G_FF)
        Me.Controls.Add(Me.B_Cercar)
        Me.Controls.Add(Me.B_Sortir)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.Name = "F_FacturesSel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Factures"
        CType(Me.G_FC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.G_FF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents B_Cercar As System.Windows.Forms.Button
    Friend WithEvents B_Sortir As System.Windows.Forms.Button
    Friend WithEvents TT As System.Windows.Forms.ToolTip
    Friend WithEvents L_NOM_ARXIU_FC As System.Windows.Forms.Label
    Friend WithEvents TXT_NOM_ARXIU_FC As System.Windows.Forms.TextBox
    Friend WithEvents L_INICI_FC As System.Windows.Forms.Label
    Friend DT_INICI_FC_ENTRE As MelviTor.DateTimePickerBC
    Friend WithEvents L_INICI_FC_Y As System.Windows.Forms.Label
    Friend DT_INICI_FC_Y As MelviTor.DateTimePickerBC
    Friend WithEvents G_FC As MelviTor.dgvExtended
    Friend WithEvents L_FULLS As System.Windows.Forms.Label
    Friend WithEvents G_FF As MelviTor.dgvExtended
End Class
