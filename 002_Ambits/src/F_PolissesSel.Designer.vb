<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_PolissesSel
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_PolissesSel))
        Me.B_POLISSES = New System.Windows.Forms.Button()
        Me.B_Sortir = New System.Windows.Forms.Button()
        Me.TT = New System.Windows.Forms.ToolTip(Me.components)
        Me.L_AMBIT = New System.Windows.Forms.Label()
        Me.CMB_AMBIT = New MelviTor.M_Class.MyCombo()
        Me.L_NOM_PO = New System.Windows.Forms.Label()
        Me.TXT_NOM_PO = New System.Windows.Forms.TextBox()
        Me.L_INST = New System.Windows.Forms.Label()
        Me.CMB_INST = New MelviTor.M_Class.MyCombo()
        Me.L_GRUP_PO = New System.Windows.Forms.Label()
        Me.CMB_GRUP_PO = New MelviTor.M_Class.MyCombo()
        Me.TXT_C_CUPS_PO = New System.Windows.Forms.TextBox()
        Me.L_C_CUPS_PO = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'B_POLISSES
        '
        Me.B_POLISSES.AutoEllipsis = True
        Me.B_POLISSES.Image = CType(resources.GetObject("B_POLISSES.Image"), System.Drawing.Image)
        Me.B_POLISSES.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_POLISSES.Location = New System.Drawing.Point(551, 27)
        Me.B_POLISSES.Name = "B_POLISSES"
        Me.B_POLISSES.Size = New System.Drawing.Size(60, 60)
        Me.B_POLISSES.TabIndex = 16
        Me.B_POLISSES.TabStop = False
        Me.B_POLISSES.Text = "Pòlisses"
        Me.B_POLISSES.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_POLISSES.UseVisualStyleBackColor = True
        '
        'B_Sortir
        '
        Me.B_Sortir.AutoEllipsis = True
        Me.B_Sortir.Image = CType(resources.GetObject("B_Sortir.Image"), System.Drawing.Image)
        Me.B_Sortir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Sortir.Location = New System.Drawing.Point(551, 165)
        Me.B_Sortir.Name = "B_Sortir"
        Me.B_Sortir.Size = New System.Drawing.Size(60, 60)
        Me.B_Sortir.TabIndex = 15
        Me.B_Sortir.TabStop = False
        Me.B_Sortir.Text = "Sortir"
        Me.B_Sortir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_Sortir.UseVisualStyleBackColor = True
        '
        'TT
        '
        Me.TT.IsBalloon = True
        '
        'L_AMBIT
        '
        Me.L_AMBIT.Location = New System.Drawing.Point(20, 190)
        Me.L_AMBIT.Name = "L_AMBIT"
        Me.L_AMBIT.Size = New System.Drawing.Size(117, 21)
        Me.L_AMBIT.TabIndex = 25
        Me.L_AMBIT.Text = "Àmbit"
        Me.L_AMBIT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CMB_AMBIT
        '
        Me.CMB_AMBIT.FormattingEnabled = True
        Me.CMB_AMBIT.Location = New System.Drawing.Point(143, 190)
        Me.CMB_AMBIT.Name = "CMB_AMBIT"
        Me.CMB_AMBIT.Size = New System.Drawing.Size(325, 21)
        Me.CMB_AMBIT.TabIndex = 4
        '
        'L_NOM_PO
        '
        Me.L_NOM_PO.Location = New System.Drawing.Point(20, 80)
        Me.L_NOM_PO.Name = "L_NOM_PO"
        Me.L_NOM_PO.Size = New System.Drawing.Size(117, 21)
        Me.L_NOM_PO.TabIndex = 27
        Me.L_NOM_PO.Text = "Nom"
        Me.L_NOM_PO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TXT_NOM_PO
        '
        Me.TXT_NOM_PO.Location = New System.Drawing.Point(143, 81)
        Me.TXT_NOM_PO.Name = "TXT_NOM_PO"
        Me.TXT_NOM_PO.Size = New System.Drawing.Size(325, 20)
        Me.TXT_NOM_PO.TabIndex = 1
        Me.TXT_NOM_PO.Text = "%"
        '
        'L_INST
        '
        Me.L_INST.Location = New System.Drawing.Point(20, 154)
        Me.L_INST.Name = "L_INST"
        Me.L_INST.Size = New System.Drawing.Size(117, 21)
        Me.L_INST.TabIndex = 114
        Me.L_INST.Text = "Instal·lació"
        Me.L_INST.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CMB_INST
        '
        Me.CMB_INST.FormattingEnabled = True
        Me.CMB_INST.Location = New System.Drawing.Point(143, 154)
        Me.CMB_INST.Name = "CMB_INST"
        Me.CMB_INST.Size = New System.Drawing.Size(325, 21)
        Me.CMB_INST.TabIndex = 3
        '
        'L_GRUP_PO
        '
        Me.L_GRUP_PO.Location = New System.Drawing.Point(20, 117)
        Me.L_GRUP_PO.Name = "L_GRUP_PO"
        Me.L_GRUP_PO.Size = New System.Drawing.Size(117, 21)
        Me.L_GRUP_PO.TabIndex = 116
        Me.L_GRUP_PO.Text = "Grup"
        Me.L_GRUP_PO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CMB_GRUP_PO
        '
        Me.CMB_GRUP_PO.FormattingEnabled = True
        Me.CMB_GRUP_PO.Location = New System.Drawing.Point(143, 117)
        Me.CMB_GRUP_PO.Name = "CMB_GRUP_PO"
        Me.CMB_GRUP_PO.Size = New System.Drawing.Size(325, 21)
        Me.CMB_GRUP_PO.TabIndex = 2
        '
        'TXT_C_CUPS_PO
        '
        Me.TXT_C_CUPS_PO.Location = New System.Drawing.Point(143, 46)
        Me.TXT_C_CUPS_PO.Name = "TXT_C_CUPS_PO"
        Me.TXT_C_CUPS_PO.Size = New System.Drawing.Size(325, 20)
        Me.TXT_C_CUPS_PO.TabIndex = 0
        Me.TXT_C_CUPS_PO.Text = "%"
        '
        'L_C_CUPS_PO
        '
        Me.L_C_CUPS_PO.Location = New System.Drawing.Point(20, 45)
        Me.L_C_CUPS_PO.Name = "L_C_CUPS_PO"
        Me.L_C_CUPS_PO.Size = New System.Drawing.Size(117, 21)
        Me.L_C_CUPS_PO.TabIndex = 118
        Me.L_C_CUPS_PO.Text = "Pòlissa"
        Me.L_C_CUPS_PO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'F_PolissesSel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(658, 302)
        Me.Controls.Add(Me.TXT_C_CUPS_PO)
        Me.Controls.Add(Me.L_C_CUPS_PO)
        Me.Controls.Add(Me.L_GRUP_PO)
        Me.Controls.Add(Me.CMB_GRUP_PO)
        Me.Controls.Add(Me.L_INST)
        Me.Controls.Add(Me.CMB_INST)
        Me.Controls.Add(Me.TXT_NOM_PO)
        Me.Controls.Add(Me.L_NOM_PO)
        Me.Controls.Add(Me.L_AMBIT)
        Me.Controls.Add(Me.CMB_AMBIT)
        Me.Controls.Add(Me.B_POLISSES)
        Me.Controls.Add(Me.B_Sortir)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.Name = "F_PolissesSel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Selecció de pòlisses"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents B_POLISSES As System.Windows.Forms.Button
    Friend WithEvents B_Sortir As System.Windows.Forms.Button
    Friend WithEvents TT As System.Windows.Forms.ToolTip
    Friend WithEvents L_AMBIT As System.Windows.Forms.Label
    Friend CMB_AMBIT As MelviTor.M_Class.MyCombo
    Friend WithEvents L_NOM_PO As System.Windows.Forms.Label
    Friend WithEvents TXT_NOM_PO As System.Windows.Forms.TextBox
    Friend WithEvents L_INST As System.Windows.Forms.Label
    Friend CMB_INST As MelviTor.M_Class.MyCombo
    Friend WithEvents L_GRUP_PO As System.Windows.Forms.Label
    Friend CMB_GRUP_PO As MelviTor.M_Class.MyCombo
    Friend WithEvents TXT_C_CUPS_PO As System.Windows.Forms.TextBox
    Friend WithEvents L_C_CUPS_PO As System.Windows.Forms.Label
End Class
