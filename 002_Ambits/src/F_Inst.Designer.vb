<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Inst
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DefaultGridFilterFactory1 As GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory = New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory()
        Dim DefaultGridFilterFactory2 As GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory = New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory()
        Dim L_TIPUS_INST As System.Windows.Forms.Label
        Dim L_AMBIT_INST As System.Windows.Forms.Label
        Dim L_ADREÇA_INST As System.Windows.Forms.Label
        Dim L_NOM_INST As System.Windows.Forms.Label
        Dim L_CODI_INST As System.Windows.Forms.Label
        Dim L_HORES_DIA_HIVERN_INST As System.Windows.Forms.Label
        Dim L_HORES_DIA_ESTIU_INST As System.Windows.Forms.Label
        Dim L_EQUIPS_ALIMENTATS_INST As System.Windows.Forms.Label
        Dim L_OBSR_INST As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Inst))
        Me.B_Refrescar = New System.Windows.Forms.Button()
        Me.B_Sortir = New System.Windows.Forms.Button()
        Me.TT = New System.Windows.Forms.ToolTip(Me.components)
        Me.B_AMBIT = New System.Windows.Forms.Button()
        Me.B_TIPUS_INST = New System.Windows.Forms.Button()
        Me.T_Inst = New System.Windows.Forms.TabControl()
        Me.TP_DADES = New System.Windows.Forms.TabPage()
        Me.TXT_OBSR_INST = New System.Windows.Forms.TextBox()
        Me.TXT_EQUIPS_ALIMENTATS_INST = New System.Windows.Forms.TextBox()
        Me.CHK_GESTIOPOLISSA_INST = New System.Windows.Forms.CheckBox()
        Me.NTXT_HORES_DIA_ESTIU_INST = New MelviTor.NumericTextBox()
        Me.NTXT_HORES_DIA_HIVERN_INST = New MelviTor.NumericTextBox()
        Me.CMB_TIPUS_INST = New System.Windows.Forms.ComboBox()
        Me.CMB_AMBIT_INST = New System.Windows.Forms.ComboBox()
        Me.TXT_ADREÇA_INST = New System.Windows.Forms.TextBox()
        Me.TP_POLISSES = New System.Windows.Forms.TabPage()
        Me.CMB_Filtre = New System.Windows.Forms.ComboBox()
        Me.L_Filtre = New System.Windows.Forms.Label()
        Me.B_ESBORRAR_POLISSA = New System.Windows.Forms.Button()
        Me.B_NOVA_POLISSA = New System.Windows.Forms.Button()
        Me.G_PXI = New System.Windows.Forms.DataGridView()
        Me.TP_COMPTA = New System.Windows.Forms.TabPage()
        Me.CMB_FILTRE_COMP = New System.Windows.Forms.ComboBox()
        Me.L_FILTRE_COMP = New System.Windows.Forms.Label()
        Me.G_CXI = New System.Windows.Forms.DataGridView()
        Me.TXT_NOM_INST = New System.Windows.Forms.TextBox()
        Me.TXT_CODI_INST = New System.Windows.Forms.TextBox()
        Me._extender = New GridViewExtensions.DataGridFilterExtender(Me.components)
        Me._extender_comp = New GridViewExtensions.DataGridFilterExtender(Me.components)
        L_TIPUS_INST = New System.Windows.Forms.Label()
        L_AMBIT_INST = New System.Windows.Forms.Label()
        L_ADREÇA_INST = New System.Windows.Forms.Label()
        L_NOM_INST = New System.Windows.Forms.Label()
        L_CODI_INST = New System.Windows.Forms.Label()
        L_HORES_DIA_HIVERN_INST = New System.Windows.Forms.Label()
        L_HORES_DIA_ESTIU_INST = New System.Windows.Forms.Label()
        L_EQUIPS_ALIMENTATS_INST = New System.Windows.Forms.Label()
        L_OBSR_INST = New System.Windows.Forms.Label()
        Me.T_Inst.SuspendLayout()
        Me.TP_DADES.SuspendLayout()
        Me.TP_POLISSES.SuspendLayout()
        CType(Me.G_PXI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_COMPTA.SuspendLayout()
        CType(Me.G_CXI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._extender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._extender_comp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'L_TIPUS_INST
        '
        L_TIPUS_INST.Location = New System.Drawing.Point(71, 76)
        L_TIPUS_INST.Name = "L_TIPUS_INST"
        L_TIPUS_INST.Size = New System.Drawing.Size(110, 13)
        L_TIPUS_INST.TabIndex = 55
        L_TIPUS_INST.Text = "TIPUS_INST"
        L_TIPUS_INST.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_AMBIT_INST
        '
        L_AMBIT_INST.Location = New System.Drawing.Point(71, 36)
        L_AMBIT_INST.Name = "L_AMBIT_INST"
        L_AMBIT_INST.Size = New System.Drawing.Size(110, 13)
        L_AMBIT_INST.TabIndex = 54
        L_AMBIT_INST.Text = "AMBIT_INST"
        L_AMBIT_INST.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_ADREÇA_INST
        '
        L_ADREÇA_INST.Location = New System.Drawing.Point(74, 112)
        L_ADREÇA_INST.Name = "L_ADREÇA_INST"
        L_ADREÇA_INST.Size = New System.Drawing.Size(110, 13)
        L_ADREÇA_INST.TabIndex = 53
        L_ADREÇA_INST.Text = "ADREÇA_INST"
        L_ADREÇA_INST.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_NOM_INST
        '
        L_NOM_INST.Location = New System.Drawing.Point(27, 75)
        L_NOM_INST.Name = "L_NOM_INST"
        L_NOM_INST.Size = New System.Drawing.Size(110, 13)
        L_NOM_INST.TabIndex = 56
        L_NOM_INST.Text = "NOM_INST"
        L_NOM_INST.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_CODI_INST
        '
        L_CODI_INST.Location = New System.Drawing.Point(27, 33)
        L_CODI_INST.Name = "L_CODI_INST"
        L_CODI_INST.Size = New System.Drawing.Size(107, 13)
        L_CODI_INST.TabIndex = 55
        L_CODI_INST.Text = "CODI_INST"
        L_CODI_INST.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_HORES_DIA_HIVERN_INST
        '
        L_HORES_DIA_HIVERN_INST.Location = New System.Drawing.Point(29, 148)
        L_HORES_DIA_HIVERN_INST.Name = "L_HORES_DIA_HIVERN_INST"
        L_HORES_DIA_HIVERN_INST.Size = New System.Drawing.Size(152, 13)
        L_HORES_DIA_HIVERN_INST.TabIndex = 57
        L_HORES_DIA_HIVERN_INST.Text = "HORES_DIA_HIVERN_INST"
        L_HORES_DIA_HIVERN_INST.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_HORES_DIA_ESTIU_INST
        '
        L_HORES_DIA_ESTIU_INST.Location = New System.Drawing.Point(412, 148)
        L_HORES_DIA_ESTIU_INST.Name = "L_HORES_DIA_ESTIU_INST"
        L_HORES_DIA_ESTIU_INST.Size = New System.Drawing.Size(152, 13)
        L_HORES_DIA_ESTIU_INST.TabIndex = 61
        L_HORES_DIA_ESTIU_INST.Text = "HORES_DIA_ESTIU_INST"
        L_HORES_DIA_ESTIU_INST.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_EQUIPS_ALIMENTATS_INST
        '
        L_EQUIPS_ALIMENTATS_INST.Location = New System.Drawing.Point(12, 220)
        L_EQUIPS_ALIMENTATS_INST.Name = "L_EQUIPS_ALIMENTATS_INST"
        L_EQUIPS_ALIMENTATS_INST.Size = New System.Drawing.Size(169, 13)
        L_EQUIPS_ALIMENTATS_INST.TabIndex = 65
        L_EQUIPS_ALIMENTATS_INST.Text = "EQUIPS_ALIMENTATS_INST"
        L_EQUIPS_ALIMENTATS_INST.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_OBSR_INST
        '
        L_OBSR_INST.Location = New System.Drawing.Point(74, 312)
        L_OBSR_INST.Name = "L_OBSR_INST"
        L_OBSR_INST.Size = New System.Drawing.Size(110, 13)
        L_OBSR_INST.TabIndex = 67
        L_OBSR_INST.Text = "OBSR_INST"
        L_OBSR_INST.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'B_Refrescar
        '
        Me.B_Refrescar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Refrescar.AutoEllipsis = True
        Me.B_Refrescar.Image = CType(resources.GetObject("B_Refrescar.Image"), System.Drawing.Image)
        Me.B_Refrescar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Refrescar.Location = New System.Drawing.Point(656, 12)
        Me.B_Refrescar.Name = "B_Refrescar"
        Me.B_Refrescar.Size = New System.Drawing.Size(60, 60)
        Me.B_Refrescar.TabIndex = 3
        Me.B_Refrescar.TabStop = False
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
        Me.B_Sortir.Location = New System.Drawing.Point(732, 12)
        Me.B_Sortir.Name = "B_Sortir"
        Me.B_Sortir.Size = New System.Drawing.Size(60, 60)
        Me.B_Sortir.TabIndex = 5
        Me.B_Sortir.TabStop = False
        Me.B_Sortir.Text = "Sortir"
        Me.B_Sortir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_Sortir.UseVisualStyleBackColor = True
        '
        'TT
        '
        Me.TT.IsBalloon = True
        '
        'B_AMBIT
        '
        Me.B_AMBIT.Image = CType(resources.GetObject("B_AMBIT.Image"), System.Drawing.Image)
        Me.B_AMBIT.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_AMBIT.Location = New System.Drawing.Point(477, 26)
        Me.B_AMBIT.Name = "B_AMBIT"
        Me.B_AMBIT.Size = New System.Drawing.Size(27, 27)
        Me.B_AMBIT.TabIndex = 118
        Me.B_AMBIT.TabStop = False
        Me.B_AMBIT.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.B_AMBIT, "Seleccionar Instal·lació")
        Me.B_AMBIT.UseVisualStyleBackColor = True
        '
        'B_TIPUS_INST
        '
        Me.B_TIPUS_INST.Image = CType(resources.GetObject("B_TIPUS_INST.Image"), System.Drawing.Image)
        Me.B_TIPUS_INST.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_TIPUS_INST.Location = New System.Drawing.Point(477, 66)
        Me.B_TIPUS_INST.Name = "B_TIPUS_INST"
        Me.B_TIPUS_INST.Size = New System.Drawing.Size(27, 27)
        Me.B_TIPUS_INST.TabIndex = 119
        Me.B_TIPUS_INST.TabStop = False
        Me.B_TIPUS_INST.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.B_TIPUS_INST, "Seleccionar Instal·lació")
        Me.B_TIPUS_INST.UseVisualStyleBackColor = True
        '
        'T_Inst
        '
        Me.T_Inst.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_Inst.Controls.Add(Me.TP_DADES)
        Me.T_Inst.Controls.Add(Me.TP_POLISSES)
        Me.T_Inst.Controls.Add(Me.TP_COMPTA)
        Me.T_Inst.Location = New System.Drawing.Point(12, 110)
        Me.T_Inst.Name = "T_Inst"
        Me.T_Inst.SelectedIndex = 0
        Me.T_Inst.Size = New System.Drawing.Size(780, 443)
        Me.T_Inst.TabIndex = 44
        Me.T_Inst.TabStop = False
        '
        'TP_DADES
        '
        Me.TP_DADES.Controls.Add(Me.B_TIPUS_INST)
        Me.TP_DADES.Controls.Add(Me.B_AMBIT)
        Me.TP_DADES.Controls.Add(Me.TXT_OBSR_INST)
        Me.TP_DADES.Controls.Add(L_OBSR_INST)
        Me.TP_DADES.Controls.Add(Me.TXT_EQUIPS_ALIMENTATS_INST)
        Me.TP_DADES.Controls.Add(L_EQUIPS_ALIMENTATS_INST)
        Me.TP_DADES.Controls.Add(Me.CHK_GESTIOPOLISSA_INST)
        Me.TP_DADES.Controls.Add(Me.NTXT_HORES_DIA_ESTIU_INST)
        Me.TP_DADES.Controls.Add(L_HORES_DIA_ESTIU_INST)
        Me.TP_DADES.Controls.Add(Me.NTXT_HORES_DIA_HIVERN_INST)
        Me.TP_DADES.Controls.Add(L_HORES_DIA_HIVERN_INST)
        Me.TP_DADES.Controls.Add(Me.CMB_TIPUS_INST)
        Me.TP_DADES.Controls.Add(Me.CMB_AMBIT_INST)
        Me.TP_DADES.Controls.Add(L_TIPUS_INST)
        Me.TP_DADES.Controls.Add(L_AMBIT_INST)
        Me.TP_DADES.Controls.Add(Me.TXT_ADREÇA_INST)
        Me.TP_DADES.Controls.Add(L_ADREÇA_INST)
        Me.TP_DADES.Location = New System.Drawing.Point(4, 22)
        Me.TP_DADES.Name = "TP_DADES"
        Me.TP_DADES.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_DADES.Size = New System.Drawing.Size(772, 417)
        Me.TP_DADES.TabIndex = 0
        Me.TP_DADES.Text = "Instal·lació"
        Me.TP_DADES.UseVisualStyleBackColor = True
        '
        'TXT_OBSR_INST
        '
        Me.TXT_OBSR_INST.AcceptsReturn = True
        Me.TXT_OBSR_INST.Location = New System.Drawing.Point(187, 309)
        Me.TXT_OBSR_INST.MaxLength = 0
        Me.TXT_OBSR_INST.Multiline = True
        Me.TXT_OBSR_INST.Name = "TXT_OBSR_INST"
        Me.TXT_OBSR_INST.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TXT_OBSR_INST.Size = New System.Drawing.Size(566, 72)
        Me.TXT_OBSR_INST.TabIndex = 9
        '
        'TXT_EQUIPS_ALIMENTATS_INST
        '
        Me.TXT_EQUIPS_ALIMENTATS_INST.AcceptsReturn = True
        Me.TXT_EQUIPS_ALIMENTATS_INST.Location = New System.Drawing.Point(187, 220)
        Me.TXT_EQUIPS_ALIMENTATS_INST.MaxLength = 0
        Me.TXT_EQUIPS_ALIMENTATS_INST.Multiline = True
        Me.TXT_EQUIPS_ALIMENTATS_INST.Name = "TXT_EQUIPS_ALIMENTATS_INST"
        Me.TXT_EQUIPS_ALIMENTATS_INST.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TXT_EQUIPS_ALIMENTATS_INST.Size = New System.Drawing.Size(566, 72)
        Me.TXT_EQUIPS_ALIMENTATS_INST.TabIndex = 8
        '
        'CHK_GESTIOPOLISSA_INST
        '
        Me.CHK_GESTIOPOLISSA_INST.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_GESTIOPOLISSA_INST.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHK_GESTIOPOLISSA_INST.Location = New System.Drawing.Point(50, 180)
        Me.CHK_GESTIOPOLISSA_INST.Name = "CHK_GESTIOPOLISSA_INST"
        Me.CHK_GESTIOPOLISSA_INST.Size = New System.Drawing.Size(153, 24)
        Me.CHK_GESTIOPOLISSA_INST.TabIndex = 7
        Me.CHK_GESTIOPOLISSA_INST.Text = "GESTIOPOLISSA_INST"
        Me.CHK_GESTIOPOLISSA_INST.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHK_GESTIOPOLISSA_INST.UseVisualStyleBackColor = False
        '
        'NTXT_HORES_DIA_ESTIU_INST
        '
        Me.NTXT_HORES_DIA_ESTIU_INST.Location = New System.Drawing.Point(570, 145)
        Me.NTXT_HORES_DIA_ESTIU_INST.Name = "NTXT_HORES_DIA_ESTIU_INST"
        Me.NTXT_HORES_DIA_ESTIU_INST.Size = New System.Drawing.Size(100, 20)
        Me.NTXT_HORES_DIA_ESTIU_INST.TabIndex = 6
        '
        'NTXT_HORES_DIA_HIVERN_INST
        '
        Me.NTXT_HORES_DIA_HIVERN_INST.Location = New System.Drawing.Point(187, 145)
        Me.NTXT_HORES_DIA_HIVERN_INST.Name = "NTXT_HORES_DIA_HIVERN_INST"
        Me.NTXT_HORES_DIA_HIVERN_INST.Size = New System.Drawing.Size(100, 20)
        Me.NTXT_HORES_DIA_HIVERN_INST.TabIndex = 5
        '
        'CMB_TIPUS_INST
        '
        Me.CMB_TIPUS_INST.FormattingEnabled = True
        Me.CMB_TIPUS_INST.Location = New System.Drawing.Point(187, 73)
        Me.CMB_TIPUS_INST.Name = "CMB_TIPUS_INST"
        Me.CMB_TIPUS_INST.Size = New System.Drawing.Size(273, 21)
        Me.CMB_TIPUS_INST.TabIndex = 3
        '
        'CMB_AMBIT_INST
        '
        Me.CMB_AMBIT_INST.FormattingEnabled = True
        Me.CMB_AMBIT_INST.Location = New System.Drawing.Point(187, 33)
        Me.CMB_AMBIT_INST.Name = "CMB_AMBIT_INST"
        Me.CMB_AMBIT_INST.Size = New System.Drawing.Size(273, 21)
        Me.CMB_AMBIT_INST.TabIndex = 2
        '
        'TXT_ADREÇA_INST
        '
        Me.TXT_ADREÇA_INST.Location = New System.Drawing.Point(187, 109)
        Me.TXT_ADREÇA_INST.MaxLength = 0
        Me.TXT_ADREÇA_INST.Name = "TXT_ADREÇA_INST"
        Me.TXT_ADREÇA_INST.Size = New System.Drawing.Size(484, 20)
        Me.TXT_ADREÇA_INST.TabIndex = 4
        '
        'TP_POLISSES
        '
        Me.TP_POLISSES.Controls.Add(Me.CMB_Filtre)
        Me.TP_POLISSES.Controls.Add(Me.L_Filtre)
        Me.TP_POLISSES.Controls.Add(Me.B_ESBORRAR_POLISSA)
        Me.TP_POLISSES.Controls.Add(Me.B_NOVA_POLISSA)
        Me.TP_POLISSES.Controls.Add(Me.G_PXI)
        Me.TP_POLISSES.Location = New System.Drawing.Point(4, 22)
        Me.TP_POLISSES.Name = "TP_POLISSES"
        Me.TP_POLISSES.Size = New System.Drawing.Size(772, 417)
        Me.TP_POLISSES.TabIndex = 2
        Me.TP_POLISSES.Text = "Pòlisses"
        Me.TP_POLISSES.UseVisualStyleBackColor = True
        '
        'CMB_Filtre
        '
        Me.CMB_Filtre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Filtre.FormattingEnabled = True
        Me.CMB_Filtre.Items.AddRange(New Object() {"And", "Or", "Off", "Reset"})
        Me.CMB_Filtre.Location = New System.Drawing.Point(192, 16)
        Me.CMB_Filtre.Name = "CMB_Filtre"
        Me.CMB_Filtre.Size = New System.Drawing.Size(196, 21)
        Me.CMB_Filtre.TabIndex = 120
        Me.CMB_Filtre.TabStop = False
        '
        'L_Filtre
        '
        Me.L_Filtre.Location = New System.Drawing.Point(109, 19)
        Me.L_Filtre.Name = "L_Filtre"
        Me.L_Filtre.Size = New System.Drawing.Size(77, 13)
        Me.L_Filtre.TabIndex = 121
        Me.L_Filtre.Text = "Filtre"
        Me.L_Filtre.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'B_ESBORRAR_POLISSA
        '
        Me.B_ESBORRAR_POLISSA.Image = CType(resources.GetObject("B_ESBORRAR_POLISSA.Image"), System.Drawing.Image)
        Me.B_ESBORRAR_POLISSA.Location = New System.Drawing.Point(37, 12)
        Me.B_ESBORRAR_POLISSA.Name = "B_ESBORRAR_POLISSA"
        Me.B_ESBORRAR_POLISSA.Size = New System.Drawing.Size(25, 25)
        Me.B_ESBORRAR_POLISSA.TabIndex = 119
        Me.B_ESBORRAR_POLISSA.TabStop = False
        Me.B_ESBORRAR_POLISSA.UseVisualStyleBackColor = True
        '
        'B_NOVA_POLISSA
        '
        Me.B_NOVA_POLISSA.Image = CType(resources.GetObject("B_NOVA_POLISSA.Image"), System.Drawing.Image)
        Me.B_NOVA_POLISSA.Location = New System.Drawing.Point(6, 12)
        Me.B_NOVA_POLISSA.Name = "B_NOVA_POLISSA"
        Me.B_NOVA_POLISSA.Size = New System.Drawing.Size(25, 25)
        Me.B_NOVA_POLISSA.TabIndex = 118
        Me.B_NOVA_POLISSA.TabStop = False
        Me.B_NOVA_POLISSA.UseVisualStyleBackColor = True
        '
        'G_PXI
        '
        Me.G_PXI.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.G_PXI.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.G_PXI.Location = New System.Drawing.Point(3, 68)
        Me.G_PXI.Name = "G_PXI"
        Me.G_PXI.Size = New System.Drawing.Size(766, 346)
        Me.G_PXI.TabIndex = 5
        '
        'TP_COMPTA
        '
        Me.TP_COMPTA.Controls.Add(Me.CMB_FILTRE_COMP)
        Me.TP_COMPTA.Controls.Add(Me.L_FILTRE_COMP)
        Me.TP_COMPTA.Controls.Add(Me.G_CXI)
        Me.TP_COMPTA.Location = New System.Drawing.Point(4, 22)
        Me.TP_COMPTA.Name = "TP_COMPTA"
        Me.TP_COMPTA.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_COMPTA.Size = New System.Drawing.Size(772, 417)
        Me.TP_COMPTA.TabIndex = 1
        Me.TP_COMPTA.Text = "Comptadors"
        Me.TP_COMPTA.UseVisualStyleBackColor = True
        '
        'CMB_FILTRE_COMP
        '
        Me.CMB_FILTRE_COMP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_FILTRE_COMP.FormattingEnabled = True
        Me.CMB_FILTRE_COMP.Items.AddRange(New Object() {"And", "Or", "Off", "Reset"})
        Me.CMB_FILTRE_COMP.Location = New System.Drawing.Point(192, 16)
        Me.CMB_FILTRE_COMP.Name = "CMB_FILTRE_COMP"
        Me.CMB_FILTRE_COMP.Size = New System.Drawing.Size(196, 21)
        Me.CMB_FILTRE_COMP.TabIndex = 123
        Me.CMB_FILTRE_COMP.TabStop = False
        '
        'L_FILTRE_COMP
        '
        Me.L_FILTRE_COMP.Location = New System.Drawing.Point(109, 19)
        Me.L_FILTRE_COMP.Name = "L_FILTRE_COMP"
        Me.L_FILTRE_COMP.Size = New System.Drawing.Size(77, 13)
        Me.L_FILTRE_COMP.TabIndex = 124
        Me.L_FILTRE_COMP.Text = "Filtre"
        Me.L_FILTRE_COMP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'G_CXI
        '
        Me.G_CXI.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.G_CXI.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.G_CXI.Location = New System.Drawing.Point(3, 68)
        Me.G_CXI.Name = "G_CXI"
        Me.G_CXI.Size = New System.Drawing.Size(766, 346)
        Me.G_CXI.TabIndex = 122
        '
        'TXT_NOM_INST
        '
        Me.TXT_NOM_INST.Location = New System.Drawing.Point(140, 72)
        Me.TXT_NOM_INST.MaxLength = 0
        Me.TXT_NOM_INST.Name = "TXT_NOM_INST"
        Me.TXT_NOM_INST.Size = New System.Drawing.Size(478, 20)
        Me.TXT_NOM_INST.TabIndex = 1
        '
        'TXT_CODI_INST
        '
        Me.TXT_CODI_INST.BackColor = System.Drawing.Color.White
        Me.TXT_CODI_INST.Location = New System.Drawing.Point(140, 33)
        Me.TXT_CODI_INST.MaxLength = 0
        Me.TXT_CODI_INST.Name = "TXT_CODI_INST"
        Me.TXT_CODI_INST.Size = New System.Drawing.Size(273, 20)
        Me.TXT_CODI_INST.TabIndex = 0
        '
        '_extender
        '
        Me._extender.AutoRefreshMode = GridViewExtensions.RefreshMode.OnInput
        Me._extender.DataGridView = Me.G_PXI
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
        '_extender_comp
        '
        Me._extender_comp.AutoRefreshMode = GridViewExtensions.RefreshMode.OnInput
        Me._extender_comp.DataGridView = Me.G_CXI
        Me._extender_comp.FilterBoxPosition = GridViewExtensions.FilterPosition.Off
        DefaultGridFilterFactory2.CreateDistinctGridFilters = False
        DefaultGridFilterFactory2.DefaultGridFilterType = GetType(GridViewExtensions.GridFilters.TextGridFilter)
        DefaultGridFilterFactory2.DefaultShowDateInBetweenOperator = False
        DefaultGridFilterFactory2.DefaultShowNumericInBetweenOperator = False
        DefaultGridFilterFactory2.HandleEnumerationTypes = True
        DefaultGridFilterFactory2.MaximumDistinctValues = 20
        Me._extender_comp.FilterFactory = DefaultGridFilterFactory2
        Me._extender_comp.FilterTextVisible = False
        '
        'F_Inst
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(804, 560)
        Me.Controls.Add(Me.TXT_NOM_INST)
        Me.Controls.Add(L_NOM_INST)
        Me.Controls.Add(L_CODI_INST)
        Me.Controls.Add(Me.TXT_CODI_INST)
        Me.Controls.Add(Me.T_Inst)
        Me.Controls.Add(Me.B_Refrescar)
        Me.Controls.Add(Me.B_Sortir)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.Name = "F_Inst"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "F_Inst"
        Me.T_Inst.ResumeLayout(False)
        Me.TP_DADES.ResumeLayout(False)
        Me.TP_DADES.PerformLayout()
        Me.TP_POLISSES.ResumeLayout(False)
        CType(Me.G_PXI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_COMPTA.ResumeLayout(False)
        CType(Me.G_CXI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._extender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._extender_comp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents B_Refrescar As System.Windows.Forms.Button
    Friend WithEvents B_Sortir As System.Windows.Forms.Button
    Friend WithEvents TT As System.Windows.Forms.ToolTip
    Friend WithEvents T_Inst As System.Windows.Forms.TabControl
    Friend WithEvents TP_DADES As System.Windows.Forms.TabPage
    Friend WithEvents TP_COMPTA As System.Windows.Forms.TabPage
    Friend WithEvents CMB_TIPUS_INST As System.Windows.Forms.ComboBox
    Friend WithEvents CMB_AMBIT_INST As System.Windows.Forms.ComboBox
    Friend WithEvents TXT_ADREÇA_INST As System.Windows.Forms.TextBox
    Friend WithEvents TP_POLISSES As System.Windows.Forms.TabPage
    Friend WithEvents TXT_NOM_INST As System.Windows.Forms.TextBox
    Friend WithEvents TXT_CODI_INST As System.Windows.Forms.TextBox
    Friend WithEvents NTXT_HORES_DIA_ESTIU_INST As MelviTor.NumericTextBox
    Friend WithEvents NTXT_HORES_DIA_HIVERN_INST As MelviTor.NumericTextBox
    Friend WithEvents CHK_GESTIOPOLISSA_INST As System.Windows.Forms.CheckBox
    Friend WithEvents TXT_OBSR_INST As System.Windows.Forms.TextBox
    Friend WithEvents TXT_EQUIPS_ALIMENTATS_INST As System.Windows.Forms.TextBox
    Friend WithEvents G_PXI As System.Windows.Forms.DataGridView
    Friend WithEvents B_ESBORRAR_POLISSA As System.Windows.Forms.Button
    Friend WithEvents B_NOVA_POLISSA As System.Windows.Forms.Button
    Friend WithEvents _extender As GridViewExtensions.DataGridFilterExtender
    Friend WithEvents CMB_Filtre As System.Windows.Forms.ComboBox
    Friend WithEvents L_Filtre As System.Windows.Forms.Label
    Friend WithEvents CMB_FILTRE_COMP As System.Windows.Forms.ComboBox
    Friend WithEvents L_FILTRE_COMP As System.Windows.Forms.Label
    Friend WithEvents G_CXI As System.Windows.Forms.DataGridView
    Friend WithEvents _extender_comp As GridViewExtensions.DataGridFilterExtender
    Friend WithEvents B_TIPUS_INST As System.Windows.Forms.Button
    Friend WithEvents B_AMBIT As System.Windows.Forms.Button
End Class
