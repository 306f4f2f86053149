<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgAbt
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
        Me.lblNomPrd = New System.Windows.Forms.Label()
        Me.lblVer = New System.Windows.Forms.Label()
        Me.lblCpr = New System.Windows.Forms.Label()
        Me.cmdAcp = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblNomPrd
        '
        Me.lblNomPrd.AutoSize = True
        Me.lblNomPrd.Location = New System.Drawing.Point(12, 15)
        Me.lblNomPrd.Name = "lblNomPrd"
        Me.lblNomPrd.Size = New System.Drawing.Size(0, 13)
        Me.lblNomPrd.TabIndex = 0
        '
        'lblVer
        '
        Me.lblVer.AutoSize = True
        Me.lblVer.Location = New System.Drawing.Point(12, 38)
        Me.lblVer.Name = "lblVer"
        Me.lblVer.Size = New System.Drawing.Size(0, 13)
        Me.lblVer.TabIndex = 1
        '
        'lblCpr
        '
        Me.lblCpr.AutoSize = True
        Me.lblCpr.Location = New System.Drawing.Point(12, 61)
        Me.lblCpr.Name = "lblCpr"
        Me.lblCpr.Size = New System.Drawing.Size(0, 13)
        Me.lblCpr.TabIndex = 2
        '
        'cmdAcp
        '
        Me.cmdAcp.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAcp.Location = New System.Drawing.Point(197, 92)
        Me.cmdAcp.Name = "cmdAcp"
        Me.cmdAcp.Size = New System.Drawing.Size(75, 23)
        Me.cmdAcp.TabIndex = 3
        Me.cmdAcp.Text = "Aceptar"
        Me.cmdAcp.UseVisualStyleBackColor = True
        '
        'DlgAbt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AcceptButton = Me.cmdAcp
        Me.CancelButton = Me.cmdAcp
        Me.ClientSize = New System.Drawing.Size(284, 127)
        Me.Controls.Add(Me.cmdAcp)
        Me.Controls.Add(Me.lblCpr)
        Me.Controls.Add(Me.lblVer)
        Me.Controls.Add(Me.lblNomPrd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgAbt"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Acerca de"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNomPrd As System.Windows.Forms.Label
    Friend WithEvents lblVer As System.Windows.Forms.Label
    Friend WithEvents lblCpr As System.Windows.Forms.Label
    Friend WithEvents cmdAcp As System.Windows.Forms.Button

End Class
