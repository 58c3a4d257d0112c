<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Comptador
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
        Dim L_CODI_INST_COMP As System.Windows.Forms.Label
        Dim L_AMBIT_COMP As System.Windows.Forms.Label
        Dim L_UBICACIO_COMP As System.Windows.Forms.Label
        Dim L_RELACIO_COMP As System.Windows.Forms.Label
        Dim L_CONFIG_LECTURES As System.Windows.Forms.Label
        Dim L_RUTA_COMP As System.Windows.Forms.Label
        Dim L_NOM_COMP As System.Windows.Forms.Label
        Dim L_C_COMPTAEL_COMP As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Comptador))
        Me.B_Refrescar = New System.Windows.Forms.Button()
        Me.B_Sortir = New System.Windows.Forms.Button()
        Me.TT = New System.Windows.Forms.ToolTip(Me.components)
        Me.B_AMBIT = New System.Windows.Forms.Button()
        Me.B_INSTALACIO = New System.Windows.Forms.Button()
        Me.B_RELACIO = New System.Windows.Forms.Button()
        Me.B_RUTA = New System.Windows.Forms.Button()
        Me.T_Comptador = New System.Windows.Forms.TabControl()
        Me.TP_Dades = New System.Windows.Forms.TabPage()
        Me.CMB_CODI_INST_COMP = New System.Windows.Forms.ComboBox()
        Me.CMB_AMBIT_COMP = New System.Windows.Forms.ComboBox()
        Me.TXT_UBICACIO_COMP = New System.Windows.Forms.TextBox()
        Me.CMB_RELACIO_COMP = New System.Windows.Forms.ComboBox()
        Me.TP_CONFIG_LECT = New System.Windows.Forms.TabPage()
        Me.P_CONFIG = New System.Windows.Forms.Panel()
        Me.CHK_LECT_P3_A_COMP = New System.Windows.Forms.CheckBox()
        Me.CHK_LECT_P1_A_COMP = New System.Windows.Forms.CheckBox()
        Me.CHK_LECT_P6_R_COMP = New System.Windows.Forms.CheckBox()
        Me.CHK_LECT_P2_A_COMP = New System.Windows.Forms.CheckBox()
        Me.CHK_LECT_P5_R_COMP = New System.Windows.Forms.CheckBox()
        Me.CHK_LECT_P4_A_COMP = New System.Windows.Forms.CheckBox()
        Me.CHK_LECT_P4_R_COMP = New System.Windows.Forms.CheckBox()
        Me.CHK_LECT_P5_A_COMP = New System.Windows.Forms.CheckBox()
        Me.CHK_LECT_P3_R_COMP = New System.Windows.Forms.CheckBox()
        Me.CHK_LECT_P6_A_COMP = New System.Windows.Forms.CheckBox()
        Me.CHK_LECT_P2_R_COMP = New System.Windows.Forms.CheckBox()
        Me.CHK_LECT_P1_R_COMP = New System.Windows.Forms.CheckBox()
        Me.CMB_RUTA_COMP = New System.Windows.Forms.ComboBox()
        Me.TXT_NOM_COMP = New System.Windows.Forms.TextBox()
        Me.TXT_C_COMPTAEL_COMP = New System.Windows.Forms.TextBox()
        L_CODI_INST_COMP = New System.Windows.Forms.Label()
        L_AMBIT_COMP = New System.Windows.Forms.Label()
        L_UBICACIO_COMP = New System.Windows.Forms.Label()
        L_RELACIO_COMP = New System.Windows.Forms.Label()
        L_CONFIG_LECTURES = New System.Windows.Forms.Label()
        L_RUTA_COMP = New System.Windows.Forms.Label()
        L_NOM_COMP = New System.Windows.Forms.Label()
        L_C_COMPTAEL_COMP = New System.Windows.Forms.Label()
        Me.T_Comptador.SuspendLayout()
        Me.TP_Dades.SuspendLayout()
        Me.TP_CONFIG_LECT.SuspendLayout()
        Me.P_CONFIG.SuspendLayout()
        Me.SuspendLayout()
        '
        'L_CODI_INST_COMP
        '
        L_CODI_INST_COMP.Location = New System.Drawing.Point(34, 49)
        L_CODI_INST_COMP.Name = "L_CODI_INST_COMP"
        L_CODI_INST_COMP.Size = New System.Drawing.Size(110, 13)
        L_CODI_INST_COMP.TabIndex = 130
        L_CODI_INST_COMP.Text = "CODI_INST_COMP"
        L_CODI_INST_COMP.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_AMBIT_COMP
        '
        L_AMBIT_COMP.Location = New System.Drawing.Point(34, 85)
        L_AMBIT_COMP.Name = "L_AMBIT_COMP"
        L_AMBIT_COMP.Size = New System.Drawing.Size(110, 13)
        L_AMBIT_COMP.TabIndex = 129
        L_AMBIT_COMP.Text = "AMBIT_COMP"
        L_AMBIT_COMP.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_UBICACIO_COMP
        '
        L_UBICACIO_COMP.Location = New System.Drawing.Point(37, 127)
        L_UBICACIO_COMP.Name = "L_UBICACIO_COMP"
        L_UBICACIO_COMP.Size = New System.Drawing.Size(110, 13)
        L_UBICACIO_COMP.TabIndex = 128
        L_UBICACIO_COMP.Text = "UBICACIO_COMP"
        L_UBICACIO_COMP.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_RELACIO_COMP
        '
        L_RELACIO_COMP.Location = New System.Drawing.Point(34, 167)
        L_RELACIO_COMP.Name = "L_RELACIO_COMP"
        L_RELACIO_COMP.Size = New System.Drawing.Size(110, 13)
        L_RELACIO_COMP.TabIndex = 126
        L_RELACIO_COMP.Text = "RELACIO_COMP"
        L_RELACIO_COMP.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_CONFIG_LECTURES
        '
        L_CONFIG_LECTURES.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        L_CONFIG_LECTURES.Location = New System.Drawing.Point(36, 82)
        L_CONFIG_LECTURES.Name = "L_CONFIG_LECTURES"
        L_CONFIG_LECTURES.Size = New System.Drawing.Size(225, 13)
        L_CONFIG_LECTURES.TabIndex = 137
        L_CONFIG_LECTURES.Text = "Configuració: Quines Lectures"
        '
        'L_RUTA_COMP
        '
        L_RUTA_COMP.Location = New System.Drawing.Point(36, 32)
        L_RUTA_COMP.Name = "L_RUTA_COMP"
        L_RUTA_COMP.Size = New System.Drawing.Size(110, 13)
        L_RUTA_COMP.TabIndex = 136
        L_RUTA_COMP.Text = "Ruta"
        L_RUTA_COMP.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_NOM_COMP
        '
        L_NOM_COMP.Location = New System.Drawing.Point(12, 55)
        L_NOM_COMP.Name = "L_NOM_COMP"
        L_NOM_COMP.Size = New System.Drawing.Size(110, 13)
        L_NOM_COMP.TabIndex = 131
        L_NOM_COMP.Text = "NOM_COMP"
        L_NOM_COMP.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_C_COMPTAEL_COMP
        '
        L_C_COMPTAEL_COMP.Location = New System.Drawing.Point(12, 26)
        L_C_COMPTAEL_COMP.Name = "L_C_COMPTAEL_COMP"
        L_C_COMPTAEL_COMP.Size = New System.Drawing.Size(107, 13)
        L_C_COMPTAEL_COMP.TabIndex = 130
        L_C_COMPTAEL_COMP.Text = "C_COMPTAEL_COMP"
        L_C_COMPTAEL_COMP.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'B_Refrescar
        '
        Me.B_Refrescar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Refrescar.AutoEllipsis = True
        Me.B_Refrescar.Image = CType(resources.GetObject("B_Refrescar.Image"), System.Drawing.Image)
        Me.B_Refrescar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Refrescar.Location = New System.Drawing.Point(812, 12)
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
        Me.B_Sortir.Location = New System.Drawing.Point(888, 12)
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
        Me.B_AMBIT.Location = New System.Drawing.Point(429, 75)
        Me.B_AMBIT.Name = "B_AMBIT"
        Me.B_AMBIT.Size = New System.Drawing.Size(27, 27)
        Me.B_AMBIT.TabIndex = 133
        Me.B_AMBIT.TabStop = False
        Me.B_AMBIT.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.B_AMBIT, "Seleccionar Instal·lació")
        Me.B_AMBIT.UseVisualStyleBackColor = True
        '
        'B_INSTALACIO
        '
        Me.B_INSTALACIO.Image = CType(resources.GetObject("B_INSTALACIO.Image"), System.Drawing.Image)
        Me.B_INSTALACIO.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_INSTALACIO.Location = New System.Drawing.Point(429, 39)
        Me.B_INSTALACIO.Name = "B_INSTALACIO"
        Me.B_INSTALACIO.Size = New System.Drawing.Size(27, 27)
        Me.B_INSTALACIO.TabIndex = 132
        Me.B_INSTALACIO.TabStop = False
        Me.B_INSTALACIO.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.B_INSTALACIO, "Seleccionar Instal·lació")
        Me.B_INSTALACIO.UseVisualStyleBackColor = True
        '
        'B_RELACIO
        '
        Me.B_RELACIO.Image = CType(resources.GetObject("B_RELACIO.Image"), System.Drawing.Image)
        Me.B_RELACIO.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_RELACIO.Location = New System.Drawing.Point(429, 157)
        Me.B_RELACIO.Name = "B_RELACIO"
        Me.B_RELACIO.Size = New System.Drawing.Size(27, 27)
        Me.B_RELACIO.TabIndex = 131
        Me.B_RELACIO.TabStop = False
        Me.B_RELACIO.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.B_RELACIO, "Seleccionar Relació")
        Me.B_RELACIO.UseVisualStyleBackColor = True
        '
        'B_RUTA
        '
        Me.B_RUTA.Image = CType(resources.GetObject("B_RUTA.Image"), System.Drawing.Image)
        Me.B_RUTA.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_RUTA.Location = New System.Drawing.Point(654, 23)
        Me.B_RUTA.Name = "B_RUTA"
        Me.B_RUTA.Size = New System.Drawing.Size(27, 27)
        Me.B_RUTA.TabIndex = 139
        Me.B_RUTA.TabStop = False
        Me.B_RUTA.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.B_RUTA, "Seleccionar Ruta")
        Me.B_RUTA.UseVisualStyleBackColor = True
        '
        'T_Comptador
        '
        Me.T_Comptador.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_Comptador.Controls.Add(Me.TP_Dades)
        Me.T_Comptador.Controls.Add(Me.TP_CONFIG_LECT)
        Me.T_Comptador.Location = New System.Drawing.Point(12, 96)
        Me.T_Comptador.Name = "T_Comptador"
        Me.T_Comptador.SelectedIndex = 0
        Me.T_Comptador.Size = New System.Drawing.Size(936, 567)
        Me.T_Comptador.TabIndex = 119
        '
        'TP_Dades
        '
        Me.TP_Dades.Controls.Add(Me.B_AMBIT)
        Me.TP_Dades.Controls.Add(Me.B_INSTALACIO)
        Me.TP_Dades.Controls.Add(Me.B_RELACIO)
        Me.TP_Dades.Controls.Add(Me.CMB_CODI_INST_COMP)
        Me.TP_Dades.Controls.Add(Me.CMB_AMBIT_COMP)
        Me.TP_Dades.Controls.Add(L_CODI_INST_COMP)
        Me.TP_Dades.Controls.Add(L_AMBIT_COMP)
        Me.TP_Dades.Controls.Add(Me.TXT_UBICACIO_COMP)
        Me.TP_Dades.Controls.Add(L_UBICACIO_COMP)
        Me.TP_Dades.Controls.Add(Me.CMB_RELACIO_COMP)
        Me.TP_Dades.Controls.Add(L_RELACIO_COMP)
        Me.TP_Dades.Location = New System.Drawing.Point(4, 22)
        Me.TP_Dades.Name = "TP_Dades"
        Me.TP_Dades.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_Dades.Size = New System.Drawing.Size(928, 541)
        Me.TP_Dades.TabIndex = 0
        Me.TP_Dades.Text = "Dades"
        Me.TP_Dades.UseVisualStyleBackColor = True
        '
        'CMB_CODI_INST_COMP
        '
        Me.CMB_CODI_INST_COMP.FormattingEnabled = True
        Me.CMB_CODI_INST_COMP.Location = New System.Drawing.Point(150, 46)
        Me.CMB_CODI_INST_COMP.Name = "CMB_CODI_INST_COMP"
        Me.CMB_CODI_INST_COMP.Size = New System.Drawing.Size(273, 21)
        Me.CMB_CODI_INST_COMP.TabIndex = 121
        '
        'CMB_AMBIT_COMP
        '
        Me.CMB_AMBIT_COMP.FormattingEnabled = True
        Me.CMB_AMBIT_COMP.Location = New System.Drawing.Point(150, 82)
        Me.CMB_AMBIT_COMP.Name = "CMB_AMBIT_COMP"
        Me.CMB_AMBIT_COMP.Size = New System.Drawing.Size(273, 21)
        Me.CMB_AMBIT_COMP.TabIndex = 122
        '
        'TXT_UBICACIO_COMP
        '
        Me.TXT_UBICACIO_COMP.Location = New System.Drawing.Point(150, 124)
        Me.TXT_UBICACIO_COMP.MaxLength = 0
        Me.TXT_UBICACIO_COMP.Name = "TXT_UBICACIO_COMP"
        Me.TXT_UBICACIO_COMP.Size = New System.Drawing.Size(484, 20)
        Me.TXT_UBICACIO_COMP.TabIndex = 123
        '
        'CMB_RELACIO_COMP
        '
        Me.CMB_RELACIO_COMP.FormattingEnabled = True
        Me.CMB_RELACIO_COMP.Location = New System.Drawing.Point(150, 164)
        Me.CMB_RELACIO_COMP.Name = "CMB_RELACIO_COMP"
        Me.CMB_RELACIO_COMP.Size = New System.Drawing.Size(273, 21)
        Me.CMB_RELACIO_COMP.TabIndex = 124
        '
        'TP_CONFIG_LECT
        '
        Me.TP_CONFIG_LECT.Controls.Add(Me.B_RUTA)
        Me.TP_CONFIG_LECT.Controls.Add(Me.P_CONFIG)
        Me.TP_CONFIG_LECT.Controls.Add(L_CONFIG_LECTURES)
        Me.TP_CONFIG_LECT.Controls.Add(Me.CMB_RUTA_COMP)
        Me.TP_CONFIG_LECT.Controls.Add(L_RUTA_COMP)
        Me.TP_CONFIG_LECT.Location = New System.Drawing.Point(4, 22)
        Me.TP_CONFIG_LECT.Name = "TP_CONFIG_LECT"
        Me.TP_CONFIG_LECT.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_CONFIG_LECT.Size = New System.Drawing.Size(928, 541)
        Me.TP_CONFIG_LECT.TabIndex = 1
        Me.TP_CONFIG_LECT.Text = "Configuració Lectures"
        Me.TP_CONFIG_LECT.UseVisualStyleBackColor = True
        '
        'P_CONFIG
        '
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P3_A_COMP)
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P1_A_COMP)
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P6_R_COMP)
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P2_A_COMP)
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P5_R_COMP)
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P4_A_COMP)
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P4_R_COMP)
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P5_A_COMP)
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P3_R_COMP)
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P6_A_COMP)
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P2_R_COMP)
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P1_R_COMP)
        Me.P_CONFIG.Location = New System.Drawing.Point(162, 98)
        Me.P_CONFIG.Name = "P_CONFIG"
        Me.P_CONFIG.Size = New System.Drawing.Size(379, 249)
        Me.P_CONFIG.TabIndex = 138
        '
        'CHK_LECT_P3_A_COMP
        '
        Me.CHK_LECT_P3_A_COMP.AutoSize = True
        Me.CHK_LECT_P3_A_COMP.Location = New System.Drawing.Point(32, 82)
        Me.CHK_LECT_P3_A_COMP.Name = "CHK_LECT_P3_A_COMP"
        Me.CHK_LECT_P3_A_COMP.Size = New System.Drawing.Size(72, 17)
        Me.CHK_LECT_P3_A_COMP.TabIndex = 122
        Me.CHK_LECT_P3_A_COMP.Text = "Activa P3"
        Me.CHK_LECT_P3_A_COMP.UseVisualStyleBackColor = True
        '
        'CHK_LECT_P1_A_COMP
        '
        Me.CHK_LECT_P1_A_COMP.AutoSize = True
        Me.CHK_LECT_P1_A_COMP.Location = New System.Drawing.Point(32, 14)
        Me.CHK_LECT_P1_A_COMP.Name = "CHK_LECT_P1_A_COMP"
        Me.CHK_LECT_P1_A_COMP.Size = New System.Drawing.Size(72, 17)
        Me.CHK_LECT_P1_A_COMP.TabIndex = 120
        Me.CHK_LECT_P1_A_COMP.Text = "Activa P1"
        Me.CHK_LECT_P1_A_COMP.UseVisualStyleBackColor = True
        '
        'CHK_LECT_P6_R_COMP
        '
        Me.CHK_LECT_P6_R_COMP.AutoSize = True
        Me.CHK_LECT_P6_R_COMP.Location = New System.Drawing.Point(250, 195)
        Me.CHK_LECT_P6_R_COMP.Name = "CHK_LECT_P6_R_COMP"
        Me.CHK_LECT_P6_R_COMP.Size = New System.Drawing.Size(85, 17)
        Me.CHK_LECT_P6_R_COMP.TabIndex = 131
        Me.CHK_LECT_P6_R_COMP.Text = "Reactiva P6"
        Me.CHK_LECT_P6_R_COMP.UseVisualStyleBackColor = True
        '
        'CHK_LECT_P2_A_COMP
        '
        Me.CHK_LECT_P2_A_COMP.AutoSize = True
        Me.CHK_LECT_P2_A_COMP.Location = New System.Drawing.Point(32, 47)
        Me.CHK_LECT_P2_A_COMP.Name = "CHK_LECT_P2_A_COMP"
        Me.CHK_LECT_P2_A_COMP.Size = New System.Drawing.Size(72, 17)
        Me.CHK_LECT_P2_A_COMP.TabIndex = 121
        Me.CHK_LECT_P2_A_COMP.Text = "Activa P2"
        Me.CHK_LECT_P2_A_COMP.UseVisualStyleBackColor = True
        '
        'CHK_LECT_P5_R_COMP
        '
        Me.CHK_LECT_P5_R_COMP.AutoSize = True
        Me.CHK_LECT_P5_R_COMP.Location = New System.Drawing.Point(250, 156)
        Me.CHK_LECT_P5_R_COMP.Name = "CHK_LECT_P5_R_COMP"
        Me.CHK_LECT_P5_R_COMP.Size = New System.Drawing.Size(85, 17)
        Me.CHK_LECT_P5_R_COMP.TabIndex = 130
        Me.CHK_LECT_P5_R_COMP.Text = "Reactiva P5"
        Me.CHK_LECT_P5_R_COMP.UseVisualStyleBackColor = True
        '
        'CHK_LECT_P4_A_COMP
        '
        Me.CHK_LECT_P4_A_COMP.AutoSize = True
        Me.CHK_LECT_P4_A_COMP.Location = New System.Drawing.Point(32, 119)
        Me.CHK_LECT_P4_A_COMP.Name = "CHK_LECT_P4_A_COMP"
        Me.CHK_LECT_P4_A_COMP.Size = New System.Drawing.Size(72, 17)
        Me.CHK_LECT_P4_A_COMP.TabIndex = 123
        Me.CHK_LECT_P4_A_COMP.Text = "Activa P4"
        Me.CHK_LECT_P4_A_COMP.UseVisualStyleBackColor = True
        '
        'CHK_LECT_P4_R_COMP
        '
        Me.CHK_LECT_P4_R_COMP.AutoSize = True
        Me.CHK_LECT_P4_R_COMP.Location = New System.Drawing.Point(250, 119)
        Me.CHK_LECT_P4_R_COMP.Name = "CHK_LECT_P4_R_COMP"
        Me.CHK_LECT_P4_R_COMP.Size = New System.Drawing.Size(85, 17)
        Me.CHK_LECT_P4_R_COMP.TabIndex = 129
        Me.CHK_LECT_P4_R_COMP.Text = "Reactiva P4"
        Me.CHK_LECT_P4_R_COMP.UseVisualStyleBackColor = True
        '
        'CHK_LECT_P5_A_COMP
        '
        Me.CHK_LECT_P5_A_COMP.AutoSize = True
        Me.CHK_LECT_P5_A_COMP.Location = New System.Drawing.Point(32, 156)
        Me.CHK_LECT_P5_A_COMP.Name = "CHK_LECT_P5_A_COMP"
        Me.CHK_LECT_P5_A_COMP.Size = New System.Drawing.Size(72, 17)
        Me.CHK_LECT_P5_A_COMP.TabIndex = 124
        Me.CHK_LECT_P5_A_COMP.Text = "Activa P5"
        Me.CHK_LECT_P5_A_COMP.UseVisualStyleBackColor = True
        '
        'CHK_LECT_P3_R_COMP
        '
        Me.CHK_LECT_P3_R_COMP.AutoSize = True
        Me.CHK_LECT_P3_R_COMP.Location = New System.Drawing.Point(250, 82)
        Me.CHK_LECT_P3_R_COMP.Name = "CHK_LECT_P3_R_COMP"
        Me.CHK_LECT_P3_R_COMP.Size = New System.Drawing.Size(85, 17)
        Me.CHK_LECT_P3_R_COMP.TabIndex = 128
        Me.CHK_LECT_P3_R_COMP.Text = "Reactiva P3"
        Me.CHK_LECT_P3_R_COMP.UseVisualStyleBackColor = True
        '
        'CHK_LECT_P6_A_COMP
        '
        Me.CHK_LECT_P6_A_COMP.AutoSize = True
        Me.CHK_LECT_P6_A_COMP.Location = New System.Drawing.Point(32, 195)
        Me.CHK_LECT_P6_A_COMP.Name = "CHK_LECT_P6_A_COMP"
        Me.CHK_LECT_P6_A_COMP.Size = New System.Drawing.Size(72, 17)
        Me.CHK_LECT_P6_A_COMP.TabIndex = 125
        Me.CHK_LECT_P6_A_COMP.Text = "Activa P6"
        Me.CHK_LECT_P6_A_COMP.UseVisualStyleBackColor = True
        '
        'CHK_LECT_P2_R_COMP
        '
        Me.CHK_LECT_P2_R_COMP.AutoSize = True
        Me.CHK_LECT_P2_R_COMP.Location = New System.Drawing.Point(250, 47)
        Me.CHK_LECT_P2_R_COMP.Name = "CHK_LECT_P2_R_COMP"
        Me.CHK_LECT_P2_R_COMP.Size = New System.Drawing.Size(85, 17)
        Me.CHK_LECT_P2_R_COMP.TabIndex = 127
        Me.CHK_LECT_P2_R_COMP.Text = "Reactiva P2"
        Me.CHK_LECT_P2_R_COMP.UseVisualStyleBackColor = True
        '
        'CHK_LECT_P1_R_COMP
        '
        Me.CHK_LECT_P1_R_COMP.AutoSize = True
        Me.CHK_LECT_P1_R_COMP.Location = New System.Drawing.Point(250, 14)
        Me.CHK_LECT_P1_R_COMP.Name = "CHK_LECT_P1_R_COMP"
        Me.CHK_LECT_P1_R_COMP.Size = New System.Drawing.Size(85, 17)
        Me.CHK_LECT_P1_R_COMP.TabIndex = 126
        Me.CHK_LECT_P1_R_COMP.Text = "Reactiva P1"
        Me.CHK_LECT_P1_R_COMP.UseVisualStyleBackColor = True
        '
        'CMB_RUTA_COMP
        '
        Me.CMB_RUTA_COMP.FormattingEnabled = True
        Me.CMB_RUTA_COMP.Location = New System.Drawing.Point(162, 29)
        Me.CMB_RUTA_COMP.Name = "CMB_RUTA_COMP"
        Me.CMB_RUTA_COMP.Size = New System.Drawing.Size(486, 21)
        Me.CMB_RUTA_COMP.TabIndex = 135
        '
        'TXT_NOM_COMP
        '
        Me.TXT_NOM_COMP.Location = New System.Drawing.Point(125, 52)
        Me.TXT_NOM_COMP.MaxLength = 50
        Me.TXT_NOM_COMP.Name = "TXT_NOM_COMP"
        Me.TXT_NOM_COMP.Size = New System.Drawing.Size(478, 20)
        Me.TXT_NOM_COMP.TabIndex = 129
        '
        'TXT_C_COMPTAEL_COMP
        '
        Me.TXT_C_COMPTAEL_COMP.BackColor = System.Drawing.Color.White
        Me.TXT_C_COMPTAEL_COMP.Location = New System.Drawing.Point(125, 26)
        Me.TXT_C_COMPTAEL_COMP.MaxLength = 10
        Me.TXT_C_COMPTAEL_COMP.Name = "TXT_C_COMPTAEL_COMP"
        Me.TXT_C_COMPTAEL_COMP.Size = New System.Drawing.Size(273, 20)
        Me.TXT_C_COMPTAEL_COMP.TabIndex = 128
        '
        'F_Comptador
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(960, 675)
        Me.Controls.Add(Me.TXT_NOM_COMP)
        Me.Controls.Add(L_NOM_COMP)
        Me.Controls.Add(L_C_COMPTAEL_COMP)
        Me.Controls.Add(Me.TXT_C_COMPTAEL_COMP)
        Me.Controls.Add(Me.T_Comptador)
        Me.Controls.Add(Me.B_Refrescar)
        Me.Controls.Add(Me.B_Sortir)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.Name = "F_Comptador"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "F_Comptador"
        Me.T_Comptador.ResumeLayout(False)
        Me.TP_Dades.ResumeLayout(False)
        Me.TP_Dades.PerformLayout()
        Me.TP_CONFIG_LECT.ResumeLayout(False)
        Me.P_CONFIG.ResumeLayout(False)
        Me.P_CONFIG.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents B_Refrescar As System.Windows.Forms.Button
    Friend WithEvents B_Sortir As System.Windows.Forms.Button
    Friend WithEvents TT As System.Windows.Forms.ToolTip
    Friend WithEvents T_Comptador As System.Windows.Forms.TabControl
    Friend WithEvents TP_Dades As System.Windows.Forms.TabPage
    Friend WithEvents TP_CONFIG_LECT As System.Windows.Forms.TabPage
    Friend WithEvents B_AMBIT As System.Windows.Forms.Button
    Friend WithEvents B_INSTALACIO As System.Windows.Forms.Button
    Friend WithEvents B_RELACIO As System.Windows.Forms.Button
    Friend WithEvents CMB_CODI_INST_COMP As System.Windows.Forms.ComboBox
    Friend WithEvents CMB_AMBIT_COMP As System.Windows.Forms.ComboBox
    Friend WithEvents TXT_UBICACIO_COMP As System.Windows.Forms.TextBox
    Friend WithEvents CMB_RELACIO_COMP As System.Windows.Forms.ComboBox
    Friend WithEvents B_RUTA As System.Windows.Forms.Button
    Friend WithEvents P_CONFIG As System.Windows.Forms.Panel
    Friend WithEvents CHK_LECT_P3_A_COMP As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LECT_P1_A_COMP As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LECT_P6_R_COMP As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LECT_P2_A_COMP As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LECT_P5_R_COMP As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LECT_P4_A_COMP As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LECT_P4_R_COMP As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LECT_P5_A_COMP As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LECT_P3_R_COMP As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LECT_P6_A_COMP As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LECT_P2_R_COMP As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LECT_P1_R_COMP As System.Windows.Forms.CheckBox
    Friend WithEvents CMB_RUTA_COMP As System.Windows.Forms.ComboBox
    Friend WithEvents TXT_NOM_COMP As System.Windows.Forms.TextBox
    Friend WithEvents TXT_C_COMPTAEL_COMP As System.Windows.Forms.TextBox
End Class
