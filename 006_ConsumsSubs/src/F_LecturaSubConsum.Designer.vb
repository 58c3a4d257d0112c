<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class F_LecturaSubConsum
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    <System.Diagnostics.DebuggerNonUserCode()>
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TT = New System.Windows.Forms.ToolTip(Me.components) With {.IsBalloon = True}
        Me.L_ID_LECTURACOMPTAEL_LEL = New System.Windows.Forms.Label With {.Name = "L_ID_LECTURACOMPTAEL_LEL", .Text = "Arxiu / full / línia", .Location = New System.Drawing.Point(10, 12), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.TXT_ID_LECTURACOMPTAEL_LEL = New System.Windows.Forms.TextBox With {.Name = "TXT_ID_LECTURACOMPTAEL_LEL", .Location = New System.Drawing.Point(125, 12), .Size = New System.Drawing.Size(60, 20), .TabIndex = 0, .TabStop = False}
        Me.TXT_ID_FULL_LEL = New System.Windows.Forms.TextBox With {.Name = "TXT_ID_FULL_LEL", .Location = New System.Drawing.Point(190, 12), .Size = New System.Drawing.Size(60, 20), .TabIndex = 1, .TabStop = False}
        Me.TXT_LINIA_LEL = New System.Windows.Forms.TextBox With {.Name = "TXT_LINIA_LEL", .Location = New System.Drawing.Point(255, 12), .Size = New System.Drawing.Size(60, 20), .TabIndex = 2, .TabStop = False}
        Me.L_C_COMPTAEL_LEL = New System.Windows.Forms.Label With {.Name = "L_C_COMPTAEL_LEL", .Text = "Comptador", .Location = New System.Drawing.Point(10, 38), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.TXT_C_COMPTAEL_LEL = New System.Windows.Forms.TextBox With {.Name = "TXT_C_COMPTAEL_LEL", .Location = New System.Drawing.Point(125, 38), .Size = New System.Drawing.Size(190, 20), .TabIndex = 3, .TabStop = False}
        Me.L_DATA_LECTURA_LEL = New System.Windows.Forms.Label With {.Name = "L_DATA_LECTURA_LEL", .Text = "Data lectura", .Location = New System.Drawing.Point(330, 38), .Size = New System.Drawing.Size(90, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.DT_DATA_LECTURA_LEL = New MelviTor.DateTimePickerBC With {.Name = "DT_DATA_LECTURA_LEL", .Location = New System.Drawing.Point(425, 38), .Size = New System.Drawing.Size(110, 20), .TabIndex = 4, .Format = System.Windows.Forms.DateTimePickerFormat.Custom, .CustomFormat = "dd/MM/yyyy"}
        Me.L_LECT_ACTIVA = New System.Windows.Forms.Label With {.Name = "L_LECT_ACTIVA", .Text = "Lectura activa", .Location = New System.Drawing.Point(125, 68), .Size = New System.Drawing.Size(105, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleCenter}
        Me.L_LECT_REACTIVA = New System.Windows.Forms.Label With {.Name = "L_LECT_REACTIVA", .Text = "Lectura reactiva", .Location = New System.Drawing.Point(235, 68), .Size = New System.Drawing.Size(105, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleCenter}
        Me.L_CONSUM_ACTIVA = New System.Windows.Forms.Label With {.Name = "L_CONSUM_ACTIVA", .Text = "Consum actiu", .Location = New System.Drawing.Point(345, 68), .Size = New System.Drawing.Size(105, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleCenter}
        Me.L_CONSUM_REACTIVA = New System.Windows.Forms.Label With {.Name = "L_CONSUM_REACTIVA", .Text = "Consum reactiu", .Location = New System.Drawing.Point(455, 68), .Size = New System.Drawing.Size(105, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleCenter}
        Me.L_P1 = New System.Windows.Forms.Label With {.Name = "L_P1", .Text = "P1", .Location = New System.Drawing.Point(10, 92), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.L_P2 = New System.Windows.Forms.Label With {.Name = "L_P2", .Text = "P2", .Location = New System.Drawing.Point(10, 116), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.L_P3 = New System.Windows.Forms.Label With {.Name = "L_P3", .Text = "P3", .Location = New System.Drawing.Point(10, 140), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.L_P4 = New System.Windows.Forms.Label With {.Name = "L_P4", .Text = "P4", .Location = New System.Drawing.Point(10, 164), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.L_P5 = New System.Windows.Forms.Label With {.Name = "L_P5", .Text = "P5", .Location = New System.Drawing.Point(10, 188), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.L_P6 = New System.Windows.Forms.Label With {.Name = "L_P6", .Text = "P6", .Location = New System.Drawing.Point(10, 212), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.TXTN_LECT_ACTIVA_P1_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_LECT_ACTIVA_P1_LEL", .Location = New System.Drawing.Point(125, 92), .Size = New System.Drawing.Size(105, 20), .TabIndex = 5, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right}
        Me.TXTN_LECT_ACTIVA_P2_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_LECT_ACTIVA_P2_LEL", .Location = New System.Drawing.Point(125, 116), .Size = New System.Drawing.Size(105, 20), .TabIndex = 6, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right}
        Me.TXTN_LECT_ACTIVA_P3_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_LECT_ACTIVA_P3_LEL", .Location = New System.Drawing.Point(125, 140), .Size = New System.Drawing.Size(105, 20), .TabIndex = 7, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right}
        Me.TXTN_LECT_ACTIVA_P4_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_LECT_ACTIVA_P4_LEL", .Location = New System.Drawing.Point(125, 164), .Size = New System.Drawing.Size(105, 20), .TabIndex = 8, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right}
        Me.TXTN_LECT_ACTIVA_P5_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_LECT_ACTIVA_P5_LEL", .Location = New System.Drawing.Point(125, 188), .Size = New System.Drawing.Size(105, 20), .TabIndex = 9, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right}
        Me.TXTN_LECT_ACTIVA_P6_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_LECT_ACTIVA_P6_LEL", .Location = New System.Drawing.Point(125, 212), .Size = New System.Drawing.Size(105, 20), .TabIndex = 10, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right}
        Me.TXTN_LECT_REACTIVA_P1_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_LECT_REACTIVA_P1_LEL", .Location = New System.Drawing.Point(235, 92), .Size = New System.Drawing.Size(105, 20), .TabIndex = 11, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right}
        Me.TXTN_LECT_REACTIVA_P2_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_LECT_REACTIVA_P2_LEL", .Location = New System.Drawing.Point(235, 116), .Size = New System.Drawing.Size(105, 20), .TabIndex = 12, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right}
        Me.TXTN_LECT_REACTIVA_P3_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_LECT_REACTIVA_P3_LEL", .Location = New System.Drawing.Point(235, 140), .Size = New System.Drawing.Size(105, 20), .TabIndex = 13, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right}
        Me.TXTN_LECT_REACTIVA_P4_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_LECT_REACTIVA_P4_LEL", .Location = New System.Drawing.Point(235, 164), .Size = New System.Drawing.Size(105, 20), .TabIndex = 14, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right}
        Me.TXTN_LECT_REACTIVA_P5_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_LECT_REACTIVA_P5_LEL", .Location = New System.Drawing.Point(235, 188), .Size = New System.Drawing.Size(105, 20), .TabIndex = 15, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right}
        Me.TXTN_LECT_REACTIVA_P6_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_LECT_REACTIVA_P6_LEL", .Location = New System.Drawing.Point(235, 212), .Size = New System.Drawing.Size(105, 20), .TabIndex = 16, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right}
        Me.TXTN_CONSUM_ACTIVA_P1_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_CONSUM_ACTIVA_P1_LEL", .Location = New System.Drawing.Point(345, 92), .Size = New System.Drawing.Size(105, 20), .TabIndex = 17, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right, .TabStop = False}
        Me.TXTN_CONSUM_ACTIVA_P2_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_CONSUM_ACTIVA_P2_LEL", .Location = New System.Drawing.Point(345, 116), .Size = New System.Drawing.Size(105, 20), .TabIndex = 18, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right, .TabStop = False}
        Me.TXTN_CONSUM_ACTIVA_P3_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_CONSUM_ACTIVA_P3_LEL", .Location = New System.Drawing.Point(345, 140), .Size = New System.Drawing.Size(105, 20), .TabIndex = 19, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right, .TabStop = False}
        Me.TXTN_CONSUM_ACTIVA_P4_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_CONSUM_ACTIVA_P4_LEL", .Location = New System.Drawing.Point(345, 164), .Size = New System.Drawing.Size(105, 20), .TabIndex = 20, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right, .TabStop = False}
        Me.TXTN_CONSUM_ACTIVA_P5_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_CONSUM_ACTIVA_P5_LEL", .Location = New System.Drawing.Point(345, 188), .Size = New System.Drawing.Size(105, 20), .TabIndex = 21, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right, .TabStop = False}
        Me.TXTN_CONSUM_ACTIVA_P6_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_CONSUM_ACTIVA_P6_LEL", .Location = New System.Drawing.Point(345, 212), .Size = New System.Drawing.Size(105, 20), .TabIndex = 22, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right, .TabStop = False}
        Me.TXTN_CONSUM_REACTIVA_P1_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_CONSUM_REACTIVA_P1_LEL", .Location = New System.Drawing.Point(455, 92), .Size = New System.Drawing.Size(105, 20), .TabIndex = 23, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right, .TabStop = False}
        Me.TXTN_CONSUM_REACTIVA_P2_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_CONSUM_REACTIVA_P2_LEL", .Location = New System.Drawing.Point(455, 116), .Size = New System.Drawing.Size(105, 20), .TabIndex = 24, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right, .TabStop = False}
        Me.TXTN_CONSUM_REACTIVA_P3_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_CONSUM_REACTIVA_P3_LEL", .Location = New System.Drawing.Point(455, 140), .Size = New System.Drawing.Size(105, 20), .TabIndex = 25, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right, .TabStop = False}
        Me.TXTN_CONSUM_REACTIVA_P4_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_CONSUM_REACTIVA_P4_LEL", .Location = New System.Drawing.Point(455, 164), .Size = New System.Drawing.Size(105, 20), .TabIndex = 26, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right, .TabStop = False}
        Me.TXTN_CONSUM_REACTIVA_P5_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_CONSUM_REACTIVA_P5_LEL", .Location = New System.Drawing.Point(455, 188), .Size = New System.Drawing.Size(105, 20), .TabIndex = 27, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right, .TabStop = False}
        Me.TXTN_CONSUM_REACTIVA_P6_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_CONSUM_REACTIVA_P6_LEL", .Location = New System.Drawing.Point(455, 212), .Size = New System.Drawing.Size(105, 20), .TabIndex = 28, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right, .TabStop = False}
        Me.L_TOTAL_CONSUM_ACTIVA_LEL = New System.Windows.Forms.Label With {.Name = "L_TOTAL_CONSUM_ACTIVA_LEL", .Text = "Total activa", .Location = New System.Drawing.Point(10, 240), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.TXTN_TOTAL_CONSUM_ACTIVA_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_TOTAL_CONSUM_ACTIVA_LEL", .Location = New System.Drawing.Point(125, 240), .Size = New System.Drawing.Size(105, 20), .TabIndex = 29, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right, .TabStop = False}
        Me.L_TOTAL_ENERGIA_REACTIVA_LEL = New System.Windows.Forms.Label With {.Name = "L_TOTAL_ENERGIA_REACTIVA_LEL", .Text = "Total reactiva", .Location = New System.Drawing.Point(230, 240), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.TXTN_TOTAL_ENERGIA_REACTIVA_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_TOTAL_ENERGIA_REACTIVA_LEL", .Location = New System.Drawing.Point(345, 240), .Size = New System.Drawing.Size(105, 20), .TabIndex = 30, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right, .TabStop = False}
        Me.L_TOTAL_CONSUMIT_LEL = New System.Windows.Forms.Label With {.Name = "L_TOTAL_CONSUMIT_LEL", .Text = "Energia aparent", .Location = New System.Drawing.Point(10, 266), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.TXTN_TOTAL_CONSUMIT_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_TOTAL_CONSUMIT_LEL", .Location = New System.Drawing.Point(125, 266), .Size = New System.Drawing.Size(105, 20), .TabIndex = 31, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right, .TabStop = False}
        Me.L_COSPHI_LEL = New System.Windows.Forms.Label With {.Name = "L_COSPHI_LEL", .Text = "Cos φ", .Location = New System.Drawing.Point(230, 266), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.TXTN_COSPHI_LEL = New MelviTor.NumericTextBox With {.Name = "TXTN_COSPHI_LEL", .Location = New System.Drawing.Point(345, 266), .Size = New System.Drawing.Size(105, 20), .TabIndex = 32, .TextAlign = System.Windows.Forms.HorizontalAlignment.Right, .TabStop = False}
        Me.L_VALIDAT_LEL = New System.Windows.Forms.Label With {.Name = "L_VALIDAT_LEL", .Text = "Validat", .Location = New System.Drawing.Point(10, 298), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.CMB_VALIDAT_LEL = New System.Windows.Forms.ComboBox With {.Name = "CMB_VALIDAT_LEL", .Location = New System.Drawing.Point(125, 298), .Size = New System.Drawing.Size(105, 20), .TabIndex = 33, .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList}
        Me.CHK_LECTURA_REAL_LEL = New System.Windows.Forms.CheckBox With {.Name = "CHK_LECTURA_REAL_LEL", .Location = New System.Drawing.Point(345, 298), .Size = New System.Drawing.Size(200, 20), .TabIndex = 34, .Text = "Lectura real"}
        Me.L_OBSR_LEL = New System.Windows.Forms.Label With {.Name = "L_OBSR_LEL", .Text = "Observacions", .Location = New System.Drawing.Point(10, 324), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.TXT_OBSR_LEL = New System.Windows.Forms.TextBox With {.Name = "TXT_OBSR_LEL", .Multiline = True, .ScrollBars = System.Windows.Forms.ScrollBars.Vertical, .Location = New System.Drawing.Point(125, 324), .Size = New System.Drawing.Size(435, 60), .TabIndex = 35}
        Me.B_Refrescar = New System.Windows.Forms.Button With {.Name = "B_Refrescar", .Text = "Refrescar", .Location = New System.Drawing.Point(580, 12), .Size = New System.Drawing.Size(60, 60), .TabIndex = 36, .TabStop = False, .TextAlign = System.Drawing.ContentAlignment.BottomCenter, .UseVisualStyleBackColor = True}
        Me.B_Sortir = New System.Windows.Forms.Button With {.Name = "B_Sortir", .Text = "Sortir", .Location = New System.Drawing.Point(650, 12), .Size = New System.Drawing.Size(60, 60), .TabIndex = 37, .TabStop = False, .TextAlign = System.Drawing.ContentAlignment.BottomCenter, .UseVisualStyleBackColor = True}
        Me.SuspendLayout()
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(720, 395)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.L_ID_LECTURACOMPTAEL_LEL, Me.TXT_ID_LECTURACOMPTAEL_LEL, Me.TXT_ID_FULL_LEL, Me.TXT_LINIA_LEL, Me.L_C_COMPTAEL_LEL, Me.TXT_C_COMPTAEL_LEL,
            Me.L_DATA_LECTURA_LEL, Me.DT_DATA_LECTURA_LEL, Me.L_LECT_ACTIVA, Me.L_LECT_REACTIVA, Me.L_CONSUM_ACTIVA, Me.L_CONSUM_REACTIVA,
            Me.L_P1, Me.L_P2, Me.L_P3, Me.L_P4, Me.L_P5, Me.L_P6,
            Me.TXTN_LECT_ACTIVA_P1_LEL, Me.TXTN_LECT_ACTIVA_P2_LEL, Me.TXTN_LECT_ACTIVA_P3_LEL, Me.TXTN_LECT_ACTIVA_P4_LEL, Me.TXTN_LECT_ACTIVA_P5_LEL, Me.TXTN_LECT_ACTIVA_P6_LEL,
            Me.TXTN_LECT_REACTIVA_P1_LEL, Me.TXTN_LECT_REACTIVA_P2_LEL, Me.TXTN_LECT_REACTIVA_P3_LEL, Me.TXTN_LECT_REACTIVA_P4_LEL, Me.TXTN_LECT_REACTIVA_P5_LEL, Me.TXTN_LECT_REACTIVA_P6_LEL,
            Me.TXTN_CONSUM_ACTIVA_P1_LEL, Me.TXTN_CONSUM_ACTIVA_P2_LEL, Me.TXTN_CONSUM_ACTIVA_P3_LEL, Me.TXTN_CONSUM_ACTIVA_P4_LEL, Me.TXTN_CONSUM_ACTIVA_P5_LEL, Me.TXTN_CONSUM_ACTIVA_P6_LEL,
            Me.TXTN_CONSUM_REACTIVA_P1_LEL, Me.TXTN_CONSUM_REACTIVA_P2_LEL, Me.TXTN_CONSUM_REACTIVA_P3_LEL, Me.TXTN_CONSUM_REACTIVA_P4_LEL, Me.TXTN_CONSUM_REACTIVA_P5_LEL, Me.TXTN_CONSUM_REACTIVA_P6_LEL,
            Me.L_TOTAL_CONSUM_ACTIVA_LEL, Me.TXTN_TOTAL_CONSUM_ACTIVA_LEL, Me.L_TOTAL_ENERGIA_REACTIVA_LEL, Me.TXTN_TOTAL_ENERGIA_REACTIVA_LEL, Me.L_TOTAL_CONSUMIT_LEL, Me.TXTN_TOTAL_CONSUMIT_LEL,
            Me.L_COSPHI_LEL, Me.TXTN_COSPHI_LEL, Me.L_VALIDAT_LEL, Me.CMB_VALIDAT_LEL, Me.CHK_LECTURA_REAL_LEL, Me.L_OBSR_LEL,
            Me.TXT_OBSR_LEL, Me.B_Refrescar, Me.B_Sortir})
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "F_LecturaSubConsum"
        Me.Text = "Lectura comptador elèctric"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents TT As System.Windows.Forms.ToolTip
    Friend WithEvents L_ID_LECTURACOMPTAEL_LEL As System.Windows.Forms.Label
    Friend WithEvents TXT_ID_LECTURACOMPTAEL_LEL As System.Windows.Forms.TextBox
    Friend WithEvents TXT_ID_FULL_LEL As System.Windows.Forms.TextBox
    Friend WithEvents TXT_LINIA_LEL As System.Windows.Forms.TextBox
    Friend WithEvents L_C_COMPTAEL_LEL As System.Windows.Forms.Label
    Friend WithEvents TXT_C_COMPTAEL_LEL As System.Windows.Forms.TextBox
    Friend WithEvents L_DATA_LECTURA_LEL As System.Windows.Forms.Label
    Friend WithEvents DT_DATA_LECTURA_LEL As MelviTor.DateTimePickerBC
    Friend WithEvents L_LECT_ACTIVA As System.Windows.Forms.Label
    Friend WithEvents L_LECT_REACTIVA As System.Windows.Forms.Label
    Friend WithEvents L_CONSUM_ACTIVA As System.Windows.Forms.Label
    Friend WithEvents L_CONSUM_REACTIVA As System.Windows.Forms.Label
    Friend WithEvents L_P1 As System.Windows.Forms.Label
    Friend WithEvents L_P2 As System.Windows.Forms.Label
    Friend WithEvents L_P3 As System.Windows.Forms.Label
    Friend WithEvents L_P4 As System.Windows.Forms.Label
    Friend WithEvents L_P5 As System.Windows.Forms.Label
    Friend WithEvents L_P6 As System.Windows.Forms.Label
    Friend WithEvents TXTN_LECT_ACTIVA_P1_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_ACTIVA_P2_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_ACTIVA_P3_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_ACTIVA_P4_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_ACTIVA_P5_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_ACTIVA_P6_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_REACTIVA_P1_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_REACTIVA_P2_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_REACTIVA_P3_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_REACTIVA_P4_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_REACTIVA_P5_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_REACTIVA_P6_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_CONSUM_ACTIVA_P1_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_CONSUM_ACTIVA_P2_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_CONSUM_ACTIVA_P3_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_CONSUM_ACTIVA_P4_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_CONSUM_ACTIVA_P5_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_CONSUM_ACTIVA_P6_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_CONSUM_REACTIVA_P1_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_CONSUM_REACTIVA_P2_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_CONSUM_REACTIVA_P3_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_CONSUM_REACTIVA_P4_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_CONSUM_REACTIVA_P5_LEL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_CONSUM_REACTIVA_P6_LEL As MelviTor.NumericTextBox
    Friend WithEvents L_TOTAL_CONSUM_ACTIVA_LEL As System.Windows.Forms.Label
    Friend WithEvents TXTN_TOTAL_CONSUM_ACTIVA_LEL As MelviTor.NumericTextBox
    Friend WithEvents L_TOTAL_ENERGIA_REACTIVA_LEL As System.Windows.Forms.Label
    Friend WithEvents TXTN_TOTAL_ENERGIA_REACTIVA_LEL As MelviTor.NumericTextBox
    Friend WithEvents L_TOTAL_CONSUMIT_LEL As System.Windows.Forms.Label
    Friend WithEvents TXTN_TOTAL_CONSUMIT_LEL As MelviTor.NumericTextBox
    Friend WithEvents L_COSPHI_LEL As System.Windows.Forms.Label
    Friend WithEvents TXTN_COSPHI_LEL As MelviTor.NumericTextBox
    Friend WithEvents L_VALIDAT_LEL As System.Windows.Forms.Label
    Friend WithEvents CMB_VALIDAT_LEL As System.Windows.Forms.ComboBox
    Friend WithEvents CHK_LECTURA_REAL_LEL As System.Windows.Forms.CheckBox
    Friend WithEvents L_OBSR_LEL As System.Windows.Forms.Label
    Friend WithEvents TXT_OBSR_LEL As System.Windows.Forms.TextBox
    Friend WithEvents B_Refrescar As System.Windows.Forms.Button
    Friend WithEvents B_Sortir As System.Windows.Forms.Button
End Class
