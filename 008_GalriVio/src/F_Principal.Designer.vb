<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Principal
    Inherits System.Windows.Forms.Form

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DockPanelSkin1 As WeifenLuo.WinFormsUI.Docking.DockPanelSkin = New WeifenLuo.WinFormsUI.Docking.DockPanelSkin()
        Dim AutoHideStripSkin1 As WeifenLuo.WinFormsUI.Docking.AutoHideStripSkin = New WeifenLuo.WinFormsUI.Docking.AutoHideStripSkin()
        Dim DockPanelGradient2 As WeifenLuo.WinFormsUI.Docking.DockPanelGradient = New WeifenLuo.WinFormsUI.Docking.DockPanelGradient()
        Dim TabGradient1 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPaneStripSkin1 As WeifenLuo.WinFormsUI.Docking.DockPaneStripSkin = New WeifenLuo.WinFormsUI.Docking.DockPaneStripSkin()
        Dim DockPaneStripGradient1 As WeifenLuo.WinFormsUI.Docking.DockPaneStripGradient = New WeifenLuo.WinFormsUI.Docking.DockPaneStripGradient()
        Dim TabGradient2 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPanelGradient1 As WeifenLuo.WinFormsUI.Docking.DockPanelGradient = New WeifenLuo.WinFormsUI.Docking.DockPanelGradient()
        Dim TabGradient3 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPaneStripToolWindowGradient1 As WeifenLuo.WinFormsUI.Docking.DockPaneStripToolWindowGradient = New WeifenLuo.WinFormsUI.Docking.DockPaneStripToolWindowGradient()
        Dim TabGradient4 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim TabGradient5 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPanelGradient4 As WeifenLuo.WinFormsUI.Docking.DockPanelGradient = New WeifenLuo.WinFormsUI.Docking.DockPanelGradient()
        Dim TabGradient6 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim TabGradient7 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Principal))
        Me.SS = New System.Windows.Forms.StatusStrip()
        Me.SS_LABEL = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TT = New System.Windows.Forms.ToolTip(Me.components)
        Me.BottomToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.TopToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.RightToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.LeftToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.ContentPanel = New System.Windows.Forms.ToolStripContentPanel()
        Me.DP = New WeifenLuo.WinFormsUI.Docking.DockPanel()
        Me.M_Principal = New System.Windows.Forms.MenuStrip()
        Me.M_Mestres = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Config = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.M_Usuaris = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Perfils = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.M_Tipus = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Grups = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Titulars = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Rutes = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Ambits = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_POLISSES = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.M_Factures = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Consums = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.M_Relacions = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Comptadors = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Tipus_Inst = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Inst = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.M_CE_LECTURES = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_CE_CONSUMS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.M_Connexions = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Criteris = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_ConsultesM = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Agrupacions = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_ExeConsultes = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.M_Exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Idiomes = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Catala = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Castella = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Angles = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Ajuda = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_CanviUsuari = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Lectures_CC = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Consums_CC = New System.Windows.Forms.ToolStripMenuItem()
        Me.SS.SuspendLayout()
        Me.M_Principal.SuspendLayout()
        Me.SuspendLayout()
        '
        'SS
        '
        Me.SS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SS_LABEL})
        Me.SS.Location = New System.Drawing.Point(0, 541)
        Me.SS.Name = "SS"
        Me.SS.Size = New System.Drawing.Size(975, 22)
        Me.SS.TabIndex = 7
        Me.SS.Text = "StatusStrip"
        '
        'SS_LABEL
        '
        Me.SS_LABEL.ForeColor = System.Drawing.Color.Red
        Me.SS_LABEL.Name = "SS_LABEL"
        Me.SS_LABEL.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(40, 17)
        Me.ToolStripStatusLabel.Text = "Estado"
        '
        'TT
        '
        Me.TT.IsBalloon = True
        '
        'BottomToolStripPanel
        '
        Me.BottomToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.BottomToolStripPanel.Name = "BottomToolStripPanel"
        Me.BottomToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.BottomToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.BottomToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'TopToolStripPanel
        '
        Me.TopToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopToolStripPanel.Name = "TopToolStripPanel"
        Me.TopToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.TopToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.TopToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'RightToolStripPanel
        '
        Me.RightToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.RightToolStripPanel.Name = "RightToolStripPanel"
        Me.RightToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.RightToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.RightToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'LeftToolStripPanel
        '
        Me.LeftToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftToolStripPanel.Name = "LeftToolStripPanel"
        Me.LeftToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.LeftToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.LeftToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'ContentPanel
        '
        Me.ContentPanel.Size = New System.Drawing.Size(975, 517)
        '
        'DP
        '
        Me.DP.ActiveAutoHideContent = Nothing
        Me.DP.BackColor = System.Drawing.SystemColors.Control
        Me.DP.BackgroundImage = CType(resources.GetObject("DP.BackgroundImage"), System.Drawing.Image)
        Me.DP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.DP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DP.DockBackColor = System.Drawing.Color.Transparent
        Me.DP.Location = New System.Drawing.Point(0, 0)
        Me.DP.Name = "DP"
        Me.DP.Size = New System.Drawing.Size(975, 541)
        DockPanelGradient2.EndColor = System.Drawing.SystemColors.ControlLight
        DockPanelGradient2.StartColor = System.Drawing.SystemColors.ControlLight
        AutoHideStripSkin1.DockStripGradient = DockPanelGradient2
        TabGradient1.EndColor = System.Drawing.SystemColors.Control
        TabGradient1.StartColor = System.Drawing.SystemColors.Control
        TabGradient1.TextColor = System.Drawing.SystemColors.ControlDarkDark
        AutoHideStripSkin1.TabGradient = TabGradient1
        DockPanelSkin1.AutoHideStripSkin = AutoHideStripSkin1
        TabGradient2.EndColor = System.Drawing.SystemColors.ControlLightLight
        TabGradient2.StartColor = System.Drawing.SystemColors.ControlLightLight
        TabGradient2.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripGradient1.ActiveTabGradient = TabGradient2
        DockPanelGradient1.EndColor = System.Drawing.SystemColors.Control
        DockPanelGradient1.StartColor = System.Drawing.SystemColors.Control
        DockPaneStripGradient1.DockStripGradient = DockPanelGradient1
        TabGradient3.EndColor = System.Drawing.SystemColors.ControlLight
        TabGradient3.StartColor = System.Drawing.SystemColors.ControlLight
        TabGradient3.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripGradient1.InactiveTabGradient = TabGradient3
        DockPaneStripSkin1.DocumentGradient = DockPaneStripGradient1
        TabGradient4.EndColor = System.Drawing.SystemColors.ActiveCaption
        TabGradient4.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        TabGradient4.StartColor = System.Drawing.SystemColors.GradientActiveCaption
        TabGradient4.TextColor = System.Drawing.SystemColors.ActiveCaptionText
        DockPaneStripToolWindowGradient1.ActiveCaptionGradient = TabGradient4
        TabGradient5.EndColor = System.Drawing.SystemColors.Control
        TabGradient5.StartColor = System.Drawing.SystemColors.Control
        TabGradient5.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripToolWindowGradient1.ActiveTabGradient = TabGradient5
        DockPanelGradient4.EndColor = System.Drawing.SystemColors.ControlLight
        DockPanelGradient4.StartColor = System.Drawing.SystemColors.ControlLight
        DockPaneStripToolWindowGradient1.DockStripGradient = DockPanelGradient4
        TabGradient6.EndColor = System.Drawing.SystemColors.GradientInactiveCaption
        TabGradient6.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        TabGradient6.StartColor = System.Drawing.SystemColors.GradientInactiveCaption
        TabGradient6.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripToolWindowGradient1.InactiveCaptionGradient = TabGradient6
        TabGradient7.EndColor = System.Drawing.Color.Transparent
        TabGradient7.StartColor = System.Drawing.Color.Transparent
        TabGradient7.TextColor = System.Drawing.SystemColors.ControlDarkDark
        DockPaneStripToolWindowGradient1.InactiveTabGradient = TabGradient7
        DockPaneStripSkin1.ToolWindowGradient = DockPaneStripToolWindowGradient1
        DockPanelSkin1.DockPaneStripSkin = DockPaneStripSkin1
        Me.DP.Theme = New DockTheme.PlainTheme
        Me.DP.DocumentStyle = WeifenLuo.WinFormsUI.Docking.DocumentStyle.DockingMdi
        Me.DP.TabIndex = 9
        Me.DP.Visible = False
        '
        'M_Principal
        '
        Me.M_Principal.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.M_Principal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M_Mestres, Me.M_Idiomes, Me.M_Ajuda, Me.M_CanviUsuari})
        Me.M_Principal.Location = New System.Drawing.Point(0, 0)
        Me.M_Principal.Name = "M_Principal"
        Me.M_Principal.ShowItemToolTips = True
        Me.M_Principal.Size = New System.Drawing.Size(975, 24)
        Me.M_Principal.TabIndex = 12
        '
        'M_Mestres
        '
        Me.M_Mestres.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M_Config, Me.ToolStripSeparator2, Me.M_Usuaris, Me.M_Perfils, Me.ToolStripSeparator1, Me.M_Tipus, Me.M_Grups, Me.M_Titulars, Me.M_Rutes, Me.M_Ambits, Me.M_POLISSES, Me.ToolStripSeparator6, Me.M_Factures, Me.M_Consums, Me.M_Lectures_CC, Me.M_Consums_CC, Me.ToolStripSeparator4, Me.M_Relacions, Me.M_Comptadors, Me.M_Tipus_Inst, Me.M_Inst, Me.ToolStripSeparator5, Me.M_CE_LECTURES, Me.M_CE_CONSUMS, Me.ToolStripSeparator7, Me.M_Connexions, Me.M_Criteris, Me.M_ConsultesM, Me.M_Agrupacions, Me.M_ExeConsultes, Me.ToolStripSeparator3, Me.M_Exit})
        Me.M_Mestres.Image = CType(resources.GetObject("M_Mestres.Image"), System.Drawing.Image)
        Me.M_Mestres.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.M_Mestres.Name = "M_Mestres"
        Me.M_Mestres.Size = New System.Drawing.Size(76, 20)
        Me.M_Mestres.Text = "Mestres"
        '
        'M_Config
        '
        Me.M_Config.Image = CType(resources.GetObject("M_Config.Image"), System.Drawing.Image)
        Me.M_Config.Name = "M_Config"
        Me.M_Config.Size = New System.Drawing.Size(257, 22)
        Me.M_Config.Text = "Config"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(254, 6)
        '
        'M_Usuaris
        '
        Me.M_Usuaris.Image = CType(resources.GetObject("M_Usuaris.Image"), System.Drawing.Image)
        Me.M_Usuaris.Name = "M_Usuaris"
        Me.M_Usuaris.Size = New System.Drawing.Size(257, 22)
        Me.M_Usuaris.Text = "Usuaris"
        '
        'M_Perfils
        '
        Me.M_Perfils.Image = CType(resources.GetObject("M_Perfils.Image"), System.Drawing.Image)
        Me.M_Perfils.Name = "M_Perfils"
        Me.M_Perfils.Size = New System.Drawing.Size(257, 22)
        Me.M_Perfils.Text = "Perfils"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(254, 6)
        '
        'M_Tipus
        '
        Me.M_Tipus.Image = CType(resources.GetObject("M_Tipus.Image"), System.Drawing.Image)
        Me.M_Tipus.Name = "M_Tipus"
        Me.M_Tipus.Size = New System.Drawing.Size(257, 22)
        Me.M_Tipus.Text = "Tipus"
        '
        'M_Grups
        '
        Me.M_Grups.Image = CType(resources.GetObject("M_Grups.Image"), System.Drawing.Image)
        Me.M_Grups.Name = "M_Grups"
        Me.M_Grups.Size = New System.Drawing.Size(257, 22)
        Me.M_Grups.Text = "Grups"
        '
        'M_Titulars
        '
        Me.M_Titulars.Image = CType(resources.GetObject("M_Titulars.Image"), System.Drawing.Image)
        Me.M_Titulars.Name = "M_Titulars"
        Me.M_Titulars.Size = New System.Drawing.Size(257, 22)
        Me.M_Titulars.Text = "Titulars"
        '
        'M_Rutes
        '
        Me.M_Rutes.Image = CType(resources.GetObject("M_Rutes.Image"), System.Drawing.Image)
        Me.M_Rutes.Name = "M_Rutes"
        Me.M_Rutes.Size = New System.Drawing.Size(257, 22)
        Me.M_Rutes.Text = "Rutes"
        '
        'M_Ambits
        '
        Me.M_Ambits.Image = CType(resources.GetObject("M_Ambits.Image"), System.Drawing.Image)
        Me.M_Ambits.Name = "M_Ambits"
        Me.M_Ambits.Size = New System.Drawing.Size(257, 22)
        Me.M_Ambits.Text = "Àmbits"
        '
        'M_POLISSES
        '
        Me.M_POLISSES.Image = CType(resources.GetObject("M_POLISSES.Image"), System.Drawing.Image)
        Me.M_POLISSES.Name = "M_POLISSES"
        Me.M_POLISSES.Size = New System.Drawing.Size(257, 22)
        Me.M_POLISSES.Text = "Pòlisses"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(254, 6)
        '
        'M_Factures
        '
        Me.M_Factures.Image = CType(resources.GetObject("M_Factures.Image"), System.Drawing.Image)
        Me.M_Factures.Name = "M_Factures"
        Me.M_Factures.Size = New System.Drawing.Size(257, 22)
        Me.M_Factures.Text = "Factures"
        '
        'M_Consums
        '
        Me.M_Consums.Image = CType(resources.GetObject("M_Consums.Image"), System.Drawing.Image)
        Me.M_Consums.Name = "M_Consums"
        Me.M_Consums.Size = New System.Drawing.Size(257, 22)
        Me.M_Consums.Text = "Consums"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(254, 6)
        '
        'M_Relacions
        '
        Me.M_Relacions.Image = CType(resources.GetObject("M_Relacions.Image"), System.Drawing.Image)
        Me.M_Relacions.Name = "M_Relacions"
        Me.M_Relacions.Size = New System.Drawing.Size(257, 22)
        Me.M_Relacions.Text = "Relacions"
        '
        'M_Comptadors
        '
        Me.M_Comptadors.Image = CType(resources.GetObject("M_Comptadors.Image"), System.Drawing.Image)
        Me.M_Comptadors.Name = "M_Comptadors"
        Me.M_Comptadors.Size = New System.Drawing.Size(257, 22)
        Me.M_Comptadors.Text = "Comptadors"
        '
        'M_Tipus_Inst
        '
        Me.M_Tipus_Inst.Image = CType(resources.GetObject("M_Tipus_Inst.Image"), System.Drawing.Image)
        Me.M_Tipus_Inst.Name = "M_Tipus_Inst"
        Me.M_Tipus_Inst.Size = New System.Drawing.Size(257, 22)
        Me.M_Tipus_Inst.Text = "Tipus Instal·lació"
        '
        'M_Inst
        '
        Me.M_Inst.Image = CType(resources.GetObject("M_Inst.Image"), System.Drawing.Image)
        Me.M_Inst.Name = "M_Inst"
        Me.M_Inst.Size = New System.Drawing.Size(257, 22)
        Me.M_Inst.Text = "Instal·lacions"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(254, 6)
        '
        'M_CE_LECTURES
        '
        Me.M_CE_LECTURES.Image = CType(resources.GetObject("M_CE_LECTURES.Image"), System.Drawing.Image)
        Me.M_CE_LECTURES.Name = "M_CE_LECTURES"
        Me.M_CE_LECTURES.Size = New System.Drawing.Size(257, 22)
        Me.M_CE_LECTURES.Text = "Lectures Comptadors Elèctrics"
        '
        'M_CE_CONSUMS
        '
        Me.M_CE_CONSUMS.Image = CType(resources.GetObject("M_CE_CONSUMS.Image"), System.Drawing.Image)
        Me.M_CE_CONSUMS.Name = "M_CE_CONSUMS"
        Me.M_CE_CONSUMS.Size = New System.Drawing.Size(257, 22)
        Me.M_CE_CONSUMS.Text = "Consums Comptadors Elèctrics"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(254, 6)
        '
        'M_Connexions
        '
        Me.M_Connexions.Image = CType(resources.GetObject("M_Connexions.Image"), System.Drawing.Image)
        Me.M_Connexions.Name = "M_Connexions"
        Me.M_Connexions.Size = New System.Drawing.Size(257, 22)
        Me.M_Connexions.Text = "Connexions"
        '
        'M_Criteris
        '
        Me.M_Criteris.Image = CType(resources.GetObject("M_Criteris.Image"), System.Drawing.Image)
        Me.M_Criteris.Name = "M_Criteris"
        Me.M_Criteris.Size = New System.Drawing.Size(257, 22)
        Me.M_Criteris.Text = "Criteris"
        '
        'M_ConsultesM
        '
        Me.M_ConsultesM.Image = CType(resources.GetObject("M_ConsultesM.Image"), System.Drawing.Image)
        Me.M_ConsultesM.Name = "M_ConsultesM"
        Me.M_ConsultesM.Size = New System.Drawing.Size(257, 22)
        Me.M_ConsultesM.Text = "Consultes"
        '
        'M_Agrupacions
        '
        Me.M_Agrupacions.Image = CType(resources.GetObject("M_Agrupacions.Image"), System.Drawing.Image)
        Me.M_Agrupacions.Name = "M_Agrupacions"
        Me.M_Agrupacions.Size = New System.Drawing.Size(257, 22)
        Me.M_Agrupacions.Text = "Agrupacions"
        '
        'M_ExeConsultes
        '
        Me.M_ExeConsultes.Image = CType(resources.GetObject("M_ExeConsultes.Image"), System.Drawing.Image)
        Me.M_ExeConsultes.Name = "M_ExeConsultes"
        Me.M_ExeConsultes.Size = New System.Drawing.Size(257, 22)
        Me.M_ExeConsultes.Text = "Executar Consultes"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(254, 6)
        '
        'M_Exit
        '
        Me.M_Exit.Image = CType(resources.GetObject("M_Exit.Image"), System.Drawing.Image)
        Me.M_Exit.Name = "M_Exit"
        Me.M_Exit.Size = New System.Drawing.Size(257, 22)
        Me.M_Exit.Text = "Sortir"
        '
        'M_Idiomes
        '
        Me.M_Idiomes.CheckOnClick = True
        Me.M_Idiomes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M_Catala, Me.M_Castella, Me.M_Angles})
        Me.M_Idiomes.Image = CType(resources.GetObject("M_Idiomes.Image"), System.Drawing.Image)
        Me.M_Idiomes.Name = "M_Idiomes"
        Me.M_Idiomes.Size = New System.Drawing.Size(77, 20)
        Me.M_Idiomes.Text = "Idiomes"
        '
        'M_Catala
        '
        Me.M_Catala.CheckOnClick = True
        Me.M_Catala.Image = CType(resources.GetObject("M_Catala.Image"), System.Drawing.Image)
        Me.M_Catala.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.M_Catala.Name = "M_Catala"
        Me.M_Catala.ShowShortcutKeys = False
        Me.M_Catala.Size = New System.Drawing.Size(115, 22)
        Me.M_Catala.Text = "Català"
        '
        'M_Castella
        '
        Me.M_Castella.CheckOnClick = True
        Me.M_Castella.Image = CType(resources.GetObject("M_Castella.Image"), System.Drawing.Image)
        Me.M_Castella.Name = "M_Castella"
        Me.M_Castella.Size = New System.Drawing.Size(115, 22)
        Me.M_Castella.Text = "Castellà"
        '
        'M_Angles
        '
        Me.M_Angles.Image = CType(resources.GetObject("M_Angles.Image"), System.Drawing.Image)
        Me.M_Angles.Name = "M_Angles"
        Me.M_Angles.Size = New System.Drawing.Size(115, 22)
        Me.M_Angles.Text = "Anglès"
        '
        'M_Ajuda
        '
        Me.M_Ajuda.Image = CType(resources.GetObject("M_Ajuda.Image"), System.Drawing.Image)
        Me.M_Ajuda.Name = "M_Ajuda"
        Me.M_Ajuda.Size = New System.Drawing.Size(66, 20)
        Me.M_Ajuda.Text = "Ajuda"
        '
        'M_CanviUsuari
        '
        Me.M_CanviUsuari.Image = CType(resources.GetObject("M_CanviUsuari.Image"), System.Drawing.Image)
        Me.M_CanviUsuari.Name = "M_CanviUsuari"
        Me.M_CanviUsuari.Size = New System.Drawing.Size(110, 20)
        Me.M_CanviUsuari.Text = "Canvi d'usuari"
        '
        'M_Lectures_CC
        '
        Me.M_Lectures_CC.Image = CType(resources.GetObject("M_Lectures_CC.Image"), System.Drawing.Image)
        Me.M_Lectures_CC.Name = "M_Lectures_CC"
        Me.M_Lectures_CC.Size = New System.Drawing.Size(257, 22)
        Me.M_Lectures_CC.Text = "Lectures Comptadors Companyia"
        '
        'M_Consums_CC
        '
        Me.M_Consums_CC.Image = CType(resources.GetObject("M_Consums_CC.Image"), System.Drawing.Image)
        Me.M_Consums_CC.Name = "M_Consums_CC"
        Me.M_Consums_CC.Size = New System.Drawing.Size(257, 22)
        Me.M_Consums_CC.Text = "Consums Comptadors Companyia"
        '
        'F_Principal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(975, 563)
        Me.Controls.Add(Me.DP)
        Me.Controls.Add(Me.M_Principal)
        Me.Controls.Add(Me.SS)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.M_Principal
        Me.Name = "F_Principal"
        Me.Text = "GalriVio by ZaltaRex"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.SS.ResumeLayout(False)
        Me.SS.PerformLayout()
        Me.M_Principal.ResumeLayout(False)
        Me.M_Principal.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TT As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SS As System.Windows.Forms.StatusStrip
    Public WithEvents DP As WeifenLuo.WinFormsUI.Docking.DockPanel
    Friend WithEvents M_Principal As System.Windows.Forms.MenuStrip
    Friend WithEvents M_Mestres As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents M_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Idiomes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Catala As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Castella As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Angles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Ajuda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_CanviUsuari As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BottomToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents TopToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents RightToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents LeftToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents ContentPanel As System.Windows.Forms.ToolStripContentPanel
    Public WithEvents SS_LABEL As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents M_Connexions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_ConsultesM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_ExeConsultes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Usuaris As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Perfils As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents M_Config As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents M_Agrupacions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Ambits As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents M_POLISSES As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Factures As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents M_Consums As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Tipus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Grups As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Titulars As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents M_Relacions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Tipus_Inst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Comptadors As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Inst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Criteris As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents M_CE_LECTURES As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_CE_CONSUMS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Rutes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Lectures_CC As ToolStripMenuItem
    Friend WithEvents M_Consums_CC As ToolStripMenuItem
End Class
