<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_ConsultesSqlMF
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
        Dim DefaultGridFilterFactory1 As GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory = New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_ConsultesSqlMF))
        Me.G1 = New MelviTor.dgvExtended(Me.components)
        Me.TT = New System.Windows.Forms.ToolTip(Me.components)
        Me._extender = New GridViewExtensions.DataGridFilterExtender(Me.components)
        Me.B_Nou = New System.Windows.Forms.Button()
        Me.B_Esborrar = New System.Windows.Forms.Button()
        Me.L_Filtre = New System.Windows.Forms.Label()
        Me.CMB_Filtre = New System.Windows.Forms.ComboBox()
        Me.L_CONNEXIO = New System.Windows.Forms.Label()
        Me.CMB_CONNEXIO = New MelviTor.M_Class.MyCombo()
        Me.L_CRITERIS = New System.Windows.Forms.Label()
        Me.CMB_CRITERIS = New MelviTor.M_Class.MyCombo()
        Me.L_TEXT_SQL = New System.Windows.Forms.Label()
        Me.TXT_TEXT_SQL = New System.Windows.Forms.TextBox()
        Me.B_Refrescar = New System.Windows.Forms.Button()
        Me.B_Sortir = New System.Windows.Forms.Button()
        CType(Me.G1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._extender, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'G1
        '
        Me.G1.AllowUserToDeleteRows = False
        Me.G1.AllowUserToOrderColumns = True
        Me.G1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.G1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.G1.Location = New System.Drawing.Point(12, 87)
        Me.G1.Name = "G1"
        Me.G1.Size = New System.Drawing.Size(540, 449)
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
        'B_Nou
        '
        Me.B_Nou.AutoEllipsis = True
        Me.B_Nou.Image = CType(resources.GetObject("B_Nou.Image"), System.Drawing.Image)
        Me.B_Nou.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Nou.Location = New System.Drawing.Point(12, 12)
        Me.B_Nou.Name = "B_Nou"
        Me.B_Nou.Size = New System.Drawing.Size(60, 60)
        Me.B_Nou.TabIndex = 1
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
        Me.B_Esborrar.TabIndex = 2
        Me.B_Esborrar.Text = "Eliminar"
        Me.B_Esborrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_Esborrar.UseVisualStyleBackColor = True
        '
        'L_Filtre
        '
        Me.L_Filtre.Location = New System.Drawing.Point(150, 55)
        Me.L_Filtre.Name = "L_Filtre"
        Me.L_Filtre.Size = New System.Drawing.Size(77, 13)
        Me.L_Filtre.TabIndex = 3
        Me.L_Filtre.Text = "Filtre"
        Me.L_Filtre.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CMB_Filtre
        '
        Me.CMB_Filtre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Filtre.FormattingEnabled = True
        Me.CMB_Filtre.Items.AddRange(New Object() {"And", "Or", "Off", "Reset"})
        Me.CMB_Filtre.Location = New System.Drawing.Point(233, 52)
        Me.CMB_Filtre.Name = "CMB_Filtre"
        Me.CMB_Filtre.Size = New System.Drawing.Size(196, 21)
        Me.CMB_Filtre.TabIndex = 4
        Me.CMB_Filtre.TabStop = False
        '
        'L_CONNEXIO
        '
        Me.L_CONNEXIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_CONNEXIO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_CONNEXIO.Location = New System.Drawing.Point(564, 90)
        Me.L_CONNEXIO.Name = "L_CONNEXIO"
        Me.L_CONNEXIO.Size = New System.Drawing.Size(90, 18)
        Me.L_CONNEXIO.TabIndex = 5
        Me.L_CONNEXIO.Text = "Connexió:"
        Me.L_CONNEXIO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CMB_CONNEXIO
        '
        Me.CMB_CONNEXIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMB_CONNEXIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_CONNEXIO.FormattingEnabled = True
        Me.CMB_CONNEXIO.Location = New System.Drawing.Point(660, 87)
        Me.CMB_CONNEXIO.Name = "CMB_CONNEXIO"
        Me.CMB_CONNEXIO.Size = New System.Drawing.Size(270, 21)
        Me.CMB_CONNEXIO.TabIndex = 6
        '
        'L_CRITERIS
        '
        Me.L_CRITERIS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_CRITERIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_CRITERIS.Location = New System.Drawing.Point(564, 117)
        Me.L_CRITERIS.Name = "L_CRITERIS"
        Me.L_CRITERIS.Size = New System.Drawing.Size(90, 18)
        Me.L_CRITERIS.TabIndex = 7
        Me.L_CRITERIS.Text = "Criteris:"
        Me.L_CRITERIS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CMB_CRITERIS
        '
        Me.CMB_CRITERIS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMB_CRITERIS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_CRITERIS.FormattingEnabled = True
        Me.CMB_CRITERIS.Location = New System.Drawing.Point(660, 114)
        Me.CMB_CRITERIS.Name = "CMB_CRITERIS"
        Me.CMB_CRITERIS.Size = New System.Drawing.Size(270, 21)
        Me.CMB_CRITERIS.TabIndex = 8
        '
        'L_TEXT_SQL
        '
        Me.L_TEXT_SQL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_TEXT_SQL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_TEXT_SQL.Location = New System.Drawing.Point(564, 144)
        Me.L_TEXT_SQL.Name = "L_TEXT_SQL"
        Me.L_TEXT_SQL.Size = New System.Drawing.Size(366, 18)
        Me.L_TEXT_SQL.TabIndex = 9
        Me.L_TEXT_SQL.Text = "Text SQL (els criteris van a [CRITERIS]):"
        Me.L_TEXT_SQL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TXT_TEXT_SQL
        '
        Me.TXT_TEXT_SQL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TXT_TEXT_SQL.AcceptsReturn = True
        Me.TXT_TEXT_SQL.Multiline = True
        Me.TXT_TEXT_SQL.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TXT_TEXT_SQL.WordWrap = False
        Me.TXT_TEXT_SQL.Location = New System.Drawing.Point(564, 165)
        Me.TXT_TEXT_SQL.Name = "TXT_TEXT_SQL"
        Me.TXT_TEXT_SQL.Size = New System.Drawing.Size(366, 371)
        Me.TXT_TEXT_SQL.TabIndex = 10
        '
        'B_Refrescar
        '
        Me.B_Refrescar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Refrescar.AutoEllipsis = True
        Me.B_Refrescar.Image = CType(resources.GetObject("B_Refrescar.Image"), System.Drawing.Image)
        Me.B_Refrescar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Refrescar.Location = New System.Drawing.Point(804, 12)
        Me.B_Refrescar.Name = "B_Refrescar"
        Me.B_Refrescar.Size = New System.Drawing.Size(60, 60)
        Me.B_Refrescar.TabIndex = 11
        Me.B_Refrescar.Text = "Carregar"
        Me.B_Refrescar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_Refrescar.UseVisualStyleBackColor = True
        '
        'B_Sortir
        '
        Me.B_Sortir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Sortir.AutoEllipsis = True
        Me.B_Sortir.Image = CType(resources.GetObject("B_Sortir.Image"), System.Drawing.Image)
        Me.B_Sortir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Sortir.Location = New System.Drawing.Point(870, 12)
        Me.B_Sortir.Name = "B_Sortir"
        Me.B_Sortir.Size = New System.Drawing.Size(60, 60)
        Me.B_Sortir.TabIndex = 12
        Me.B_Sortir.Text = "Sortir"
        Me.B_Sortir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_Sortir.UseVisualStyleBackColor = True
        '
        'F_ConsultesSqlMF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(942, 548)
        Me.Controls.Add(Me.B_Sortir)
        Me.Controls.Add(Me.B_Refrescar)
        Me.Controls.Add(Me.TXT_TEXT_SQL)
        Me.Controls.Add(Me.L_TEXT_SQL)
        Me.Controls.Add(Me.CMB_CRITERIS)
        Me.Controls.Add(Me.L_CRITERIS)
        Me.Controls.Add(Me.CMB_CONNEXIO)
        Me.Controls.Add(Me.L_CONNEXIO)
        Me.Controls.Add(Me.CMB_Filtre)
        Me.Controls.Add(Me.L_Filtre)
        Me.Controls.Add(Me.B_Esborrar)
        Me.Controls.Add(Me.B_Nou)
        Me.Controls.Add(Me.G1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "F_ConsultesSqlMF"
        Me.Text = "Consultes"
        CType(Me.G1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._extender, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents G1 As MelviTor.dgvExtended
    Friend WithEvents TT As System.Windows.Forms.ToolTip
    Friend WithEvents _extender As GridViewExtensions.DataGridFilterExtender
    Friend WithEvents B_Nou As System.Windows.Forms.Button
    Friend WithEvents B_Esborrar As System.Windows.Forms.Button
    Friend WithEvents L_Filtre As System.Windows.Forms.Label
    Friend WithEvents CMB_Filtre As System.Windows.Forms.ComboBox
    Friend WithEvents L_CONNEXIO As System.Windows.Forms.Label
    Friend WithEvents CMB_CONNEXIO As MelviTor.M_Class.MyCombo
    Friend WithEvents L_CRITERIS As System.Windows.Forms.Label
    Friend WithEvents CMB_CRITERIS As MelviTor.M_Class.MyCombo
    Friend WithEvents L_TEXT_SQL As System.Windows.Forms.Label
    Friend WithEvents TXT_TEXT_SQL As System.Windows.Forms.TextBox
    Friend WithEvents B_Refrescar As System.Windows.Forms.Button
    Friend WithEvents B_Sortir As System.Windows.Forms.Button
End Class
