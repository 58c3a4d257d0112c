<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Dock_Mestres
    Inherits F_ToolWindow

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Dock_Mestres))
        Me.M_Dock_Mestres = New System.Windows.Forms.MenuStrip()
        Me.M_CONFIG_D = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_UsuarisD = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_PerfilsD = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_TipusD = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_GrupsD = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_TitularsD = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_RUTES_D = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_AMBITS_D = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_POLISSES_D = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_FACTURES_D = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_CONSUMS_D = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_RelacionsD = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Tipus_InstD = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_ComptadorsD = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_INSTD = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_CE_LECTURES_D = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_CE_CONSUMS_D = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_ConnexionsD = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_CRITERIS_D = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_ConsultesD = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_AgrupacionsD = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_ExeConsultes_D = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Exit_D = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Lectures_CC_D = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Consums_CC_D = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Dock_Mestres.SuspendLayout()
        Me.SuspendLayout()
        '
        'M_Dock_Mestres
        '
        Me.M_Dock_Mestres.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.M_Dock_Mestres.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M_CONFIG_D, Me.M_UsuarisD, Me.M_PerfilsD, Me.M_TipusD, Me.M_GrupsD, Me.M_TitularsD, Me.M_RUTES_D, Me.M_AMBITS_D, Me.M_POLISSES_D, Me.M_FACTURES_D, Me.M_CONSUMS_D, Me.M_Lectures_CC_D, Me.M_Consums_CC_D, Me.M_RelacionsD, Me.M_Tipus_InstD, Me.M_ComptadorsD, Me.M_INSTD, Me.M_CE_LECTURES_D, Me.M_CE_CONSUMS_D, Me.M_ConnexionsD, Me.M_CRITERIS_D, Me.M_ConsultesD, Me.M_AgrupacionsD, Me.M_ExeConsultes_D, Me.M_Exit_D})
        Me.M_Dock_Mestres.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.M_Dock_Mestres.Location = New System.Drawing.Point(0, 0)
        Me.M_Dock_Mestres.Name = "M_Dock_Mestres"
        Me.M_Dock_Mestres.Size = New System.Drawing.Size(278, 925)
        Me.M_Dock_Mestres.TabIndex = 0
        '
        'M_CONFIG_D
        '
        Me.M_CONFIG_D.Image = CType(resources.GetObject("M_CONFIG_D.Image"), System.Drawing.Image)
        Me.M_CONFIG_D.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_CONFIG_D.Name = "M_CONFIG_D"
        Me.M_CONFIG_D.Size = New System.Drawing.Size(271, 36)
        Me.M_CONFIG_D.Text = "Config"
        '
        'M_UsuarisD
        '
        Me.M_UsuarisD.Image = CType(resources.GetObject("M_UsuarisD.Image"), System.Drawing.Image)
        Me.M_UsuarisD.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_UsuarisD.Name = "M_UsuarisD"
        Me.M_UsuarisD.Size = New System.Drawing.Size(271, 36)
        Me.M_UsuarisD.Text = "Usuaris"
        '
        'M_PerfilsD
        '
        Me.M_PerfilsD.Image = CType(resources.GetObject("M_PerfilsD.Image"), System.Drawing.Image)
        Me.M_PerfilsD.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_PerfilsD.Name = "M_PerfilsD"
        Me.M_PerfilsD.Size = New System.Drawing.Size(271, 36)
        Me.M_PerfilsD.Text = "Perfils"
        '
        'M_TipusD
        '
        Me.M_TipusD.Image = CType(resources.GetObject("M_TipusD.Image"), System.Drawing.Image)
        Me.M_TipusD.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_TipusD.Name = "M_TipusD"
        Me.M_TipusD.Size = New System.Drawing.Size(271, 36)
        Me.M_TipusD.Text = "Tipus"
        '
        'M_GrupsD
        '
        Me.M_GrupsD.Image = CType(resources.GetObject("M_GrupsD.Image"), System.Drawing.Image)
        Me.M_GrupsD.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_GrupsD.Name = "M_GrupsD"
        Me.M_GrupsD.Size = New System.Drawing.Size(271, 36)
        Me.M_GrupsD.Text = "Grups"
        '
        'M_TitularsD
        '
        Me.M_TitularsD.Image = CType(resources.GetObject("M_TitularsD.Image"), System.Drawing.Image)
        Me.M_TitularsD.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_TitularsD.Name = "M_TitularsD"
        Me.M_TitularsD.Size = New System.Drawing.Size(271, 36)
        Me.M_TitularsD.Text = "Titulars"
        '
        'M_RUTES_D
        '
        Me.M_RUTES_D.Image = CType(resources.GetObject("M_RUTES_D.Image"), System.Drawing.Image)
        Me.M_RUTES_D.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_RUTES_D.Name = "M_RUTES_D"
        Me.M_RUTES_D.Size = New System.Drawing.Size(271, 36)
        Me.M_RUTES_D.Text = "Rutes"
        '
        'M_AMBITS_D
        '
        Me.M_AMBITS_D.Image = CType(resources.GetObject("M_AMBITS_D.Image"), System.Drawing.Image)
        Me.M_AMBITS_D.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_AMBITS_D.Name = "M_AMBITS_D"
        Me.M_AMBITS_D.Size = New System.Drawing.Size(271, 36)
        Me.M_AMBITS_D.Text = "Àmbits"
        '
        'M_POLISSES_D
        '
        Me.M_POLISSES_D.Image = CType(resources.GetObject("M_POLISSES_D.Image"), System.Drawing.Image)
        Me.M_POLISSES_D.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_POLISSES_D.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.M_POLISSES_D.Name = "M_POLISSES_D"
        Me.M_POLISSES_D.Size = New System.Drawing.Size(271, 36)
        Me.M_POLISSES_D.Text = "Pòlisses"
        '
        'M_FACTURES_D
        '
        Me.M_FACTURES_D.Image = CType(resources.GetObject("M_FACTURES_D.Image"), System.Drawing.Image)
        Me.M_FACTURES_D.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_FACTURES_D.Name = "M_FACTURES_D"
        Me.M_FACTURES_D.Size = New System.Drawing.Size(271, 36)
        Me.M_FACTURES_D.Text = "Factures"
        '
        'M_CONSUMS_D
        '
        Me.M_CONSUMS_D.Image = CType(resources.GetObject("M_CONSUMS_D.Image"), System.Drawing.Image)
        Me.M_CONSUMS_D.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_CONSUMS_D.Name = "M_CONSUMS_D"
        Me.M_CONSUMS_D.Size = New System.Drawing.Size(271, 36)
        Me.M_CONSUMS_D.Text = "Consums"
        '
        'M_RelacionsD
        '
        Me.M_RelacionsD.Image = CType(resources.GetObject("M_RelacionsD.Image"), System.Drawing.Image)
        Me.M_RelacionsD.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_RelacionsD.Name = "M_RelacionsD"
        Me.M_RelacionsD.Size = New System.Drawing.Size(271, 36)
        Me.M_RelacionsD.Text = "Relacions"
        '
        'M_Tipus_InstD
        '
        Me.M_Tipus_InstD.Image = CType(resources.GetObject("M_Tipus_InstD.Image"), System.Drawing.Image)
        Me.M_Tipus_InstD.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_Tipus_InstD.Name = "M_Tipus_InstD"
        Me.M_Tipus_InstD.Size = New System.Drawing.Size(271, 36)
        Me.M_Tipus_InstD.Text = "Tipus Instal·lació"
        '
        'M_ComptadorsD
        '
        Me.M_ComptadorsD.Image = CType(resources.GetObject("M_ComptadorsD.Image"), System.Drawing.Image)
        Me.M_ComptadorsD.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_ComptadorsD.Name = "M_ComptadorsD"
        Me.M_ComptadorsD.Size = New System.Drawing.Size(271, 36)
        Me.M_ComptadorsD.Text = "Comptadors"
        '
        'M_INSTD
        '
        Me.M_INSTD.Image = CType(resources.GetObject("M_INSTD.Image"), System.Drawing.Image)
        Me.M_INSTD.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_INSTD.Name = "M_INSTD"
        Me.M_INSTD.Size = New System.Drawing.Size(271, 36)
        Me.M_INSTD.Text = "Instal·lacions"
        '
        'M_CE_LECTURES_D
        '
        Me.M_CE_LECTURES_D.Image = CType(resources.GetObject("M_CE_LECTURES_D.Image"), System.Drawing.Image)
        Me.M_CE_LECTURES_D.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_CE_LECTURES_D.Name = "M_CE_LECTURES_D"
        Me.M_CE_LECTURES_D.Size = New System.Drawing.Size(271, 36)
        Me.M_CE_LECTURES_D.Text = "Lectures Comptadors Elèctrics"
        '
        'M_CE_CONSUMS_D
        '
        Me.M_CE_CONSUMS_D.Image = CType(resources.GetObject("M_CE_CONSUMS_D.Image"), System.Drawing.Image)
        Me.M_CE_CONSUMS_D.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_CE_CONSUMS_D.Name = "M_CE_CONSUMS_D"
        Me.M_CE_CONSUMS_D.Size = New System.Drawing.Size(271, 36)
        Me.M_CE_CONSUMS_D.Text = "Consums Comptadors Elèctrics"
        '
        'M_ConnexionsD
        '
        Me.M_ConnexionsD.Image = CType(resources.GetObject("M_ConnexionsD.Image"), System.Drawing.Image)
        Me.M_ConnexionsD.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_ConnexionsD.Name = "M_ConnexionsD"
        Me.M_ConnexionsD.Size = New System.Drawing.Size(271, 36)
        Me.M_ConnexionsD.Text = "Connexions"
        '
        'M_CRITERIS_D
        '
        Me.M_CRITERIS_D.Image = CType(resources.GetObject("M_CRITERIS_D.Image"), System.Drawing.Image)
        Me.M_CRITERIS_D.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_CRITERIS_D.Name = "M_CRITERIS_D"
        Me.M_CRITERIS_D.Size = New System.Drawing.Size(271, 36)
        Me.M_CRITERIS_D.Text = "Criteris"
        '
        'M_ConsultesD
        '
        Me.M_ConsultesD.Image = CType(resources.GetObject("M_ConsultesD.Image"), System.Drawing.Image)
        Me.M_ConsultesD.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_ConsultesD.Name = "M_ConsultesD"
        Me.M_ConsultesD.Size = New System.Drawing.Size(271, 36)
        Me.M_ConsultesD.Text = "Consultes"
        '
        'M_AgrupacionsD
        '
        Me.M_AgrupacionsD.Image = CType(resources.GetObject("M_AgrupacionsD.Image"), System.Drawing.Image)
        Me.M_AgrupacionsD.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_AgrupacionsD.Name = "M_AgrupacionsD"
        Me.M_AgrupacionsD.Size = New System.Drawing.Size(271, 36)
        Me.M_AgrupacionsD.Text = "Agrupacions"
        '
        'M_ExeConsultes_D
        '
        Me.M_ExeConsultes_D.Image = CType(resources.GetObject("M_ExeConsultes_D.Image"), System.Drawing.Image)
        Me.M_ExeConsultes_D.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_ExeConsultes_D.Name = "M_ExeConsultes_D"
        Me.M_ExeConsultes_D.Size = New System.Drawing.Size(271, 36)
        Me.M_ExeConsultes_D.Text = "Executar Consultes"
        '
        'M_Exit_D
        '
        Me.M_Exit_D.Image = CType(resources.GetObject("M_Exit_D.Image"), System.Drawing.Image)
        Me.M_Exit_D.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_Exit_D.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.M_Exit_D.Name = "M_Exit_D"
        Me.M_Exit_D.Size = New System.Drawing.Size(271, 36)
        Me.M_Exit_D.Text = "Sortir"
        '
        'M_Lectures_CC_D
        '
        Me.M_Lectures_CC_D.Image = CType(resources.GetObject("M_Lectures_CC_D.Image"), System.Drawing.Image)
        Me.M_Lectures_CC_D.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_Lectures_CC_D.Name = "M_Lectures_CC_D"
        Me.M_Lectures_CC_D.Size = New System.Drawing.Size(271, 36)
        Me.M_Lectures_CC_D.Text = "Lectures Comptadors Companyia"
        '
        'M_Consums_CC_D
        '
        Me.M_Consums_CC_D.Image = CType(resources.GetObject("M_Consums_CC_D.Image"), System.Drawing.Image)
        Me.M_Consums_CC_D.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.M_Consums_CC_D.Name = "M_Consums_CC_D"
        Me.M_Consums_CC_D.Size = New System.Drawing.Size(271, 36)
        Me.M_Consums_CC_D.Text = "Consums Comptadors Companyia"
        '
        'F_Dock_Mestres
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(295, 731)
        Me.Controls.Add(Me.M_Dock_Mestres)
        Me.DockAreas = WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.M_Dock_Mestres
        Me.Name = "F_Dock_Mestres"
        Me.TabText = "Mestres"
        Me.Text = "Mestres"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.M_Dock_Mestres.ResumeLayout(False)
        Me.M_Dock_Mestres.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents M_Dock_Mestres As System.Windows.Forms.MenuStrip
    Friend WithEvents M_Exit_D As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_ExeConsultes_D As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_UsuarisD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_PerfilsD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_ConsultesD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_ConnexionsD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_CONFIG_D As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_AgrupacionsD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_AMBITS_D As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_POLISSES_D As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_FACTURES_D As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_CONSUMS_D As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_TipusD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_GrupsD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_TitularsD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_RelacionsD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Tipus_InstD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_ComptadorsD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_INSTD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_CRITERIS_D As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_CE_LECTURES_D As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_CE_CONSUMS_D As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_RUTES_D As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Lectures_CC_D As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Consums_CC_D As System.Windows.Forms.ToolStripMenuItem

End Class
