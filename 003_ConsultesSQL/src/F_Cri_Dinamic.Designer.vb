<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Cri_Dinamic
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Cri_Dinamic))
        Me.B_Refrescar = New System.Windows.Forms.Button()
        Me.B_Sortir = New System.Windows.Forms.Button()
        Me.TT = New System.Windows.Forms.ToolTip(Me.components)
        Me.B_ENDAVANT = New System.Windows.Forms.Button()
        Me.B_SQL = New System.Windows.Forms.Button()
        Me.L_CONSULTA_AGRUP = New System.Windows.Forms.Label()
        Me.L_NOM_CONSULTA_AGRUP = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'B_Refrescar
        '
        Me.B_Refrescar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Refrescar.AutoEllipsis = True
        Me.B_Refrescar.Image = CType(resources.GetObject("B_Refrescar.Image"), System.Drawing.Image)
        Me.B_Refrescar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Refrescar.Location = New System.Drawing.Point(648, 12)
        Me.B_Refrescar.Name = "B_Refrescar"
        Me.B_Refrescar.Size = New System.Drawing.Size(60, 60)
        Me.B_Refrescar.TabIndex = 6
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
        Me.B_Sortir.Location = New System.Drawing.Point(714, 78)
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
        'B_ENDAVANT
        '
        Me.B_ENDAVANT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_ENDAVANT.AutoEllipsis = True
        Me.B_ENDAVANT.Image = CType(resources.GetObject("B_ENDAVANT.Image"), System.Drawing.Image)
        Me.B_ENDAVANT.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_ENDAVANT.Location = New System.Drawing.Point(714, 12)
        Me.B_ENDAVANT.Name = "B_ENDAVANT"
        Me.B_ENDAVANT.Size = New System.Drawing.Size(60, 60)
        Me.B_ENDAVANT.TabIndex = 7
        Me.B_ENDAVANT.TabStop = False
        Me.B_ENDAVANT.Text = "OK"
        Me.B_ENDAVANT.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_ENDAVANT.UseVisualStyleBackColor = True
        '
        'B_SQL
        '
        Me.B_SQL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_SQL.AutoEllipsis = True
        Me.B_SQL.Image = CType(resources.GetObject("B_SQL.Image"), System.Drawing.Image)
        Me.B_SQL.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_SQL.Location = New System.Drawing.Point(648, 78)
        Me.B_SQL.Name = "B_SQL"
        Me.B_SQL.Size = New System.Drawing.Size(60, 60)
        Me.B_SQL.TabIndex = 8
        Me.B_SQL.TabStop = False
        Me.B_SQL.Text = "SQL"
        Me.B_SQL.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.B_SQL.UseVisualStyleBackColor = True
        '
        'L_CONSULTA_AGRUP
        '
        Me.L_CONSULTA_AGRUP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_CONSULTA_AGRUP.Location = New System.Drawing.Point(44, 37)
        Me.L_CONSULTA_AGRUP.Name = "L_CONSULTA_AGRUP"
        Me.L_CONSULTA_AGRUP.Size = New System.Drawing.Size(124, 23)
        Me.L_CONSULTA_AGRUP.TabIndex = 9
        Me.L_CONSULTA_AGRUP.Text = "Consulta/Agrupació:"
        Me.L_CONSULTA_AGRUP.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_NOM_CONSULTA_AGRUP
        '
        Me.L_NOM_CONSULTA_AGRUP.Location = New System.Drawing.Point(183, 37)
        Me.L_NOM_CONSULTA_AGRUP.Name = "L_NOM_CONSULTA_AGRUP"
        Me.L_NOM_CONSULTA_AGRUP.Size = New System.Drawing.Size(373, 23)
        Me.L_NOM_CONSULTA_AGRUP.TabIndex = 10
        '
        'F_Cri_Dinamic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(795, 315)
        Me.Controls.Add(Me.L_NOM_CONSULTA_AGRUP)
        Me.Controls.Add(Me.L_CONSULTA_AGRUP)
        Me.Controls.Add(Me.B_SQL)
        Me.Controls.Add(Me.B_ENDAVANT)
        Me.Controls.Add(Me.B_Refrescar)
        Me.Controls.Add(Me.B_Sortir)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.Name = "F_Cri_Dinamic"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "F_Cri_Dinamic"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents B_Refrescar As System.Windows.Forms.Button
    Friend WithEvents B_Sortir As System.Windows.Forms.Button
    Friend WithEvents TT As System.Windows.Forms.ToolTip
    Friend WithEvents B_ENDAVANT As System.Windows.Forms.Button
    Friend WithEvents B_SQL As System.Windows.Forms.Button
    Friend WithEvents L_CONSULTA_AGRUP As System.Windows.Forms.Label
    Friend WithEvents L_NOM_CONSULTA_AGRUP As System.Windows.Forms.Label
End Class
