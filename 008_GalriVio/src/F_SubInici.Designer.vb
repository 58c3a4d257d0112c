<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_SubInici
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.L_USUARI = New System.Windows.Forms.Label()
        Me.TXT_USUARI = New System.Windows.Forms.TextBox()
        Me.L_CONTRASENYA = New System.Windows.Forms.Label()
        Me.TXT_CONTRASENYA = New System.Windows.Forms.TextBox()
        Me.B_ACCEPTAR = New System.Windows.Forms.Button()
        Me.B_SORTIR = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'L_USUARI
        '
        Me.L_USUARI.Location = New System.Drawing.Point(12, 18)
        Me.L_USUARI.Name = "L_USUARI"
        Me.L_USUARI.Size = New System.Drawing.Size(95, 18)
        Me.L_USUARI.Text = "Usuari"
        '
        'TXT_USUARI
        '
        Me.TXT_USUARI.Location = New System.Drawing.Point(110, 15)
        Me.TXT_USUARI.MaxLength = 50
        Me.TXT_USUARI.Name = "TXT_USUARI"
        Me.TXT_USUARI.Size = New System.Drawing.Size(180, 20)
        Me.TXT_USUARI.TabIndex = 0
        '
        'L_CONTRASENYA
        '
        Me.L_CONTRASENYA.Location = New System.Drawing.Point(12, 48)
        Me.L_CONTRASENYA.Name = "L_CONTRASENYA"
        Me.L_CONTRASENYA.Size = New System.Drawing.Size(95, 18)
        Me.L_CONTRASENYA.Text = "Contrasenya"
        '
        'TXT_CONTRASENYA
        '
        Me.TXT_CONTRASENYA.Location = New System.Drawing.Point(110, 45)
        Me.TXT_CONTRASENYA.MaxLength = 50
        Me.TXT_CONTRASENYA.Name = "TXT_CONTRASENYA"
        Me.TXT_CONTRASENYA.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TXT_CONTRASENYA.Size = New System.Drawing.Size(180, 20)
        Me.TXT_CONTRASENYA.TabIndex = 1
        '
        'B_ACCEPTAR
        '
        Me.B_ACCEPTAR.Location = New System.Drawing.Point(110, 85)
        Me.B_ACCEPTAR.Name = "B_ACCEPTAR"
        Me.B_ACCEPTAR.Size = New System.Drawing.Size(87, 27)
        Me.B_ACCEPTAR.TabIndex = 2
        Me.B_ACCEPTAR.Text = "Acceptar"
        '
        'B_SORTIR
        '
        Me.B_SORTIR.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.B_SORTIR.Location = New System.Drawing.Point(203, 85)
        Me.B_SORTIR.Name = "B_SORTIR"
        Me.B_SORTIR.Size = New System.Drawing.Size(87, 27)
        Me.B_SORTIR.TabIndex = 3
        Me.B_SORTIR.Text = "Sortir"
        '
        'F_SubInici
        '
        Me.AcceptButton = Me.B_ACCEPTAR
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.B_SORTIR
        Me.ClientSize = New System.Drawing.Size(304, 126)
        Me.Controls.Add(Me.L_USUARI)
        Me.Controls.Add(Me.TXT_USUARI)
        Me.Controls.Add(Me.L_CONTRASENYA)
        Me.Controls.Add(Me.TXT_CONTRASENYA)
        Me.Controls.Add(Me.B_ACCEPTAR)
        Me.Controls.Add(Me.B_SORTIR)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_SubInici"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GalriVio"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents L_USUARI As System.Windows.Forms.Label
    Friend WithEvents TXT_USUARI As System.Windows.Forms.TextBox
    Friend WithEvents L_CONTRASENYA As System.Windows.Forms.Label
    Friend WithEvents TXT_CONTRASENYA As System.Windows.Forms.TextBox
    Friend WithEvents B_ACCEPTAR As System.Windows.Forms.Button
    Friend WithEvents B_SORTIR As System.Windows.Forms.Button
End Class
