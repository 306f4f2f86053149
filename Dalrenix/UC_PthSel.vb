''' <summary>
''' Holds a folder path in a text box behind SelPth. One button opens a folder dialog at the current
''' path, and only when the user confirms does it store the choice and raise FldrChg. The other
''' button does nothing on an empty path and otherwise hands the path to the shell to open.
''' </summary>
Public Class UC_PthSel
   Public Event FldrChg()

   ''' <summary>
   ''' Setting the folder from code raises nothing; only a choice in the dialog raises FldrChg.
   ''' </summary>
   Public Property SelPth() As String
      Get
         Return txtPth.Text
      End Get
      Set(ByVal value As String)
         txtPth.Text = value
      End Set
   End Property

   Private Sub cmdCmbFldr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCmbFldr.Click
      Dim DlgCarp As New FolderBrowserDialog

      DlgCarp.SelectedPath = SelPth
      DlgCarp.ShowNewFolderButton = True
      If DlgCarp.ShowDialog() = DialogResult.OK Then
         SelPth = DlgCarp.SelectedPath
         RaiseEvent FldrChg()
      End If
   End Sub
   Private Sub cmdAbrFldr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbrFldr.Click
      Dim PrcCarp As New Process

      If SelPth = String.Empty Then
         Exit Sub
      End If
      With PrcCarp.StartInfo
         .FileName = SelPth
         .UseShellExecute = True
      End With
      PrcCarp.Start()
   End Sub
End Class
