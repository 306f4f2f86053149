''' <summary>
''' Fills the about dialog's caption and labels from the application's assembly info when the form
''' loads.
''' </summary>
Public Class DlgAbt
   Private Sub DlgAbt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
      With My.Application.Info
         Me.Text = String.Format("Acerca de {0}", .Title)
         lblNomPrd.Text = .Title
         ' Version.ToString prints every part of the assembly version.
         lblVer.Text = String.Format("Versión {0}", .Version.ToString)
         lblCpr.Text = .Copyright
      End With
   End Sub
End Class
