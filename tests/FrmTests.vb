Imports System.IO.Compression
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The jobs of the main window, through the form as the program makes it. Each test sets the
''' settings that Prf_Crg reads before the form is made.
''' </summary>
Public Class FrmTests
   Implements IDisposable
   ''' <summary>
   ''' Every test writes to this one shared default settings object before making the form, which is
   ''' why the assembly attribute above turns off parallel test runs.
   ''' </summary>
   Private ReadOnly Prf As Global.CrgIfoLat.My.MySettings = Global.CrgIfoLat.My.MySettings.Default
   ''' <summary>
   ''' xUnit builds a new instance for each test, so each test gets its own random folder; RcpIn
   ''' inside it receives the archives, and the load's Bak and Tmp folders appear beside it.
   ''' </summary>
   Private ReadOnly FldrBas As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

   ''' <summary>
   ''' The settings must be in place before Frm_Ini makes the form, since Start_ShowsSettings
   ''' expects these exact values; Hor and Min are strings, so "7" and "45" show as 7 and 45 in the
   ''' up-downs.
   ''' </summary>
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

   ''' <summary>
   ''' Set only by tests that call Svr_Ini; Dispose kills it so no server process outlives its test.
   ''' </summary>
   Private _Svr As Process
   ''' <summary>
   ''' Whole seconds only, so the value compares as text both in the SQLite table and in the
   ''' generated script.
   ''' </summary>
   Private ReadOnly Fch As New DateTime(2026, 3, 4, 10, 30, 15)

   Public Sub Dispose() Implements IDisposable.Dispose
      If _Svr IsNot Nothing Then _Svr.Kill()
   End Sub

   ''' <summary>
   ''' Makes database Ventas (Ventas.db, table Clientes) with sqlite3 and starts the SQL Server
   ''' stand-in on a free port, which the server setting then names.
   ''' </summary>
   Private Sub Svr_Ini()
      ' The table must exist before the server starts, because SqlSvr opens the database file at
      ' login and runs the load's statements against the tables already in it.
      Sqlite_Eje("CREATE TABLE Clientes (Id INTEGER PRIMARY KEY, Nom TEXT NOT NULL, Cnt SMALLINT, Act BIT, Fch DATETIME, Prc DECIMAL(10,4));")
      ' Binding to port 0 lets the system pick a free port; the listener is stopped at once so
      ' SqlSvr can bind the same number.
      Dim Lsn As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
      Lsn.Start()
      Dim Prt As Integer = CType(Lsn.LocalEndpoint, Net.IPEndPoint).Port
      Lsn.Stop()
      _Svr = Process.Start(New ProcessStartInfo("mono", String.Format("SqlSvr.exe {0} ""{1}""", Prt, FldrBas)) With {.UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory})
      ' SqlSvr prints one line after its listener starts, so reading it waits until connections
      ' are accepted.
      _Svr.StandardOutput.ReadLine()
      ' "host,port" is how SqlClient takes a port in the server name; the form reads this setting
      ' when Frm_Ini makes it afterwards.
      Prf.Svr = "localhost," & Prt
   End Sub

   Private Function Sqlite_Eje(ByVal Sql As String) As String
      ' Closing the shell's input ends its session; the output (one row per line, columns split by
      ' |) is read before WaitForExit so a full pipe can't stall the process.
      Dim Prc As Process = Process.Start(New ProcessStartInfo("sqlite3", """" & Path.Combine(FldrBas, "Ventas.db") & """") With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True})
      Prc.StandardInput.WriteLine(Sql)
      Prc.StandardInput.Close()
      Dim Sal As String = Prc.StandardOutput.ReadToEnd()
      Prc.WaitForExit()
      Return Sal.Trim()
   End Function

   ''' <summary>
   ''' Writes an archive to RcpIn holding the export of dbo.Clientes, rows of Id, Nom, Cnt, Act,
   ''' Fch and Prc, as DataTable.WriteXml and WriteXmlSchema write it.
   ''' </summary>
   Private Function Arch_Crr(ByVal Nom As String, ByVal ParamArray Flas As Object()()) As String
      ' Columns mirror the Clientes table; each row array lists values in this order and may hold
      ' DBNull.Value.
      Dim DT As New Data.DataTable("Clientes")
      DT.Columns.Add("Id", GetType(Integer))
      DT.Columns.Add("Nom", GetType(String))
      DT.Columns.Add("Cnt", GetType(Short))
      DT.Columns.Add("Act", GetType(Boolean))
      DT.Columns.Add("Fch", GetType(DateTime))
      DT.Columns.Add("Prc", GetType(Decimal))
      For Each Fla As Object() In Flas
         DT.Rows.Add(Fla)
      Next
      Dim Arch As String = Path.Combine(FldrBas, "RcpIn", Nom)
      Using Zip As ZipArchive = ZipFile.Open(Arch, ZipArchiveMode.Create)
         ' The entry names hold dbo and Clientes, the schema and table the other tests expect in
         ' the INSERT statements and the script file name.
         Using Stm As Stream = Zip.CreateEntry("Exp_dbo.Clientes_01.xml").Open()
            DT.WriteXml(Stm)
         End Using
         Using Stm As Stream = Zip.CreateEntry("Exp_dbo.Clientes_01.xsc").Open()
            DT.WriteXmlSchema(Stm)
         End Using
      End Using
      Return Arch
   End Function

   Private Function Frm_Ini() As Global.CrgIfoLat.CrgIfoLat
      ' Showing the form and pumping messages once lets its Load handler run before any test reads
      ' its controls.
      Dim Frm As New Global.CrgIfoLat.CrgIfoLat
      Frm.Show()
      Application.DoEvents()
      Return Frm
   End Function

   Private Sub Esp(ByVal Cnd As Func(Of Boolean), ByVal Seg As Integer)
      ' Polls every 50 ms while pumping messages so timers keep firing; on timeout it returns
      ' quietly and the assert after it reports the failure.
      Dim Lmt As DateTime = Now.AddSeconds(Seg)
      Do While Not Cnd() AndAlso Now < Lmt
         Application.DoEvents()
         Thread.Sleep(50)
      Loop
   End Sub

   Private Function Log_Obt(ByVal Frm As Global.CrgIfoLat.CrgIfoLat) As String
      ' Joined with LF only, so expected logs use vbLf on every platform.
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
         ' Closing hides to the tray: the form survives and stays visible but leaves the taskbar.
         ' The non-public OnMouseDoubleClick is invoked with a two-click event, and the form must
         ' come back to the taskbar.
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
      ' No Using here, because the exit menu disposes the form itself; minute 5 must reach the
      ' settings as "5", not "05".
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
         ' With RcpIn empty the load logs exactly two lines; copying ends every line with a
         ' newline, the last one too.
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
         ' The dialog opens modally, so PerformClick blocks; this timer ticks inside the dialog's
         ' message loop, stops itself, records what the dialog loaded, edits it and presses accept
         ' or cancel as Rsp says.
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

         ' BD is reset so the cancel round shows that nothing is written: the label and the
         ' setting keep their values.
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
         ' The target is the next whole minute, at most a minute away, so the tray countdown reads
         ' 00:00:ss and the run starts within the 70 seconds waited below.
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
      ' Not a zip: the load must still reach Fin and leave the file in RcpIn.
      File.WriteAllText(Arch, "no es un zip")
      Using Frm As Global.CrgIfoLat.CrgIfoLat = Frm_Ini()
         Frm.cmdCrg.PerformClick()
         Assert.EndsWith("Fin", Log_Obt(Frm))
      End Using
      Assert.True(File.Exists(Arch))
   End Sub

   <Fact>
   Public Sub Load_InsertsEachArchive_SkipsDuplicateKey_ShowsOtherErrors_MovesToBak()
      Svr_Ini()
      ' The archives are read in directory order, so the duplicate row and the row that Nom's
      ' NOT NULL refuses are the same in both.
      Dim Fla1 As Object() = {1, "O'Brien", 7S, True, Fch, 12.3457D}, Fla4 As Object() = {4, DBNull.Value, 0S, True, Fch, 1D}
      ' Row 2 carries a 4001-character name, a negative count, and a NULL date and price.
      Arch_Crr("a.zip", Fla1, New Object() {2, New String("x"c, 4001), -3S, False, DBNull.Value, DBNull.Value}, Fla4)
      ' a.zip inserts rows 1 and 2 while row 4 fails NOT NULL (2 inserted); in b.zip row 1 is a
      ' duplicate, skipped without a box, row 3 goes in and row 4 fails again (1 inserted).
      Arch_Crr("b.zip", Fla1, New Object() {3, "Ana", 0S, True, Fch, 0.5D}, Fla4)
      Dim Cjs As New List(Of String)
      Dim Tmr As New System.Windows.Forms.Timer With {.Interval = 100}
      ' Closes every window other than the main form, after reading its text through the
      ' non-public field msgbox_text.
      AddHandler Tmr.Tick,
         Sub()
            For Each Cja As Form In Application.OpenForms.Cast(Of Form)().Where(Function(F) TypeOf F IsNot Global.CrgIfoLat.CrgIfoLat).ToList()
               Cjs.Add(CStr(Cja.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Cja)))
               Cja.Close()
            Next
         End Sub
      Using Frm As Global.CrgIfoLat.CrgIfoLat = Frm_Ini()
         Tmr.Start()
         Frm.cmdCrg.PerformClick()
         Tmr.Dispose()
         Dim Log As String = Log_Obt(Frm)
         Assert.Contains("    3 registro(s) procesando(s), 2 Insertado(s).", Log)
         Assert.Contains("    3 registro(s) procesando(s), 1 Insertado(s).", Log)
         Assert.EndsWith("Fin", Log)
      End Using
      Assert.Equal(2, Cjs.Count)
      ' Each box holds the NOT NULL error and ends with the step it happened in.
      Assert.All(Cjs, Sub(Cja) Assert.Matches("NOT NULL constraint failed: Clientes.Nom(.|\n)*Sección: Ejecutando comando$", Cja))
      ' Columns are Id, the first 8 characters of Nom, its length, Cnt, Act as 1 or 0, Fch and
      ' Prc; row 2's NULLs print as empty fields, and row 4 is absent.
      Assert.Equal("1|O'Brien|7|7|1|2026-03-04 10:30:15|12.3457" & vbLf & "2|xxxxxxxx|4001|-3|0||" & vbLf & "3|Ana|3|0|1|2026-03-04 10:30:15|0.5",
                   Sqlite_Eje("SELECT Id, substr(Nom, 1, 8), length(Nom), Cnt, Act, Fch, Prc FROM Clientes ORDER BY Id;"))
      Assert.True(File.Exists(Path.Combine(FldrBas, "Bak", "a.zip")))
      Assert.True(File.Exists(Path.Combine(FldrBas, "Bak", "b.zip")))
      ' Tmp must exist and be empty: GetFiles throws if the load never made it.
      Assert.Empty(Directory.GetFiles(Path.Combine(FldrBas, "RcpIn")))
      Assert.Empty(Directory.GetFiles(Path.Combine(FldrBas, "Tmp")))
   End Sub

   <Fact>
   Public Sub Scripts_WriteEachInsertWithLiterals()
      Svr_Ini()
      ' In the script, 12.34567 is written as 12.3457 and 0.5 as 0.5000. The apostrophe in row 1's
      ' name is doubled, booleans become 1 and 0, and dates take yyyyMMdd HH:mm:ss.
      Arch_Crr("a.zip", New Object() {1, "O'Brien", 7S, True, Fch, 12.34567D}, New Object() {2, "Ana", -3S, False, Fch, 0.5D})
      Using Frm As Global.CrgIfoLat.CrgIfoLat = Frm_Ini()
         Frm.chkGnrScrpt.Checked = True
         Frm.cmdCrg.PerformClick()
      End Using
      Dim Ins As String = "INSERT INTO [dbo].[Clientes]" & vbCrLf & "([Id], [Nom], [Cnt], [Act], [Fch], [Prc]) " & vbCrLf & "VALUES " & vbCrLf
      Assert.Equal(String.Format("{0}(1, 'O''Brien', 7, 1, '20260304 10:30:15', 12.3457){1}{0}(2, 'Ana', -3, 0, '20260304 10:30:15', 0.5000){1}", Ins, Environment.NewLine),
                   File.ReadAllText(Path.Combine(FldrBas, String.Format("Script_dbo.Clientes_{0:yyyyMMdd}.sql", Now))))
      Assert.Equal(String.Format("GO{0}GO{0}", Environment.NewLine), File.ReadAllText(Path.Combine(FldrBas, "Script.sql")))
   End Sub

   <Fact>
   Public Sub Cancel_StopsAtTheFirstTable_ArchiveStays()
      Svr_Ini()
      Dim Arch As String = Arch_Crr("a.zip", New Object() {1, "Ana", 1S, True, Fch, 1D})
      Using Frm As Global.CrgIfoLat.CrgIfoLat = Frm_Ini()
         ' Cancel is pressed before the load, so the load stops at its first table. The archive
         ' stays in RcpIn, and sqlite3 prints nothing for the empty table.
         Frm.cmdCnc.PerformClick()
         Frm.cmdCrg.PerformClick()
         Assert.EndsWith("Cancelando..." & vbLf & "Proceso cancelado por el usuario.", Log_Obt(Frm))
      End Using
      Assert.True(File.Exists(Arch))
      Assert.Equal("", Sqlite_Eje("SELECT * FROM Clientes;"))
   End Sub

   <Fact>
   Public Sub Help_OpensTheFileBesideTheProgramAtItsContents()
      Using Frm As Global.CrgIfoLat.CrgIfoLat = Frm_Ini()
         Assert.Equal(HelpNavigator.TableOfContents, Frm.hpPro.GetHelpNavigator(Frm))
         ' HelpNamespace is a file name resolved beside the program's assembly; CodeBase is a URI,
         ' so LocalPath turns it into a path.
         Dim Arch As String = Path.Combine(Path.GetDirectoryName(New Uri(GetType(Global.CrgIfoLat.CrgIfoLat).Assembly.CodeBase).LocalPath), Frm.hpPro.HelpNamespace)
         Dim Txt As String = Text.Encoding.ASCII.GetString(File.ReadAllBytes(Arch))
         ' ITSF opens a compiled HTML Help file; the contents and topic pages must be inside it.
         Assert.StartsWith("ITSF", Txt)
         Assert.Contains("/CrgIfoLat.hhc", Txt)
         Assert.Contains("/CrgIfoLat.htm", Txt)
      End Using
   End Sub

   <Fact>
   Public Sub MgrZip_ReplacesFilesLeftByAnEarlierRun()
      Dim FldrTmp As String = Path.Combine(FldrBas, "Tmp")
      Directory.CreateDirectory(FldrTmp)
      ' A file left by an earlier run with the name of the archive's entry; extraction must
      ' overwrite it.
      File.WriteAllText(Path.Combine(FldrTmp, "Exp_dbo.T_01.xml"), "viejo")
      Dim Arch As String = Path.Combine(FldrBas, "a.zip")
      Using Zip As ZipArchive = ZipFile.Open(Arch, ZipArchiveMode.Create)
         Using Wrt As New StreamWriter(Zip.CreateEntry("Exp_dbo.T_01.xml").Open())
            Wrt.Write("nuevo")
         End Using
      End Using
      ' ErrZip starts non-Nothing so the test shows a successful call resets it.
      Dim ErrZip As Exception = New Exception("de un archivo anterior")
      Call New Dalrenix.MgrZip().Arch_UnzipAll(Arch, FldrTmp, ErrZip)
      Assert.Null(ErrZip)
      Assert.Equal("nuevo", File.ReadAllText(Path.Combine(FldrTmp, "Exp_dbo.T_01.xml")))
   End Sub
End Class
