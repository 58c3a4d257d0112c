<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class F_LecturesConsumsSel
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
        Me.L_NOM_ARXIU_LCC = New System.Windows.Forms.Label With {.Name = "L_NOM_ARXIU_LCC", .Text = "Arxiu", .Location = New System.Drawing.Point(10, 12), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.TXT_NOM_ARXIU_LCC = New System.Windows.Forms.TextBox With {.Name = "TXT_NOM_ARXIU_LCC", .Text = "%", .Location = New System.Drawing.Point(125, 12), .Size = New System.Drawing.Size(250, 20), .TabIndex = 0}
        Me.L_FULL_LF = New System.Windows.Forms.Label With {.Name = "L_FULL_LF", .Text = "Full", .Location = New System.Drawing.Point(10, 38), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.TXT_FULL_LF = New System.Windows.Forms.TextBox With {.Name = "TXT_FULL_LF", .Text = "%", .Location = New System.Drawing.Point(125, 38), .Size = New System.Drawing.Size(250, 20), .TabIndex = 1}
        Me.L_C_CUPS_LL = New System.Windows.Forms.Label With {.Name = "L_C_CUPS_LL", .Text = "CUPS", .Location = New System.Drawing.Point(10, 64), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.TXT_C_CUPS_LL = New System.Windows.Forms.TextBox With {.Name = "TXT_C_CUPS_LL", .Location = New System.Drawing.Point(125, 64), .Size = New System.Drawing.Size(250, 20), .TabIndex = 2, .MaxLength = 25}
        Me.L_NOM_PO = New System.Windows.Forms.Label With {.Name = "L_NOM_PO", .Text = "Nom pòlissa", .Location = New System.Drawing.Point(10, 90), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.TXT_NOM_PO = New System.Windows.Forms.TextBox With {.Name = "TXT_NOM_PO", .Text = "%", .Location = New System.Drawing.Point(125, 90), .Size = New System.Drawing.Size(250, 20), .TabIndex = 3}
        Me.L_DATA_LECTURA_ENTRE = New System.Windows.Forms.Label With {.Name = "L_DATA_LECTURA_ENTRE", .Text = "Data lectura entre", .Location = New System.Drawing.Point(10, 116), .Size = New System.Drawing.Size(110, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.DT_DATA_LECTURA_ENTRE = New MelviTor.DateTimePickerBC With {.Name = "DT_DATA_LECTURA_ENTRE", .Format = System.Windows.Forms.DateTimePickerFormat.Short, .ShowCheckBox = True, .Checked = False, .Location = New System.Drawing.Point(125, 116), .Size = New System.Drawing.Size(115, 20), .TabIndex = 4}
        Me.L_DATA_LECTURA_Y = New System.Windows.Forms.Label With {.Name = "L_DATA_LECTURA_Y", .Text = "i", .Location = New System.Drawing.Point(240, 116), .Size = New System.Drawing.Size(20, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleCenter}
        Me.DT_DATA_LECTURA_Y = New MelviTor.DateTimePickerBC With {.Name = "DT_DATA_LECTURA_Y", .Format = System.Windows.Forms.DateTimePickerFormat.Short, .ShowCheckBox = True, .Checked = False, .Location = New System.Drawing.Point(260, 116), .Size = New System.Drawing.Size(115, 20), .TabIndex = 5}
        Me.L_GRUP_PO = New System.Windows.Forms.Label With {.Name = "L_GRUP_PO", .Text = "Grup", .Location = New System.Drawing.Point(390, 12), .Size = New System.Drawing.Size(90, 20), .TextAlign = System.Drawing.ContentAlignment.MiddleRight}
        Me.CMB_GRUP_PO = New MelviTor.M_Class.MyCombo With {.Name = "CMB_GRUP_PO", .Location = New System.Drawing.Point(485, 12), .Size = New System.Drawing.Size(220, 21), .TabIndex = 6}
        ' Three states: validated (S), pending (P) or either, which is how it starts.
        Me.CHK_VALIDAT_LL = New System.Windows.Forms.CheckBox With {.Name = "CHK_VALIDAT_LL", .Text = "Validat", .ThreeState = True, .CheckState = System.Windows.Forms.CheckState.Indeterminate, .Location = New System.Drawing.Point(485, 38), .Size = New System.Drawing.Size(220, 20), .TabIndex = 9}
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
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.L_NOM_ARXIU_LCC, Me.TXT_NOM_ARXIU_LCC, Me.L_FULL_LF, Me.TXT_FULL_LF, Me.L_C_CUPS_LL, Me.TXT_C_CUPS_LL,
            Me.L_NOM_PO, Me.TXT_NOM_PO, Me.L_DATA_LECTURA_ENTRE, Me.DT_DATA_LECTURA_ENTRE, Me.L_DATA_LECTURA_Y, Me.DT_DATA_LECTURA_Y, Me.L_GRUP_PO, Me.CMB_GRUP_PO,
            Me.CHK_VALIDAT_LL, Me.B_Cercar, Me.B_Sortir, Me.G1})
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "F_LecturesConsumsSel"
        Me.Text = "Consums comptadors companyia"
        CType(Me.G1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents TT As System.Windows.Forms.ToolTip
    Friend WithEvents L_NOM_ARXIU_LCC As System.Windows.Forms.Label
    Friend WithEvents TXT_NOM_ARXIU_LCC As System.Windows.Forms.TextBox
    Friend WithEvents L_FULL_LF As System.Windows.Forms.Label
    Friend WithEvents TXT_FULL_LF As System.Windows.Forms.TextBox
    Friend WithEvents L_C_CUPS_LL As System.Windows.Forms.Label
    Friend WithEvents TXT_C_CUPS_LL As System.Windows.Forms.TextBox
    Friend WithEvents L_NOM_PO As System.Windows.Forms.Label
    Friend WithEvents TXT_NOM_PO As System.Windows.Forms.TextBox
    Friend WithEvents L_DATA_LECTURA_ENTRE As System.Windows.Forms.Label
    Friend WithEvents DT_DATA_LECTURA_ENTRE As MelviTor.DateTimePickerBC
    Friend WithEvents L_DATA_LECTURA_Y As System.Windows.Forms.Label
    Friend WithEvents DT_DATA_LECTURA_Y As MelviTor.DateTimePickerBC
    Friend WithEvents L_GRUP_PO As System.Windows.Forms.Label
    Friend CMB_GRUP_PO As MelviTor.M_Class.MyCombo
    Friend WithEvents CHK_VALIDAT_LL As System.Windows.Forms.CheckBox
    Friend WithEvents B_Cercar As System.Windows.Forms.Button
    Friend WithEvents B_Sortir As System.Windows.Forms.Button
    Friend WithEvents G1 As MelviTor.dgvExtended
End Class
