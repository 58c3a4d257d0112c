<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_ComptadorsSel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_ComptadorsSel))
        Me.B_Comptadors = New System.Windows.Forms.Button()
        Me.B_Sortir = New System.Windows.Forms.Button()
        Me.TT = New System.Windows.Forms.ToolTip(Me.components)
        Me.L_AMBIT = New System.Windows.Forms.Label()
        Me.CMB_AMBIT = New MelviTor.M_Class.MyCombo()
        Me.L_NOM = New System.Windows.Forms.Label()
        Me.TXT_NOM = New System.Windows.Forms.TextBox()
        Me.L_INST = New System.Windows.Forms.Label()
        Me.CMB_INST = New MelviTor.M_Class.MyCombo()
        Me.L_RELACIO = New System.Windows.Forms.Label()
        Me.CMB_RELACIO = New MelviTor.M_Class.MyCombo()
        Me.SuspendLayout()
        '
        'B_Comptadors
        '
        Me.B_Comptadors.AutoEllipsis = True
        Me.B_Comptadors.Image = CType(resources.GetObject("B_Comptadors.Image"), System.Drawing.Image)
        Me.B_Comptadors.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Comptadors.Location = New System.Drawing.Point(551, 27)
        Me.B_Comptadors.Name = "B_Comptadors"
        Me.B_Comptadors.Size = New System.Drawing.Size(60, 60)
        Me.B_Comptadors.TabIndex = 16
        Me.B_Comptadors.TabStop = False
        Me.B_Comptadors.Text = "Compta..."
        Me.B_Comptadors.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_Comptadors.UseVisualStyleBackColor = True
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
        Me.L_NOM.Location = New System.Drawing.Point(19, 198)
        Me.L_NOM.Name = "L_NOM"
        Me.L_NOM.Size = New System.Drawing.Size(117, 21)
        Me.L_NOM.TabIndex = 27
        Me.L_NOM.Text = "Nom"
        Me.L_NOM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TXT_NOM
        '
        Me.TXT_NOM.Location = New System.Drawing.Point(142, 199)
        Me.TXT_NOM.Name = "TXT_NOM"
        Me.TXT_NOM.Size = New System.Drawing.Size(325, 20)
        Me.TXT_NOM.TabIndex = 3
        Me.TXT_NOM.Text = "%"
        '
        'L_INST
        '
        Me.L_INST.Location = New System.Drawing.Point(19, 95)
        Me.L_INST.Name = "L_INST"
        Me.L_INST.Size = New System.Drawing.Size(117, 21)
        Me.L_INST.TabIndex = 114
        Me.L_INST.Text = "Instal·lació"
        Me.L_INST.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CMB_INST
        '
        Me.CMB_INST.FormattingEnabled = True
        Me.CMB_INST.Location = New System.Drawing.Point(142, 95)
        Me.CMB_INST.Name = "CMB_INST"
        Me.CMB_INST.Size = New System.Drawing.Size(325, 21)
        Me.CMB_INST.TabIndex = 1
        '
        'L_RELACIO
        '
        Me.L_RELACIO.Location = New System.Drawing.Point(19, 145)
        Me.L_RELACIO.Name = "L_RELACIO"
        Me.L_RELACIO.Size = New System.Drawing.Size(117, 21)
        Me.L_RELACIO.TabIndex = 116
        Me.L_RELACIO.Text = "Relació"
        Me.L_RELACIO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CMB_RELACIO
        '
        Me.CMB_RELACIO.FormattingEnabled = True
        Me.CMB_RELACIO.Location = New System.Drawing.Point(142, 145)
        Me.CMB_RELACIO.Name = "CMB_RELACIO"
        Me.CMB_RELACIO.Size = New System.Drawing.Size(325, 21)
        Me.CMB_RELACIO.TabIndex = 2
        '
        'F_ComptadorsSel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(658, 302)
        Me.Controls.Add(Me.L_RELACIO)
        Me.Controls.Add(Me.CMB_RELACIO)
        Me.Controls.Add(Me.L_INST)
        Me.Controls.Add(Me.CMB_INST)
        Me.Controls.Add(Me.TXT_NOM)
        Me.Controls.Add(Me.L_NOM)
        Me.Controls.Add(Me.L_AMBIT)
        Me.Controls.Add(Me.CMB_AMBIT)
        Me.Controls.Add(Me.B_Comptadors)
        Me.Controls.Add(Me.B_Sortir)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.Name = "F_ComptadorsSel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Selecció de comptadors"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents B_Comptadors As Button
    Friend WithEvents B_Sortir As Button
    Friend WithEvents TT As ToolTip
    Friend WithEvents L_AMBIT As Label
    Friend CMB_AMBIT As MelviTor.M_Class.MyCombo
    Friend WithEvents L_NOM As Label
    Friend WithEvents TXT_NOM As TextBox
    Friend WithEvents L_INST As Label
    Friend CMB_INST As MelviTor.M_Class.MyCombo
    Friend WithEvents L_RELACIO As Label
    Friend CMB_RELACIO As MelviTor.M_Class.MyCombo
End Class
