<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Help
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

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
        Me.RTB_AJUDA = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'RTB_AJUDA
        '
        Me.RTB_AJUDA.BackColor = System.Drawing.SystemColors.Window
        Me.RTB_AJUDA.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RTB_AJUDA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RTB_AJUDA.Name = "RTB_AJUDA"
        Me.RTB_AJUDA.ReadOnly = True
        Me.RTB_AJUDA.TabIndex = 0
        Me.RTB_AJUDA.Text = ""
        '
        'F_Help
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 400)
        Me.Controls.Add(Me.RTB_AJUDA)
        Me.Name = "F_Help"
        Me.Text = "Ajuda"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RTB_AJUDA As System.Windows.Forms.RichTextBox
End Class
