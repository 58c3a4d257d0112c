<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_InstSel
	Inherits WeifenLuo.WinFormsUI.Docking.DockContent
	Implements MelviTor.M_Interfaces.IForms
    Implements MelviTor.M_Interfaces.IForms_TT
    Implements Dependencies.I_InstSel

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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_InstSel))
		Me.B_Inst = New System.Windows.Forms.Button()
		Me.B_Sortir = New System.Windows.Forms.Button()
		Me.TT = New System.Windows.Forms.ToolTip(Me.components)
		Me.L_AMBIT = New System.Windows.Forms.Label()
		Me.CMB_AMBIT = New MelviTor.M_Class.MyCombo()
		Me.L_NOM = New System.Windows.Forms.Label()
		Me.TXT_NOM = New System.Windows.Forms.TextBox()
		Me.L_TIPUS_INST = New System.Windows.Forms.Label()
		Me.CMB_TIPUS_INST = New MelviTor.M_Class.MyCombo()
		Me.TXT_ADREÇA = New System.Windows.Forms.TextBox()
		Me.L_ADREÇA = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'B_Inst
		'
		Me.B_Inst.AutoEllipsis = True
		Me.B_Inst.Image = CType(resources.GetObject("B_Inst.Image"), System.Drawing.Image)
		Me.B_Inst.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.B_Inst.Location = New System.Drawing.Point(551, 27)
		Me.B_Inst.Name = "B_Inst"
		Me.B_Inst.Size = New System.Drawing.Size(60, 60)
		Me.B_Inst.TabIndex = 16
		Me.B_Inst.TabStop = False
		Me.B_Inst.Text = "Instal..."
		Me.B_Inst.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.B_Inst.UseVisualStyleBackColor = True
		'
		'B_Sortir
		'
		Me.B_Sortir.AutoEllipsis = True
		Me.B_Sortir.Image = CType(resources.GetObject("B_Sortir.Image"), System.Drawing.Image)
		Me.B_Sortir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.B_Sortir.Location = New System.Drawing.Point(551, 190)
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
		Me.L_AMBIT.Location = New System.Drawing.Point(19, 42)
		Me.L_AMBIT.Name = "L_AMBIT"
		Me.L_AMBIT.Size = New System.Drawing.Size(117, 21)
		Me.L_AMBIT.TabIndex = 25
		Me.L_AMBIT.Text = "Àmbit"
		Me.L_AMBIT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'CMB_AMBIT
		'
		Me.CMB_AMBIT.FormattingEnabled = True
		Me.CMB_AMBIT.Location = New System.Drawing.Point(142, 42)
		Me.CMB_AMBIT.Name = "CMB_AMBIT"
		Me.CMB_AMBIT.Size = New System.Drawing.Size(325, 21)
		Me.CMB_AMBIT.TabIndex = 0
		'
		'L_NOM
		'
		Me.L_NOM.Location = New System.Drawing.Point(19, 150)
		Me.L_NOM.Name = "L_NOM"
		Me.L_NOM.Size = New System.Drawing.Size(117, 21)
		Me.L_NOM.TabIndex = 27
		Me.L_NOM.Text = "Nom"
		Me.L_NOM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TXT_NOM
		'
		Me.TXT_NOM.Location = New System.Drawing.Point(142, 151)
		Me.TXT_NOM.Name = "TXT_NOM"
		Me.TXT_NOM.Size = New System.Drawing.Size(325, 20)
		Me.TXT_NOM.TabIndex = 2
		Me.TXT_NOM.Text = "%"
		'
		'L_TIPUS_INST
		'
		Me.L_TIPUS_INST.Location = New System.Drawing.Point(19, 95)
		Me.L_TIPUS_INST.Name = "L_TIPUS_INST"
		Me.L_TIPUS_INST.Size = New System.Drawing.Size(117, 21)
		Me.L_TIPUS_INST.TabIndex = 114
		Me.L_TIPUS_INST.Text = "Tipus Instal·lació"
		Me.L_TIPUS_INST.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'CMB_TIPUS_INST
		'
		Me.CMB_TIPUS_INST.FormattingEnabled = True
		Me.CMB_TIPUS_INST.Location = New System.Drawing.Point(142, 95)
		Me.CMB_TIPUS_INST.Name = "CMB_TIPUS_INST"
		Me.CMB_TIPUS_INST.Size = New System.Drawing.Size(325, 21)
		Me.CMB_TIPUS_INST.TabIndex = 1
		'
		'TXT_ADREÇA
		'
		Me.TXT_ADREÇA.Location = New System.Drawing.Point(142, 209)
		Me.TXT_ADREÇA.Name = "TXT_ADREÇA"
		Me.TXT_ADREÇA.Size = New System.Drawing.Size(325, 20)
		Me.TXT_ADREÇA.TabIndex = 3
		Me.TXT_ADREÇA.Text = "%"
		'
		'L_ADREÇA
		'
		Me.L_ADREÇA.Location = New System.Drawing.Point(19, 208)
		Me.L_ADREÇA.Name = "L_ADREÇA"
		Me.L_ADREÇA.Size = New System.Drawing.Size(117, 21)
		Me.L_ADREÇA.TabIndex = 116
		Me.L_ADREÇA.Text = "Adreça"
		Me.L_ADREÇA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'F_InstSel
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(658, 302)
		Me.Controls.Add(Me.TXT_ADREÇA)
		Me.Controls.Add(Me.L_ADREÇA)
		Me.Controls.Add(Me.L_TIPUS_INST)
		Me.Controls.Add(Me.CMB_TIPUS_INST)
		Me.Controls.Add(Me.TXT_NOM)
		Me.Controls.Add(Me.L_NOM)
		Me.Controls.Add(Me.L_AMBIT)
		Me.Controls.Add(Me.CMB_AMBIT)
		Me.Controls.Add(Me.B_Inst)
		Me.Controls.Add(Me.B_Sortir)
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
		Me.KeyPreview = True
		Me.Name = "F_InstSel"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Selecció d'instal·lacions"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents B_Inst As System.Windows.Forms.Button
	Friend WithEvents B_Sortir As System.Windows.Forms.Button
	Friend WithEvents TT As System.Windows.Forms.ToolTip
	Friend WithEvents L_AMBIT As System.Windows.Forms.Label
	Friend CMB_AMBIT As MelviTor.M_Class.MyCombo
	Friend WithEvents L_NOM As System.Windows.Forms.Label
	Friend WithEvents TXT_NOM As System.Windows.Forms.TextBox
	Friend WithEvents L_TIPUS_INST As System.Windows.Forms.Label
	Friend CMB_TIPUS_INST As MelviTor.M_Class.MyCombo
	Friend WithEvents TXT_ADREÇA As System.Windows.Forms.TextBox
	Friend WithEvents L_ADREÇA As System.Windows.Forms.Label
End Class
