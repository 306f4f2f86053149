<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_PthSel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.txtPth = New System.Windows.Forms.TextBox()
        Me.cmdCmbFldr = New System.Windows.Forms.Button()
        Me.cmdAbrFldr = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtPth
        '
        Me.txtPth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPth.Location = New System.Drawing.Point(0, 1)
        Me.txtPth.Name = "txtPth"
        Me.txtPth.ReadOnly = True
        Me.txtPth.Size = New System.Drawing.Size(343, 20)
        Me.txtPth.TabIndex = 0
        '
        'cmdCmbFldr
        '
        Me.cmdCmbFldr.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCmbFldr.Location = New System.Drawing.Point(346, 0)
        Me.cmdCmbFldr.Name = "cmdCmbFldr"
        Me.cmdCmbFldr.Size = New System.Drawing.Size(28, 23)
        Me.cmdCmbFldr.TabIndex = 1
        Me.cmdCmbFldr.Text = "..."
        Me.cmdCmbFldr.UseVisualStyleBackColor = True
        '
        'cmdAbrFldr
        '
        Me.cmdAbrFldr.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAbrFldr.Location = New System.Drawing.Point(377, 0)
        Me.cmdAbrFldr.Name = "cmdAbrFldr"
        Me.cmdAbrFldr.Size = New System.Drawing.Size(34, 23)
        Me.cmdAbrFldr.TabIndex = 2
        Me.cmdAbrFldr.Text = "Abrir"
        Me.cmdAbrFldr.UseVisualStyleBackColor = True
        '
        'UC_PthSel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cmdAbrFldr)
        Me.Controls.Add(Me.cmdCmbFldr)
        Me.Controls.Add(Me.txtPth)
        Me.Name = "UC_PthSel"
        Me.Size = New System.Drawing.Size(411, 23)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtPth As System.Windows.Forms.TextBox
    Friend WithEvents cmdCmbFldr As System.Windows.Forms.Button
    Friend WithEvents cmdAbrFldr As System.Windows.Forms.Button

End Class
