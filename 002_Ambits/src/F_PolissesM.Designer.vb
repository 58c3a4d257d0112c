<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class F_PolissesM
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DefaultGridFilterFactory1 As GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory = New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_PolissesM))
        Me.G1 = New MelviTor.dgvExtended(Me.components)
        Me.TT = New System.Windows.Forms.ToolTip(Me.components)
        Me._extender = New GridViewExtensions.DataGridFilterExtender(Me.components)
        Me.CMB_Filtre = New System.Windows.Forms.ComboBox()
        Me.L_Filtre = New System.Windows.Forms.Label()
        Me.B_Sortir = New System.Windows.Forms.Button()
        Me.B_Refrescar = New System.Windows.Forms.Button()
        Me.B_Esborrar = New System.Windows.Forms.Button()
        Me.B_Nou = New System.Windows.Forms.Button()
        CType(Me.G1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._extender, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'G1
        '
        Me.G1.AllowUserToDeleteRows = False
        Me.G1.AllowUserToOrderColumns = True
        Me.G1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.G1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.G1.Location = New System.Drawing.Point(12, 87)
        Me.G1.Name = "G1"
        Me.G1.Size = New System.Drawing.Size(776, 449)
        Me.G1.TabIndex = 0
        '
        'TT
        '
        Me.TT.IsBalloon = True
        '
        '_extender
        '
        Me._extender.AutoAdjustGridPosition = True
        Me._extender.AutoRefreshMode = GridViewExtensions.RefreshMode.OnInput
        Me._extender.DataGridView = Me.G1
        Me._extender.FilterBoxPosition = GridViewExtensions.FilterPosition.Off
        DefaultGridFilterFactory1.CreateDistinctGridFilters = False
        DefaultGridFilterFactory1.DefaultGridFilterType = GetType(GridViewExtensions.GridFilters.TextGridFilter)
        DefaultGridFilterFactory1.DefaultShowDateInBetweenOperator = False
        DefaultGridFilterFactory1.DefaultShowNumericInBetweenOperator = False
        DefaultGridFilterFactory1.HandleEnumerationTypes = True
        DefaultGridFilterFactory1.MaximumDistinctValues = 20
        Me._extender.FilterFactory = DefaultGridFilterFactory1
        Me._extender.FilterTextVisible = False
        '
        'CMB_Filtre
        '
        Me.CMB_Filtre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Filtre.FormattingEnabled = True
        Me.CMB_Filtre.Items.AddRange(New Object() {"And", "Or", "Off", "Reset"})
        Me.CMB_Filtre.Location = New System.Drawing.Point(233, 52)
        Me.CMB_Filtre.Name = "CMB_Filtre"
        Me.CMB_Filtre.Size = New System.Drawing.Size(196, 21)
        Me.CMB_Filtre.TabIndex = 6
        Me.CMB_Filtre.TabStop = False
        '
        'L_Filtre
        '
        Me.L_Filtre.Location = New System.Drawing.Point(150, 55)
        Me.L_Filtre.Name = "L_Filtre"
        Me.L_Filtre.Size = New System.Drawing.Size(77, 13)
        Me.L_Filtre.TabIndex = 7
        Me.L_Filtre.Text = "Filtre"
        Me.L_Filtre.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'B_Sortir
        '
        Me.B_Sortir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Sortir.AutoEllipsis = True
        Me.B_Sortir.Image = CType(resources.GetObject("B_Sortir.Image"), System.Drawing.Image)
        Me.B_Sortir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Sortir.Location = New System.Drawing.Point(728, 12)
        Me.B_Sortir.Name = "B_Sortir"
        Me.B_Sortir.Size = New System.Drawing.Size(60, 60)
        Me.B_Sortir.TabIndex = 8
        Me.B_Sortir.Text = "Sortir"
        Me.B_Sortir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_Sortir.UseVisualStyleBackColor = True
        '
        'B_Refrescar
        '
        Me.B_Refrescar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Refrescar.AutoEllipsis = True
        Me.B_Refrescar.Image = CType(resources.GetObject("B_Refrescar.Image"), System.Drawing.Image)
        Me.B_Refrescar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Refrescar.Location = New System.Drawing.Point(650, 12)
        Me.B_Refrescar.Name = "B_Refrescar"
        Me.B_Refrescar.Size = New System.Drawing.Size(60, 60)
        Me.B_Refrescar.TabIndex = 9
        Me.B_Refrescar.Text = "Carregar"
        Me.B_Refrescar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_Refrescar.UseVisualStyleBackColor = True
        '
        'B_Nou
        '
        Me.B_Nou.AutoEllipsis = True
        Me.B_Nou.Image = CType(resources.GetObject("B_Nou.Image"), System.Drawing.Image)
        Me.B_Nou.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Nou.Location = New System.Drawing.Point(12, 12)
        Me.B_Nou.Name = "B_Nou"
        Me.B_Nou.Size = New System.Drawing.Size(60, 60)
        Me.B_Nou.TabIndex = 11
        Me.B_Nou.Text = "Nou"
        Me.B_Nou.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_Nou.UseVisualStyleBackColor = True
        '
        'B_Esborrar
        '
        Me.B_Esborrar.AutoEllipsis = True
        Me.B_Esborrar.Image = CType(resources.GetObject("B_Esborrar.Image"), System.Drawing.Image)
        Me.B_Esborrar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Esborrar.Location = New System.Drawing.Point(78, 12)
        Me.B_Esborrar.Name = "B_Esborrar"
        Me.B_Esborrar.Size = New System.Drawing.Size(60, 60)
        Me.B_Esborrar.TabIndex = 10
        Me.B_Esborrar.Text = "Eliminar"
        Me.B_Esborrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_Esborrar.UseVisualStyleBackColor = True
        '
        'F_PolissesM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 548)
        Me.Controls.Add(Me.B_Nou)
        Me.Controls.Add(Me.B_Esborrar)
        Me.Controls.Add(Me.B_Refrescar)
        Me.Controls.Add(Me.B_Sortir)
        Me.Controls.Add(Me.G1)
        Me.Controls.Add(Me.CMB_Filtre)
        Me.Controls.Add(Me.L_Filtre)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "F_PolissesM"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pòlisses"
        Me.TopMost = True
        CType(Me.G1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._extender, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents G1 As MelviTor.dgvExtended
    Friend WithEvents TT As System.Windows.Forms.ToolTip
    Friend WithEvents _extender As GridViewExtensions.DataGridFilterExtender
    Friend WithEvents CMB_Filtre As System.Windows.Forms.ComboBox
    Friend WithEvents L_Filtre As System.Windows.Forms.Label
    Friend WithEvents B_Sortir As System.Windows.Forms.Button
    Friend WithEvents B_Refrescar As System.Windows.Forms.Button
    Friend WithEvents B_Esborrar As System.Windows.Forms.Button
    Friend WithEvents B_Nou As System.Windows.Forms.Button
End Class
