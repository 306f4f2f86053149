<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GE_DlgCfg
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
        Me.lblSvr = New System.Windows.Forms.Label()
        Me.txtSvr = New System.Windows.Forms.TextBox()
        Me.lblBD = New System.Windows.Forms.Label()
        Me.txtBD = New System.Windows.Forms.TextBox()
        Me.chkWinAut = New System.Windows.Forms.CheckBox()
        Me.lblUsr = New System.Windows.Forms.Label()
        Me.txtUsr = New System.Windows.Forms.TextBox()
        Me.lblPsw = New System.Windows.Forms.Label()
        Me.txtPsw = New System.Windows.Forms.TextBox()
        Me.cmdAcp = New System.Windows.Forms.Button()
        Me.cmdCnc = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblSvr
        '
        Me.lblSvr.AutoSize = True
        Me.lblSvr.Location = New System.Drawing.Point(12, 15)
        Me.lblSvr.Name = "lblSvr"
        Me.lblSvr.Size = New System.Drawing.Size(53, 13)
        Me.lblSvr.TabIndex = 0
        Me.lblSvr.Text = "Servidor:"
        '
        'txtSvr
        '
        Me.txtSvr.Location = New System.Drawing.Point(100, 12)
        Me.txtSvr.Name = "txtSvr"
        Me.txtSvr.Size = New System.Drawing.Size(188, 20)
        Me.txtSvr.TabIndex = 1
        '
        'lblBD
        '
        Me.lblBD.AutoSize = True
        Me.lblBD.Location = New System.Drawing.Point(12, 41)
        Me.lblBD.Name = "lblBD"
        Me.lblBD.Size = New System.Drawing.Size(78, 13)
        Me.lblBD.TabIndex = 2
        Me.lblBD.Text = "Base de datos:"
        '
        'txtBD
        '
        Me.txtBD.Location = New System.Drawing.Point(100, 38)
        Me.txtBD.Name = "txtBD"
        Me.txtBD.Size = New System.Drawing.Size(188, 20)
        Me.txtBD.TabIndex = 3
        '
        'chkWinAut
        '
        Me.chkWinAut.AutoSize = True
        Me.chkWinAut.Location = New System.Drawing.Point(100, 64)
        Me.chkWinAut.Name = "chkWinAut"
        Me.chkWinAut.Size = New System.Drawing.Size(151, 17)
        Me.chkWinAut.TabIndex = 4
        Me.chkWinAut.Text = "Autenticación de Windows"
        Me.chkWinAut.UseVisualStyleBackColor = True
        '
        'lblUsr
        '
        Me.lblUsr.AutoSize = True
        Me.lblUsr.Location = New System.Drawing.Point(12, 93)
        Me.lblUsr.Name = "lblUsr"
        Me.lblUsr.Size = New System.Drawing.Size(46, 13)
        Me.lblUsr.TabIndex = 5
        Me.lblUsr.Text = "Usuario:"
        '
        'txtUsr
        '
        Me.txtUsr.Location = New System.Drawing.Point(100, 90)
        Me.txtUsr.Name = "txtUsr"
        Me.txtUsr.Size = New System.Drawing.Size(188, 20)
        Me.txtUsr.TabIndex = 6
        '
        'lblPsw
        '
        Me.lblPsw.AutoSize = True
        Me.lblPsw.Location = New System.Drawing.Point(12, 119)
        Me.lblPsw.Name = "lblPsw"
        Me.lblPsw.Size = New System.Drawing.Size(64, 13)
        Me.lblPsw.TabIndex = 7
        Me.lblPsw.Text = "Contraseña:"
        '
        'txtPsw
        '
        Me.txtPsw.Location = New System.Drawing.Point(100, 116)
        Me.txtPsw.Name = "txtPsw"
        Me.txtPsw.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPsw.Size = New System.Drawing.Size(188, 20)
        Me.txtPsw.TabIndex = 8
        '
        'cmdAcp
        '
        Me.cmdAcp.Location = New System.Drawing.Point(132, 152)
        Me.cmdAcp.Name = "cmdAcp"
        Me.cmdAcp.Size = New System.Drawing.Size(75, 23)
        Me.cmdAcp.TabIndex = 9
        Me.cmdAcp.Text = "Aceptar"
        Me.cmdAcp.UseVisualStyleBackColor = True
        '
        'cmdCnc
        '
        Me.cmdCnc.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCnc.Location = New System.Drawing.Point(213, 152)
        Me.cmdCnc.Name = "cmdCnc"
        Me.cmdCnc.Size = New System.Drawing.Size(75, 23)
        Me.cmdCnc.TabIndex = 10
        Me.cmdCnc.Text = "Cancelar"
        Me.cmdCnc.UseVisualStyleBackColor = True
        '
        'GE_DlgCfg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AcceptButton = Me.cmdAcp
        Me.CancelButton = Me.cmdCnc
        Me.ClientSize = New System.Drawing.Size(300, 187)
        Me.Controls.Add(Me.cmdCnc)
        Me.Controls.Add(Me.cmdAcp)
        Me.Controls.Add(Me.txtPsw)
        Me.Controls.Add(Me.lblPsw)
        Me.Controls.Add(Me.txtUsr)
        Me.Controls.Add(Me.lblUsr)
        Me.Controls.Add(Me.chkWinAut)
        Me.Controls.Add(Me.txtBD)
        Me.Controls.Add(Me.lblBD)
        Me.Controls.Add(Me.txtSvr)
        Me.Controls.Add(Me.lblSvr)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GE_DlgCfg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configuración"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSvr As System.Windows.Forms.Label
    Friend WithEvents txtSvr As System.Windows.Forms.TextBox
    Friend WithEvents lblBD As System.Windows.Forms.Label
    Friend WithEvents txtBD As System.Windows.Forms.TextBox
    Friend WithEvents chkWinAut As System.Windows.Forms.CheckBox
    Friend WithEvents lblUsr As System.Windows.Forms.Label
    Friend WithEvents txtUsr As System.Windows.Forms.TextBox
    Friend WithEvents lblPsw As System.Windows.Forms.Label
    Friend WithEvents txtPsw As System.Windows.Forms.TextBox
    Friend WithEvents cmdAcp As System.Windows.Forms.Button
    Friend WithEvents cmdCnc As System.Windows.Forms.Button

End Class
