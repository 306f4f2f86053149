''' <summary>
''' Edits the connection settings. Loading copies server, database, Windows-authentication flag,
''' user and password from My.Settings into the controls. Accepting writes them back and closes with
''' OK.
''' </summary>
Public Class GE_DlgCfg
   Private Sub GE_DlgCfg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
      With My.Settings
         txtSvr.Text = .Svr
         txtBD.Text = .BD
         chkWinAut.Checked = .EsWinAut
         txtUsr.Text = .Usr
         txtPsw.Text = .Psw
      End With
   End Sub

   Private Sub cmdAcp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAcp.Click
      With My.Settings
         .Svr = txtSvr.Text
         .BD = txtBD.Text
         .EsWinAut = chkWinAut.Checked
         .Usr = txtUsr.Text
         .Psw = txtPsw.Text
      End With
      Me.DialogResult = System.Windows.Forms.DialogResult.OK
      Me.Close()
   End Sub
End Class
