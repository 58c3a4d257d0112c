<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class F_LecturesSubConsumsSel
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
        Me.L_NOM_ARXIU_LEC = New System.Windows.Forms.Label With {.Name = "L_NOM_ARXIU_LEC", .Text = "Arxiu", .Location = New System.Drawing.Point(10, 12), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.TXT_NOM_ARXIU_LEC = New System.Windows.Forms.TextBox With {.Name = "TXT_NOM_ARXIU_LEC", .Text = "%", .Location = New System.Drawing.Point(125, 12), .Size = New System.Drawing.Size(250, 20), .TabIndex = 0}
        Me.L_FULL_LEF = New System.Windows.Forms.Label With {.Name = "L_FULL_LEF", .Text = "Full", .Location = New System.Drawing.Point(10, 38), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.TXT_FULL_LEF = New System.Windows.Forms.TextBox With {.Name = "TXT_FULL_LEF", .Text = "%", .Location = New System.Drawing.Point(125, 38), .Size = New System.Drawing.Size(250, 20), .TabIndex = 1}
        Me.L_C_COMPTAEL_LEL = New System.Windows.Forms.Label With {.Name = "L_C_COMPTAEL_LEL", .Text = "Comptador", .Location = New System.Drawing.Point(10, 64), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.TXT_C_COMPTAEL_LEL = New System.Windows.Forms.TextBox With {.Name = "TXT_C_COMPTAEL_LEL", .Location = New System.Drawing.Point(125, 64), .Size = New System.Drawing.Size(250, 20), .TabIndex = 2, .MaxLength = 12}
        Me.L_NOM_COMP = New System.Windows.Forms.Label With {.Name = "L_NOM_COMP", .Text = "Nom comptador", .Location = New System.Drawing.Point(10, 90), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.TXT_NOM_COMP = New System.Windows.Forms.TextBox With {.Name = "TXT_NOM_COMP", .Text = "%", .Location = New System.Drawing.Point(125, 90), .Size = New System.Drawing.Size(250, 20), .TabIndex = 3}
        Me.L_DATA_LECTURA_ENTRE = New System.Windows.Forms.Label With {.Name = "L_DATA_LECTURA_ENTRE", .Text = "Data lectura entre", .Location = New System.Drawing.Point(10, 116), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.DT_DATA_LECTURA_ENTRE = New MelviTor.DateTimePickerBC With {.Name = "DT_DATA_LECTURA_ENTRE", .Format = System.Windows.Forms.DateTimePickerFormat.Short, .ShowCheckBox = True, .Checked = False, .Location = New System.Drawing.Point(125, 116), .Size = New System.Drawing.Size(115, 20), .TabIndex = 4}
        Me.L_DATA_LECTURA_Y = New System.Windows.Forms.Label With {.Name = "L_DATA_LECTURA_Y", .Text = "i", .Location = New System.Drawing.Point(240, 116), .Size = New System.Drawing.Size(20, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleCenter}
        Me.DT_DATA_LECTURA_Y = New MelviTor.DateTimePickerBC With {.Name = "DT_DATA_LECTURA_Y", .Format = System.Windows.Forms.DateTimePickerFormat.Short, .ShowCheckBox = True, .Checked = False, .Location = New System.Drawing.Point(260, 116), .Size = New System.Drawing.Size(115, 20), .TabIndex = 5}
        Me.L_GRUP_PO = New System.Windows.Forms.Label With {.Name = "L_GRUP_PO", .Text = "Grup", .Location = New System.Drawing.Point(390, 12), .Size = New System.Drawing.Size(90, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.CMB_GRUP_PO = New MelviTor.M_Class.MyCombo With {.Name = "CMB_GRUP_PO", .Location = New System.Drawing.Point(485, 12), .Size = New System.Drawing.Size(220, 21), .TabIndex = 6}
        Me.L_AMBIT = New System.Windows.Forms.Label With {.Name = "L_AMBIT", .Text = "Àmbit", .Location = New System.Drawing.Point(390, 38), .Size = New System.Drawing.Size(90, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.CMB_AMBIT = New MelviTor.M_Class.MyCombo With {.Name = "CMB_AMBIT", .Location = New System.Drawing.Point(485, 38), .Size = New System.Drawing.Size(220, 21), .TabIndex = 7}
        Me.L_INSTALACIO = New System.Windows.Forms.Label With {.Name = "L_INSTALACIO", .Text = "Instal·lació", .Location = New System.Drawing.Point(390, 64), .Size = New System.Drawing.Size(90, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.CMB_INSTALACIO = New MelviTor.M_Class.MyCombo With {.Name = "CMB_INSTALACIO", .Location = New System.Drawing.Point(485, 64), .Size = New System.Drawing.Size(220, 21), .TabIndex = 8}
        ' Three states: validated (S), pending (P) or either, which is how it starts.
        Me.CHK_VALIDAT_LEL = New System.Windows.Forms.CheckBox With {.Name = "CHK_VALIDAT_LEL", .Text = "Validat", .ThreeState = True, .CheckState = System.Windows.Forms.CheckState.Indeterminate, .Location = New System.Drawing.Point(485, 90), .Size = New System.Drawing.Size(220, 20), .TabIndex = 9}
        Me.B_Cercar = New System.Windows.Forms.Button With {.Name = "B_Cercar", .Text = "Cercar", .Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, .Location = New System.Drawing.Point(730, 12), .Size = New System.Drawing.Size(60, 60), .TabIndex = 10, .TextAlign = System.Drawing.ContentAlignment.BottomCenter, .UseVisualStyleBackColor = True}
        Me.B_Sortir = New System.Windows.Forms.Button With {.Name = "B_Sortir", .Text = "Sortir", .Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, .Location = New System.Drawing.Point(800, 12), .Size = New System.Drawing.Size(60, 60), .TabIndex = 11, .TabStop = False, .TextAlign = System.Drawing.ContentAlignment.BottomCenter, .UseVisualStyleBackColor = True}
        Me.G1 = New MelviTor.dgvExtended(Me.components) With {.Name = "G1", .Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, .Location = New System.Drawing.Point(10, 150), .Size = New System.Drawing.Size(850, 380), .TabIndex = 12,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .ReadOnly = True, .MultiSelect = False, .SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect,
            .ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize, .AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells}
        CType(Me.G1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(870, 540)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.L_NOM_ARXIU_LEC, Me.TXT_NOM_ARXIU_LEC, Me.L_FULL_LEF, Me.TXT_FULL_LEF, Me.L_C_COMPTAEL_LEL, Me.TXT_C_COMPTAEL_LEL,
            Me.L_NOM_COMP, Me.TXT_NOM_COMP, Me.L_DATA_LECTURA_ENTRE, Me.DT_DATA_LECTURA_ENTRE, Me.L_DATA_LECTURA_Y, Me.DT_DATA_LECTURA_Y, Me.L_GRUP_PO, Me.CMB_GRUP_PO,
            Me.L_AMBIT, Me.CMB_AMBIT, Me.L_INSTALACIO, Me.CMB_INSTALACIO, Me.CHK_VALIDAT_LEL, Me.B_Cercar, Me.B_Sortir, Me.G1})
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "F_LecturesSubConsumsSel"
        Me.Text = "Consums comptadors elèctrics"
        CType(Me.G1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents TT As System.Windows.Forms.ToolTip
    Friend WithEvents L_NOM_ARXIU_LEC As System.Windows.Forms.Label
    Friend WithEvents TXT_NOM_ARXIU_LEC As System.Windows.Forms.TextBox
    Friend WithEvents L_FULL_LEF As System.Windows.Forms.Label
    Friend WithEvents TXT_FULL_LEF As System.Windows.Forms.TextBox
    Friend WithEvents L_C_COMPTAEL_LEL As System.Windows.Forms.Label
    Friend WithEvents TXT_C_COMPTAEL_LEL As System.Windows.Forms.TextBox
    Friend WithEvents L_NOM_COMP As System.Windows.Forms.Label
    Friend WithEvents TXT_NOM_COMP As System.Windows.Forms.TextBox
    Friend WithEvents L_DATA_LECTURA_ENTRE As System.Windows.Forms.Label
    Friend WithEvents DT_DATA_LECTURA_ENTRE As MelviTor.DateTimePickerBC
    Friend WithEvents L_DATA_LECTURA_Y As System.Windows.Forms.Label
    Friend WithEvents DT_DATA_LECTURA_Y As MelviTor.DateTimePickerBC
    Friend WithEvents L_GRUP_PO As System.Windows.Forms.Label
    Friend CMB_GRUP_PO As MelviTor.M_Class.MyCombo
    Friend WithEvents L_AMBIT As System.Windows.Forms.Label
    Friend CMB_AMBIT As MelviTor.M_Class.MyCombo
    Friend WithEvents L_INSTALACIO As System.Windows.Forms.Label
    Friend CMB_INSTALACIO As MelviTor.M_Class.MyCombo
    Friend WithEvents CHK_VALIDAT_LEL As System.Windows.Forms.CheckBox
    Friend WithEvents B_Cercar As System.Windows.Forms.Button
    Friend WithEvents B_Sortir As System.Windows.Forms.Button
    Friend WithEvents G1 As MelviTor.dgvExtended
End Class
