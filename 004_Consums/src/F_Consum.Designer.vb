Partial Class F_Consum
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim L_ID_FACTURA_FL As System.Windows.Forms.Label
        Dim L_ID_FULL_FL As System.Windows.Forms.Label
        Dim L_LINIA_FL As System.Windows.Forms.Label
        Dim L_C_CUPS_FL As System.Windows.Forms.Label
        Dim L_CONTRACTE_BT_MT_PO As System.Windows.Forms.Label
        Dim L_NOM_PO As System.Windows.Forms.Label
        Dim L_ADREÇA_PO As System.Windows.Forms.Label
        Dim L_DATA_FACTURA_FL As System.Windows.Forms.Label
        Dim L_CONSUM_DESDE_FL As System.Windows.Forms.Label
        Dim L_CONSUM_FINS_FL As System.Windows.Forms.Label
        Dim L_VALIDAT_FL As System.Windows.Forms.Label
        Dim L_EST_FL As System.Windows.Forms.Label
        Dim L_INHABIL_FL As System.Windows.Forms.Label
        Dim L_EN_ALERTA_FL As System.Windows.Forms.Label
        Dim L_CODI_ALERTA_FL As System.Windows.Forms.Label
        Dim L_POT_CONTRACTADA_FL As System.Windows.Forms.Label
        Dim L_POT_CONTRACTADA1_FL As System.Windows.Forms.Label
        Dim L_POT_CONTRACTADA2_FL As System.Windows.Forms.Label
        Dim L_POT_CONTRACTADA3_FL As System.Windows.Forms.Label
        Dim L_POT_FACTURADA1_FL As System.Windows.Forms.Label
        Dim L_POT_FACTURADA2_FL As System.Windows.Forms.Label
        Dim L_POT_FACTURADA3_FL As System.Windows.Forms.Label
        Dim L_LECTURA_MAX_P1_P6_FL As System.Windows.Forms.Label
        Dim L_ACTIVA1_FL As System.Windows.Forms.Label
        Dim L_ACTIVA2_FL As System.Windows.Forms.Label
        Dim L_ACTIVA3_FL As System.Windows.Forms.Label
        Dim L_ACTIVA4_FL As System.Windows.Forms.Label
        Dim L_ACTIVA5_FL As System.Windows.Forms.Label
        Dim L_ACTIVA6_FL As System.Windows.Forms.Label
        Dim L_TOTAL_CONSUM_ACTIVA_FL As System.Windows.Forms.Label
        Dim L_TOTAL_ENERGIA_REACTIVA_FL As System.Windows.Forms.Label
        Dim L_TOTAL_ENERGIA_REACTIVA_FACT_FL As System.Windows.Forms.Label
        Dim L_COSPHI_FL As System.Windows.Forms.Label
        Dim L_CONSUM_PER_KW_CONTRACTAT_FL As System.Windows.Forms.Label
        Dim L_TERME_ENERGIA_FL As System.Windows.Forms.Label
        Dim L_TERME_POTENCIA_FL As System.Windows.Forms.Label
        Dim L_PREU_MIG_KW_FL As System.Windows.Forms.Label
        Dim L_COST_POTENCIA_FL As System.Windows.Forms.Label
        Dim L_COST_ENERGIA_ACTIVA_FL As System.Windows.Forms.Label
        Dim L_COST_ENERGIA_REACTIVA_FL As System.Windows.Forms.Label
        Dim L_COST_LLOGUER_EQUIPS_FL As System.Windows.Forms.Label
        Dim L_COST_IMPOSTOS_ELECTRICS_FL As System.Windows.Forms.Label
        Dim L_COST_IVA_FL As System.Windows.Forms.Label
        Dim L_COST_TOTAL_MENSUAL_FL As System.Windows.Forms.Label
        Dim L_COST_UNITARI_MENSUAL_ACTIVA_FL As System.Windows.Forms.Label
        Dim L_COL_ACTIVA_DES_DE As System.Windows.Forms.Label
        Dim L_COL_ACTIVA_FINS As System.Windows.Forms.Label
        Dim L_COL_REACTIVA_DES_DE As System.Windows.Forms.Label
        Dim L_COL_REACTIVA_FINS As System.Windows.Forms.Label
        Dim L_COL_MAXIMETRE As System.Windows.Forms.Label
        Dim L_P1 As System.Windows.Forms.Label
        Dim L_P2 As System.Windows.Forms.Label
        Dim L_P3 As System.Windows.Forms.Label
        Dim L_P4 As System.Windows.Forms.Label
        Dim L_P5 As System.Windows.Forms.Label
        Dim L_P6 As System.Windows.Forms.Label
        Dim L_TOTAL As System.Windows.Forms.Label
        Dim L_REACTIVA_FACTURAR1_FL As System.Windows.Forms.Label
        Dim L_REACTIVA_FACTURAR2_FL As System.Windows.Forms.Label
        Dim L_REACTIVA_FACTURAR3_FL As System.Windows.Forms.Label
        Dim L_POT_DEMANDADA1_FL As System.Windows.Forms.Label
        Dim L_POT_DEMANDADA2_FL As System.Windows.Forms.Label
        Dim L_POT_DEMANDADA3_FL As System.Windows.Forms.Label
        Dim L_OBSR_FL As System.Windows.Forms.Label
        Dim L_POT_CONTRACTADA4_FL As System.Windows.Forms.Label
        Dim L_POT_CONTRACTADA5_FL As System.Windows.Forms.Label
        Dim L_POT_CONTRACTADA6_FL As System.Windows.Forms.Label
        Dim L_POT_FACTURADA4_FL As System.Windows.Forms.Label
        Dim L_POT_FACTURADA5_FL As System.Windows.Forms.Label
        Dim L_POT_FACTURADA6_FL As System.Windows.Forms.Label
        Dim L_REACTIVA_FACTURAR4_FL As System.Windows.Forms.Label
        Dim L_REACTIVA_FACTURAR5_FL As System.Windows.Forms.Label
        Dim L_REACTIVA_FACTURAR6_FL As System.Windows.Forms.Label
        Dim L_COST_EXCES_POTENCIA_FL As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Consum))
        Me.B_Refrescar = New System.Windows.Forms.Button()
        Me.B_Sortir = New System.Windows.Forms.Button()
        Me.TT = New System.Windows.Forms.ToolTip(Me.components)
        Me.T_CONSUM = New System.Windows.Forms.TabControl()
        Me.TP_CONSUM = New System.Windows.Forms.TabPage()
        Me.TP_BRUT = New System.Windows.Forms.TabPage()
        Me.TP_MT = New System.Windows.Forms.TabPage()
        Me.TXT_ID_FACTURA_FL = New System.Windows.Forms.TextBox()
        Me.TXT_ID_FULL_FL = New System.Windows.Forms.TextBox()
        Me.TXT_LINIA_FL = New System.Windows.Forms.TextBox()
        Me.TXT_C_CUPS_FL = New System.Windows.Forms.TextBox()
        Me.NTXT_CONTRACTE_BT_MT_PO = New System.Windows.Forms.TextBox()
        Me.NTXT_NOM_PO = New System.Windows.Forms.TextBox()
        Me.NTXT_ADREÇA_PO = New System.Windows.Forms.TextBox()
        Me.DT_DATA_FACTURA_FL = New MelviTor.DateTimePickerBC()
        Me.DT_CONSUM_DESDE_FL = New MelviTor.DateTimePickerBC()
        Me.DT_CONSUM_FINS_FL = New MelviTor.DateTimePickerBC()
        Me.CMB_VALIDAT_FL = New System.Windows.Forms.ComboBox()
        Me.TXT_EST_FL = New System.Windows.Forms.TextBox()
        Me.CHK_INHABIL_FL = New System.Windows.Forms.CheckBox()
        Me.CHK_EN_ALERTA_FL = New System.Windows.Forms.CheckBox()
        Me.TXT_CODI_ALERTA_FL = New System.Windows.Forms.TextBox()
        Me.TXTN_POT_CONTRACTADA_FL = New MelviTor.NumericTextBox()
        Me.TXTN_POT_CONTRACTADA1_FL = New MelviTor.NumericTextBox()
        Me.TXTN_POT_CONTRACTADA2_FL = New MelviTor.NumericTextBox()
        Me.TXTN_POT_CONTRACTADA3_FL = New MelviTor.NumericTextBox()
        Me.TXTN_POT_FACTURADA1_FL = New MelviTor.NumericTextBox()
        Me.TXTN_POT_FACTURADA2_FL = New MelviTor.NumericTextBox()
        Me.TXTN_POT_FACTURADA3_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECTURA_MAX_P1_P6_FL = New MelviTor.NumericTextBox()
        Me.TXTN_ACTIVA1_FL = New MelviTor.NumericTextBox()
        Me.TXTN_ACTIVA2_FL = New MelviTor.NumericTextBox()
        Me.TXTN_ACTIVA3_FL = New MelviTor.NumericTextBox()
        Me.TXTN_ACTIVA4_FL = New MelviTor.NumericTextBox()
        Me.TXTN_ACTIVA5_FL = New MelviTor.NumericTextBox()
        Me.TXTN_ACTIVA6_FL = New MelviTor.NumericTextBox()
        Me.TXTN_TOTAL_CONSUM_ACTIVA_FL = New MelviTor.NumericTextBox()
        Me.TXTN_TOTAL_ENERGIA_REACTIVA_FL = New MelviTor.NumericTextBox()
        Me.TXTN_TOTAL_ENERGIA_REACTIVA_FACT_FL = New MelviTor.NumericTextBox()
        Me.TXTN_COSPHI_FL = New MelviTor.NumericTextBox()
        Me.TXTN_CONSUM_PER_KW_CONTRACTAT_FL = New MelviTor.NumericTextBox()
        Me.TXTN_TERME_ENERGIA_FL = New MelviTor.NumericTextBox()
        Me.TXTN_TERME_POTENCIA_FL = New MelviTor.NumericTextBox()
        Me.TXTN_PREU_MIG_KW_FL = New MelviTor.NumericTextBox()
        Me.TXTN_COST_POTENCIA_FL = New MelviTor.NumericTextBox()
        Me.TXTN_COST_ENERGIA_ACTIVA_FL = New MelviTor.NumericTextBox()
        Me.TXTN_COST_ENERGIA_REACTIVA_FL = New MelviTor.NumericTextBox()
        Me.TXTN_COST_LLOGUER_EQUIPS_FL = New MelviTor.NumericTextBox()
        Me.TXTN_COST_IMPOSTOS_ELECTRICS_FL = New MelviTor.NumericTextBox()
        Me.TXTN_COST_IVA_FL = New MelviTor.NumericTextBox()
        Me.TXTN_COST_TOTAL_MENSUAL_FL = New MelviTor.NumericTextBox()
        Me.TXTN_COST_UNITARI_MENSUAL_ACTIVA_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_DESDE_ACTIVA_P1_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_HASTA_ACTIVA_P1_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_DESDE_REACTIVA_P1_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_HASTA_REACTIVA_P1_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_HASTA_MAX_1_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_DESDE_ACTIVA_P2_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_HASTA_ACTIVA_P2_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_DESDE_REACTIVA_P2_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_HASTA_REACTIVA_P2_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_HASTA_MAX_2_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_DESDE_ACTIVA_P3_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_HASTA_ACTIVA_P3_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_DESDE_REACTIVA_P3_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_HASTA_REACTIVA_P3_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_HASTA_MAX_3_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_DESDE_ACTIVA_P4_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_HASTA_ACTIVA_P4_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_DESDE_REACTIVA_P4_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_HASTA_REACTIVA_P4_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_HASTA_MAX_4_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_DESDE_ACTIVA_P5_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_HASTA_ACTIVA_P5_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_DESDE_REACTIVA_P5_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_HASTA_REACTIVA_P5_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_HASTA_MAX_5_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_DESDE_ACTIVA_P6_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_HASTA_ACTIVA_P6_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_DESDE_REACTIVA_P6_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_HASTA_REACTIVA_P6_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_HASTA_MAX_6_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_DESDE_TOT_ACTIVA_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_HASTA_TOT_ACTIVA_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_DESDE_TOT_REACTIVA_FL = New MelviTor.NumericTextBox()
        Me.TXTN_LECT_HASTA_TOT_REACTIVA_FL = New MelviTor.NumericTextBox()
        Me.TXTN_REACTIVA_FACTURAR1_FL = New MelviTor.NumericTextBox()
        Me.TXTN_REACTIVA_FACTURAR2_FL = New MelviTor.NumericTextBox()
        Me.TXTN_REACTIVA_FACTURAR3_FL = New MelviTor.NumericTextBox()
        Me.TXTN_POT_DEMANDADA1_FL = New MelviTor.NumericTextBox()
        Me.TXTN_POT_DEMANDADA2_FL = New MelviTor.NumericTextBox()
        Me.TXTN_POT_DEMANDADA3_FL = New MelviTor.NumericTextBox()
        Me.TXT_OBSR_FL = New System.Windows.Forms.TextBox()
        Me.TXTN_POT_CONTRACTADA4_FL = New MelviTor.NumericTextBox()
        Me.TXTN_POT_CONTRACTADA5_FL = New MelviTor.NumericTextBox()
        Me.TXTN_POT_CONTRACTADA6_FL = New MelviTor.NumericTextBox()
        Me.TXTN_POT_FACTURADA4_FL = New MelviTor.NumericTextBox()
        Me.TXTN_POT_FACTURADA5_FL = New MelviTor.NumericTextBox()
        Me.TXTN_POT_FACTURADA6_FL = New MelviTor.NumericTextBox()
        Me.TXTN_REACTIVA_FACTURAR4_FL = New MelviTor.NumericTextBox()
        Me.TXTN_REACTIVA_FACTURAR5_FL = New MelviTor.NumericTextBox()
        Me.TXTN_REACTIVA_FACTURAR6_FL = New MelviTor.NumericTextBox()
        Me.TXTN_COST_EXCES_POTENCIA_FL = New MelviTor.NumericTextBox()
        L_ID_FACTURA_FL = New System.Windows.Forms.Label()
        L_ID_FULL_FL = New System.Windows.Forms.Label()
        L_LINIA_FL = New System.Windows.Forms.Label()
        L_C_CUPS_FL = New System.Windows.Forms.Label()
        L_CONTRACTE_BT_MT_PO = New System.Windows.Forms.Label()
        L_NOM_PO = New System.Windows.Forms.Label()
        L_ADREÇA_PO = New System.Windows.Forms.Label()
        L_DATA_FACTURA_FL = New System.Windows.Forms.Label()
        L_CONSUM_DESDE_FL = New System.Windows.Forms.Label()
        L_CONSUM_FINS_FL = New System.Windows.Forms.Label()
        L_VALIDAT_FL = New System.Windows.Forms.Label()
        L_EST_FL = New System.Windows.Forms.Label()
        L_INHABIL_FL = New System.Windows.Forms.Label()
        L_EN_ALERTA_FL = New System.Windows.Forms.Label()
        L_CODI_ALERTA_FL = New System.Windows.Forms.Label()
        L_POT_CONTRACTADA_FL = New System.Windows.Forms.Label()
        L_POT_CONTRACTADA1_FL = New System.Windows.Forms.Label()
        L_POT_CONTRACTADA2_FL = New System.Windows.Forms.Label()
        L_POT_CONTRACTADA3_FL = New System.Windows.Forms.Label()
        L_POT_FACTURADA1_FL = New System.Windows.Forms.Label()
        L_POT_FACTURADA2_FL = New System.Windows.Forms.Label()
        L_POT_FACTURADA3_FL = New System.Windows.Forms.Label()
        L_LECTURA_MAX_P1_P6_FL = New System.Windows.Forms.Label()
        L_ACTIVA1_FL = New System.Windows.Forms.Label()
        L_ACTIVA2_FL = New System.Windows.Forms.Label()
        L_ACTIVA3_FL = New System.Windows.Forms.Label()
        L_ACTIVA4_FL = New System.Windows.Forms.Label()
        L_ACTIVA5_FL = New System.Windows.Forms.Label()
        L_ACTIVA6_FL = New System.Windows.Forms.Label()
        L_TOTAL_CONSUM_ACTIVA_FL = New System.Windows.Forms.Label()
        L_TOTAL_ENERGIA_REACTIVA_FL = New System.Windows.Forms.Label()
        L_TOTAL_ENERGIA_REACTIVA_FACT_FL = New System.Windows.Forms.Label()
        L_COSPHI_FL = New System.Windows.Forms.Label()
        L_CONSUM_PER_KW_CONTRACTAT_FL = New System.Windows.Forms.Label()
        L_TERME_ENERGIA_FL = New System.Windows.Forms.Label()
        L_TERME_POTENCIA_FL = New System.Windows.Forms.Label()
        L_PREU_MIG_KW_FL = New System.Windows.Forms.Label()
        L_COST_POTENCIA_FL = New System.Windows.Forms.Label()
        L_COST_ENERGIA_ACTIVA_FL = New System.Windows.Forms.Label()
        L_COST_ENERGIA_REACTIVA_FL = New System.Windows.Forms.Label()
        L_COST_LLOGUER_EQUIPS_FL = New System.Windows.Forms.Label()
        L_COST_IMPOSTOS_ELECTRICS_FL = New System.Windows.Forms.Label()
        L_COST_IVA_FL = New System.Windows.Forms.Label()
        L_COST_TOTAL_MENSUAL_FL = New System.Windows.Forms.Label()
        L_COST_UNITARI_MENSUAL_ACTIVA_FL = New System.Windows.Forms.Label()
        L_COL_ACTIVA_DES_DE = New System.Windows.Forms.Label()
        L_COL_ACTIVA_FINS = New System.Windows.Forms.Label()
        L_COL_REACTIVA_DES_DE = New System.Windows.Forms.Label()
        L_COL_REACTIVA_FINS = New System.Windows.Forms.Label()
        L_COL_MAXIMETRE = New System.Windows.Forms.Label()
        L_P1 = New System.Windows.Forms.Label()
        L_P2 = New System.Windows.Forms.Label()
        L_P3 = New System.Windows.Forms.Label()
        L_P4 = New System.Windows.Forms.Label()
        L_P5 = New System.Windows.Forms.Label()
        L_P6 = New System.Windows.Forms.Label()
        L_TOTAL = New System.Windows.Forms.Label()
        L_REACTIVA_FACTURAR1_FL = New System.Windows.Forms.Label()
        L_REACTIVA_FACTURAR2_FL = New System.Windows.Forms.Label()
        L_REACTIVA_FACTURAR3_FL = New System.Windows.Forms.Label()
        L_POT_DEMANDADA1_FL = New System.Windows.Forms.Label()
        L_POT_DEMANDADA2_FL = New System.Windows.Forms.Label()
        L_POT_DEMANDADA3_FL = New System.Windows.Forms.Label()
        L_OBSR_FL = New System.Windows.Forms.Label()
        L_POT_CONTRACTADA4_FL = New System.Windows.Forms.Label()
        L_POT_CONTRACTADA5_FL = New System.Windows.Forms.Label()
        L_POT_CONTRACTADA6_FL = New System.Windows.Forms.Label()
        L_POT_FACTURADA4_FL = New System.Windows.Forms.Label()
        L_POT_FACTURADA5_FL = New System.Windows.Forms.Label()
        L_POT_FACTURADA6_FL = New System.Windows.Forms.Label()
        L_REACTIVA_FACTURAR4_FL = New System.Windows.Forms.Label()
        L_REACTIVA_FACTURAR5_FL = New System.Windows.Forms.Label()
        L_REACTIVA_FACTURAR6_FL = New System.Windows.Forms.Label()
        L_COST_EXCES_POTENCIA_FL = New System.Windows.Forms.Label()
        Me.T_CONSUM.SuspendLayout()
        Me.TP_CONSUM.SuspendLayout()
        Me.TP_BRUT.SuspendLayout()
        Me.TP_MT.SuspendLayout()
        Me.SuspendLayout()
        '
        'L_ID_FACTURA_FL
        '
        L_ID_FACTURA_FL.Location = New System.Drawing.Point(12, 18)
        L_ID_FACTURA_FL.Name = "L_ID_FACTURA_FL"
        L_ID_FACTURA_FL.Size = New System.Drawing.Size(107, 13)
        L_ID_FACTURA_FL.TabIndex = 200
        L_ID_FACTURA_FL.Text = "Factura"
        L_ID_FACTURA_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_ID_FULL_FL
        '
        L_ID_FULL_FL.Location = New System.Drawing.Point(190, 18)
        L_ID_FULL_FL.Name = "L_ID_FULL_FL"
        L_ID_FULL_FL.Size = New System.Drawing.Size(45, 13)
        L_ID_FULL_FL.TabIndex = 201
        L_ID_FULL_FL.Text = "Full"
        L_ID_FULL_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_LINIA_FL
        '
        L_LINIA_FL.Location = New System.Drawing.Point(295, 18)
        L_LINIA_FL.Name = "L_LINIA_FL"
        L_LINIA_FL.Size = New System.Drawing.Size(45, 13)
        L_LINIA_FL.TabIndex = 202
        L_LINIA_FL.Text = "Línia"
        L_LINIA_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_C_CUPS_FL
        '
        L_C_CUPS_FL.Location = New System.Drawing.Point(12, 44)
        L_C_CUPS_FL.Name = "L_C_CUPS_FL"
        L_C_CUPS_FL.Size = New System.Drawing.Size(107, 13)
        L_C_CUPS_FL.TabIndex = 203
        L_C_CUPS_FL.Text = "CUPS"
        L_C_CUPS_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_CONTRACTE_BT_MT_PO
        '
        L_CONTRACTE_BT_MT_PO.Location = New System.Drawing.Point(330, 44)
        L_CONTRACTE_BT_MT_PO.Name = "L_CONTRACTE_BT_MT_PO"
        L_CONTRACTE_BT_MT_PO.Size = New System.Drawing.Size(55, 13)
        L_CONTRACTE_BT_MT_PO.TabIndex = 204
        L_CONTRACTE_BT_MT_PO.Text = "BT/MT"
        L_CONTRACTE_BT_MT_PO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_NOM_PO
        '
        L_NOM_PO.Location = New System.Drawing.Point(12, 70)
        L_NOM_PO.Name = "L_NOM_PO"
        L_NOM_PO.Size = New System.Drawing.Size(107, 13)
        L_NOM_PO.TabIndex = 205
        L_NOM_PO.Text = "Nom"
        L_NOM_PO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_ADREÇA_PO
        '
        L_ADREÇA_PO.Location = New System.Drawing.Point(435, 70)
        L_ADREÇA_PO.Name = "L_ADREÇA_PO"
        L_ADREÇA_PO.Size = New System.Drawing.Size(60, 13)
        L_ADREÇA_PO.TabIndex = 206
        L_ADREÇA_PO.Text = "Adreça"
        L_ADREÇA_PO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_DATA_FACTURA_FL
        '
        L_DATA_FACTURA_FL.Location = New System.Drawing.Point(6, 15)
        L_DATA_FACTURA_FL.Name = "L_DATA_FACTURA_FL"
        L_DATA_FACTURA_FL.Size = New System.Drawing.Size(150, 13)
        L_DATA_FACTURA_FL.TabIndex = 207
        L_DATA_FACTURA_FL.Text = "Data factura"
        L_DATA_FACTURA_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_CONSUM_DESDE_FL
        '
        L_CONSUM_DESDE_FL.Location = New System.Drawing.Point(6, 41)
        L_CONSUM_DESDE_FL.Name = "L_CONSUM_DESDE_FL"
        L_CONSUM_DESDE_FL.Size = New System.Drawing.Size(150, 13)
        L_CONSUM_DESDE_FL.TabIndex = 208
        L_CONSUM_DESDE_FL.Text = "Consum des de"
        L_CONSUM_DESDE_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_CONSUM_FINS_FL
        '
        L_CONSUM_FINS_FL.Location = New System.Drawing.Point(6, 67)
        L_CONSUM_FINS_FL.Name = "L_CONSUM_FINS_FL"
        L_CONSUM_FINS_FL.Size = New System.Drawing.Size(150, 13)
        L_CONSUM_FINS_FL.TabIndex = 209
        L_CONSUM_FINS_FL.Text = "Consum fins"
        L_CONSUM_FINS_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_VALIDAT_FL
        '
        L_VALIDAT_FL.Location = New System.Drawing.Point(6, 93)
        L_VALIDAT_FL.Name = "L_VALIDAT_FL"
        L_VALIDAT_FL.Size = New System.Drawing.Size(150, 13)
        L_VALIDAT_FL.TabIndex = 210
        L_VALIDAT_FL.Text = "Validat"
        L_VALIDAT_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_EST_FL
        '
        L_EST_FL.Location = New System.Drawing.Point(6, 119)
        L_EST_FL.Name = "L_EST_FL"
        L_EST_FL.Size = New System.Drawing.Size(150, 13)
        L_EST_FL.TabIndex = 211
        L_EST_FL.Text = "Estat"
        L_EST_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_INHABIL_FL
        '
        L_INHABIL_FL.Location = New System.Drawing.Point(6, 145)
        L_INHABIL_FL.Name = "L_INHABIL_FL"
        L_INHABIL_FL.Size = New System.Drawing.Size(150, 13)
        L_INHABIL_FL.TabIndex = 212
        L_INHABIL_FL.Text = "Inhàbil"
        L_INHABIL_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_EN_ALERTA_FL
        '
        L_EN_ALERTA_FL.Location = New System.Drawing.Point(6, 171)
        L_EN_ALERTA_FL.Name = "L_EN_ALERTA_FL"
        L_EN_ALERTA_FL.Size = New System.Drawing.Size(150, 13)
        L_EN_ALERTA_FL.TabIndex = 213
        L_EN_ALERTA_FL.Text = "En alerta"
        L_EN_ALERTA_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_CODI_ALERTA_FL
        '
        L_CODI_ALERTA_FL.Location = New System.Drawing.Point(6, 197)
        L_CODI_ALERTA_FL.Name = "L_CODI_ALERTA_FL"
        L_CODI_ALERTA_FL.Size = New System.Drawing.Size(150, 13)
        L_CODI_ALERTA_FL.TabIndex = 214
        L_CODI_ALERTA_FL.Text = "Codi alerta"
        L_CODI_ALERTA_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_POT_CONTRACTADA_FL
        '
        L_POT_CONTRACTADA_FL.Location = New System.Drawing.Point(6, 223)
        L_POT_CONTRACTADA_FL.Name = "L_POT_CONTRACTADA_FL"
        L_POT_CONTRACTADA_FL.Size = New System.Drawing.Size(150, 13)
        L_POT_CONTRACTADA_FL.TabIndex = 215
        L_POT_CONTRACTADA_FL.Text = "Potència contractada"
        L_POT_CONTRACTADA_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_POT_CONTRACTADA1_FL
        '
        L_POT_CONTRACTADA1_FL.Location = New System.Drawing.Point(6, 249)
        L_POT_CONTRACTADA1_FL.Name = "L_POT_CONTRACTADA1_FL"
        L_POT_CONTRACTADA1_FL.Size = New System.Drawing.Size(150, 13)
        L_POT_CONTRACTADA1_FL.TabIndex = 216
        L_POT_CONTRACTADA1_FL.Text = "Pot. contractada P1"
        L_POT_CONTRACTADA1_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_POT_CONTRACTADA2_FL
        '
        L_POT_CONTRACTADA2_FL.Location = New System.Drawing.Point(6, 275)
        L_POT_CONTRACTADA2_FL.Name = "L_POT_CONTRACTADA2_FL"
        L_POT_CONTRACTADA2_FL.Size = New System.Drawing.Size(150, 13)
        L_POT_CONTRACTADA2_FL.TabIndex = 217
        L_POT_CONTRACTADA2_FL.Text = "Pot. contractada P2"
        L_POT_CONTRACTADA2_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_POT_CONTRACTADA3_FL
        '
        L_POT_CONTRACTADA3_FL.Location = New System.Drawing.Point(6, 301)
        L_POT_CONTRACTADA3_FL.Name = "L_POT_CONTRACTADA3_FL"
        L_POT_CONTRACTADA3_FL.Size = New System.Drawing.Size(150, 13)
        L_POT_CONTRACTADA3_FL.TabIndex = 218
        L_POT_CONTRACTADA3_FL.Text = "Pot. contractada P3"
        L_POT_CONTRACTADA3_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_POT_FACTURADA1_FL
        '
        L_POT_FACTURADA1_FL.Location = New System.Drawing.Point(6, 327)
        L_POT_FACTURADA1_FL.Name = "L_POT_FACTURADA1_FL"
        L_POT_FACTURADA1_FL.Size = New System.Drawing.Size(150, 13)
        L_POT_FACTURADA1_FL.TabIndex = 219
        L_POT_FACTURADA1_FL.Text = "Pot. facturada P1"
        L_POT_FACTURADA1_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_POT_FACTURADA2_FL
        '
        L_POT_FACTURADA2_FL.Location = New System.Drawing.Point(6, 353)
        L_POT_FACTURADA2_FL.Name = "L_POT_FACTURADA2_FL"
        L_POT_FACTURADA2_FL.Size = New System.Drawing.Size(150, 13)
        L_POT_FACTURADA2_FL.TabIndex = 220
        L_POT_FACTURADA2_FL.Text = "Pot. facturada P2"
        L_POT_FACTURADA2_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_POT_FACTURADA3_FL
        '
        L_POT_FACTURADA3_FL.Location = New System.Drawing.Point(6, 379)
        L_POT_FACTURADA3_FL.Name = "L_POT_FACTURADA3_FL"
        L_POT_FACTURADA3_FL.Size = New System.Drawing.Size(150, 13)
        L_POT_FACTURADA3_FL.TabIndex = 221
        L_POT_FACTURADA3_FL.Text = "Pot. facturada P3"
        L_POT_FACTURADA3_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_LECTURA_MAX_P1_P6_FL
        '
        L_LECTURA_MAX_P1_P6_FL.Location = New System.Drawing.Point(6, 405)
        L_LECTURA_MAX_P1_P6_FL.Name = "L_LECTURA_MAX_P1_P6_FL"
        L_LECTURA_MAX_P1_P6_FL.Size = New System.Drawing.Size(150, 13)
        L_LECTURA_MAX_P1_P6_FL.TabIndex = 222
        L_LECTURA_MAX_P1_P6_FL.Text = "Lectura màxima P1-P6"
        L_LECTURA_MAX_P1_P6_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_ACTIVA1_FL
        '
        L_ACTIVA1_FL.Location = New System.Drawing.Point(290, 15)
        L_ACTIVA1_FL.Name = "L_ACTIVA1_FL"
        L_ACTIVA1_FL.Size = New System.Drawing.Size(170, 13)
        L_ACTIVA1_FL.TabIndex = 223
        L_ACTIVA1_FL.Text = "Activa P1"
        L_ACTIVA1_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_ACTIVA2_FL
        '
        L_ACTIVA2_FL.Location = New System.Drawing.Point(290, 41)
        L_ACTIVA2_FL.Name = "L_ACTIVA2_FL"
        L_ACTIVA2_FL.Size = New System.Drawing.Size(170, 13)
        L_ACTIVA2_FL.TabIndex = 224
        L_ACTIVA2_FL.Text = "Activa P2"
        L_ACTIVA2_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_ACTIVA3_FL
        '
        L_ACTIVA3_FL.Location = New System.Drawing.Point(290, 67)
        L_ACTIVA3_FL.Name = "L_ACTIVA3_FL"
        L_ACTIVA3_FL.Size = New System.Drawing.Size(170, 13)
        L_ACTIVA3_FL.TabIndex = 225
        L_ACTIVA3_FL.Text = "Activa P3"
        L_ACTIVA3_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_ACTIVA4_FL
        '
        L_ACTIVA4_FL.Location = New System.Drawing.Point(290, 93)
        L_ACTIVA4_FL.Name = "L_ACTIVA4_FL"
        L_ACTIVA4_FL.Size = New System.Drawing.Size(170, 13)
        L_ACTIVA4_FL.TabIndex = 226
        L_ACTIVA4_FL.Text = "Activa P4"
        L_ACTIVA4_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_ACTIVA5_FL
        '
        L_ACTIVA5_FL.Location = New System.Drawing.Point(290, 119)
        L_ACTIVA5_FL.Name = "L_ACTIVA5_FL"
        L_ACTIVA5_FL.Size = New System.Drawing.Size(170, 13)
        L_ACTIVA5_FL.TabIndex = 227
        L_ACTIVA5_FL.Text = "Activa P5"
        L_ACTIVA5_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_ACTIVA6_FL
        '
        L_ACTIVA6_FL.Location = New System.Drawing.Point(290, 145)
        L_ACTIVA6_FL.Name = "L_ACTIVA6_FL"
        L_ACTIVA6_FL.Size = New System.Drawing.Size(170, 13)
        L_ACTIVA6_FL.TabIndex = 228
        L_ACTIVA6_FL.Text = "Activa P6"
        L_ACTIVA6_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_TOTAL_CONSUM_ACTIVA_FL
        '
        L_TOTAL_CONSUM_ACTIVA_FL.Location = New System.Drawing.Point(290, 171)
        L_TOTAL_CONSUM_ACTIVA_FL.Name = "L_TOTAL_CONSUM_ACTIVA_FL"
        L_TOTAL_CONSUM_ACTIVA_FL.Size = New System.Drawing.Size(170, 13)
        L_TOTAL_CONSUM_ACTIVA_FL.TabIndex = 229
        L_TOTAL_CONSUM_ACTIVA_FL.Text = "Total activa"
        L_TOTAL_CONSUM_ACTIVA_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_TOTAL_ENERGIA_REACTIVA_FL
        '
        L_TOTAL_ENERGIA_REACTIVA_FL.Location = New System.Drawing.Point(290, 197)
        L_TOTAL_ENERGIA_REACTIVA_FL.Name = "L_TOTAL_ENERGIA_REACTIVA_FL"
        L_TOTAL_ENERGIA_REACTIVA_FL.Size = New System.Drawing.Size(170, 13)
        L_TOTAL_ENERGIA_REACTIVA_FL.TabIndex = 230
        L_TOTAL_ENERGIA_REACTIVA_FL.Text = "Total reactiva"
        L_TOTAL_ENERGIA_REACTIVA_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_TOTAL_ENERGIA_REACTIVA_FACT_FL
        '
        L_TOTAL_ENERGIA_REACTIVA_FACT_FL.Location = New System.Drawing.Point(290, 223)
        L_TOTAL_ENERGIA_REACTIVA_FACT_FL.Name = "L_TOTAL_ENERGIA_REACTIVA_FACT_FL"
        L_TOTAL_ENERGIA_REACTIVA_FACT_FL.Size = New System.Drawing.Size(170, 13)
        L_TOTAL_ENERGIA_REACTIVA_FACT_FL.TabIndex = 231
        L_TOTAL_ENERGIA_REACTIVA_FACT_FL.Text = "Reactiva facturada"
        L_TOTAL_ENERGIA_REACTIVA_FACT_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_COSPHI_FL
        '
        L_COSPHI_FL.Location = New System.Drawing.Point(290, 249)
        L_COSPHI_FL.Name = "L_COSPHI_FL"
        L_COSPHI_FL.Size = New System.Drawing.Size(170, 13)
        L_COSPHI_FL.TabIndex = 232
        L_COSPHI_FL.Text = "Cos φ"
        L_COSPHI_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_CONSUM_PER_KW_CONTRACTAT_FL
        '
        L_CONSUM_PER_KW_CONTRACTAT_FL.Location = New System.Drawing.Point(290, 275)
        L_CONSUM_PER_KW_CONTRACTAT_FL.Name = "L_CONSUM_PER_KW_CONTRACTAT_FL"
        L_CONSUM_PER_KW_CONTRACTAT_FL.Size = New System.Drawing.Size(170, 13)
        L_CONSUM_PER_KW_CONTRACTAT_FL.TabIndex = 233
        L_CONSUM_PER_KW_CONTRACTAT_FL.Text = "Consum per kW contractat"
        L_CONSUM_PER_KW_CONTRACTAT_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_TERME_ENERGIA_FL
        '
        L_TERME_ENERGIA_FL.Location = New System.Drawing.Point(290, 301)
        L_TERME_ENERGIA_FL.Name = "L_TERME_ENERGIA_FL"
        L_TERME_ENERGIA_FL.Size = New System.Drawing.Size(170, 13)
        L_TERME_ENERGIA_FL.TabIndex = 234
        L_TERME_ENERGIA_FL.Text = "Terme energia"
        L_TERME_ENERGIA_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_TERME_POTENCIA_FL
        '
        L_TERME_POTENCIA_FL.Location = New System.Drawing.Point(290, 327)
        L_TERME_POTENCIA_FL.Name = "L_TERME_POTENCIA_FL"
        L_TERME_POTENCIA_FL.Size = New System.Drawing.Size(170, 13)
        L_TERME_POTENCIA_FL.TabIndex = 235
        L_TERME_POTENCIA_FL.Text = "Terme potència"
        L_TERME_POTENCIA_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_PREU_MIG_KW_FL
        '
        L_PREU_MIG_KW_FL.Location = New System.Drawing.Point(290, 353)
        L_PREU_MIG_KW_FL.Name = "L_PREU_MIG_KW_FL"
        L_PREU_MIG_KW_FL.Size = New System.Drawing.Size(170, 13)
        L_PREU_MIG_KW_FL.TabIndex = 236
        L_PREU_MIG_KW_FL.Text = "Preu mitjà kWh"
        L_PREU_MIG_KW_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_COST_POTENCIA_FL
        '
        L_COST_POTENCIA_FL.Location = New System.Drawing.Point(590, 15)
        L_COST_POTENCIA_FL.Name = "L_COST_POTENCIA_FL"
        L_COST_POTENCIA_FL.Size = New System.Drawing.Size(190, 13)
        L_COST_POTENCIA_FL.TabIndex = 237
        L_COST_POTENCIA_FL.Text = "Cost potència"
        L_COST_POTENCIA_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_COST_ENERGIA_ACTIVA_FL
        '
        L_COST_ENERGIA_ACTIVA_FL.Location = New System.Drawing.Point(590, 41)
        L_COST_ENERGIA_ACTIVA_FL.Name = "L_COST_ENERGIA_ACTIVA_FL"
        L_COST_ENERGIA_ACTIVA_FL.Size = New System.Drawing.Size(190, 13)
        L_COST_ENERGIA_ACTIVA_FL.TabIndex = 238
        L_COST_ENERGIA_ACTIVA_FL.Text = "Cost energia activa"
        L_COST_ENERGIA_ACTIVA_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_COST_ENERGIA_REACTIVA_FL
        '
        L_COST_ENERGIA_REACTIVA_FL.Location = New System.Drawing.Point(590, 67)
        L_COST_ENERGIA_REACTIVA_FL.Name = "L_COST_ENERGIA_REACTIVA_FL"
        L_COST_ENERGIA_REACTIVA_FL.Size = New System.Drawing.Size(190, 13)
        L_COST_ENERGIA_REACTIVA_FL.TabIndex = 239
        L_COST_ENERGIA_REACTIVA_FL.Text = "Cost energia reactiva"
        L_COST_ENERGIA_REACTIVA_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_COST_LLOGUER_EQUIPS_FL
        '
        L_COST_LLOGUER_EQUIPS_FL.Location = New System.Drawing.Point(590, 93)
        L_COST_LLOGUER_EQUIPS_FL.Name = "L_COST_LLOGUER_EQUIPS_FL"
        L_COST_LLOGUER_EQUIPS_FL.Size = New System.Drawing.Size(190, 13)
        L_COST_LLOGUER_EQUIPS_FL.TabIndex = 240
        L_COST_LLOGUER_EQUIPS_FL.Text = "Lloguer equips"
        L_COST_LLOGUER_EQUIPS_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_COST_IMPOSTOS_ELECTRICS_FL
        '
        L_COST_IMPOSTOS_ELECTRICS_FL.Location = New System.Drawing.Point(590, 119)
        L_COST_IMPOSTOS_ELECTRICS_FL.Name = "L_COST_IMPOSTOS_ELECTRICS_FL"
        L_COST_IMPOSTOS_ELECTRICS_FL.Size = New System.Drawing.Size(190, 13)
        L_COST_IMPOSTOS_ELECTRICS_FL.TabIndex = 241
        L_COST_IMPOSTOS_ELECTRICS_FL.Text = "Impost elèctric"
        L_COST_IMPOSTOS_ELECTRICS_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_COST_IVA_FL
        '
        L_COST_IVA_FL.Location = New System.Drawing.Point(590, 145)
        L_COST_IVA_FL.Name = "L_COST_IVA_FL"
        L_COST_IVA_FL.Size = New System.Drawing.Size(190, 13)
        L_COST_IVA_FL.TabIndex = 242
        L_COST_IVA_FL.Text = "IVA"
        L_COST_IVA_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_COST_TOTAL_MENSUAL_FL
        '
        L_COST_TOTAL_MENSUAL_FL.Location = New System.Drawing.Point(590, 171)
        L_COST_TOTAL_MENSUAL_FL.Name = "L_COST_TOTAL_MENSUAL_FL"
        L_COST_TOTAL_MENSUAL_FL.Size = New System.Drawing.Size(190, 13)
        L_COST_TOTAL_MENSUAL_FL.TabIndex = 243
        L_COST_TOTAL_MENSUAL_FL.Text = "Cost total"
        L_COST_TOTAL_MENSUAL_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_COST_UNITARI_MENSUAL_ACTIVA_FL
        '
        L_COST_UNITARI_MENSUAL_ACTIVA_FL.Location = New System.Drawing.Point(590, 197)
        L_COST_UNITARI_MENSUAL_ACTIVA_FL.Name = "L_COST_UNITARI_MENSUAL_ACTIVA_FL"
        L_COST_UNITARI_MENSUAL_ACTIVA_FL.Size = New System.Drawing.Size(190, 13)
        L_COST_UNITARI_MENSUAL_ACTIVA_FL.TabIndex = 244
        L_COST_UNITARI_MENSUAL_ACTIVA_FL.Text = "Cost unitari activa"
        L_COST_UNITARI_MENSUAL_ACTIVA_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_COL_ACTIVA_DES_DE
        '
        L_COL_ACTIVA_DES_DE.Location = New System.Drawing.Point(70, 15)
        L_COL_ACTIVA_DES_DE.Name = "L_COL_ACTIVA_DES_DE"
        L_COL_ACTIVA_DES_DE.Size = New System.Drawing.Size(110, 13)
        L_COL_ACTIVA_DES_DE.TabIndex = 245
        L_COL_ACTIVA_DES_DE.Text = "Activa des de"
        L_COL_ACTIVA_DES_DE.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'L_COL_ACTIVA_FINS
        '
        L_COL_ACTIVA_FINS.Location = New System.Drawing.Point(190, 15)
        L_COL_ACTIVA_FINS.Name = "L_COL_ACTIVA_FINS"
        L_COL_ACTIVA_FINS.Size = New System.Drawing.Size(110, 13)
        L_COL_ACTIVA_FINS.TabIndex = 246
        L_COL_ACTIVA_FINS.Text = "Activa fins"
        L_COL_ACTIVA_FINS.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'L_COL_REACTIVA_DES_DE
        '
        L_COL_REACTIVA_DES_DE.Location = New System.Drawing.Point(310, 15)
        L_COL_REACTIVA_DES_DE.Name = "L_COL_REACTIVA_DES_DE"
        L_COL_REACTIVA_DES_DE.Size = New System.Drawing.Size(110, 13)
        L_COL_REACTIVA_DES_DE.TabIndex = 247
        L_COL_REACTIVA_DES_DE.Text = "Reactiva des de"
        L_COL_REACTIVA_DES_DE.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'L_COL_REACTIVA_FINS
        '
        L_COL_REACTIVA_FINS.Location = New System.Drawing.Point(430, 15)
        L_COL_REACTIVA_FINS.Name = "L_COL_REACTIVA_FINS"
        L_COL_REACTIVA_FINS.Size = New System.Drawing.Size(110, 13)
        L_COL_REACTIVA_FINS.TabIndex = 248
        L_COL_REACTIVA_FINS.Text = "Reactiva fins"
        L_COL_REACTIVA_FINS.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'L_COL_MAXIMETRE
        '
        L_COL_MAXIMETRE.Location = New System.Drawing.Point(550, 15)
        L_COL_MAXIMETRE.Name = "L_COL_MAXIMETRE"
        L_COL_MAXIMETRE.Size = New System.Drawing.Size(110, 13)
        L_COL_MAXIMETRE.TabIndex = 249
        L_COL_MAXIMETRE.Text = "Maxímetre"
        L_COL_MAXIMETRE.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'L_P1
        '
        L_P1.Location = New System.Drawing.Point(6, 39)
        L_P1.Name = "L_P1"
        L_P1.Size = New System.Drawing.Size(60, 13)
        L_P1.TabIndex = 250
        L_P1.Text = "P1"
        L_P1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_P2
        '
        L_P2.Location = New System.Drawing.Point(6, 65)
        L_P2.Name = "L_P2"
        L_P2.Size = New System.Drawing.Size(60, 13)
        L_P2.TabIndex = 251
        L_P2.Text = "P2"
        L_P2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_P3
        '
        L_P3.Location = New System.Drawing.Point(6, 91)
        L_P3.Name = "L_P3"
        L_P3.Size = New System.Drawing.Size(60, 13)
        L_P3.TabIndex = 252
        L_P3.Text = "P3"
        L_P3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_P4
        '
        L_P4.Location = New System.Drawing.Point(6, 117)
        L_P4.Name = "L_P4"
        L_P4.Size = New System.Drawing.Size(60, 13)
        L_P4.TabIndex = 253
        L_P4.Text = "P4"
        L_P4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_P5
        '
        L_P5.Location = New System.Drawing.Point(6, 143)
        L_P5.Name = "L_P5"
        L_P5.Size = New System.Drawing.Size(60, 13)
        L_P5.TabIndex = 254
        L_P5.Text = "P5"
        L_P5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_P6
        '
        L_P6.Location = New System.Drawing.Point(6, 169)
        L_P6.Name = "L_P6"
        L_P6.Size = New System.Drawing.Size(60, 13)
        L_P6.TabIndex = 255
        L_P6.Text = "P6"
        L_P6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_TOTAL
        '
        L_TOTAL.Location = New System.Drawing.Point(6, 195)
        L_TOTAL.Name = "L_TOTAL"
        L_TOTAL.Size = New System.Drawing.Size(60, 13)
        L_TOTAL.TabIndex = 256
        L_TOTAL.Text = "Total"
        L_TOTAL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_REACTIVA_FACTURAR1_FL
        '
        L_REACTIVA_FACTURAR1_FL.Location = New System.Drawing.Point(670, 39)
        L_REACTIVA_FACTURAR1_FL.Name = "L_REACTIVA_FACTURAR1_FL"
        L_REACTIVA_FACTURAR1_FL.Size = New System.Drawing.Size(140, 13)
        L_REACTIVA_FACTURAR1_FL.TabIndex = 257
        L_REACTIVA_FACTURAR1_FL.Text = "Reactiva a facturar P1"
        L_REACTIVA_FACTURAR1_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_REACTIVA_FACTURAR2_FL
        '
        L_REACTIVA_FACTURAR2_FL.Location = New System.Drawing.Point(670, 65)
        L_REACTIVA_FACTURAR2_FL.Name = "L_REACTIVA_FACTURAR2_FL"
        L_REACTIVA_FACTURAR2_FL.Size = New System.Drawing.Size(140, 13)
        L_REACTIVA_FACTURAR2_FL.TabIndex = 258
        L_REACTIVA_FACTURAR2_FL.Text = "Reactiva a facturar P2"
        L_REACTIVA_FACTURAR2_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_REACTIVA_FACTURAR3_FL
        '
        L_REACTIVA_FACTURAR3_FL.Location = New System.Drawing.Point(670, 91)
        L_REACTIVA_FACTURAR3_FL.Name = "L_REACTIVA_FACTURAR3_FL"
        L_REACTIVA_FACTURAR3_FL.Size = New System.Drawing.Size(140, 13)
        L_REACTIVA_FACTURAR3_FL.TabIndex = 259
        L_REACTIVA_FACTURAR3_FL.Text = "Reactiva a facturar P3"
        L_REACTIVA_FACTURAR3_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_POT_DEMANDADA1_FL
        '
        L_POT_DEMANDADA1_FL.Location = New System.Drawing.Point(670, 117)
        L_POT_DEMANDADA1_FL.Name = "L_POT_DEMANDADA1_FL"
        L_POT_DEMANDADA1_FL.Size = New System.Drawing.Size(140, 13)
        L_POT_DEMANDADA1_FL.TabIndex = 260
        L_POT_DEMANDADA1_FL.Text = "Potència demandada P1"
        L_POT_DEMANDADA1_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_POT_DEMANDADA2_FL
        '
        L_POT_DEMANDADA2_FL.Location = New System.Drawing.Point(670, 143)
        L_POT_DEMANDADA2_FL.Name = "L_POT_DEMANDADA2_FL"
        L_POT_DEMANDADA2_FL.Size = New System.Drawing.Size(140, 13)
        L_POT_DEMANDADA2_FL.TabIndex = 261
        L_POT_DEMANDADA2_FL.Text = "Potència demandada P2"
        L_POT_DEMANDADA2_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_POT_DEMANDADA3_FL
        '
        L_POT_DEMANDADA3_FL.Location = New System.Drawing.Point(670, 169)
        L_POT_DEMANDADA3_FL.Name = "L_POT_DEMANDADA3_FL"
        L_POT_DEMANDADA3_FL.Size = New System.Drawing.Size(140, 13)
        L_POT_DEMANDADA3_FL.TabIndex = 262
        L_POT_DEMANDADA3_FL.Text = "Potència demandada P3"
        L_POT_DEMANDADA3_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_OBSR_FL
        '
        L_OBSR_FL.Location = New System.Drawing.Point(70, 213)
        L_OBSR_FL.Name = "L_OBSR_FL"
        L_OBSR_FL.Size = New System.Drawing.Size(200, 13)
        L_OBSR_FL.TabIndex = 263
        L_OBSR_FL.Text = "Observacions"
        L_OBSR_FL.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'L_POT_CONTRACTADA4_FL
        '
        L_POT_CONTRACTADA4_FL.Location = New System.Drawing.Point(6, 15)
        L_POT_CONTRACTADA4_FL.Name = "L_POT_CONTRACTADA4_FL"
        L_POT_CONTRACTADA4_FL.Size = New System.Drawing.Size(150, 13)
        L_POT_CONTRACTADA4_FL.TabIndex = 264
        L_POT_CONTRACTADA4_FL.Text = "Pot. contractada P4"
        L_POT_CONTRACTADA4_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_POT_CONTRACTADA5_FL
        '
        L_POT_CONTRACTADA5_FL.Location = New System.Drawing.Point(6, 41)
        L_POT_CONTRACTADA5_FL.Name = "L_POT_CONTRACTADA5_FL"
        L_POT_CONTRACTADA5_FL.Size = New System.Drawing.Size(150, 13)
        L_POT_CONTRACTADA5_FL.TabIndex = 265
        L_POT_CONTRACTADA5_FL.Text = "Pot. contractada P5"
        L_POT_CONTRACTADA5_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_POT_CONTRACTADA6_FL
        '
        L_POT_CONTRACTADA6_FL.Location = New System.Drawing.Point(6, 67)
        L_POT_CONTRACTADA6_FL.Name = "L_POT_CONTRACTADA6_FL"
        L_POT_CONTRACTADA6_FL.Size = New System.Drawing.Size(150, 13)
        L_POT_CONTRACTADA6_FL.TabIndex = 266
        L_POT_CONTRACTADA6_FL.Text = "Pot. contractada P6"
        L_POT_CONTRACTADA6_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_POT_FACTURADA4_FL
        '
        L_POT_FACTURADA4_FL.Location = New System.Drawing.Point(6, 93)
        L_POT_FACTURADA4_FL.Name = "L_POT_FACTURADA4_FL"
        L_POT_FACTURADA4_FL.Size = New System.Drawing.Size(150, 13)
        L_POT_FACTURADA4_FL.TabIndex = 267
        L_POT_FACTURADA4_FL.Text = "Pot. facturada P4"
        L_POT_FACTURADA4_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_POT_FACTURADA5_FL
        '
        L_POT_FACTURADA5_FL.Location = New System.Drawing.Point(6, 119)
        L_POT_FACTURADA5_FL.Name = "L_POT_FACTURADA5_FL"
        L_POT_FACTURADA5_FL.Size = New System.Drawing.Size(150, 13)
        L_POT_FACTURADA5_FL.TabIndex = 268
        L_POT_FACTURADA5_FL.Text = "Pot. facturada P5"
        L_POT_FACTURADA5_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_POT_FACTURADA6_FL
        '
        L_POT_FACTURADA6_FL.Location = New System.Drawing.Point(6, 145)
        L_POT_FACTURADA6_FL.Name = "L_POT_FACTURADA6_FL"
        L_POT_FACTURADA6_FL.Size = New System.Drawing.Size(150, 13)
        L_POT_FACTURADA6_FL.TabIndex = 269
        L_POT_FACTURADA6_FL.Text = "Pot. facturada P6"
        L_POT_FACTURADA6_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_REACTIVA_FACTURAR4_FL
        '
        L_REACTIVA_FACTURAR4_FL.Location = New System.Drawing.Point(6, 171)
        L_REACTIVA_FACTURAR4_FL.Name = "L_REACTIVA_FACTURAR4_FL"
        L_REACTIVA_FACTURAR4_FL.Size = New System.Drawing.Size(150, 13)
        L_REACTIVA_FACTURAR4_FL.TabIndex = 270
        L_REACTIVA_FACTURAR4_FL.Text = "Reactiva a facturar P4"
        L_REACTIVA_FACTURAR4_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_REACTIVA_FACTURAR5_FL
        '
        L_REACTIVA_FACTURAR5_FL.Location = New System.Drawing.Point(6, 197)
        L_REACTIVA_FACTURAR5_FL.Name = "L_REACTIVA_FACTURAR5_FL"
        L_REACTIVA_FACTURAR5_FL.Size = New System.Drawing.Size(150, 13)
        L_REACTIVA_FACTURAR5_FL.TabIndex = 271
        L_REACTIVA_FACTURAR5_FL.Text = "Reactiva a facturar P5"
        L_REACTIVA_FACTURAR5_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_REACTIVA_FACTURAR6_FL
        '
        L_REACTIVA_FACTURAR6_FL.Location = New System.Drawing.Point(6, 223)
        L_REACTIVA_FACTURAR6_FL.Name = "L_REACTIVA_FACTURAR6_FL"
        L_REACTIVA_FACTURAR6_FL.Size = New System.Drawing.Size(150, 13)
        L_REACTIVA_FACTURAR6_FL.TabIndex = 272
        L_REACTIVA_FACTURAR6_FL.Text = "Reactiva a facturar P6"
        L_REACTIVA_FACTURAR6_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_COST_EXCES_POTENCIA_FL
        '
        L_COST_EXCES_POTENCIA_FL.Location = New System.Drawing.Point(6, 249)
        L_COST_EXCES_POTENCIA_FL.Name = "L_COST_EXCES_POTENCIA_FL"
        L_COST_EXCES_POTENCIA_FL.Size = New System.Drawing.Size(150, 13)
        L_COST_EXCES_POTENCIA_FL.TabIndex = 273
        L_COST_EXCES_POTENCIA_FL.Text = "Cost excés potència"
        L_COST_EXCES_POTENCIA_FL.TextAlign = System.Drawing.ContentAlignment.TopRight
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
        Me.B_Refrescar.TabIndex = 100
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
        Me.B_Sortir.TabIndex = 101
        Me.B_Sortir.TabStop = False
        Me.B_Sortir.Text = "Sortir"
        Me.B_Sortir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_Sortir.UseVisualStyleBackColor = True
        '
        'TT
        '
        Me.TT.IsBalloon = True
        '
        'T_CONSUM
        '
        Me.T_CONSUM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_CONSUM.Controls.Add(Me.TP_CONSUM)
        Me.T_CONSUM.Controls.Add(Me.TP_BRUT)
        Me.T_CONSUM.Controls.Add(Me.TP_MT)
        Me.T_CONSUM.Location = New System.Drawing.Point(12, 96)
        Me.T_CONSUM.Name = "T_CONSUM"
        Me.T_CONSUM.SelectedIndex = 0
        Me.T_CONSUM.Size = New System.Drawing.Size(936, 567)
        Me.T_CONSUM.TabIndex = 10
        '
        'TP_CONSUM
        '
        Me.TP_CONSUM.Controls.Add(Me.DT_DATA_FACTURA_FL)
        Me.TP_CONSUM.Controls.Add(Me.DT_CONSUM_DESDE_FL)
        Me.TP_CONSUM.Controls.Add(Me.DT_CONSUM_FINS_FL)
        Me.TP_CONSUM.Controls.Add(Me.CMB_VALIDAT_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXT_EST_FL)
        Me.TP_CONSUM.Controls.Add(Me.CHK_INHABIL_FL)
        Me.TP_CONSUM.Controls.Add(Me.CHK_EN_ALERTA_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXT_CODI_ALERTA_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_POT_CONTRACTADA_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_POT_CONTRACTADA1_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_POT_CONTRACTADA2_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_POT_CONTRACTADA3_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_POT_FACTURADA1_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_POT_FACTURADA2_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_POT_FACTURADA3_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_LECTURA_MAX_P1_P6_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_ACTIVA1_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_ACTIVA2_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_ACTIVA3_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_ACTIVA4_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_ACTIVA5_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_ACTIVA6_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_TOTAL_CONSUM_ACTIVA_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_TOTAL_ENERGIA_REACTIVA_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_TOTAL_ENERGIA_REACTIVA_FACT_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_COSPHI_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_CONSUM_PER_KW_CONTRACTAT_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_TERME_ENERGIA_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_TERME_POTENCIA_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_PREU_MIG_KW_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_COST_POTENCIA_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_COST_ENERGIA_ACTIVA_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_COST_ENERGIA_REACTIVA_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_COST_LLOGUER_EQUIPS_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_COST_IMPOSTOS_ELECTRICS_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_COST_IVA_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_COST_TOTAL_MENSUAL_FL)
        Me.TP_CONSUM.Controls.Add(Me.TXTN_COST_UNITARI_MENSUAL_ACTIVA_FL)
        Me.TP_CONSUM.Controls.Add(L_DATA_FACTURA_FL)
        Me.TP_CONSUM.Controls.Add(L_CONSUM_DESDE_FL)
        Me.TP_CONSUM.Controls.Add(L_CONSUM_FINS_FL)
        Me.TP_CONSUM.Controls.Add(L_VALIDAT_FL)
        Me.TP_CONSUM.Controls.Add(L_EST_FL)
        Me.TP_CONSUM.Controls.Add(L_INHABIL_FL)
        Me.TP_CONSUM.Controls.Add(L_EN_ALERTA_FL)
        Me.TP_CONSUM.Controls.Add(L_CODI_ALERTA_FL)
        Me.TP_CONSUM.Controls.Add(L_POT_CONTRACTADA_FL)
        Me.TP_CONSUM.Controls.Add(L_POT_CONTRACTADA1_FL)
        Me.TP_CONSUM.Controls.Add(L_POT_CONTRACTADA2_FL)
        Me.TP_CONSUM.Controls.Add(L_POT_CONTRACTADA3_FL)
        Me.TP_CONSUM.Controls.Add(L_POT_FACTURADA1_FL)
        Me.TP_CONSUM.Controls.Add(L_POT_FACTURADA2_FL)
        Me.TP_CONSUM.Controls.Add(L_POT_FACTURADA3_FL)
        Me.TP_CONSUM.Controls.Add(L_LECTURA_MAX_P1_P6_FL)
        Me.TP_CONSUM.Controls.Add(L_ACTIVA1_FL)
        Me.TP_CONSUM.Controls.Add(L_ACTIVA2_FL)
        Me.TP_CONSUM.Controls.Add(L_ACTIVA3_FL)
        Me.TP_CONSUM.Controls.Add(L_ACTIVA4_FL)
        Me.TP_CONSUM.Controls.Add(L_ACTIVA5_FL)
        Me.TP_CONSUM.Controls.Add(L_ACTIVA6_FL)
        Me.TP_CONSUM.Controls.Add(L_TOTAL_CONSUM_ACTIVA_FL)
        Me.TP_CONSUM.Controls.Add(L_TOTAL_ENERGIA_REACTIVA_FL)
        Me.TP_CONSUM.Controls.Add(L_TOTAL_ENERGIA_REACTIVA_FACT_FL)
        Me.TP_CONSUM.Controls.Add(L_COSPHI_FL)
        Me.TP_CONSUM.Controls.Add(L_CONSUM_PER_KW_CONTRACTAT_FL)
        Me.TP_CONSUM.Controls.Add(L_TERME_ENERGIA_FL)
        Me.TP_CONSUM.Controls.Add(L_TERME_POTENCIA_FL)
        Me.TP_CONSUM.Controls.Add(L_PREU_MIG_KW_FL)
        Me.TP_CONSUM.Controls.Add(L_COST_POTENCIA_FL)
        Me.TP_CONSUM.Controls.Add(L_COST_ENERGIA_ACTIVA_FL)
        Me.TP_CONSUM.Controls.Add(L_COST_ENERGIA_REACTIVA_FL)
        Me.TP_CONSUM.Controls.Add(L_COST_LLOGUER_EQUIPS_FL)
        Me.TP_CONSUM.Controls.Add(L_COST_IMPOSTOS_ELECTRICS_FL)
        Me.TP_CONSUM.Controls.Add(L_COST_IVA_FL)
        Me.TP_CONSUM.Controls.Add(L_COST_TOTAL_MENSUAL_FL)
        Me.TP_CONSUM.Controls.Add(L_COST_UNITARI_MENSUAL_ACTIVA_FL)
        Me.TP_CONSUM.Location = New System.Drawing.Point(4, 22)
        Me.TP_CONSUM.Name = "TP_CONSUM"
        Me.TP_CONSUM.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_CONSUM.Size = New System.Drawing.Size(928, 541)
        Me.TP_CONSUM.TabIndex = 0
        Me.TP_CONSUM.Text = "Consum"
        Me.TP_CONSUM.UseVisualStyleBackColor = True
        '
        'TP_BRUT
        '
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_DESDE_ACTIVA_P1_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_HASTA_ACTIVA_P1_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_DESDE_REACTIVA_P1_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_HASTA_REACTIVA_P1_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_HASTA_MAX_1_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_DESDE_ACTIVA_P2_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_HASTA_ACTIVA_P2_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_DESDE_REACTIVA_P2_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_HASTA_REACTIVA_P2_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_HASTA_MAX_2_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_DESDE_ACTIVA_P3_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_HASTA_ACTIVA_P3_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_DESDE_REACTIVA_P3_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_HASTA_REACTIVA_P3_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_HASTA_MAX_3_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_DESDE_ACTIVA_P4_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_HASTA_ACTIVA_P4_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_DESDE_REACTIVA_P4_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_HASTA_REACTIVA_P4_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_HASTA_MAX_4_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_DESDE_ACTIVA_P5_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_HASTA_ACTIVA_P5_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_DESDE_REACTIVA_P5_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_HASTA_REACTIVA_P5_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_HASTA_MAX_5_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_DESDE_ACTIVA_P6_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_HASTA_ACTIVA_P6_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_DESDE_REACTIVA_P6_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_HASTA_REACTIVA_P6_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_HASTA_MAX_6_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_DESDE_TOT_ACTIVA_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_HASTA_TOT_ACTIVA_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_DESDE_TOT_REACTIVA_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_LECT_HASTA_TOT_REACTIVA_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_REACTIVA_FACTURAR1_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_REACTIVA_FACTURAR2_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_REACTIVA_FACTURAR3_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_POT_DEMANDADA1_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_POT_DEMANDADA2_FL)
        Me.TP_BRUT.Controls.Add(Me.TXTN_POT_DEMANDADA3_FL)
        Me.TP_BRUT.Controls.Add(Me.TXT_OBSR_FL)
        Me.TP_BRUT.Controls.Add(L_COL_ACTIVA_DES_DE)
        Me.TP_BRUT.Controls.Add(L_COL_ACTIVA_FINS)
        Me.TP_BRUT.Controls.Add(L_COL_REACTIVA_DES_DE)
        Me.TP_BRUT.Controls.Add(L_COL_REACTIVA_FINS)
        Me.TP_BRUT.Controls.Add(L_COL_MAXIMETRE)
        Me.TP_BRUT.Controls.Add(L_P1)
        Me.TP_BRUT.Controls.Add(L_P2)
        Me.TP_BRUT.Controls.Add(L_P3)
        Me.TP_BRUT.Controls.Add(L_P4)
        Me.TP_BRUT.Controls.Add(L_P5)
        Me.TP_BRUT.Controls.Add(L_P6)
        Me.TP_BRUT.Controls.Add(L_TOTAL)
        Me.TP_BRUT.Controls.Add(L_REACTIVA_FACTURAR1_FL)
        Me.TP_BRUT.Controls.Add(L_REACTIVA_FACTURAR2_FL)
        Me.TP_BRUT.Controls.Add(L_REACTIVA_FACTURAR3_FL)
        Me.TP_BRUT.Controls.Add(L_POT_DEMANDADA1_FL)
        Me.TP_BRUT.Controls.Add(L_POT_DEMANDADA2_FL)
        Me.TP_BRUT.Controls.Add(L_POT_DEMANDADA3_FL)
        Me.TP_BRUT.Controls.Add(L_OBSR_FL)
        Me.TP_BRUT.Location = New System.Drawing.Point(4, 22)
        Me.TP_BRUT.Name = "TP_BRUT"
        Me.TP_BRUT.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_BRUT.Size = New System.Drawing.Size(928, 541)
        Me.TP_BRUT.TabIndex = 1
        Me.TP_BRUT.Text = "Lectures"
        Me.TP_BRUT.UseVisualStyleBackColor = True
        '
        'TP_MT
        '
        Me.TP_MT.Controls.Add(Me.TXTN_POT_CONTRACTADA4_FL)
        Me.TP_MT.Controls.Add(Me.TXTN_POT_CONTRACTADA5_FL)
        Me.TP_MT.Controls.Add(Me.TXTN_POT_CONTRACTADA6_FL)
        Me.TP_MT.Controls.Add(Me.TXTN_POT_FACTURADA4_FL)
        Me.TP_MT.Controls.Add(Me.TXTN_POT_FACTURADA5_FL)
        Me.TP_MT.Controls.Add(Me.TXTN_POT_FACTURADA6_FL)
        Me.TP_MT.Controls.Add(Me.TXTN_REACTIVA_FACTURAR4_FL)
        Me.TP_MT.Controls.Add(Me.TXTN_REACTIVA_FACTURAR5_FL)
        Me.TP_MT.Controls.Add(Me.TXTN_REACTIVA_FACTURAR6_FL)
        Me.TP_MT.Controls.Add(Me.TXTN_COST_EXCES_POTENCIA_FL)
        Me.TP_MT.Controls.Add(L_POT_CONTRACTADA4_FL)
        Me.TP_MT.Controls.Add(L_POT_CONTRACTADA5_FL)
        Me.TP_MT.Controls.Add(L_POT_CONTRACTADA6_FL)
        Me.TP_MT.Controls.Add(L_POT_FACTURADA4_FL)
        Me.TP_MT.Controls.Add(L_POT_FACTURADA5_FL)
        Me.TP_MT.Controls.Add(L_POT_FACTURADA6_FL)
        Me.TP_MT.Controls.Add(L_REACTIVA_FACTURAR4_FL)
        Me.TP_MT.Controls.Add(L_REACTIVA_FACTURAR5_FL)
        Me.TP_MT.Controls.Add(L_REACTIVA_FACTURAR6_FL)
        Me.TP_MT.Controls.Add(L_COST_EXCES_POTENCIA_FL)
        Me.TP_MT.Location = New System.Drawing.Point(4, 22)
        Me.TP_MT.Name = "TP_MT"
        Me.TP_MT.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_MT.Size = New System.Drawing.Size(928, 541)
        Me.TP_MT.TabIndex = 2
        Me.TP_MT.Text = "MT"
        Me.TP_MT.UseVisualStyleBackColor = True
        '
        'TXT_ID_FACTURA_FL
        '
        Me.TXT_ID_FACTURA_FL.Location = New System.Drawing.Point(125, 15)
        Me.TXT_ID_FACTURA_FL.Name = "TXT_ID_FACTURA_FL"
        Me.TXT_ID_FACTURA_FL.Size = New System.Drawing.Size(60, 20)
        Me.TXT_ID_FACTURA_FL.TabIndex = 1
        '
        'TXT_ID_FULL_FL
        '
        Me.TXT_ID_FULL_FL.Location = New System.Drawing.Point(240, 15)
        Me.TXT_ID_FULL_FL.Name = "TXT_ID_FULL_FL"
        Me.TXT_ID_FULL_FL.Size = New System.Drawing.Size(50, 20)
        Me.TXT_ID_FULL_FL.TabIndex = 2
        '
        'TXT_LINIA_FL
        '
        Me.TXT_LINIA_FL.Location = New System.Drawing.Point(345, 15)
        Me.TXT_LINIA_FL.Name = "TXT_LINIA_FL"
        Me.TXT_LINIA_FL.Size = New System.Drawing.Size(50, 20)
        Me.TXT_LINIA_FL.TabIndex = 3
        '
        'TXT_C_CUPS_FL
        '
        Me.TXT_C_CUPS_FL.Location = New System.Drawing.Point(125, 41)
        Me.TXT_C_CUPS_FL.Name = "TXT_C_CUPS_FL"
        Me.TXT_C_CUPS_FL.Size = New System.Drawing.Size(200, 20)
        Me.TXT_C_CUPS_FL.TabIndex = 4
        '
        'NTXT_CONTRACTE_BT_MT_PO
        '
        Me.NTXT_CONTRACTE_BT_MT_PO.Location = New System.Drawing.Point(390, 41)
        Me.NTXT_CONTRACTE_BT_MT_PO.Name = "NTXT_CONTRACTE_BT_MT_PO"
        Me.NTXT_CONTRACTE_BT_MT_PO.Size = New System.Drawing.Size(40, 20)
        Me.NTXT_CONTRACTE_BT_MT_PO.ReadOnly = True
        Me.NTXT_CONTRACTE_BT_MT_PO.TabIndex = 5
        '
        'NTXT_NOM_PO
        '
        Me.NTXT_NOM_PO.Location = New System.Drawing.Point(125, 67)
        Me.NTXT_NOM_PO.Name = "NTXT_NOM_PO"
        Me.NTXT_NOM_PO.Size = New System.Drawing.Size(305, 20)
        Me.NTXT_NOM_PO.TabIndex = 6
        '
        'NTXT_ADREÇA_PO
        '
        Me.NTXT_ADREÇA_PO.Location = New System.Drawing.Point(500, 67)
        Me.NTXT_ADREÇA_PO.Name = "NTXT_ADREÇA_PO"
        Me.NTXT_ADREÇA_PO.Size = New System.Drawing.Size(300, 20)
        Me.NTXT_ADREÇA_PO.TabIndex = 7
        '
        'DT_DATA_FACTURA_FL
        '
        Me.DT_DATA_FACTURA_FL.Location = New System.Drawing.Point(160, 12)
        Me.DT_DATA_FACTURA_FL.Name = "DT_DATA_FACTURA_FL"
        Me.DT_DATA_FACTURA_FL.Size = New System.Drawing.Size(110, 20)
        Me.DT_DATA_FACTURA_FL.TabIndex = 1
        '
        'DT_CONSUM_DESDE_FL
        '
        Me.DT_CONSUM_DESDE_FL.Location = New System.Drawing.Point(160, 38)
        Me.DT_CONSUM_DESDE_FL.Name = "DT_CONSUM_DESDE_FL"
        Me.DT_CONSUM_DESDE_FL.Size = New System.Drawing.Size(110, 20)
        Me.DT_CONSUM_DESDE_FL.TabIndex = 2
        '
        'DT_CONSUM_FINS_FL
        '
        Me.DT_CONSUM_FINS_FL.Location = New System.Drawing.Point(160, 64)
        Me.DT_CONSUM_FINS_FL.Name = "DT_CONSUM_FINS_FL"
        Me.DT_CONSUM_FINS_FL.Size = New System.Drawing.Size(110, 20)
        Me.DT_CONSUM_FINS_FL.TabIndex = 3
        '
        'CMB_VALIDAT_FL
        '
        Me.CMB_VALIDAT_FL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_VALIDAT_FL.Location = New System.Drawing.Point(160, 90)
        Me.CMB_VALIDAT_FL.Name = "CMB_VALIDAT_FL"
        Me.CMB_VALIDAT_FL.Size = New System.Drawing.Size(110, 21)
        Me.CMB_VALIDAT_FL.TabIndex = 4
        '
        'TXT_EST_FL
        '
        Me.TXT_EST_FL.Location = New System.Drawing.Point(160, 116)
        Me.TXT_EST_FL.Name = "TXT_EST_FL"
        Me.TXT_EST_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXT_EST_FL.TabIndex = 5
        '
        'CHK_INHABIL_FL
        '
        Me.CHK_INHABIL_FL.Location = New System.Drawing.Point(160, 142)
        Me.CHK_INHABIL_FL.Name = "CHK_INHABIL_FL"
        Me.CHK_INHABIL_FL.Size = New System.Drawing.Size(20, 17)
        Me.CHK_INHABIL_FL.TabIndex = 6
        Me.CHK_INHABIL_FL.UseVisualStyleBackColor = True
        '
        'CHK_EN_ALERTA_FL
        '
        Me.CHK_EN_ALERTA_FL.Location = New System.Drawing.Point(160, 168)
        Me.CHK_EN_ALERTA_FL.Name = "CHK_EN_ALERTA_FL"
        Me.CHK_EN_ALERTA_FL.Size = New System.Drawing.Size(20, 17)
        Me.CHK_EN_ALERTA_FL.TabIndex = 7
        Me.CHK_EN_ALERTA_FL.UseVisualStyleBackColor = True
        '
        'TXT_CODI_ALERTA_FL
        '
        Me.TXT_CODI_ALERTA_FL.Location = New System.Drawing.Point(160, 194)
        Me.TXT_CODI_ALERTA_FL.Name = "TXT_CODI_ALERTA_FL"
        Me.TXT_CODI_ALERTA_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXT_CODI_ALERTA_FL.TabIndex = 8
        '
        'TXTN_POT_CONTRACTADA_FL
        '
        Me.TXTN_POT_CONTRACTADA_FL.Location = New System.Drawing.Point(160, 220)
        Me.TXTN_POT_CONTRACTADA_FL.Name = "TXTN_POT_CONTRACTADA_FL"
        Me.TXTN_POT_CONTRACTADA_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_POT_CONTRACTADA_FL.TabIndex = 9
        '
        'TXTN_POT_CONTRACTADA1_FL
        '
        Me.TXTN_POT_CONTRACTADA1_FL.Location = New System.Drawing.Point(160, 246)
        Me.TXTN_POT_CONTRACTADA1_FL.Name = "TXTN_POT_CONTRACTADA1_FL"
        Me.TXTN_POT_CONTRACTADA1_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_POT_CONTRACTADA1_FL.TabIndex = 10
        '
        'TXTN_POT_CONTRACTADA2_FL
        '
        Me.TXTN_POT_CONTRACTADA2_FL.Location = New System.Drawing.Point(160, 272)
        Me.TXTN_POT_CONTRACTADA2_FL.Name = "TXTN_POT_CONTRACTADA2_FL"
        Me.TXTN_POT_CONTRACTADA2_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_POT_CONTRACTADA2_FL.TabIndex = 11
        '
        'TXTN_POT_CONTRACTADA3_FL
        '
        Me.TXTN_POT_CONTRACTADA3_FL.Location = New System.Drawing.Point(160, 298)
        Me.TXTN_POT_CONTRACTADA3_FL.Name = "TXTN_POT_CONTRACTADA3_FL"
        Me.TXTN_POT_CONTRACTADA3_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_POT_CONTRACTADA3_FL.TabIndex = 12
        '
        'TXTN_POT_FACTURADA1_FL
        '
        Me.TXTN_POT_FACTURADA1_FL.Location = New System.Drawing.Point(160, 324)
        Me.TXTN_POT_FACTURADA1_FL.Name = "TXTN_POT_FACTURADA1_FL"
        Me.TXTN_POT_FACTURADA1_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_POT_FACTURADA1_FL.TabIndex = 13
        '
        'TXTN_POT_FACTURADA2_FL
        '
        Me.TXTN_POT_FACTURADA2_FL.Location = New System.Drawing.Point(160, 350)
        Me.TXTN_POT_FACTURADA2_FL.Name = "TXTN_POT_FACTURADA2_FL"
        Me.TXTN_POT_FACTURADA2_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_POT_FACTURADA2_FL.TabIndex = 14
        '
        'TXTN_POT_FACTURADA3_FL
        '
        Me.TXTN_POT_FACTURADA3_FL.Location = New System.Drawing.Point(160, 376)
        Me.TXTN_POT_FACTURADA3_FL.Name = "TXTN_POT_FACTURADA3_FL"
        Me.TXTN_POT_FACTURADA3_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_POT_FACTURADA3_FL.TabIndex = 15
        '
        'TXTN_LECTURA_MAX_P1_P6_FL
        '
        Me.TXTN_LECTURA_MAX_P1_P6_FL.Location = New System.Drawing.Point(160, 402)
        Me.TXTN_LECTURA_MAX_P1_P6_FL.Name = "TXTN_LECTURA_MAX_P1_P6_FL"
        Me.TXTN_LECTURA_MAX_P1_P6_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECTURA_MAX_P1_P6_FL.TabIndex = 16
        '
        'TXTN_ACTIVA1_FL
        '
        Me.TXTN_ACTIVA1_FL.Location = New System.Drawing.Point(464, 12)
        Me.TXTN_ACTIVA1_FL.Name = "TXTN_ACTIVA1_FL"
        Me.TXTN_ACTIVA1_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_ACTIVA1_FL.TabIndex = 17
        '
        'TXTN_ACTIVA2_FL
        '
        Me.TXTN_ACTIVA2_FL.Location = New System.Drawing.Point(464, 38)
        Me.TXTN_ACTIVA2_FL.Name = "TXTN_ACTIVA2_FL"
        Me.TXTN_ACTIVA2_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_ACTIVA2_FL.TabIndex = 18
        '
        'TXTN_ACTIVA3_FL
        '
        Me.TXTN_ACTIVA3_FL.Location = New System.Drawing.Point(464, 64)
        Me.TXTN_ACTIVA3_FL.Name = "TXTN_ACTIVA3_FL"
        Me.TXTN_ACTIVA3_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_ACTIVA3_FL.TabIndex = 19
        '
        'TXTN_ACTIVA4_FL
        '
        Me.TXTN_ACTIVA4_FL.Location = New System.Drawing.Point(464, 90)
        Me.TXTN_ACTIVA4_FL.Name = "TXTN_ACTIVA4_FL"
        Me.TXTN_ACTIVA4_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_ACTIVA4_FL.TabIndex = 20
        '
        'TXTN_ACTIVA5_FL
        '
        Me.TXTN_ACTIVA5_FL.Location = New System.Drawing.Point(464, 116)
        Me.TXTN_ACTIVA5_FL.Name = "TXTN_ACTIVA5_FL"
        Me.TXTN_ACTIVA5_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_ACTIVA5_FL.TabIndex = 21
        '
        'TXTN_ACTIVA6_FL
        '
        Me.TXTN_ACTIVA6_FL.Location = New System.Drawing.Point(464, 142)
        Me.TXTN_ACTIVA6_FL.Name = "TXTN_ACTIVA6_FL"
        Me.TXTN_ACTIVA6_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_ACTIVA6_FL.TabIndex = 22
        '
        'TXTN_TOTAL_CONSUM_ACTIVA_FL
        '
        Me.TXTN_TOTAL_CONSUM_ACTIVA_FL.Location = New System.Drawing.Point(464, 168)
        Me.TXTN_TOTAL_CONSUM_ACTIVA_FL.Name = "TXTN_TOTAL_CONSUM_ACTIVA_FL"
        Me.TXTN_TOTAL_CONSUM_ACTIVA_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_TOTAL_CONSUM_ACTIVA_FL.TabIndex = 23
        '
        'TXTN_TOTAL_ENERGIA_REACTIVA_FL
        '
        Me.TXTN_TOTAL_ENERGIA_REACTIVA_FL.Location = New System.Drawing.Point(464, 194)
        Me.TXTN_TOTAL_ENERGIA_REACTIVA_FL.Name = "TXTN_TOTAL_ENERGIA_REACTIVA_FL"
        Me.TXTN_TOTAL_ENERGIA_REACTIVA_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_TOTAL_ENERGIA_REACTIVA_FL.TabIndex = 24
        '
        'TXTN_TOTAL_ENERGIA_REACTIVA_FACT_FL
        '
        Me.TXTN_TOTAL_ENERGIA_REACTIVA_FACT_FL.Location = New System.Drawing.Point(464, 220)
        Me.TXTN_TOTAL_ENERGIA_REACTIVA_FACT_FL.Name = "TXTN_TOTAL_ENERGIA_REACTIVA_FACT_FL"
        Me.TXTN_TOTAL_ENERGIA_REACTIVA_FACT_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_TOTAL_ENERGIA_REACTIVA_FACT_FL.TabIndex = 25
        '
        'TXTN_COSPHI_FL
        '
        Me.TXTN_COSPHI_FL.Location = New System.Drawing.Point(464, 246)
        Me.TXTN_COSPHI_FL.Name = "TXTN_COSPHI_FL"
        Me.TXTN_COSPHI_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_COSPHI_FL.TabIndex = 26
        '
        'TXTN_CONSUM_PER_KW_CONTRACTAT_FL
        '
        Me.TXTN_CONSUM_PER_KW_CONTRACTAT_FL.Location = New System.Drawing.Point(464, 272)
        Me.TXTN_CONSUM_PER_KW_CONTRACTAT_FL.Name = "TXTN_CONSUM_PER_KW_CONTRACTAT_FL"
        Me.TXTN_CONSUM_PER_KW_CONTRACTAT_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_CONSUM_PER_KW_CONTRACTAT_FL.TabIndex = 27
        '
        'TXTN_TERME_ENERGIA_FL
        '
        Me.TXTN_TERME_ENERGIA_FL.Location = New System.Drawing.Point(464, 298)
        Me.TXTN_TERME_ENERGIA_FL.Name = "TXTN_TERME_ENERGIA_FL"
        Me.TXTN_TERME_ENERGIA_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_TERME_ENERGIA_FL.TabIndex = 28
        '
        'TXTN_TERME_POTENCIA_FL
        '
        Me.TXTN_TERME_POTENCIA_FL.Location = New System.Drawing.Point(464, 324)
        Me.TXTN_TERME_POTENCIA_FL.Name = "TXTN_TERME_POTENCIA_FL"
        Me.TXTN_TERME_POTENCIA_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_TERME_POTENCIA_FL.TabIndex = 29
        '
        'TXTN_PREU_MIG_KW_FL
        '
        Me.TXTN_PREU_MIG_KW_FL.Location = New System.Drawing.Point(464, 350)
        Me.TXTN_PREU_MIG_KW_FL.Name = "TXTN_PREU_MIG_KW_FL"
        Me.TXTN_PREU_MIG_KW_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_PREU_MIG_KW_FL.TabIndex = 30
        '
        'TXTN_COST_POTENCIA_FL
        '
        Me.TXTN_COST_POTENCIA_FL.Location = New System.Drawing.Point(784, 12)
        Me.TXTN_COST_POTENCIA_FL.Name = "TXTN_COST_POTENCIA_FL"
        Me.TXTN_COST_POTENCIA_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_COST_POTENCIA_FL.TabIndex = 31
        '
        'TXTN_COST_ENERGIA_ACTIVA_FL
        '
        Me.TXTN_COST_ENERGIA_ACTIVA_FL.Location = New System.Drawing.Point(784, 38)
        Me.TXTN_COST_ENERGIA_ACTIVA_FL.Name = "TXTN_COST_ENERGIA_ACTIVA_FL"
        Me.TXTN_COST_ENERGIA_ACTIVA_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_COST_ENERGIA_ACTIVA_FL.TabIndex = 32
        '
        'TXTN_COST_ENERGIA_REACTIVA_FL
        '
        Me.TXTN_COST_ENERGIA_REACTIVA_FL.Location = New System.Drawing.Point(784, 64)
        Me.TXTN_COST_ENERGIA_REACTIVA_FL.Name = "TXTN_COST_ENERGIA_REACTIVA_FL"
        Me.TXTN_COST_ENERGIA_REACTIVA_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_COST_ENERGIA_REACTIVA_FL.TabIndex = 33
        '
        'TXTN_COST_LLOGUER_EQUIPS_FL
        '
        Me.TXTN_COST_LLOGUER_EQUIPS_FL.Location = New System.Drawing.Point(784, 90)
        Me.TXTN_COST_LLOGUER_EQUIPS_FL.Name = "TXTN_COST_LLOGUER_EQUIPS_FL"
        Me.TXTN_COST_LLOGUER_EQUIPS_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_COST_LLOGUER_EQUIPS_FL.TabIndex = 34
        '
        'TXTN_COST_IMPOSTOS_ELECTRICS_FL
        '
        Me.TXTN_COST_IMPOSTOS_ELECTRICS_FL.Location = New System.Drawing.Point(784, 116)
        Me.TXTN_COST_IMPOSTOS_ELECTRICS_FL.Name = "TXTN_COST_IMPOSTOS_ELECTRICS_FL"
        Me.TXTN_COST_IMPOSTOS_ELECTRICS_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_COST_IMPOSTOS_ELECTRICS_FL.TabIndex = 35
        '
        'TXTN_COST_IVA_FL
        '
        Me.TXTN_COST_IVA_FL.Location = New System.Drawing.Point(784, 142)
        Me.TXTN_COST_IVA_FL.Name = "TXTN_COST_IVA_FL"
        Me.TXTN_COST_IVA_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_COST_IVA_FL.TabIndex = 36
        '
        'TXTN_COST_TOTAL_MENSUAL_FL
        '
        Me.TXTN_COST_TOTAL_MENSUAL_FL.Location = New System.Drawing.Point(784, 168)
        Me.TXTN_COST_TOTAL_MENSUAL_FL.Name = "TXTN_COST_TOTAL_MENSUAL_FL"
        Me.TXTN_COST_TOTAL_MENSUAL_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_COST_TOTAL_MENSUAL_FL.TabIndex = 37
        '
        'TXTN_COST_UNITARI_MENSUAL_ACTIVA_FL
        '
        Me.TXTN_COST_UNITARI_MENSUAL_ACTIVA_FL.Location = New System.Drawing.Point(784, 194)
        Me.TXTN_COST_UNITARI_MENSUAL_ACTIVA_FL.Name = "TXTN_COST_UNITARI_MENSUAL_ACTIVA_FL"
        Me.TXTN_COST_UNITARI_MENSUAL_ACTIVA_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_COST_UNITARI_MENSUAL_ACTIVA_FL.TabIndex = 38
        '
        'TXTN_LECT_DESDE_ACTIVA_P1_FL
        '
        Me.TXTN_LECT_DESDE_ACTIVA_P1_FL.Location = New System.Drawing.Point(70, 36)
        Me.TXTN_LECT_DESDE_ACTIVA_P1_FL.Name = "TXTN_LECT_DESDE_ACTIVA_P1_FL"
        Me.TXTN_LECT_DESDE_ACTIVA_P1_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_DESDE_ACTIVA_P1_FL.TabIndex = 1
        '
        'TXTN_LECT_HASTA_ACTIVA_P1_FL
        '
        Me.TXTN_LECT_HASTA_ACTIVA_P1_FL.Location = New System.Drawing.Point(190, 36)
        Me.TXTN_LECT_HASTA_ACTIVA_P1_FL.Name = "TXTN_LECT_HASTA_ACTIVA_P1_FL"
        Me.TXTN_LECT_HASTA_ACTIVA_P1_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_HASTA_ACTIVA_P1_FL.TabIndex = 2
        '
        'TXTN_LECT_DESDE_REACTIVA_P1_FL
        '
        Me.TXTN_LECT_DESDE_REACTIVA_P1_FL.Location = New System.Drawing.Point(310, 36)
        Me.TXTN_LECT_DESDE_REACTIVA_P1_FL.Name = "TXTN_LECT_DESDE_REACTIVA_P1_FL"
        Me.TXTN_LECT_DESDE_REACTIVA_P1_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_DESDE_REACTIVA_P1_FL.TabIndex = 3
        '
        'TXTN_LECT_HASTA_REACTIVA_P1_FL
        '
        Me.TXTN_LECT_HASTA_REACTIVA_P1_FL.Location = New System.Drawing.Point(430, 36)
        Me.TXTN_LECT_HASTA_REACTIVA_P1_FL.Name = "TXTN_LECT_HASTA_REACTIVA_P1_FL"
        Me.TXTN_LECT_HASTA_REACTIVA_P1_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_HASTA_REACTIVA_P1_FL.TabIndex = 4
        '
        'TXTN_LECT_HASTA_MAX_1_FL
        '
        Me.TXTN_LECT_HASTA_MAX_1_FL.Location = New System.Drawing.Point(550, 36)
        Me.TXTN_LECT_HASTA_MAX_1_FL.Name = "TXTN_LECT_HASTA_MAX_1_FL"
        Me.TXTN_LECT_HASTA_MAX_1_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_HASTA_MAX_1_FL.TabIndex = 5
        '
        'TXTN_LECT_DESDE_ACTIVA_P2_FL
        '
        Me.TXTN_LECT_DESDE_ACTIVA_P2_FL.Location = New System.Drawing.Point(70, 62)
        Me.TXTN_LECT_DESDE_ACTIVA_P2_FL.Name = "TXTN_LECT_DESDE_ACTIVA_P2_FL"
        Me.TXTN_LECT_DESDE_ACTIVA_P2_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_DESDE_ACTIVA_P2_FL.TabIndex = 6
        '
        'TXTN_LECT_HASTA_ACTIVA_P2_FL
        '
        Me.TXTN_LECT_HASTA_ACTIVA_P2_FL.Location = New System.Drawing.Point(190, 62)
        Me.TXTN_LECT_HASTA_ACTIVA_P2_FL.Name = "TXTN_LECT_HASTA_ACTIVA_P2_FL"
        Me.TXTN_LECT_HASTA_ACTIVA_P2_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_HASTA_ACTIVA_P2_FL.TabIndex = 7
        '
        'TXTN_LECT_DESDE_REACTIVA_P2_FL
        '
        Me.TXTN_LECT_DESDE_REACTIVA_P2_FL.Location = New System.Drawing.Point(310, 62)
        Me.TXTN_LECT_DESDE_REACTIVA_P2_FL.Name = "TXTN_LECT_DESDE_REACTIVA_P2_FL"
        Me.TXTN_LECT_DESDE_REACTIVA_P2_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_DESDE_REACTIVA_P2_FL.TabIndex = 8
        '
        'TXTN_LECT_HASTA_REACTIVA_P2_FL
        '
        Me.TXTN_LECT_HASTA_REACTIVA_P2_FL.Location = New System.Drawing.Point(430, 62)
        Me.TXTN_LECT_HASTA_REACTIVA_P2_FL.Name = "TXTN_LECT_HASTA_REACTIVA_P2_FL"
        Me.TXTN_LECT_HASTA_REACTIVA_P2_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_HASTA_REACTIVA_P2_FL.TabIndex = 9
        '
        'TXTN_LECT_HASTA_MAX_2_FL
        '
        Me.TXTN_LECT_HASTA_MAX_2_FL.Location = New System.Drawing.Point(550, 62)
        Me.TXTN_LECT_HASTA_MAX_2_FL.Name = "TXTN_LECT_HASTA_MAX_2_FL"
        Me.TXTN_LECT_HASTA_MAX_2_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_HASTA_MAX_2_FL.TabIndex = 10
        '
        'TXTN_LECT_DESDE_ACTIVA_P3_FL
        '
        Me.TXTN_LECT_DESDE_ACTIVA_P3_FL.Location = New System.Drawing.Point(70, 88)
        Me.TXTN_LECT_DESDE_ACTIVA_P3_FL.Name = "TXTN_LECT_DESDE_ACTIVA_P3_FL"
        Me.TXTN_LECT_DESDE_ACTIVA_P3_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_DESDE_ACTIVA_P3_FL.TabIndex = 11
        '
        'TXTN_LECT_HASTA_ACTIVA_P3_FL
        '
        Me.TXTN_LECT_HASTA_ACTIVA_P3_FL.Location = New System.Drawing.Point(190, 88)
        Me.TXTN_LECT_HASTA_ACTIVA_P3_FL.Name = "TXTN_LECT_HASTA_ACTIVA_P3_FL"
        Me.TXTN_LECT_HASTA_ACTIVA_P3_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_HASTA_ACTIVA_P3_FL.TabIndex = 12
        '
        'TXTN_LECT_DESDE_REACTIVA_P3_FL
        '
        Me.TXTN_LECT_DESDE_REACTIVA_P3_FL.Location = New System.Drawing.Point(310, 88)
        Me.TXTN_LECT_DESDE_REACTIVA_P3_FL.Name = "TXTN_LECT_DESDE_REACTIVA_P3_FL"
        Me.TXTN_LECT_DESDE_REACTIVA_P3_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_DESDE_REACTIVA_P3_FL.TabIndex = 13
        '
        'TXTN_LECT_HASTA_REACTIVA_P3_FL
        '
        Me.TXTN_LECT_HASTA_REACTIVA_P3_FL.Location = New System.Drawing.Point(430, 88)
        Me.TXTN_LECT_HASTA_REACTIVA_P3_FL.Name = "TXTN_LECT_HASTA_REACTIVA_P3_FL"
        Me.TXTN_LECT_HASTA_REACTIVA_P3_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_HASTA_REACTIVA_P3_FL.TabIndex = 14
        '
        'TXTN_LECT_HASTA_MAX_3_FL
        '
        Me.TXTN_LECT_HASTA_MAX_3_FL.Location = New System.Drawing.Point(550, 88)
        Me.TXTN_LECT_HASTA_MAX_3_FL.Name = "TXTN_LECT_HASTA_MAX_3_FL"
        Me.TXTN_LECT_HASTA_MAX_3_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_HASTA_MAX_3_FL.TabIndex = 15
        '
        'TXTN_LECT_DESDE_ACTIVA_P4_FL
        '
        Me.TXTN_LECT_DESDE_ACTIVA_P4_FL.Location = New System.Drawing.Point(70, 114)
        Me.TXTN_LECT_DESDE_ACTIVA_P4_FL.Name = "TXTN_LECT_DESDE_ACTIVA_P4_FL"
        Me.TXTN_LECT_DESDE_ACTIVA_P4_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_DESDE_ACTIVA_P4_FL.TabIndex = 16
        '
        'TXTN_LECT_HASTA_ACTIVA_P4_FL
        '
        Me.TXTN_LECT_HASTA_ACTIVA_P4_FL.Location = New System.Drawing.Point(190, 114)
        Me.TXTN_LECT_HASTA_ACTIVA_P4_FL.Name = "TXTN_LECT_HASTA_ACTIVA_P4_FL"
        Me.TXTN_LECT_HASTA_ACTIVA_P4_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_HASTA_ACTIVA_P4_FL.TabIndex = 17
        '
        'TXTN_LECT_DESDE_REACTIVA_P4_FL
        '
        Me.TXTN_LECT_DESDE_REACTIVA_P4_FL.Location = New System.Drawing.Point(310, 114)
        Me.TXTN_LECT_DESDE_REACTIVA_P4_FL.Name = "TXTN_LECT_DESDE_REACTIVA_P4_FL"
        Me.TXTN_LECT_DESDE_REACTIVA_P4_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_DESDE_REACTIVA_P4_FL.TabIndex = 18
        '
        'TXTN_LECT_HASTA_REACTIVA_P4_FL
        '
        Me.TXTN_LECT_HASTA_REACTIVA_P4_FL.Location = New System.Drawing.Point(430, 114)
        Me.TXTN_LECT_HASTA_REACTIVA_P4_FL.Name = "TXTN_LECT_HASTA_REACTIVA_P4_FL"
        Me.TXTN_LECT_HASTA_REACTIVA_P4_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_HASTA_REACTIVA_P4_FL.TabIndex = 19
        '
        'TXTN_LECT_HASTA_MAX_4_FL
        '
        Me.TXTN_LECT_HASTA_MAX_4_FL.Location = New System.Drawing.Point(550, 114)
        Me.TXTN_LECT_HASTA_MAX_4_FL.Name = "TXTN_LECT_HASTA_MAX_4_FL"
        Me.TXTN_LECT_HASTA_MAX_4_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_HASTA_MAX_4_FL.TabIndex = 20
        '
        'TXTN_LECT_DESDE_ACTIVA_P5_FL
        '
        Me.TXTN_LECT_DESDE_ACTIVA_P5_FL.Location = New System.Drawing.Point(70, 140)
        Me.TXTN_LECT_DESDE_ACTIVA_P5_FL.Name = "TXTN_LECT_DESDE_ACTIVA_P5_FL"
        Me.TXTN_LECT_DESDE_ACTIVA_P5_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_DESDE_ACTIVA_P5_FL.TabIndex = 21
        '
        'TXTN_LECT_HASTA_ACTIVA_P5_FL
        '
        Me.TXTN_LECT_HASTA_ACTIVA_P5_FL.Location = New System.Drawing.Point(190, 140)
        Me.TXTN_LECT_HASTA_ACTIVA_P5_FL.Name = "TXTN_LECT_HASTA_ACTIVA_P5_FL"
        Me.TXTN_LECT_HASTA_ACTIVA_P5_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_HASTA_ACTIVA_P5_FL.TabIndex = 22
        '
        'TXTN_LECT_DESDE_REACTIVA_P5_FL
        '
        Me.TXTN_LECT_DESDE_REACTIVA_P5_FL.Location = New System.Drawing.Point(310, 140)
        Me.TXTN_LECT_DESDE_REACTIVA_P5_FL.Name = "TXTN_LECT_DESDE_REACTIVA_P5_FL"
        Me.TXTN_LECT_DESDE_REACTIVA_P5_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_DESDE_REACTIVA_P5_FL.TabIndex = 23
        '
        'TXTN_LECT_HASTA_REACTIVA_P5_FL
        '
        Me.TXTN_LECT_HASTA_REACTIVA_P5_FL.Location = New System.Drawing.Point(430, 140)
        Me.TXTN_LECT_HASTA_REACTIVA_P5_FL.Name = "TXTN_LECT_HASTA_REACTIVA_P5_FL"
        Me.TXTN_LECT_HASTA_REACTIVA_P5_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_HASTA_REACTIVA_P5_FL.TabIndex = 24
        '
        'TXTN_LECT_HASTA_MAX_5_FL
        '
        Me.TXTN_LECT_HASTA_MAX_5_FL.Location = New System.Drawing.Point(550, 140)
        Me.TXTN_LECT_HASTA_MAX_5_FL.Name = "TXTN_LECT_HASTA_MAX_5_FL"
        Me.TXTN_LECT_HASTA_MAX_5_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_HASTA_MAX_5_FL.TabIndex = 25
        '
        'TXTN_LECT_DESDE_ACTIVA_P6_FL
        '
        Me.TXTN_LECT_DESDE_ACTIVA_P6_FL.Location = New System.Drawing.Point(70, 166)
        Me.TXTN_LECT_DESDE_ACTIVA_P6_FL.Name = "TXTN_LECT_DESDE_ACTIVA_P6_FL"
        Me.TXTN_LECT_DESDE_ACTIVA_P6_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_DESDE_ACTIVA_P6_FL.TabIndex = 26
        '
        'TXTN_LECT_HASTA_ACTIVA_P6_FL
        '
        Me.TXTN_LECT_HASTA_ACTIVA_P6_FL.Location = New System.Drawing.Point(190, 166)
        Me.TXTN_LECT_HASTA_ACTIVA_P6_FL.Name = "TXTN_LECT_HASTA_ACTIVA_P6_FL"
        Me.TXTN_LECT_HASTA_ACTIVA_P6_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_HASTA_ACTIVA_P6_FL.TabIndex = 27
        '
        'TXTN_LECT_DESDE_REACTIVA_P6_FL
        '
        Me.TXTN_LECT_DESDE_REACTIVA_P6_FL.Location = New System.Drawing.Point(310, 166)
        Me.TXTN_LECT_DESDE_REACTIVA_P6_FL.Name = "TXTN_LECT_DESDE_REACTIVA_P6_FL"
        Me.TXTN_LECT_DESDE_REACTIVA_P6_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_DESDE_REACTIVA_P6_FL.TabIndex = 28
        '
        'TXTN_LECT_HASTA_REACTIVA_P6_FL
        '
        Me.TXTN_LECT_HASTA_REACTIVA_P6_FL.Location = New System.Drawing.Point(430, 166)
        Me.TXTN_LECT_HASTA_REACTIVA_P6_FL.Name = "TXTN_LECT_HASTA_REACTIVA_P6_FL"
        Me.TXTN_LECT_HASTA_REACTIVA_P6_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_HASTA_REACTIVA_P6_FL.TabIndex = 29
        '
        'TXTN_LECT_HASTA_MAX_6_FL
        '
        Me.TXTN_LECT_HASTA_MAX_6_FL.Location = New System.Drawing.Point(550, 166)
        Me.TXTN_LECT_HASTA_MAX_6_FL.Name = "TXTN_LECT_HASTA_MAX_6_FL"
        Me.TXTN_LECT_HASTA_MAX_6_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_HASTA_MAX_6_FL.TabIndex = 30
        '
        'TXTN_LECT_DESDE_TOT_ACTIVA_FL
        '
        Me.TXTN_LECT_DESDE_TOT_ACTIVA_FL.Location = New System.Drawing.Point(70, 192)
        Me.TXTN_LECT_DESDE_TOT_ACTIVA_FL.Name = "TXTN_LECT_DESDE_TOT_ACTIVA_FL"
        Me.TXTN_LECT_DESDE_TOT_ACTIVA_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_DESDE_TOT_ACTIVA_FL.TabIndex = 31
        '
        'TXTN_LECT_HASTA_TOT_ACTIVA_FL
        '
        Me.TXTN_LECT_HASTA_TOT_ACTIVA_FL.Location = New System.Drawing.Point(190, 192)
        Me.TXTN_LECT_HASTA_TOT_ACTIVA_FL.Name = "TXTN_LECT_HASTA_TOT_ACTIVA_FL"
        Me.TXTN_LECT_HASTA_TOT_ACTIVA_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_HASTA_TOT_ACTIVA_FL.TabIndex = 32
        '
        'TXTN_LECT_DESDE_TOT_REACTIVA_FL
        '
        Me.TXTN_LECT_DESDE_TOT_REACTIVA_FL.Location = New System.Drawing.Point(310, 192)
        Me.TXTN_LECT_DESDE_TOT_REACTIVA_FL.Name = "TXTN_LECT_DESDE_TOT_REACTIVA_FL"
        Me.TXTN_LECT_DESDE_TOT_REACTIVA_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_DESDE_TOT_REACTIVA_FL.TabIndex = 33
        '
        'TXTN_LECT_HASTA_TOT_REACTIVA_FL
        '
        Me.TXTN_LECT_HASTA_TOT_REACTIVA_FL.Location = New System.Drawing.Point(430, 192)
        Me.TXTN_LECT_HASTA_TOT_REACTIVA_FL.Name = "TXTN_LECT_HASTA_TOT_REACTIVA_FL"
        Me.TXTN_LECT_HASTA_TOT_REACTIVA_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_LECT_HASTA_TOT_REACTIVA_FL.TabIndex = 34
        '
        'TXTN_REACTIVA_FACTURAR1_FL
        '
        Me.TXTN_REACTIVA_FACTURAR1_FL.Location = New System.Drawing.Point(814, 36)
        Me.TXTN_REACTIVA_FACTURAR1_FL.Name = "TXTN_REACTIVA_FACTURAR1_FL"
        Me.TXTN_REACTIVA_FACTURAR1_FL.Size = New System.Drawing.Size(100, 20)
        Me.TXTN_REACTIVA_FACTURAR1_FL.TabIndex = 35
        '
        'TXTN_REACTIVA_FACTURAR2_FL
        '
        Me.TXTN_REACTIVA_FACTURAR2_FL.Location = New System.Drawing.Point(814, 62)
        Me.TXTN_REACTIVA_FACTURAR2_FL.Name = "TXTN_REACTIVA_FACTURAR2_FL"
        Me.TXTN_REACTIVA_FACTURAR2_FL.Size = New System.Drawing.Size(100, 20)
        Me.TXTN_REACTIVA_FACTURAR2_FL.TabIndex = 36
        '
        'TXTN_REACTIVA_FACTURAR3_FL
        '
        Me.TXTN_REACTIVA_FACTURAR3_FL.Location = New System.Drawing.Point(814, 88)
        Me.TXTN_REACTIVA_FACTURAR3_FL.Name = "TXTN_REACTIVA_FACTURAR3_FL"
        Me.TXTN_REACTIVA_FACTURAR3_FL.Size = New System.Drawing.Size(100, 20)
        Me.TXTN_REACTIVA_FACTURAR3_FL.TabIndex = 37
        '
        'TXTN_POT_DEMANDADA1_FL
        '
        Me.TXTN_POT_DEMANDADA1_FL.Location = New System.Drawing.Point(814, 114)
        Me.TXTN_POT_DEMANDADA1_FL.Name = "TXTN_POT_DEMANDADA1_FL"
        Me.TXTN_POT_DEMANDADA1_FL.Size = New System.Drawing.Size(100, 20)
        Me.TXTN_POT_DEMANDADA1_FL.TabIndex = 38
        '
        'TXTN_POT_DEMANDADA2_FL
        '
        Me.TXTN_POT_DEMANDADA2_FL.Location = New System.Drawing.Point(814, 140)
        Me.TXTN_POT_DEMANDADA2_FL.Name = "TXTN_POT_DEMANDADA2_FL"
        Me.TXTN_POT_DEMANDADA2_FL.Size = New System.Drawing.Size(100, 20)
        Me.TXTN_POT_DEMANDADA2_FL.TabIndex = 39
        '
        'TXTN_POT_DEMANDADA3_FL
        '
        Me.TXTN_POT_DEMANDADA3_FL.Location = New System.Drawing.Point(814, 166)
        Me.TXTN_POT_DEMANDADA3_FL.Name = "TXTN_POT_DEMANDADA3_FL"
        Me.TXTN_POT_DEMANDADA3_FL.Size = New System.Drawing.Size(100, 20)
        Me.TXTN_POT_DEMANDADA3_FL.TabIndex = 40
        '
        'TXT_OBSR_FL
        '
        Me.TXT_OBSR_FL.Location = New System.Drawing.Point(70, 229)
        Me.TXT_OBSR_FL.Name = "TXT_OBSR_FL"
        Me.TXT_OBSR_FL.Multiline = True
        Me.TXT_OBSR_FL.Size = New System.Drawing.Size(844, 120)
        Me.TXT_OBSR_FL.TabIndex = 41
        '
        'TXTN_POT_CONTRACTADA4_FL
        '
        Me.TXTN_POT_CONTRACTADA4_FL.Location = New System.Drawing.Point(160, 12)
        Me.TXTN_POT_CONTRACTADA4_FL.Name = "TXTN_POT_CONTRACTADA4_FL"
        Me.TXTN_POT_CONTRACTADA4_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_POT_CONTRACTADA4_FL.TabIndex = 1
        '
        'TXTN_POT_CONTRACTADA5_FL
        '
        Me.TXTN_POT_CONTRACTADA5_FL.Location = New System.Drawing.Point(160, 38)
        Me.TXTN_POT_CONTRACTADA5_FL.Name = "TXTN_POT_CONTRACTADA5_FL"
        Me.TXTN_POT_CONTRACTADA5_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_POT_CONTRACTADA5_FL.TabIndex = 2
        '
        'TXTN_POT_CONTRACTADA6_FL
        '
        Me.TXTN_POT_CONTRACTADA6_FL.Location = New System.Drawing.Point(160, 64)
        Me.TXTN_POT_CONTRACTADA6_FL.Name = "TXTN_POT_CONTRACTADA6_FL"
        Me.TXTN_POT_CONTRACTADA6_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_POT_CONTRACTADA6_FL.TabIndex = 3
        '
        'TXTN_POT_FACTURADA4_FL
        '
        Me.TXTN_POT_FACTURADA4_FL.Location = New System.Drawing.Point(160, 90)
        Me.TXTN_POT_FACTURADA4_FL.Name = "TXTN_POT_FACTURADA4_FL"
        Me.TXTN_POT_FACTURADA4_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_POT_FACTURADA4_FL.TabIndex = 4
        '
        'TXTN_POT_FACTURADA5_FL
        '
        Me.TXTN_POT_FACTURADA5_FL.Location = New System.Drawing.Point(160, 116)
        Me.TXTN_POT_FACTURADA5_FL.Name = "TXTN_POT_FACTURADA5_FL"
        Me.TXTN_POT_FACTURADA5_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_POT_FACTURADA5_FL.TabIndex = 5
        '
        'TXTN_POT_FACTURADA6_FL
        '
        Me.TXTN_POT_FACTURADA6_FL.Location = New System.Drawing.Point(160, 142)
        Me.TXTN_POT_FACTURADA6_FL.Name = "TXTN_POT_FACTURADA6_FL"
        Me.TXTN_POT_FACTURADA6_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_POT_FACTURADA6_FL.TabIndex = 6
        '
        'TXTN_REACTIVA_FACTURAR4_FL
        '
        Me.TXTN_REACTIVA_FACTURAR4_FL.Location = New System.Drawing.Point(160, 168)
        Me.TXTN_REACTIVA_FACTURAR4_FL.Name = "TXTN_REACTIVA_FACTURAR4_FL"
        Me.TXTN_REACTIVA_FACTURAR4_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_REACTIVA_FACTURAR4_FL.TabIndex = 7
        '
        'TXTN_REACTIVA_FACTURAR5_FL
        '
        Me.TXTN_REACTIVA_FACTURAR5_FL.Location = New System.Drawing.Point(160, 194)
        Me.TXTN_REACTIVA_FACTURAR5_FL.Name = "TXTN_REACTIVA_FACTURAR5_FL"
        Me.TXTN_REACTIVA_FACTURAR5_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_REACTIVA_FACTURAR5_FL.TabIndex = 8
        '
        'TXTN_REACTIVA_FACTURAR6_FL
        '
        Me.TXTN_REACTIVA_FACTURAR6_FL.Location = New System.Drawing.Point(160, 220)
        Me.TXTN_REACTIVA_FACTURAR6_FL.Name = "TXTN_REACTIVA_FACTURAR6_FL"
        Me.TXTN_REACTIVA_FACTURAR6_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_REACTIVA_FACTURAR6_FL.TabIndex = 9
        '
        'TXTN_COST_EXCES_POTENCIA_FL
        '
        Me.TXTN_COST_EXCES_POTENCIA_FL.Location = New System.Drawing.Point(160, 246)
        Me.TXTN_COST_EXCES_POTENCIA_FL.Name = "TXTN_COST_EXCES_POTENCIA_FL"
        Me.TXTN_COST_EXCES_POTENCIA_FL.Size = New System.Drawing.Size(110, 20)
        Me.TXTN_COST_EXCES_POTENCIA_FL.TabIndex = 10
        '
        'F_Consum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(960, 675)
        Me.Controls.Add(Me.TXT_ID_FACTURA_FL)
        Me.Controls.Add(Me.TXT_ID_FULL_FL)
        Me.Controls.Add(Me.TXT_LINIA_FL)
        Me.Controls.Add(Me.TXT_C_CUPS_FL)
        Me.Controls.Add(Me.NTXT_CONTRACTE_BT_MT_PO)
        Me.Controls.Add(Me.NTXT_NOM_PO)
        Me.Controls.Add(Me.NTXT_ADREÇA_PO)
        Me.Controls.Add(L_ID_FACTURA_FL)
        Me.Controls.Add(L_ID_FULL_FL)
        Me.Controls.Add(L_LINIA_FL)
        Me.Controls.Add(L_C_CUPS_FL)
        Me.Controls.Add(L_CONTRACTE_BT_MT_PO)
        Me.Controls.Add(L_NOM_PO)
        Me.Controls.Add(L_ADREÇA_PO)
        Me.Controls.Add(Me.T_CONSUM)
        Me.Controls.Add(Me.B_Refrescar)
        Me.Controls.Add(Me.B_Sortir)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.Name = "F_Consum"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Consum"
        Me.T_CONSUM.ResumeLayout(False)
        Me.TP_CONSUM.ResumeLayout(False)
        Me.TP_CONSUM.PerformLayout()
        Me.TP_BRUT.ResumeLayout(False)
        Me.TP_BRUT.PerformLayout()
        Me.TP_MT.ResumeLayout(False)
        Me.TP_MT.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub


    Friend WithEvents B_Refrescar As System.Windows.Forms.Button
    Friend WithEvents B_Sortir As System.Windows.Forms.Button
    Friend WithEvents TXT_ID_FACTURA_FL As System.Windows.Forms.TextBox
    Friend WithEvents TT As System.Windows.Forms.ToolTip
    Friend WithEvents TXT_ID_FULL_FL As System.Windows.Forms.TextBox
    Friend WithEvents TXT_C_CUPS_FL As System.Windows.Forms.TextBox
    Friend WithEvents TXT_LINIA_FL As System.Windows.Forms.TextBox
    Friend WithEvents T_CONSUM As System.Windows.Forms.TabControl
    Friend WithEvents TP_CONSUM As System.Windows.Forms.TabPage
    Friend WithEvents TXTN_COSPHI_FL As MelviTor.NumericTextBox
    Friend WithEvents CMB_VALIDAT_FL As System.Windows.Forms.ComboBox
    Friend WithEvents TXT_CODI_ALERTA_FL As System.Windows.Forms.TextBox
    Friend WithEvents CHK_EN_ALERTA_FL As System.Windows.Forms.CheckBox
    Friend WithEvents TXT_EST_FL As System.Windows.Forms.TextBox
    Friend WithEvents CHK_INHABIL_FL As System.Windows.Forms.CheckBox
    Friend WithEvents DT_CONSUM_FINS_FL As MelviTor.DateTimePickerBC
    Friend WithEvents DT_CONSUM_DESDE_FL As MelviTor.DateTimePickerBC
    Friend WithEvents DT_DATA_FACTURA_FL As MelviTor.DateTimePickerBC
    Friend WithEvents TXTN_CONSUM_PER_KW_CONTRACTAT_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_TERME_POTENCIA_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_TERME_ENERGIA_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_COST_UNITARI_MENSUAL_ACTIVA_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_COST_TOTAL_MENSUAL_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_COST_IVA_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_COST_IMPOSTOS_ELECTRICS_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_COST_LLOGUER_EQUIPS_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_COST_ENERGIA_REACTIVA_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_COST_ENERGIA_ACTIVA_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_COST_POTENCIA_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_TOTAL_ENERGIA_REACTIVA_FACT_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_TOTAL_ENERGIA_REACTIVA_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_TOTAL_CONSUM_ACTIVA_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_ACTIVA6_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_ACTIVA5_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_ACTIVA4_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_ACTIVA3_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_ACTIVA2_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_ACTIVA1_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_POT_FACTURADA3_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_POT_FACTURADA2_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_POT_FACTURADA1_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECTURA_MAX_P1_P6_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_POT_CONTRACTADA3_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_POT_CONTRACTADA2_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_POT_CONTRACTADA1_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_POT_CONTRACTADA_FL As MelviTor.NumericTextBox
    Friend WithEvents TP_BRUT As System.Windows.Forms.TabPage
    Friend WithEvents TXT_OBSR_FL As System.Windows.Forms.TextBox
    Friend WithEvents TXTN_LECT_DESDE_ACTIVA_P3_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_HASTA_ACTIVA_P2_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_DESDE_ACTIVA_P2_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_HASTA_ACTIVA_P1_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_DESDE_ACTIVA_P1_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_HASTA_MAX_6_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_HASTA_MAX_5_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_HASTA_MAX_4_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_HASTA_MAX_3_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_HASTA_MAX_2_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_HASTA_MAX_1_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_HASTA_ACTIVA_P3_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_HASTA_ACTIVA_P6_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_DESDE_ACTIVA_P6_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_HASTA_ACTIVA_P5_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_DESDE_ACTIVA_P5_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_HASTA_ACTIVA_P4_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_DESDE_ACTIVA_P4_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_REACTIVA_FACTURAR3_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_REACTIVA_FACTURAR2_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_REACTIVA_FACTURAR1_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_HASTA_TOT_REACTIVA_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_DESDE_TOT_REACTIVA_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_HASTA_TOT_ACTIVA_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_DESDE_TOT_ACTIVA_FL As MelviTor.NumericTextBox
    Friend WithEvents NTXT_NOM_PO As System.Windows.Forms.TextBox
    Friend WithEvents NTXT_ADREÇA_PO As System.Windows.Forms.TextBox
    Friend WithEvents TXTN_POT_DEMANDADA1_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_POT_DEMANDADA2_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_POT_DEMANDADA3_FL As MelviTor.NumericTextBox
End Class
