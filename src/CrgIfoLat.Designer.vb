<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CrgIfoLat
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CrgIfoLat))
        Me.cmdCrg = New System.Windows.Forms.Button()
        Me.stPro = New System.Windows.Forms.StatusStrip()
        Me.lblSt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsSvrBD = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pgbPro = New System.Windows.Forms.ToolStripProgressBar()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.psFldrBas = New Dalrenix.UC_PthSel()
        Me.lblFldr = New System.Windows.Forms.Label()
        Me.FileSystemWatcher1 = New System.IO.FileSystemWatcher()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblHor = New System.Windows.Forms.Label()
        Me.upHor = New System.Windows.Forms.NumericUpDown()
        Me.TmrExe = New Dalrenix.UC_TmrExe()
        Me.cmdDet = New System.Windows.Forms.Button()
        Me.cmdIni = New System.Windows.Forms.Button()
        Me.lblMin = New System.Windows.Forms.Label()
        Me.upMin = New System.Windows.Forms.NumericUpDown()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ArchivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCfg = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbt = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSal = New System.Windows.Forms.ToolStripMenuItem()
        Me.lstLog = New System.Windows.Forms.ListBox()
        Me.ntfPro = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.hpPro = New System.Windows.Forms.HelpProvider()
        Me.cmdCnc = New System.Windows.Forms.Button()
        Me.cmdElimLog = New System.Windows.Forms.Button()
        Me.cmdCopLog = New System.Windows.Forms.Button()
        Me.chkGnrScrpt = New System.Windows.Forms.CheckBox()
        Me.stPro.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.upHor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.upMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCrg
        '
        Me.cmdCrg.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCrg.Location = New System.Drawing.Point(306, 97)
        Me.cmdCrg.Name = "cmdCrg"
        Me.cmdCrg.Size = New System.Drawing.Size(90, 64)
        Me.cmdCrg.TabIndex = 0
        Me.cmdCrg.Text = "Car&gar"
        Me.cmdCrg.UseVisualStyleBackColor = True
        '
        'stPro
        '
        Me.stPro.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblSt, Me.tsSvrBD, Me.pgbPro})
        Me.stPro.Location = New System.Drawing.Point(0, 357)
        Me.stPro.Name = "stPro"
        Me.stPro.Size = New System.Drawing.Size(490, 22)
        Me.stPro.TabIndex = 1
        Me.stPro.Text = "StatusStrip1"
        '
        'lblSt
        '
        Me.lblSt.Name = "lblSt"
        Me.lblSt.Size = New System.Drawing.Size(373, 17)
        Me.lblSt.Spring = True
        Me.lblSt.Text = "Listo"
        Me.lblSt.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'tsSvrBD
        '
        Me.tsSvrBD.Name = "tsSvrBD"
        Me.tsSvrBD.Size = New System.Drawing.Size(0, 17)
        '
        'pgbPro
        '
        Me.pgbPro.Name = "pgbPro"
        Me.pgbPro.Size = New System.Drawing.Size(100, 16)
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.psFldrBas)
        Me.GroupBox2.Controls.Add(Me.lblFldr)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 32)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(481, 50)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Carpeta base"
        '
        'psFldrBas
        '
        Me.psFldrBas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.psFldrBas.Location = New System.Drawing.Point(62, 14)
        Me.psFldrBas.Name = "psFldrBas"
        Me.psFldrBas.SelPth = Nothing
        Me.psFldrBas.Size = New System.Drawing.Size(411, 23)
        Me.psFldrBas.TabIndex = 4
        '
        'lblFldr
        '
        Me.lblFldr.AutoSize = True
        Me.lblFldr.Location = New System.Drawing.Point(6, 21)
        Me.lblFldr.Name = "lblFldr"
        Me.lblFldr.Size = New System.Drawing.Size(50, 13)
        Me.lblFldr.TabIndex = 0
        Me.lblFldr.Text = "Carpeta:"
        '
        'FileSystemWatcher1
        '
        Me.FileSystemWatcher1.EnableRaisingEvents = True
        Me.FileSystemWatcher1.SynchronizingObject = Me
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblHor)
        Me.GroupBox1.Controls.Add(Me.upHor)
        Me.GroupBox1.Controls.Add(Me.TmrExe)
        Me.GroupBox1.Controls.Add(Me.cmdDet)
        Me.GroupBox1.Controls.Add(Me.cmdIni)
        Me.GroupBox1.Controls.Add(Me.lblMin)
        Me.GroupBox1.Controls.Add(Me.upMin)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 88)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(187, 83)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Hora de la carga"
        '
        'lblHor
        '
        Me.lblHor.AutoSize = True
        Me.lblHor.Location = New System.Drawing.Point(9, 23)
        Me.lblHor.Name = "lblHor"
        Me.lblHor.Size = New System.Drawing.Size(23, 13)
        Me.lblHor.TabIndex = 7
        Me.lblHor.Text = "Hrs"
        '
        'upHor
        '
        Me.upHor.Location = New System.Drawing.Point(34, 20)
        Me.upHor.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.upHor.Name = "upHor"
        Me.upHor.Size = New System.Drawing.Size(43, 21)
        Me.upHor.TabIndex = 8
        Me.upHor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TmrExe
        '
        Me.TmrExe.EsEnMin = False
        Me.TmrExe.Location = New System.Drawing.Point(10, 50)
        Me.TmrExe.Name = "TmrExe"
        Me.TmrExe.Size = New System.Drawing.Size(75, 23)
        Me.TmrExe.TabIndex = 11
        '
        'cmdDet
        '
        Me.cmdDet.Image = Global.CrgIfoLat.My.Resources.Resources.imgStop
        Me.cmdDet.Location = New System.Drawing.Point(130, 49)
        Me.cmdDet.Name = "cmdDet"
        Me.cmdDet.Size = New System.Drawing.Size(35, 25)
        Me.cmdDet.TabIndex = 13
        Me.cmdDet.UseVisualStyleBackColor = True
        '
        'cmdIni
        '
        Me.cmdIni.Image = Global.CrgIfoLat.My.Resources.Resources.imgPlay
        Me.cmdIni.Location = New System.Drawing.Point(92, 49)
        Me.cmdIni.Name = "cmdIni"
        Me.cmdIni.Size = New System.Drawing.Size(34, 25)
        Me.cmdIni.TabIndex = 12
        Me.cmdIni.UseVisualStyleBackColor = True
        '
        'lblMin
        '
        Me.lblMin.AutoSize = True
        Me.lblMin.Location = New System.Drawing.Point(90, 23)
        Me.lblMin.Name = "lblMin"
        Me.lblMin.Size = New System.Drawing.Size(23, 13)
        Me.lblMin.TabIndex = 9
        Me.lblMin.Text = "Min"
        '
        'upMin
        '
        Me.upMin.Location = New System.Drawing.Point(117, 19)
        Me.upMin.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.upMin.Name = "upMin"
        Me.upMin.Size = New System.Drawing.Size(43, 21)
        Me.upMin.TabIndex = 10
        Me.upMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArchivoToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(490, 24)
        Me.MenuStrip1.TabIndex = 4
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ArchivoToolStripMenuItem
        '
        Me.ArchivoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCfg, Me.mnuAbt, Me.ToolStripSeparator1, Me.mnuSal})
        Me.ArchivoToolStripMenuItem.Name = "ArchivoToolStripMenuItem"
        Me.ArchivoToolStripMenuItem.Size = New System.Drawing.Size(55, 20)
        Me.ArchivoToolStripMenuItem.Text = "&Archivo"
        '
        'mnuCfg
        '
        Me.mnuCfg.Name = "mnuCfg"
        Me.mnuCfg.Size = New System.Drawing.Size(152, 22)
        Me.mnuCfg.Text = "&Configuración"
        '
        'mnuAbt
        '
        Me.mnuAbt.Name = "mnuAbt"
        Me.mnuAbt.Size = New System.Drawing.Size(152, 22)
        Me.mnuAbt.Text = "Acerca de..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(149, 6)
        '
        'mnuSal
        '
        Me.mnuSal.Name = "mnuSal"
        Me.mnuSal.Size = New System.Drawing.Size(152, 22)
        Me.mnuSal.Text = "&Salir"
        '
        'lstLog
        '
        Me.lstLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstLog.FormattingEnabled = True
        Me.lstLog.Location = New System.Drawing.Point(5, 177)
        Me.lstLog.Name = "lstLog"
        Me.lstLog.Size = New System.Drawing.Size(481, 134)
        Me.lstLog.TabIndex = 13
        '
        'ntfPro
        '
        Me.ntfPro.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ntfPro.Icon = CType(resources.GetObject("ntfPro.Icon"), System.Drawing.Icon)
        Me.ntfPro.Text = "Generar información Lattice"
        Me.ntfPro.Visible = True
        '
        'hpPro
        '
        Me.hpPro.HelpNamespace = "CrgIfoLat.chm"
        '
        'cmdCnc
        '
        Me.cmdCnc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCnc.Location = New System.Drawing.Point(402, 97)
        Me.cmdCnc.Name = "cmdCnc"
        Me.cmdCnc.Size = New System.Drawing.Size(84, 64)
        Me.cmdCnc.TabIndex = 16
        Me.cmdCnc.Text = "&Cancelar"
        Me.cmdCnc.UseVisualStyleBackColor = True
        '
        'cmdElimLog
        '
        Me.cmdElimLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdElimLog.Image = Global.CrgIfoLat.My.Resources.Resources.imgElim
        Me.cmdElimLog.Location = New System.Drawing.Point(460, 327)
        Me.cmdElimLog.Name = "cmdElimLog"
        Me.cmdElimLog.Size = New System.Drawing.Size(26, 23)
        Me.cmdElimLog.TabIndex = 15
        Me.cmdElimLog.UseVisualStyleBackColor = True
        '
        'cmdCopLog
        '
        Me.cmdCopLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCopLog.Image = Global.CrgIfoLat.My.Resources.Resources.imgCopy
        Me.cmdCopLog.Location = New System.Drawing.Point(428, 327)
        Me.cmdCopLog.Name = "cmdCopLog"
        Me.cmdCopLog.Size = New System.Drawing.Size(26, 23)
        Me.cmdCopLog.TabIndex = 14
        Me.cmdCopLog.UseVisualStyleBackColor = True
        '
        'chkGnrScrpt
        '
        Me.chkGnrScrpt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkGnrScrpt.AutoSize = True
        Me.chkGnrScrpt.Location = New System.Drawing.Point(5, 327)
        Me.chkGnrScrpt.Name = "chkGnrScrpt"
        Me.chkGnrScrpt.Size = New System.Drawing.Size(100, 17)
        Me.chkGnrScrpt.TabIndex = 17
        Me.chkGnrScrpt.Text = "Generar Scripts"
        Me.chkGnrScrpt.UseVisualStyleBackColor = True
        '
        'CrgIfoLat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(490, 379)
        Me.Controls.Add(Me.chkGnrScrpt)
        Me.Controls.Add(Me.cmdCnc)
        Me.Controls.Add(Me.cmdElimLog)
        Me.Controls.Add(Me.cmdCopLog)
        Me.Controls.Add(Me.lstLog)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.stPro)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.cmdCrg)
        Me.hpPro.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "CrgIfoLat"
        Me.hpPro.SetShowHelp(Me, True)
        Me.Text = "Cargar Información Lattice"
        Me.stPro.ResumeLayout(False)
        Me.stPro.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.upHor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.upMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCrg As System.Windows.Forms.Button
    Friend WithEvents stPro As System.Windows.Forms.StatusStrip
    Friend WithEvents lblSt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pgbPro As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFldr As System.Windows.Forms.Label
    Friend WithEvents FileSystemWatcher1 As System.IO.FileSystemWatcher
    Friend WithEvents psFldrBas As Dalrenix.UC_PthSel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblHor As System.Windows.Forms.Label
    Friend WithEvents upHor As System.Windows.Forms.NumericUpDown
    Friend WithEvents TmrExe As Dalrenix.UC_TmrExe
    Friend WithEvents cmdDet As System.Windows.Forms.Button
    Friend WithEvents cmdIni As System.Windows.Forms.Button
    Friend WithEvents lblMin As System.Windows.Forms.Label
    Friend WithEvents upMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ArchivoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCfg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsSvrBD As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmdElimLog As System.Windows.Forms.Button
    Friend WithEvents cmdCopLog As System.Windows.Forms.Button
    Friend WithEvents lstLog As System.Windows.Forms.ListBox
    Friend WithEvents ntfPro As System.Windows.Forms.NotifyIcon
    Friend WithEvents hpPro As System.Windows.Forms.HelpProvider
    Friend WithEvents mnuAbt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdCnc As System.Windows.Forms.Button
    Friend WithEvents chkGnrScrpt As System.Windows.Forms.CheckBox

End Class
