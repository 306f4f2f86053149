<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_TmrExe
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
        Me.components = New System.ComponentModel.Container()
        Me.lblQda = New System.Windows.Forms.Label()
        Me.tmrSeg = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lblQda
        '
        Me.lblQda.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblQda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblQda.Location = New System.Drawing.Point(0, 0)
        Me.lblQda.Name = "lblQda"
        Me.lblQda.Size = New System.Drawing.Size(75, 23)
        Me.lblQda.TabIndex = 0
        Me.lblQda.Text = "00:00:00"
        Me.lblQda.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tmrSeg
        '
        Me.tmrSeg.Interval = 1000
        '
        'UC_TmrExe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblQda)
        Me.Name = "UC_TmrExe"
        Me.Size = New System.Drawing.Size(75, 23)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblQda As System.Windows.Forms.Label
    Friend WithEvents tmrSeg As System.Windows.Forms.Timer

End Class
