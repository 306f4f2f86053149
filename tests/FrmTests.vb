Imports System.IO.Compression
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The jobs of the main window, through the form as the program makes it. Each test sets the
''' settings that Prf_Crg reads before the form is made.
''' </summary>
Public Class FrmTests
   Private ReadOnly Prf As Global.CrgIfoLat.My.MySettings = Global.CrgIfoLat.My.MySettings.Default
   Private ReadOnly FldrBas As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

   Public Sub New()
      Directory.CreateDirectory(Path.Combine(FldrBas, "RcpIn"))
      With Prf
         .Svr = "localhost"
         .BD = "Ventas"
         .EsWinAut = False
         .Usr = "sa"
         .Psw = "clave"
         .FldrBas = FldrBas
         .Hor = "7"
         .Min = "45"
      End With
   End Sub

   Private Function Frm_Ini() As Global.CrgIfoLat.CrgIfoLat
      Dim Frm As New Global.CrgIfoLat.CrgIfoLat
      Frm.Show()
      Application.DoEvents()
      Return Frm
   End Function

   Private Sub Esp(ByVal Cnd As Func(Of Boolean), ByVal Seg As Integer)
      Dim Lmt As DateTime = Now.AddSeconds(Seg)
      Do While Not Cnd() AndAlso Now < Lmt
         Application.DoEvents()
         Thread.Sleep(50)
      Loop
   End Sub

   Private Function Log_Obt(ByVal Frm As Global.CrgIfoLat.CrgIfoLat) As String
      Return String.Join(vbLf, Frm.lstLog.Items.Cast(Of String)())
   End Function

   <Fact>
   Public Sub Start_ShowsSettings()
      Using Frm As Global.CrgIfoLat.CrgIfoLat = Frm_Ini()
         Assert.Equal("localhost\Ventas", Frm.tsSvrBD.Text)
         Assert.Equal(7D, Frm.upHor.Value)
         Assert.Equal(45D, Frm.upMin.Value)
         Assert.Equal(FldrBas, Frm.psFldrBas.SelPth)
      End Using
   End Sub

   ''' <summary>
   ''' Minimized can't be read back without a window manager, so the test reads what a close leaves
   ''' open. The tray's double click is raised as the tray would raise it.
   ''' </summary>
   <Fact>
   Public Sub CloseBox_GoesToTray_DoubleClickBringsBack()
      Using Frm As Global.CrgIfoLat.CrgIfoLat = Frm_Ini()
         Frm.Close()
         Application.DoEvents()
         Assert.False(Frm.IsDisposed)
         Assert.True(Frm.Visible)
         Assert.False(Frm.ShowInTaskbar)
         Frm.ntfPro.GetType().GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Frm.ntfPro, New Object() {New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)})
         Assert.True(Frm.ShowInTaskbar)
      End Using
   End Sub

   <Fact>
   Public Sub Exit_ClosesAndKeepsHourAndMinute()
      Dim Frm As Global.CrgIfoLat.CrgIfoLat = Frm_Ini()
      Frm.upHor.Value = 22
      Frm.upMin.Value = 5
      Frm.mnuSal.PerformClick()
      Application.DoEvents()
      Assert.True(Frm.IsDisposed)
      Assert.Equal("22", Prf.Hor)
      Assert.Equal("5", Prf.Min)
   End Sub

   <Fact>
   Public Sub Log_CopiesAndClears()
      Using Frm As Global.CrgIfoLat.CrgIfoLat = Frm_Ini()
         Frm.cmdCrg.PerformClick()
         Assert.Equal("No hay archivos para cargar" & vbLf & "Fin", Log_Obt(Frm))
         Frm.cmdCopLog.PerformClick()
         Assert.Equal(String.Format("No hay archivos para cargar{0}Fin{0}", Environment.NewLine), Clipboard.GetText())
         Frm.cmdElimLog.PerformClick()
         Assert.Equal(0, Frm.lstLog.Items.Count)
      End Using
   End Sub

   <Fact>
   Public Sub Cfg_AcceptSavesAndReloads_CancelKeeps()
      Using Frm As Global.CrgIfoLat.CrgIfoLat = Frm_Ini()
         Dim Rsp As Boolean = True, BDIni As String = ""
         Dim Tmr As New System.Windows.Forms.Timer With {.Interval = 100}
         AddHandler Tmr.Tick,
            Sub()
               For Each Dlg As Global.CrgIfoLat.GE_DlgCfg In Application.OpenForms.OfType(Of Global.CrgIfoLat.GE_DlgCfg)().ToList()
                  Tmr.Stop()
                  BDIni = Dlg.txtBD.Text
                  Dlg.txtSvr.Text = "svr2"
                  Dlg.txtBD.Text = "Compras"
                  Dlg.chkWinAut.Checked = True
                  If Rsp Then Dlg.cmdAcp.PerformClick() Else Dlg.cmdCnc.PerformClick()
               Next
            End Sub
         Tmr.Start()
         Frm.mnuCfg.PerformClick()
         Assert.Equal("Ventas", BDIni)
         Assert.Equal("svr2\Compras", Frm.tsSvrBD.Text)
         Assert.True(Prf.EsWinAut)

         Prf.BD = "Ventas"
         Rsp = False
         Tmr.Start()
         Frm.mnuCfg.PerformClick()
         Assert.Equal("svr2\Compras", Frm.tsSvrBD.Text)
         Assert.Equal("Ventas", Prf.BD)
      End Using
   End Sub

   <Fact>
   Public Sub ScheduledLoad_RunsAtTheMinute()
      Using Frm As Global.CrgIfoLat.CrgIfoLat = Frm_Ini()
         Dim HorExe As DateTime = Now.AddMinutes(1)
         Frm.upHor.Value = HorExe.Hour
         Frm.upMin.Value = HorExe.Minute
         Frm.cmdIni.PerformClick()
         Assert.False(Frm.cmdIni.Enabled)
         Assert.True(Frm.cmdDet.Enabled)
         Esp(Function() Frm.ntfPro.Text.StartsWith("Carga de información Lattice - 00:00:"), 5)
         Assert.StartsWith("Carga de información Lattice - 00:00:", Frm.ntfPro.Text)
         Esp(Function() Frm.lstLog.Items.Count > 0, 70)
         Assert.Equal("No hay archivos para cargar" & vbLf & "Fin", Log_Obt(Frm))
         Frm.cmdDet.PerformClick()
         Assert.True(Frm.cmdIni.Enabled)
         Assert.False(Frm.cmdDet.Enabled)
      End Using
   End Sub

   <Fact>
   Public Sub Load_BrokenZipStaysInRcpIn()
      Dim Arch As String = Path.Combine(FldrBas, "RcpIn", "roto.zip")
      File.WriteAllText(Arch, "no es un zip")
      Using Frm As Global.CrgIfoLat.CrgIfoLat = Frm_Ini()
         Frm.cmdCrg.PerformClick()
         Assert.EndsWith("Fin", Log_Obt(Frm))
      End Using
      Assert.True(File.Exists(Arch))
   End Sub

   <Fact>
   Public Sub MgrZip_ReplacesFilesLeftByAnEarlierRun()
      Dim FldrTmp As String = Path.Combine(FldrBas, "Tmp")
      Directory.CreateDirectory(FldrTmp)
      File.WriteAllText(Path.Combine(FldrTmp, "Exp_dbo.T_01.xml"), "viejo")
      Dim Arch As String = Path.Combine(FldrBas, "a.zip")
      Using Zip As ZipArchive = ZipFile.Open(Arch, ZipArchiveMode.Create)
         Using Wrt As New StreamWriter(Zip.CreateEntry("Exp_dbo.T_01.xml").Open())
            Wrt.Write("nuevo")
         End Using
      End Using
      Dim ErrZip As Exception = New Exception("de un archivo anterior")
      Call New Dalrenix.MgrZip().Arch_UnzipAll(Arch, FldrTmp, ErrZip)
      Assert.Null(ErrZip)
      Assert.Equal("nuevo", File.ReadAllText(Path.Combine(FldrTmp, "Exp_dbo.T_01.xml")))
   End Sub
End Class
