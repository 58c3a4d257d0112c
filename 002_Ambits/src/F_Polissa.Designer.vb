<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Polissa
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
        Dim L_C_CUPS_PO As System.Windows.Forms.Label
        Dim L_NOM_PO As System.Windows.Forms.Label
        Dim L_GRUP_PO As System.Windows.Forms.Label
        Dim L_TITULAR_PO As System.Windows.Forms.Label
        Dim L_CUPS_REALFICT_PO As System.Windows.Forms.Label
        Dim L_ADREÇA_PO As System.Windows.Forms.Label
        Dim L_NUM_CONTRACTE_PO As System.Windows.Forms.Label
        Dim L_TARIFA_PO As System.Windows.Forms.Label
        Dim L_POTENCIA_PO As System.Windows.Forms.Label
        Dim L_DISTRICTE_PO As System.Windows.Forms.Label
        Dim L_CONTRACTE_BT_MT_PO As System.Windows.Forms.Label
        Dim L_DATAALTA_PO As System.Windows.Forms.Label
        Dim L_RUTA_PO As System.Windows.Forms.Label
        Dim L_CONFIG_LECTURES As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Polissa))
        Me.TT = New System.Windows.Forms.ToolTip(Me.components)
        Me.B_Refrescar = New System.Windows.Forms.Button()
        Me.B_Sortir = New System.Windows.Forms.Button()
        L_C_CUPS_PO = New System.Windows.Forms.Label()
        Me.TXT_C_CUPS_PO = New System.Windows.Forms.TextBox()
        L_NOM_PO = New System.Windows.Forms.Label()
        Me.TXT_NOM_PO = New System.Windows.Forms.TextBox()
        Me.T_POLISSA = New System.Windows.Forms.TabControl()
        Me.TP_POLISSA = New System.Windows.Forms.TabPage()
        Me.TP_CONFIG_LECT = New System.Windows.Forms.TabPage()
        Me.TP_INST = New System.Windows.Forms.TabPage()
        L_GRUP_PO = New System.Windows.Forms.Label()
        Me.CMB_GRUP_PO = New System.Windows.Forms.ComboBox()
        Me.B_GRUP = New System.Windows.Forms.Button()
        L_TITULAR_PO = New System.Windows.Forms.Label()
        Me.CMB_TITULAR_PO = New System.Windows.Forms.ComboBox()
        Me.B_TITULAR = New System.Windows.Forms.Button()
        L_CUPS_REALFICT_PO = New System.Windows.Forms.Label()
        Me.CMB_CUPS_REALFICT_PO = New System.Windows.Forms.ComboBox()
        Me.B_TIPUS = New System.Windows.Forms.Button()
        L_ADREÇA_PO = New System.Windows.Forms.Label()
        Me.TXT_ADREÇA_PO = New System.Windows.Forms.TextBox()
        L_NUM_CONTRACTE_PO = New System.Windows.Forms.Label()
        Me.TXT_NUM_CONTRACTE_PO = New System.Windows.Forms.TextBox()
        L_TARIFA_PO = New System.Windows.Forms.Label()
        Me.TXT_TARIFA_PO = New System.Windows.Forms.TextBox()
        L_POTENCIA_PO = New System.Windows.Forms.Label()
        Me.NTXT_POTENCIA_PO = New MelviTor.NumericTextBox()
        L_DISTRICTE_PO = New System.Windows.Forms.Label()
        Me.TXT_DISTRICTE_PO = New System.Windows.Forms.TextBox()
        L_CONTRACTE_BT_MT_PO = New System.Windows.Forms.Label()
        Me.TXT_CONTRACTE_BT_MT_PO = New System.Windows.Forms.TextBox()
        Me.CHK_REVISAR_PO = New System.Windows.Forms.CheckBox()
        L_DATAALTA_PO = New System.Windows.Forms.Label()
        Me.TXT_DATAALTA_PO = New System.Windows.Forms.TextBox()
        L_RUTA_PO = New System.Windows.Forms.Label()
        Me.CMB_RUTA_PO = New System.Windows.Forms.ComboBox()
        L_CONFIG_LECTURES = New System.Windows.Forms.Label()
        Me.P_CONFIG = New System.Windows.Forms.Panel()
        Me.CHK_LECT_P1_A_PO = New System.Windows.Forms.CheckBox()
        Me.CHK_LECT_P1_R_PO = New System.Windows.Forms.CheckBox()
        Me.CHK_LECT_P2_A_PO = New System.Windows.Forms.CheckBox()
        Me.CHK_LECT_P2_R_PO = New System.Windows.Forms.CheckBox()
        Me.CHK_LECT_P3_A_PO = New System.Windows.Forms.CheckBox()
        Me.CHK_LECT_P3_R_PO = New System.Windows.Forms.CheckBox()
        Me.CHK_LECT_P4_A_PO = New System.Windows.Forms.CheckBox()
        Me.CHK_LECT_P4_R_PO = New System.Windows.Forms.CheckBox()
        Me.CHK_LECT_P5_A_PO = New System.Windows.Forms.CheckBox()
        Me.CHK_LECT_P5_R_PO = New System.Windows.Forms.CheckBox()
        Me.CHK_LECT_P6_A_PO = New System.Windows.Forms.CheckBox()
        Me.CHK_LECT_P6_R_PO = New System.Windows.Forms.CheckBox()
        Me.G_IXP = New System.Windows.Forms.DataGridView()
        Me.T_POLISSA.SuspendLayout()
        Me.TP_POLISSA.SuspendLayout()
        Me.TP_CONFIG_LECT.SuspendLayout()
        Me.TP_INST.SuspendLayout()
        Me.P_CONFIG.SuspendLayout()
        CType(Me.G_IXP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TT
        '
        Me.TT.IsBalloon = True
        '
        'B_Refrescar
        '
        Me.B_Refrescar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Refrescar.AutoEllipsis = True
        Me.B_Refrescar.Image = CType(resources.GetObject("B_Refrescar.Image"), System.Drawing.Image)
        Me.B_Refrescar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Refrescar.TabStop = False
        Me.B_Refrescar.Text = "Carregar"
        Me.B_Refrescar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_Refrescar.UseVisualStyleBackColor = True
        Me.B_Refrescar.Location = New System.Drawing.Point(656, 12)
        Me.B_Refrescar.Name = "B_Refrescar"
        Me.B_Refrescar.Size = New System.Drawing.Size(60, 60)
        Me.B_Refrescar.TabIndex = 3
        '
        'B_Sortir
        '
        Me.B_Sortir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Sortir.AutoEllipsis = True
        Me.B_Sortir.Image = CType(resources.GetObject("B_Sortir.Image"), System.Drawing.Image)
        Me.B_Sortir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Sortir.TabStop = False
        Me.B_Sortir.Text = "Sortir"
        Me.B_Sortir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_Sortir.UseVisualStyleBackColor = True
        Me.B_Sortir.Location = New System.Drawing.Point(732, 12)
        Me.B_Sortir.Name = "B_Sortir"
        Me.B_Sortir.Size = New System.Drawing.Size(60, 60)
        Me.B_Sortir.TabIndex = 4
        '
        'L_C_CUPS_PO
        '
        L_C_CUPS_PO.Location = New System.Drawing.Point(27, 36)
        L_C_CUPS_PO.Name = "L_C_CUPS_PO"
        L_C_CUPS_PO.Size = New System.Drawing.Size(107, 13)
        L_C_CUPS_PO.Text = "CUPS"
        L_C_CUPS_PO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TXT_C_CUPS_PO
        '
        Me.TXT_C_CUPS_PO.BackColor = System.Drawing.Color.White
        Me.TXT_C_CUPS_PO.Location = New System.Drawing.Point(140, 33)
        Me.TXT_C_CUPS_PO.Name = "TXT_C_CUPS_PO"
        Me.TXT_C_CUPS_PO.Size = New System.Drawing.Size(273, 20)
        Me.TXT_C_CUPS_PO.TabIndex = 0
        '
        'L_NOM_PO
        '
        L_NOM_PO.Location = New System.Drawing.Point(27, 75)
        L_NOM_PO.Name = "L_NOM_PO"
        L_NOM_PO.Size = New System.Drawing.Size(110, 13)
        L_NOM_PO.Text = "Nom"
        L_NOM_PO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TXT_NOM_PO
        '
        Me.TXT_NOM_PO.Location = New System.Drawing.Point(140, 72)
        Me.TXT_NOM_PO.Name = "TXT_NOM_PO"
        Me.TXT_NOM_PO.Size = New System.Drawing.Size(478, 20)
        Me.TXT_NOM_PO.TabIndex = 1
        '
        'L_GRUP_PO
        '
        L_GRUP_PO.Location = New System.Drawing.Point(71, 29)
        L_GRUP_PO.Name = "L_GRUP_PO"
        L_GRUP_PO.Size = New System.Drawing.Size(110, 13)
        L_GRUP_PO.Text = "Grup"
        L_GRUP_PO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CMB_GRUP_PO
        '
        Me.CMB_GRUP_PO.FormattingEnabled = True
        Me.CMB_GRUP_PO.Location = New System.Drawing.Point(187, 26)
        Me.CMB_GRUP_PO.Name = "CMB_GRUP_PO"
        Me.CMB_GRUP_PO.Size = New System.Drawing.Size(273, 21)
        Me.CMB_GRUP_PO.TabIndex = 1
        '
        'B_GRUP
        '
        Me.B_GRUP.Image = CType(resources.GetObject("B_GRUP.Image"), System.Drawing.Image)
        Me.B_GRUP.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_GRUP.TabStop = False
        Me.B_GRUP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.B_GRUP, "Seleccionar Grup")
        Me.B_GRUP.UseVisualStyleBackColor = True
        Me.B_GRUP.Location = New System.Drawing.Point(477, 20)
        Me.B_GRUP.Name = "B_GRUP"
        Me.B_GRUP.Size = New System.Drawing.Size(27, 27)
        Me.B_GRUP.TabIndex = 102
        '
        'L_TITULAR_PO
        '
        L_TITULAR_PO.Location = New System.Drawing.Point(71, 67)
        L_TITULAR_PO.Name = "L_TITULAR_PO"
        L_TITULAR_PO.Size = New System.Drawing.Size(110, 13)
        L_TITULAR_PO.Text = "Titular"
        L_TITULAR_PO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CMB_TITULAR_PO
        '
        Me.CMB_TITULAR_PO.FormattingEnabled = True
        Me.CMB_TITULAR_PO.Location = New System.Drawing.Point(187, 64)
        Me.CMB_TITULAR_PO.Name = "CMB_TITULAR_PO"
        Me.CMB_TITULAR_PO.Size = New System.Drawing.Size(273, 21)
        Me.CMB_TITULAR_PO.TabIndex = 4
        '
        'B_TITULAR
        '
        Me.B_TITULAR.Image = CType(resources.GetObject("B_TITULAR.Image"), System.Drawing.Image)
        Me.B_TITULAR.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_TITULAR.TabStop = False
        Me.B_TITULAR.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.B_TITULAR, "Seleccionar Titular")
        Me.B_TITULAR.UseVisualStyleBackColor = True
        Me.B_TITULAR.Location = New System.Drawing.Point(477, 58)
        Me.B_TITULAR.Name = "B_TITULAR"
        Me.B_TITULAR.Size = New System.Drawing.Size(27, 27)
        Me.B_TITULAR.TabIndex = 105
        '
        'L_CUPS_REALFICT_PO
        '
        L_CUPS_REALFICT_PO.Location = New System.Drawing.Point(71, 105)
        L_CUPS_REALFICT_PO.Name = "L_CUPS_REALFICT_PO"
        L_CUPS_REALFICT_PO.Size = New System.Drawing.Size(110, 13)
        L_CUPS_REALFICT_PO.Text = "Tipus"
        L_CUPS_REALFICT_PO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CMB_CUPS_REALFICT_PO
        '
        Me.CMB_CUPS_REALFICT_PO.FormattingEnabled = True
        Me.CMB_CUPS_REALFICT_PO.Location = New System.Drawing.Point(187, 102)
        Me.CMB_CUPS_REALFICT_PO.Name = "CMB_CUPS_REALFICT_PO"
        Me.CMB_CUPS_REALFICT_PO.Size = New System.Drawing.Size(273, 21)
        Me.CMB_CUPS_REALFICT_PO.TabIndex = 7
        '
        'B_TIPUS
        '
        Me.B_TIPUS.Image = CType(resources.GetObject("B_TIPUS.Image"), System.Drawing.Image)
        Me.B_TIPUS.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_TIPUS.TabStop = False
        Me.B_TIPUS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.B_TIPUS, "Seleccionar Tipus")
        Me.B_TIPUS.UseVisualStyleBackColor = True
        Me.B_TIPUS.Location = New System.Drawing.Point(477, 96)
        Me.B_TIPUS.Name = "B_TIPUS"
        Me.B_TIPUS.Size = New System.Drawing.Size(27, 27)
        Me.B_TIPUS.TabIndex = 108
        '
        'L_ADREÇA_PO
        '
        L_ADREÇA_PO.Location = New System.Drawing.Point(71, 143)
        L_ADREÇA_PO.Name = "L_ADREÇA_PO"
        L_ADREÇA_PO.Size = New System.Drawing.Size(110, 13)
        L_ADREÇA_PO.Text = "Adreça"
        L_ADREÇA_PO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TXT_ADREÇA_PO
        '
        Me.TXT_ADREÇA_PO.Location = New System.Drawing.Point(187, 140)
        Me.TXT_ADREÇA_PO.Name = "TXT_ADREÇA_PO"
        Me.TXT_ADREÇA_PO.Size = New System.Drawing.Size(484, 20)
        Me.TXT_ADREÇA_PO.TabIndex = 10
        '
        'L_NUM_CONTRACTE_PO
        '
        L_NUM_CONTRACTE_PO.Location = New System.Drawing.Point(71, 179)
        L_NUM_CONTRACTE_PO.Name = "L_NUM_CONTRACTE_PO"
        L_NUM_CONTRACTE_PO.Size = New System.Drawing.Size(110, 13)
        L_NUM_CONTRACTE_PO.Text = "Contracte"
        L_NUM_CONTRACTE_PO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TXT_NUM_CONTRACTE_PO
        '
        Me.TXT_NUM_CONTRACTE_PO.Location = New System.Drawing.Point(187, 176)
        Me.TXT_NUM_CONTRACTE_PO.Name = "TXT_NUM_CONTRACTE_PO"
        Me.TXT_NUM_CONTRACTE_PO.Size = New System.Drawing.Size(273, 20)
        Me.TXT_NUM_CONTRACTE_PO.TabIndex = 11
        '
        'L_TARIFA_PO
        '
        L_TARIFA_PO.Location = New System.Drawing.Point(71, 215)
        L_TARIFA_PO.Name = "L_TARIFA_PO"
        L_TARIFA_PO.Size = New System.Drawing.Size(110, 13)
        L_TARIFA_PO.Text = "Tarifa"
        L_TARIFA_PO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TXT_TARIFA_PO
        '
        Me.TXT_TARIFA_PO.Location = New System.Drawing.Point(187, 212)
        Me.TXT_TARIFA_PO.Name = "TXT_TARIFA_PO"
        Me.TXT_TARIFA_PO.Size = New System.Drawing.Size(100, 20)
        Me.TXT_TARIFA_PO.TabIndex = 12
        '
        'L_POTENCIA_PO
        '
        L_POTENCIA_PO.Location = New System.Drawing.Point(454, 215)
        L_POTENCIA_PO.Name = "L_POTENCIA_PO"
        L_POTENCIA_PO.Size = New System.Drawing.Size(110, 13)
        L_POTENCIA_PO.Text = "Potència"
        L_POTENCIA_PO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NTXT_POTENCIA_PO
        '
        Me.NTXT_POTENCIA_PO.Location = New System.Drawing.Point(570, 212)
        Me.NTXT_POTENCIA_PO.Name = "NTXT_POTENCIA_PO"
        Me.NTXT_POTENCIA_PO.Size = New System.Drawing.Size(100, 20)
        Me.NTXT_POTENCIA_PO.TabIndex = 13
        '
        'L_DISTRICTE_PO
        '
        L_DISTRICTE_PO.Location = New System.Drawing.Point(71, 251)
        L_DISTRICTE_PO.Name = "L_DISTRICTE_PO"
        L_DISTRICTE_PO.Size = New System.Drawing.Size(110, 13)
        L_DISTRICTE_PO.Text = "Districte"
        L_DISTRICTE_PO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TXT_DISTRICTE_PO
        '
        Me.TXT_DISTRICTE_PO.Location = New System.Drawing.Point(187, 248)
        Me.TXT_DISTRICTE_PO.Name = "TXT_DISTRICTE_PO"
        Me.TXT_DISTRICTE_PO.Size = New System.Drawing.Size(40, 20)
        Me.TXT_DISTRICTE_PO.TabIndex = 14
        '
        'L_CONTRACTE_BT_MT_PO
        '
        L_CONTRACTE_BT_MT_PO.Location = New System.Drawing.Point(454, 251)
        L_CONTRACTE_BT_MT_PO.Name = "L_CONTRACTE_BT_MT_PO"
        L_CONTRACTE_BT_MT_PO.Size = New System.Drawing.Size(110, 13)
        L_CONTRACTE_BT_MT_PO.Text = "BT / MT"
        L_CONTRACTE_BT_MT_PO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TXT_CONTRACTE_BT_MT_PO
        '
        Me.TXT_CONTRACTE_BT_MT_PO.Location = New System.Drawing.Point(570, 248)
        Me.TXT_CONTRACTE_BT_MT_PO.Name = "TXT_CONTRACTE_BT_MT_PO"
        Me.TXT_CONTRACTE_BT_MT_PO.Size = New System.Drawing.Size(40, 20)
        Me.TXT_CONTRACTE_BT_MT_PO.TabIndex = 15
        '
        'CHK_REVISAR_PO
        '
        Me.CHK_REVISAR_PO.Text = "Revisar"
        Me.CHK_REVISAR_PO.UseVisualStyleBackColor = True
        Me.CHK_REVISAR_PO.Location = New System.Drawing.Point(187, 284)
        Me.CHK_REVISAR_PO.Name = "CHK_REVISAR_PO"
        Me.CHK_REVISAR_PO.Size = New System.Drawing.Size(153, 24)
        Me.CHK_REVISAR_PO.TabIndex = 16
        '
        'L_DATAALTA_PO
        '
        L_DATAALTA_PO.Location = New System.Drawing.Point(454, 289)
        L_DATAALTA_PO.Name = "L_DATAALTA_PO"
        L_DATAALTA_PO.Size = New System.Drawing.Size(110, 13)
        L_DATAALTA_PO.Text = "Data alta"
        L_DATAALTA_PO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TXT_DATAALTA_PO
        '
        Me.TXT_DATAALTA_PO.ReadOnly = True
        Me.TXT_DATAALTA_PO.Location = New System.Drawing.Point(570, 286)
        Me.TXT_DATAALTA_PO.Name = "TXT_DATAALTA_PO"
        Me.TXT_DATAALTA_PO.Size = New System.Drawing.Size(100, 20)
        Me.TXT_DATAALTA_PO.TabIndex = 17
        '
        'L_RUTA_PO
        '
        L_RUTA_PO.Location = New System.Drawing.Point(36, 32)
        L_RUTA_PO.Name = "L_RUTA_PO"
        L_RUTA_PO.Size = New System.Drawing.Size(110, 13)
        L_RUTA_PO.Text = "Ruta"
        L_RUTA_PO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CMB_RUTA_PO
        '
        Me.CMB_RUTA_PO.FormattingEnabled = True
        Me.CMB_RUTA_PO.Location = New System.Drawing.Point(150, 29)
        Me.CMB_RUTA_PO.Name = "CMB_RUTA_PO"
        Me.CMB_RUTA_PO.Size = New System.Drawing.Size(273, 21)
        Me.CMB_RUTA_PO.TabIndex = 0
        '
        'L_CONFIG_LECTURES
        '
        L_CONFIG_LECTURES.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        L_CONFIG_LECTURES.Location = New System.Drawing.Point(36, 82)
        L_CONFIG_LECTURES.Name = "L_CONFIG_LECTURES"
        L_CONFIG_LECTURES.Size = New System.Drawing.Size(225, 13)
        L_CONFIG_LECTURES.Text = "Configuració: Quines Lectures"
        '
        'P_CONFIG
        '
        Me.P_CONFIG.Location = New System.Drawing.Point(162, 98)
        Me.P_CONFIG.Name = "P_CONFIG"
        Me.P_CONFIG.Size = New System.Drawing.Size(379, 249)
        Me.P_CONFIG.TabIndex = 2
        '
        'CHK_LECT_P1_A_PO
        '
        Me.CHK_LECT_P1_A_PO.AutoSize = True
        Me.CHK_LECT_P1_A_PO.Text = "Activa P1"
        Me.CHK_LECT_P1_A_PO.UseVisualStyleBackColor = True
        Me.CHK_LECT_P1_A_PO.Location = New System.Drawing.Point(32, 14)
        Me.CHK_LECT_P1_A_PO.Name = "CHK_LECT_P1_A_PO"
        Me.CHK_LECT_P1_A_PO.Size = New System.Drawing.Size(85, 17)
        Me.CHK_LECT_P1_A_PO.TabIndex = 1
        '
        'CHK_LECT_P1_R_PO
        '
        Me.CHK_LECT_P1_R_PO.AutoSize = True
        Me.CHK_LECT_P1_R_PO.Text = "Reactiva P1"
        Me.CHK_LECT_P1_R_PO.UseVisualStyleBackColor = True
        Me.CHK_LECT_P1_R_PO.Location = New System.Drawing.Point(250, 14)
        Me.CHK_LECT_P1_R_PO.Name = "CHK_LECT_P1_R_PO"
        Me.CHK_LECT_P1_R_PO.Size = New System.Drawing.Size(85, 17)
        Me.CHK_LECT_P1_R_PO.TabIndex = 7
        '
        'CHK_LECT_P2_A_PO
        '
        Me.CHK_LECT_P2_A_PO.AutoSize = True
        Me.CHK_LECT_P2_A_PO.Text = "Activa P2"
        Me.CHK_LECT_P2_A_PO.UseVisualStyleBackColor = True
        Me.CHK_LECT_P2_A_PO.Location = New System.Drawing.Point(32, 50)
        Me.CHK_LECT_P2_A_PO.Name = "CHK_LECT_P2_A_PO"
        Me.CHK_LECT_P2_A_PO.Size = New System.Drawing.Size(85, 17)
        Me.CHK_LECT_P2_A_PO.TabIndex = 2
        '
        'CHK_LECT_P2_R_PO
        '
        Me.CHK_LECT_P2_R_PO.AutoSize = True
        Me.CHK_LECT_P2_R_PO.Text = "Reactiva P2"
        Me.CHK_LECT_P2_R_PO.UseVisualStyleBackColor = True
        Me.CHK_LECT_P2_R_PO.Location = New System.Drawing.Point(250, 50)
        Me.CHK_LECT_P2_R_PO.Name = "CHK_LECT_P2_R_PO"
        Me.CHK_LECT_P2_R_PO.Size = New System.Drawing.Size(85, 17)
        Me.CHK_LECT_P2_R_PO.TabIndex = 8
        '
        'CHK_LECT_P3_A_PO
        '
        Me.CHK_LECT_P3_A_PO.AutoSize = True
        Me.CHK_LECT_P3_A_PO.Text = "Activa P3"
        Me.CHK_LECT_P3_A_PO.UseVisualStyleBackColor = True
        Me.CHK_LECT_P3_A_PO.Location = New System.Drawing.Point(32, 86)
        Me.CHK_LECT_P3_A_PO.Name = "CHK_LECT_P3_A_PO"
        Me.CHK_LECT_P3_A_PO.Size = New System.Drawing.Size(85, 17)
        Me.CHK_LECT_P3_A_PO.TabIndex = 3
        '
        'CHK_LECT_P3_R_PO
        '
        Me.CHK_LECT_P3_R_PO.AutoSize = True
        Me.CHK_LECT_P3_R_PO.Text = "Reactiva P3"
        Me.CHK_LECT_P3_R_PO.UseVisualStyleBackColor = True
        Me.CHK_LECT_P3_R_PO.Location = New System.Drawing.Point(250, 86)
        Me.CHK_LECT_P3_R_PO.Name = "CHK_LECT_P3_R_PO"
        Me.CHK_LECT_P3_R_PO.Size = New System.Drawing.Size(85, 17)
        Me.CHK_LECT_P3_R_PO.TabIndex = 9
        '
        'CHK_LECT_P4_A_PO
        '
        Me.CHK_LECT_P4_A_PO.AutoSize = True
        Me.CHK_LECT_P4_A_PO.Text = "Activa P4"
        Me.CHK_LECT_P4_A_PO.UseVisualStyleBackColor = True
        Me.CHK_LECT_P4_A_PO.Location = New System.Drawing.Point(32, 122)
        Me.CHK_LECT_P4_A_PO.Name = "CHK_LECT_P4_A_PO"
        Me.CHK_LECT_P4_A_PO.Size = New System.Drawing.Size(85, 17)
        Me.CHK_LECT_P4_A_PO.TabIndex = 4
        '
        'CHK_LECT_P4_R_PO
        '
        Me.CHK_LECT_P4_R_PO.AutoSize = True
        Me.CHK_LECT_P4_R_PO.Text = "Reactiva P4"
        Me.CHK_LECT_P4_R_PO.UseVisualStyleBackColor = True
        Me.CHK_LECT_P4_R_PO.Location = New System.Drawing.Point(250, 122)
        Me.CHK_LECT_P4_R_PO.Name = "CHK_LECT_P4_R_PO"
        Me.CHK_LECT_P4_R_PO.Size = New System.Drawing.Size(85, 17)
        Me.CHK_LECT_P4_R_PO.TabIndex = 10
        '
        'CHK_LECT_P5_A_PO
        '
        Me.CHK_LECT_P5_A_PO.AutoSize = True
        Me.CHK_LECT_P5_A_PO.Text = "Activa P5"
        Me.CHK_LECT_P5_A_PO.UseVisualStyleBackColor = True
        Me.CHK_LECT_P5_A_PO.Location = New System.Drawing.Point(32, 158)
        Me.CHK_LECT_P5_A_PO.Name = "CHK_LECT_P5_A_PO"
        Me.CHK_LECT_P5_A_PO.Size = New System.Drawing.Size(85, 17)
        Me.CHK_LECT_P5_A_PO.TabIndex = 5
        '
        'CHK_LECT_P5_R_PO
        '
        Me.CHK_LECT_P5_R_PO.AutoSize = True
        Me.CHK_LECT_P5_R_PO.Text = "Reactiva P5"
        Me.CHK_LECT_P5_R_PO.UseVisualStyleBackColor = True
        Me.CHK_LECT_P5_R_PO.Location = New System.Drawing.Point(250, 158)
        Me.CHK_LECT_P5_R_PO.Name = "CHK_LECT_P5_R_PO"
        Me.CHK_LECT_P5_R_PO.Size = New System.Drawing.Size(85, 17)
        Me.CHK_LECT_P5_R_PO.TabIndex = 11
        '
        'CHK_LECT_P6_A_PO
        '
        Me.CHK_LECT_P6_A_PO.AutoSize = True
        Me.CHK_LECT_P6_A_PO.Text = "Activa P6"
        Me.CHK_LECT_P6_A_PO.UseVisualStyleBackColor = True
        Me.CHK_LECT_P6_A_PO.Location = New System.Drawing.Point(32, 194)
        Me.CHK_LECT_P6_A_PO.Name = "CHK_LECT_P6_A_PO"
        Me.CHK_LECT_P6_A_PO.Size = New System.Drawing.Size(85, 17)
        Me.CHK_LECT_P6_A_PO.TabIndex = 6
        '
        'CHK_LECT_P6_R_PO
        '
        Me.CHK_LECT_P6_R_PO.AutoSize = True
        Me.CHK_LECT_P6_R_PO.Text = "Reactiva P6"
        Me.CHK_LECT_P6_R_PO.UseVisualStyleBackColor = True
        Me.CHK_LECT_P6_R_PO.Location = New System.Drawing.Point(250, 194)
        Me.CHK_LECT_P6_R_PO.Name = "CHK_LECT_P6_R_PO"
        Me.CHK_LECT_P6_R_PO.Size = New System.Drawing.Size(85, 17)
        Me.CHK_LECT_P6_R_PO.TabIndex = 12
        '
        'G_IXP
        '
        Me.G_IXP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.G_IXP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.G_IXP.Location = New System.Drawing.Point(3, 12)
        Me.G_IXP.Name = "G_IXP"
        Me.G_IXP.Size = New System.Drawing.Size(766, 402)
        Me.G_IXP.TabIndex = 0
        '
        'T_POLISSA
        '
        Me.T_POLISSA.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_POLISSA.Controls.Add(Me.TP_POLISSA)
        Me.T_POLISSA.Controls.Add(Me.TP_CONFIG_LECT)
        Me.T_POLISSA.Controls.Add(Me.TP_INST)
        Me.T_POLISSA.Location = New System.Drawing.Point(12, 110)
        Me.T_POLISSA.Name = "T_POLISSA"
        Me.T_POLISSA.SelectedIndex = 0
        Me.T_POLISSA.Size = New System.Drawing.Size(780, 443)
        Me.T_POLISSA.TabIndex = 2
        '
        'TP_POLISSA
        '
        Me.TP_POLISSA.Controls.Add(L_GRUP_PO)
        Me.TP_POLISSA.Controls.Add(Me.CMB_GRUP_PO)
        Me.TP_POLISSA.Controls.Add(Me.B_GRUP)
        Me.TP_POLISSA.Controls.Add(L_TITULAR_PO)
        Me.TP_POLISSA.Controls.Add(Me.CMB_TITULAR_PO)
        Me.TP_POLISSA.Controls.Add(Me.B_TITULAR)
        Me.TP_POLISSA.Controls.Add(L_CUPS_REALFICT_PO)
        Me.TP_POLISSA.Controls.Add(Me.CMB_CUPS_REALFICT_PO)
        Me.TP_POLISSA.Controls.Add(Me.B_TIPUS)
        Me.TP_POLISSA.Controls.Add(L_ADREÇA_PO)
        Me.TP_POLISSA.Controls.Add(Me.TXT_ADREÇA_PO)
        Me.TP_POLISSA.Controls.Add(L_NUM_CONTRACTE_PO)
        Me.TP_POLISSA.Controls.Add(Me.TXT_NUM_CONTRACTE_PO)
        Me.TP_POLISSA.Controls.Add(L_TARIFA_PO)
        Me.TP_POLISSA.Controls.Add(Me.TXT_TARIFA_PO)
        Me.TP_POLISSA.Controls.Add(L_POTENCIA_PO)
        Me.TP_POLISSA.Controls.Add(Me.NTXT_POTENCIA_PO)
        Me.TP_POLISSA.Controls.Add(L_DISTRICTE_PO)
        Me.TP_POLISSA.Controls.Add(Me.TXT_DISTRICTE_PO)
        Me.TP_POLISSA.Controls.Add(L_CONTRACTE_BT_MT_PO)
        Me.TP_POLISSA.Controls.Add(Me.TXT_CONTRACTE_BT_MT_PO)
        Me.TP_POLISSA.Controls.Add(Me.CHK_REVISAR_PO)
        Me.TP_POLISSA.Controls.Add(L_DATAALTA_PO)
        Me.TP_POLISSA.Controls.Add(Me.TXT_DATAALTA_PO)
        Me.TP_POLISSA.Location = New System.Drawing.Point(4, 22)
        Me.TP_POLISSA.Name = "TP_POLISSA"
        Me.TP_POLISSA.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_POLISSA.Size = New System.Drawing.Size(772, 417)
        Me.TP_POLISSA.TabIndex = 0
        Me.TP_POLISSA.Text = "Pòlissa"
        Me.TP_POLISSA.UseVisualStyleBackColor = True
        '
        'TP_CONFIG_LECT
        '
        Me.TP_CONFIG_LECT.Controls.Add(L_RUTA_PO)
        Me.TP_CONFIG_LECT.Controls.Add(Me.CMB_RUTA_PO)
        Me.TP_CONFIG_LECT.Controls.Add(L_CONFIG_LECTURES)
        Me.TP_CONFIG_LECT.Controls.Add(Me.P_CONFIG)
        Me.TP_CONFIG_LECT.Location = New System.Drawing.Point(4, 22)
        Me.TP_CONFIG_LECT.Name = "TP_CONFIG_LECT"
        Me.TP_CONFIG_LECT.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_CONFIG_LECT.Size = New System.Drawing.Size(772, 417)
        Me.TP_CONFIG_LECT.TabIndex = 1
        Me.TP_CONFIG_LECT.Text = "Configuració Lectures"
        Me.TP_CONFIG_LECT.UseVisualStyleBackColor = True
        '
        'TP_INST
        '
        Me.TP_INST.Controls.Add(Me.G_IXP)
        Me.TP_INST.Location = New System.Drawing.Point(4, 22)
        Me.TP_INST.Name = "TP_INST"
        Me.TP_INST.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_INST.Size = New System.Drawing.Size(772, 417)
        Me.TP_INST.TabIndex = 2
        Me.TP_INST.Text = "Instal·lacions"
        Me.TP_INST.UseVisualStyleBackColor = True
        '
        'P_CONFIG (children)
        '
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P1_A_PO)
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P1_R_PO)
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P2_A_PO)
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P2_R_PO)
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P3_A_PO)
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P3_R_PO)
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P4_A_PO)
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P4_R_PO)
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P5_A_PO)
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P5_R_PO)
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P6_A_PO)
        Me.P_CONFIG.Controls.Add(Me.CHK_LECT_P6_R_PO)
        '
        'F_Polissa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(804, 560)
        Me.Controls.Add(Me.B_Refrescar)
        Me.Controls.Add(Me.B_Sortir)
        Me.Controls.Add(L_C_CUPS_PO)
        Me.Controls.Add(Me.TXT_C_CUPS_PO)
        Me.Controls.Add(L_NOM_PO)
        Me.Controls.Add(Me.TXT_NOM_PO)
        Me.Controls.Add(Me.T_POLISSA)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.Name = "F_Polissa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pòlissa"
        Me.T_POLISSA.ResumeLayout(False)
        Me.TP_POLISSA.ResumeLayout(False)
        Me.TP_POLISSA.PerformLayout()
        Me.TP_CONFIG_LECT.ResumeLayout(False)
        Me.TP_INST.ResumeLayout(False)
        Me.P_CONFIG.ResumeLayout(False)
        Me.P_CONFIG.PerformLayout()
        CType(Me.G_IXP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TT As System.Windows.Forms.ToolTip
    Friend WithEvents B_Refrescar As System.Windows.Forms.Button
    Friend WithEvents B_Sortir As System.Windows.Forms.Button
    Friend WithEvents TXT_C_CUPS_PO As System.Windows.Forms.TextBox
    Friend WithEvents TXT_NOM_PO As System.Windows.Forms.TextBox
    Friend WithEvents T_POLISSA As System.Windows.Forms.TabControl
    Friend WithEvents TP_POLISSA As System.Windows.Forms.TabPage
    Friend WithEvents TP_CONFIG_LECT As System.Windows.Forms.TabPage
    Friend WithEvents TP_INST As System.Windows.Forms.TabPage
    Friend WithEvents CMB_GRUP_PO As System.Windows.Forms.ComboBox
    Friend WithEvents B_GRUP As System.Windows.Forms.Button
    Friend WithEvents CMB_TITULAR_PO As System.Windows.Forms.ComboBox
    Friend WithEvents B_TITULAR As System.Windows.Forms.Button
    Friend WithEvents CMB_CUPS_REALFICT_PO As System.Windows.Forms.ComboBox
    Friend WithEvents B_TIPUS As System.Windows.Forms.Button
    Friend WithEvents TXT_ADREÇA_PO As System.Windows.Forms.TextBox
    Friend WithEvents TXT_NUM_CONTRACTE_PO As System.Windows.Forms.TextBox
    Friend WithEvents TXT_TARIFA_PO As System.Windows.Forms.TextBox
    Friend WithEvents NTXT_POTENCIA_PO As MelviTor.NumericTextBox
    Friend WithEvents TXT_DISTRICTE_PO As System.Windows.Forms.TextBox
    Friend WithEvents TXT_CONTRACTE_BT_MT_PO As System.Windows.Forms.TextBox
    Friend WithEvents CHK_REVISAR_PO As System.Windows.Forms.CheckBox
    Friend WithEvents TXT_DATAALTA_PO As System.Windows.Forms.TextBox
    Friend WithEvents CMB_RUTA_PO As System.Windows.Forms.ComboBox
    Friend WithEvents P_CONFIG As System.Windows.Forms.Panel
    Friend WithEvents CHK_LECT_P1_A_PO As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LECT_P1_R_PO As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LECT_P2_A_PO As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LECT_P2_R_PO As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LECT_P3_A_PO As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LECT_P3_R_PO As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LECT_P4_A_PO As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LECT_P4_R_PO As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LECT_P5_A_PO As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LECT_P5_R_PO As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LECT_P6_A_PO As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_LECT_P6_R_PO As System.Windows.Forms.CheckBox
    Friend WithEvents G_IXP As System.Windows.Forms.DataGridView
End Class
