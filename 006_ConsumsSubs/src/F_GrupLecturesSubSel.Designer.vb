<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class F_GrupLecturesSubSel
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
        Me.L_ARXIUS = New System.Windows.Forms.Label With {.Name = "L_ARXIUS", .Text = "Arxius de lectures", .Location = New System.Drawing.Point(10, 12), .Size = New System.Drawing.Size(300, 20)}
        Me.G1 = New MelviTor.dgvExtended(Me.components) With {.Name = "G1", .Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, .Location = New System.Drawing.Point(10, 35), .Size = New System.Drawing.Size(560, 250), .TabIndex = 0,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .ReadOnly = True, .MultiSelect = False, .SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect,
            .ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize, .AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells}
        Me.L_FULLS = New System.Windows.Forms.Label With {.Name = "L_FULLS", .Text = "Fulls de l'arxiu", .Location = New System.Drawing.Point(10, 292), .Size = New System.Drawing.Size(300, 20)}
        Me.G2 = New MelviTor.dgvExtended(Me.components) With {.Name = "G2", .Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, .Location = New System.Drawing.Point(10, 315), .Size = New System.Drawing.Size(560, 180), .TabIndex = 1,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .ReadOnly = True, .MultiSelect = False, .SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect,
            .ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize, .AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells}
        Me.B_Esborrar = New System.Windows.Forms.Button With {.Name = "B_Esborrar", .Text = "Esborrar", .Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, .Location = New System.Drawing.Point(580, 35), .Size = New System.Drawing.Size(60, 60), .TabIndex = 2, .TabStop = False, .TextAlign = System.Drawing.ContentAlignment.BottomCenter, .UseVisualStyleBackColor = True}
        Me.B_Refrescar = New System.Windows.Forms.Button With {.Name = "B_Refrescar", .Text = "Refrescar", .Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, .Location = New System.Drawing.Point(580, 105), .Size = New System.Drawing.Size(60, 60), .TabIndex = 3, .TabStop = False, .TextAlign = System.Drawing.ContentAlignment.BottomCenter, .UseVisualStyleBackColor = True}
        Me.B_Sortir = New System.Windows.Forms.Button With {.Name = "B_Sortir", .Text = "Sortir", .Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, .Location = New System.Drawing.Point(580, 175), .Size = New System.Drawing.Size(60, 60), .TabIndex = 4, .TabStop = False, .TextAlign = System.Drawing.ContentAlignment.BottomCenter, .UseVisualStyleBackColor = True}
        Me.SuspendLayout()
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(650, 505)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.L_ARXIUS, Me.G1, Me.L_FULLS, Me.G2, Me.B_Esborrar, Me.B_Refrescar, Me.B_Sortir})
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "F_GrupLecturesSubSel"
        Me.Text = "Lectures comptadors elèctrics"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents TT As System.Windows.Forms.ToolTip
    Friend WithEvents L_ARXIUS As System.Windows.Forms.Label
    Friend WithEvents G1 As MelviTor.dgvExtended
    Friend WithEvents L_FULLS As System.Windows.Forms.Label
    Friend WithEvents G2 As MelviTor.dgvExtended
    Friend WithEvents B_Esborrar As System.Windows.Forms.Button
    Friend WithEvents B_Refrescar As System.Windows.Forms.Button
    Friend WithEvents B_Sortir As System.Windows.Forms.Button
End Class
