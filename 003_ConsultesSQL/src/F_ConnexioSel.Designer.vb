<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_ConnexioSel
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_ConnexioSel))
        Me.G1 = New MelviTor.dgvExtended(Me.components)
        Me.B_Nou = New System.Windows.Forms.Button()
        Me.B_Copiar = New System.Windows.Forms.Button()
        Me.B_Esborrar = New System.Windows.Forms.Button()
        Me.B_Refrescar = New System.Windows.Forms.Button()
        Me.B_Sortir = New System.Windows.Forms.Button()
        CType(Me.G1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'G1
        '
        Me.G1.AllowUserToDeleteRows = False
        Me.G1.AllowUserToOrderColumns = True
        Me.G1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.G1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.G1.Location = New System.Drawing.Point(12, 87)
        Me.G1.Name = "G1"
        Me.G1.Size = New System.Drawing.Size(818, 449)
        Me.G1.TabIndex = 0
        '
        'B_Nou
        '
        Me.B_Nou.AutoEllipsis = True
        Me.B_Nou.Image = CType(resources.GetObject("B_Nou.Image"), System.Drawing.Image)
        Me.B_Nou.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Nou.Location = New System.Drawing.Point(12, 12)
        Me.B_Nou.Name = "B_Nou"
        Me.B_Nou.Size = New System.Drawing.Size(60, 60)
        Me.B_Nou.TabIndex = 1
        Me.B_Nou.Text = "Nou"
        Me.B_Nou.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_Nou.UseVisualStyleBackColor = True
        '
        'B_Copiar
        '
        Me.B_Copiar.AutoEllipsis = True
        Me.B_Copiar.Image = CType(resources.GetObject("B_Copiar.Image"), System.Drawing.Image)
        Me.B_Copiar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Copiar.Location = New System.Drawing.Point(78, 12)
        Me.B_Copiar.Name = "B_Copiar"
        Me.B_Copiar.Size = New System.Drawing.Size(60, 60)
        Me.B_Copiar.TabIndex = 2
        Me.B_Copiar.Text = "Copiar"
        Me.B_Copiar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_Copiar.UseVisualStyleBackColor = True
        '
        'B_Esborrar
        '
        Me.B_Esborrar.AutoEllipsis = True
        Me.B_Esborrar.Image = CType(resources.GetObject("B_Esborrar.Image"), System.Drawing.Image)
        Me.B_Esborrar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Esborrar.Location = New System.Drawing.Point(144, 12)
        Me.B_Esborrar.Name = "B_Esborrar"
        Me.B_Esborrar.Size = New System.Drawing.Size(60, 60)
        Me.B_Esborrar.TabIndex = 3
        Me.B_Esborrar.Text = "Eliminar"
        Me.B_Esborrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_Esborrar.UseVisualStyleBackColor = True
        '
        'B_Refrescar
        '
        Me.B_Refrescar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Refrescar.AutoEllipsis = True
        Me.B_Refrescar.Image = CType(resources.GetObject("B_Refrescar.Image"), System.Drawing.Image)
        Me.B_Refrescar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Refrescar.Location = New System.Drawing.Point(704, 12)
        Me.B_Refrescar.Name = "B_Refrescar"
        Me.B_Refrescar.Size = New System.Drawing.Size(60, 60)
        Me.B_Refrescar.TabIndex = 4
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
        Me.B_Sortir.Location = New System.Drawing.Point(770, 12)
        Me.B_Sortir.Name = "B_Sortir"
        Me.B_Sortir.Size = New System.Drawing.Size(60, 60)
        Me.B_Sortir.TabIndex = 5
        Me.B_Sortir.Text = "Sortir"
        Me.B_Sortir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_Sortir.UseVisualStyleBackColor = True
        '
        'F_ConnexioSel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(842, 548)
        Me.Controls.Add(Me.B_Sortir)
        Me.Controls.Add(Me.B_Refrescar)
        Me.Controls.Add(Me.B_Esborrar)
        Me.Controls.Add(Me.B_Copiar)
        Me.Controls.Add(Me.B_Nou)
        Me.Controls.Add(Me.G1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "F_ConnexioSel"
        Me.Text = "Connexions"
        CType(Me.G1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents G1 As MelviTor.dgvExtended
    Friend WithEvents B_Nou As System.Windows.Forms.Button
    Friend WithEvents B_Copiar As System.Windows.Forms.Button
    Friend WithEvents B_Esborrar As System.Windows.Forms.Button
    Friend WithEvents B_Refrescar As System.Windows.Forms.Button
    Friend WithEvents B_Sortir As System.Windows.Forms.Button
End Class
