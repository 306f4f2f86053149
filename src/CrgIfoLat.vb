' Loads data shipped as zipped XML files into a SQL Server database, either on demand or when a
' timer fires at a configured hour and minute. CrgIfo_Pro unpacks each zip found in the RcpIn
' folder under the base folder into Tmp, takes a table name from each XML file name, and hands the
' file and its .xsc schema to CrgDat. CrgDat then inserts the rows one at a time through
' parameterized commands. Progress and messages flow through Msg_Set into the status label and the
' log list, and a cancel flag set by the cancel button is checked between rows. Settings are
' loaded into fields at start and saved when the form closes, and a user close only hides the
' window to the tray unless the exit menu was used.
Imports System.Text
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Dalrenix

Public Class CrgIfoLat
   Public Sub New()

      ' Required by the Windows Form Designer.
      InitializeComponent()

      ' Add any initialization after the InitializeComponent() call.
      Prf_Crg()
      ' Preferences must be loaded first, since _Hor and _Min come from Prf_Crg.
      TmrExe.HorIniExe_Set(_Hor, _Min)

   End Sub
   ''' <summary>
   ''' _EsCnc is raised by the cancel button, read between rows in CrgDat and between files in
   ''' CrgIfo_Pro, and cleared by CrgIfo_Pro. _EsCrrByMnu lets FormClosing allow a real close.
   ''' </summary>
   Private _BD As String, _EsCnc As Boolean = False, _EsCrrByMnu As Boolean = False
   Private _EsIniTmr As Boolean, _EsWinAut As Boolean = True, _FldrBas As String, _FldrProd As String
   Private _Hor As String, _Min As String
   Private _LTbls As System.Collections.Specialized.StringCollection
   Private _Svr As String, _Usr As String, _Psw As String
   ''' <summary>
   ''' _Stm is reopened in append mode and closed on every ArchScript_Write call, so no file stays
   ''' open between calls.
   ''' </summary>
   Private _Stm As System.IO.StreamWriter

#Region "Preferencias"
   ''' <summary>
   ''' Hour and minute are taken from the up-down controls rather than from _Hor and _Min, so the
   ''' values the user last set are the ones kept.
   ''' </summary>
   Private Sub Prf_Grd()
      With My.Settings
         .Svr = _Svr
         .BD = _BD
         .EsWinAut = _EsWinAut
         .Usr = _Usr
         .Psw = _Psw
         .FldrBas = _FldrBas
         .Hor = upHor.Value.ToString
         .Min = upMin.Value.ToString
      End With
   End Sub
   ''' <summary>
   ''' Called from the constructor, from Load and after the configuration dialog returns OK; each
   ''' call simply overwrites the fields and controls from My.Settings.
   ''' </summary>
   Private Sub Prf_Crg()
      With My.Settings
         _Svr = .Svr
         _BD = .BD
         _EsWinAut = .EsWinAut
         _Usr = .Usr
         _Psw = .Psw
         _FldrBas = .FldrBas
         ' An empty base folder falls back to the user's Documents folder.
         If _FldrBas = "" Then
            _FldrBas = My.Computer.FileSystem.SpecialDirectories.MyDocuments
         End If
         _FldrProd = My.Computer.FileSystem.CombinePath(_FldrBas, "Prod")

         _Hor = .Hor
         _Min = .Min
         ' The stored strings must be numeric and within the up-down ranges, otherwise CDec or the
         ' Value setter raises an exception here.
         upHor.Value = CDec(_Hor)
         upMin.Value = CDec(_Min)
      End With
      psFldrBas.SelPth = _FldrBas

      _LTbls = My.Settings.LTbls

      tsSvrBD.Text = String.Format("{0}\{1}", _Svr, _BD)
   End Sub
#End Region

#Region "Carga de datos"
   Private Sub cmdCrg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCrg.Click
      CrgIfo_Pro()
   End Sub

   ''' <summary>
   ''' Windows authentication uses a trusted connection with only server and database; otherwise the
   ''' user and password from settings are embedded in the string.
   ''' </summary>
   Private Function StrCnx_Obt() As String
      If _EsWinAut Then
         Return String.Format("Server={0};Database={1};Trusted_Connection=True;", _Svr, _BD)
      Else
         Return String.Format("Data Source={0};Initial Catalog={1};User Id={2};Password={3}", _Svr, _BD, _Usr, _Psw)
      End If
   End Function
   ''' <summary>
   ''' Reads the server table's schema into a DataSet and merges into it the XML rows read with
   ''' their schema file. An adapter, with a command builder supplying its commands, is then asked
   ''' to push the DataSet back. Errors go to a message box, and Finally closes the connection.
   ''' </summary>
   Private Sub CrgDat_Old(ByVal FldrBas As String, ByVal NomTbl As String, ByVal NomArch As String, ByVal NomArchSc As String)
      Dim CadCnx As String = StrCnx_Obt()
      Dim DS As DataSet, DA As SqlDataAdapter, CB As SqlCommandBuilder
      Dim DT As DataTable = Nothing
      Dim Sel As String

      Sel = String.Format("SELECT * FROM {0}", NomObj_Ctd(NomTbl))
      Using Cnn As New SqlConnection(CadCnx)
         Try
            DA = New SqlDataAdapter()
            DA.TableMappings.Add(NomTbl, NomTbl)
            DA.SelectCommand = New SqlCommand(Sel, Cnn)
            DA.SelectCommand.CommandTimeout = 240
            CB = New SqlCommandBuilder(DA)

            Cnn.Open()

            DS = New DataSet(NomTbl)
            DA.FillSchema(DS, SchemaType.Source, NomTbl)
            DT = New DataTable()
            DT.ReadXmlSchema(NomArchSc)
            DT.ReadXml(NomArch)
            DS.Tables(0).Merge(DT)
            DS.Tables(0).AcceptChanges()

            DA.Update(DS, NomTbl)

         Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
         Finally
            If Cnn.State = ConnectionState.Open Then
               Msg_Set("Cerrando conexión...")
               Cnn.Close()
            End If
         End Try
      End Using
   End Sub
   ''' <summary>
   ''' Loads one XML file into one table. It reads the .xsc schema, then the data, and builds the
   ''' quoted column list and the placeholder list once. Each row is then inserted with its own
   ''' command on a single open connection. Prc records the current step so error messages can say
   ''' where they happened.
   ''' </summary>
   Private Sub CrgDat(ByVal FldrBas As String, ByVal NomTbl As String, ByVal NomArch As String, ByVal NomArchSc As String)
      Dim CadCnx As String = StrCnx_Obt()
      Dim DT As DataTable = Nothing
      Dim NroReg As Integer = 0, NroIns As Integer = 0
      Dim Msg As String = "", Prc As String = ""

      Dim LCam As String, Vlr As String, Ins As String
      Dim CmdIns As SqlCommand
      Dim TotReg As Integer = 0
      Dim Iniciado As DateTime, Horas As TimeSpan

      Msg_Set(NomTbl)
      Iniciado = Now
      Prc = "Conectando"

      Using Cnn As New SqlConnection(CadCnx)
         Try
            DT = New DataTable()
            DT.ReadXmlSchema(NomArchSc)
            DT.ReadXml(NomArch)
            TotReg = DT.Rows.Count
            LCam = LCam_Obt(DT)
            Dim NomTblCtd As String = NomObj_Ctd(NomTbl)

            'Lista de parámetros del Insert
            Dim SBdPrm As New StringBuilder
            ' For three columns this yields "@p0, @p1, @p2", in the same order as LCam.
            For IC As Integer = 0 To DT.Columns.Count - 1
               If IC > 0 Then SBdPrm.Append(", ")
               SBdPrm.Append("@p" & IC)
            Next

            Msg_Set(String.Format("    Conectando con {0}...", _BD))
            Cnn.Open()
            ' The bar runs from 0 to the row count; Finally resets it to 0.
            pgbPro.Minimum = 0
            pgbPro.Maximum = TotReg
            Msg_Set(String.Format("    Procesando {0}...", NomArch))

            For Each DR As DataRow In DT.Rows
               NroReg += 1
               ' Msg_Set calls DoEvents, which is what lets a cancel click be seen here. Exit Sub
               ' still runs Finally, closing the connection, but it skips the elapsed-time line,
               ' and CrgIfo_Pro then finds the flag still set.
               If _EsCnc Then
                  Msg_Set("Cancelando...")
                  Exit Sub
               End If

               'Redacta el Insert
               Prc = "Obteniedo lista de valores"
               ' The literal value list feeds only the optional script text; the database insert
               ' below binds parameters instead.
               Vlr = LCam_VlrObt(DR)

               Prc = "Preparando Insert"
               Ins = String.Format("INSERT INTO {0}" & vbCrLf & "({1}) " & vbCrLf & "VALUES " & vbCrLf & "({2})", NomTblCtd, LCam, Vlr)
               ' Each insert goes to a script file named after the table and the current day in
               ' the base folder, while the GO separator is appended to Script.sql.
               If chkGnrScrpt.Checked Then
                  ArchScript_Write(Ins, String.Format("Script_{0}_{1:yyyyMMdd}.sql", NomTbl, Now))
                  ArchScript_Write("GO", "Script.sql")
               End If

               'Ejecuta el insert
               Prc = "Ejecutando comando"
               ' Placeholders @p0..@pN follow the same column order as LCam, so the value at column
               ' index IC must bind to @pIC.
               CmdIns = New SqlCommand(String.Format("INSERT INTO {0}" & vbCrLf & "({1}) " & vbCrLf & "VALUES " & vbCrLf & "({2})", NomTblCtd, LCam, SBdPrm.ToString), Cnn)
               For IC As Integer = 0 To DT.Columns.Count - 1
                  CmdIns.Parameters.AddWithValue("@p" & IC, DR(IC))
               Next
               Dim Ins_Ok As Boolean = True
               Try
                  CmdIns.ExecuteNonQuery()
               Catch ex As SqlException
                  Ins_Ok = False
                  ' A failed insert is not counted and does not stop the loop; the next row is
                  ' still tried. A message box is shown unless the row's key is already there
                  ' (2627, duplicate key).
                  If ex.Number <> 2627 Then
                     Msg = String.Format("Error: {0}" & vbCrLf & "Sección: {1}", ex.Message, Prc)
                     MsgBox(Msg, MsgBoxStyle.Critical)
                  End If
               End Try
               If Ins_Ok Then
                  NroIns += 1
               End If
               pgbPro.Value = NroReg
               ' Per-row progress goes only to the status label, for example "Clientes
               ' (1,234/5,000)", so the log gets one line per file rather than one per row.
               Msg_Set(String.Format("{0} ({1:#,##0}/{2:#,##0})", NomTbl, NroReg, TotReg), False)
            Next
            Msg_Set(String.Format("    {0} registro(s) procesando(s), {1} Insertado(s).", NroReg, NroIns))
         Catch ex As Exception
            ' Errors outside the row insert, such as an unreadable XML file or a failed open, end
            ' the whole file and are reported with the step held in Prc.
            Msg = String.Format("Error: {0}" & vbCrLf & "Sección: {1}", ex.Message, Prc)
            MsgBox(Msg, MsgBoxStyle.Critical)
         Finally
            If Cnn.State = ConnectionState.Open Then
               Cnn.Close()
            End If
            pgbPro.Value = 0
         End Try
      End Using
      ' Minutes and Seconds are components, so a load of 1h 5m 3s is shown as 5m:3s.
      Horas = New TimeSpan(Now.Ticks - Iniciado.Ticks)
      Msg_Set(String.Format("--->{0} listo en {1}m:{2}s", NomArch, Horas.Minutes, Horas.Seconds))

   End Sub
   ''' <summary>
   ''' The status label always gets the text. With EsLog True the text is also appended to the log
   ''' list and selected so the list scrolls to it. DoEvents keeps the form responsive and lets
   ''' button clicks run during long loads.
   ''' </summary>
   Private Sub Msg_Set(Optional ByVal Msg As String = "", Optional ByVal EsLog As Boolean = True)
      lblSt.Text = Msg
      If EsLog Then
         SetLst(Msg)
         SetLstIdx()
      End If
      My.Application.DoEvents()
   End Sub
   ''' <summary>
   ''' Splits a possibly schema-qualified name on dots and brackets each part, so "dbo.Clientes"
   ''' becomes "[dbo].[Clientes]". A part that is already bracketed is unquoted first so it is not
   ''' wrapped twice.
   ''' </summary>
   Private Function NomObj_Ctd(ByVal Nom As String) As String
      Dim CB As New SqlCommandBuilder()
      Dim Prts As String() = Nom.Split("."c)
      For IP As Integer = 0 To Prts.Length - 1
         If Prts(IP).StartsWith("[") AndAlso Prts(IP).EndsWith("]") AndAlso Prts(IP).Length > 1 Then
            Prts(IP) = CB.UnquoteIdentifier(Prts(IP))
         End If
         Prts(IP) = CB.QuoteIdentifier(Prts(IP))
      Next
      Return String.Join(".", Prts)
   End Function
   Private Function LCam_Obt(ByVal DT As DataTable) As String
      Dim SBd As New StringBuilder
      Dim CB As New SqlCommandBuilder()

      Dim Prmr As String = ""
      For Each DC As DataColumn In DT.Columns
         SBd.Append(String.Format("{0}{1}", Prmr, CB.QuoteIdentifier(DC.ColumnName)))
         Prmr = ", "
      Next

      Return SBd.ToString
   End Function
   ''' <summary>
   ''' Turns a row into SQL literal text in column order. Booleans become 1 or 0, and Int16 and
   ''' Int32 values are unquoted. Decimals get four decimals, so 3.5 gives 3.5000. Strings are
   ''' quoted with inner single quotes doubled, and anything else is quoted as it stands.
   ''' </summary>
   Private Function LCam_VlrObt(ByVal DR As DataRow) As String
      Dim Prmr As String = "", SBd As New StringBuilder, Ctd As String = ""
      Dim Tmp As String
      ' An empty culture name gives the invariant culture, so the decimal separator is always a
      ' dot.
      Dim CI As New System.Globalization.CultureInfo("")
      For IC As Integer = 0 To DR.Table.Columns.Count - 1
         Debug.WriteLine(String.Format("{0}.- {1}: {2}", IC, DR.Table.Columns(IC).ColumnName, DR.Table.Columns(IC).DataType.ToString))
         Select Case DR.Table.Columns(IC).DataType.ToString
            Case "System.Boolean"
               SBd.Append(String.Format("{0}{1}", Prmr, IIf(CBool(DR(IC)), 1, 0)))
            Case "System.DateTime"
               ' The "u" pattern yields yyyy-MM-dd HH:mm:ssZ; removing Z and the hyphens leaves
               ' yyyyMMdd HH:mm:ss.
               Tmp = String.Format("{0:u}", DR(IC)).Replace("Z", "")
               Tmp = Tmp.Replace("-", "")
               SBd.Append(String.Format("{0}'{1}'", Prmr, Tmp))
            Case "System.Int16", "System.Int32"
               SBd.Append(String.Format("{0}{1}", Prmr, DR(IC)))
            Case "System.Decimal"
               SBd.Append(String.Format(CI, "{0}{1:##0.0000}", Prmr, DR(IC)))
            Case "System.String"
               SBd.Append(String.Format("{0}'{1}'", Prmr, DR(IC).ToString.Replace("'", "''")))
            Case Else
               SBd.Append(String.Format("{0}'{1}'", Prmr, DR(IC)))
         End Select
         Prmr = ", "
      Next
      Return SBd.ToString
   End Function
#End Region

   ''' <summary>
   ''' Opens the selected folder through the shell; nothing happens when no folder is chosen.
   ''' </summary>
   Private Sub cmdAbrFldr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
      Dim PrcCarp As New Process

      If psFldrBas.SelPth = String.Empty Then
         Exit Sub
      End If
      With PrcCarp.StartInfo
         .FileName = psFldrBas.SelPth
         .UseShellExecute = True
      End With
      PrcCarp.Start()

   End Sub
   ''' <summary>
   ''' Starts the folder browser at the current base folder and, on OK, updates both the field and
   ''' the path selector.
   ''' </summary>
   Private Sub cmdCmbFldr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
      Dim DlgCarp As New FolderBrowserDialog, Rsp As DialogResult

      DlgCarp.SelectedPath = _FldrBas
      DlgCarp.ShowNewFolderButton = True
      Rsp = DlgCarp.ShowDialog()
      If Rsp = Windows.Forms.DialogResult.OK Then
         _FldrBas = DlgCarp.SelectedPath
         psFldrBas.SelPth = _FldrBas
      End If
   End Sub
   ''' <summary>
   ''' Settings are saved only here, once the close has really happened, and the tray icon is hidden
   ''' so it does not linger.
   ''' </summary>
   Private Sub CrgIfoLat_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
      Prf_Grd()
      ntfPro.Visible = False
   End Sub

   ''' <summary>
   ''' A user close becomes a minimize with the taskbar button hidden, so the form stays alive in
   ''' the tray. Closes from the exit menu, or for any other reason, pass through.
   ''' </summary>
   Private Sub CrgIfoLat_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
      If Me._EsCrrByMnu Then Exit Sub


      Select Case e.CloseReason
         Case CloseReason.UserClosing
            e.Cancel = True
            Me.WindowState = FormWindowState.Minimized
            Me.ShowInTaskbar = False
      End Select

   End Sub
   Private Sub CrgIfoLat_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
      Prf_Crg()
   End Sub
   ''' <summary>
   ''' Returns the named value under HKEY_LOCAL_MACHINE as text, or "" when the key or the value
   ''' name is missing; the key is opened read-only.
   ''' </summary>
   Private Function Reg_KeyObt(ByVal KeyPth As String, ByVal KeyVlr As String) As String
      Dim nKey As String, KeyVal As RegistryKey
      KeyVal = Registry.LocalMachine.OpenSubKey(KeyPth, False)
      If Not KeyVal Is Nothing Then
         Dim KeyVlrs As String() = KeyVal.GetValueNames()
         For Each nKey In KeyVlrs
            If nKey = KeyVlr Then
               Return CStr(KeyVal.GetValue(nKey))
            End If
         Next
      End If
      Return ""
   End Function

   ''' <summary>
   ''' Keeps the base and Prod folders in step with the selector and writes the setting at once.
   ''' </summary>
   Private Sub psFldrBas_FldrChg() Handles psFldrBas.FldrChg
      _FldrBas = psFldrBas.SelPth
      _FldrProd = My.Computer.FileSystem.CombinePath(_FldrBas, "Prod")
      My.Settings.FldrBas = _FldrBas
   End Sub

   ''' <summary>
   ''' Works from the base folder stored in settings and returns silently if that folder does not
   ''' exist. Each zip in RcpIn is extracted into Tmp, and every XML file there is loaded.
   ''' Afterwards the listed files are deleted and the zip is moved to Bak.
   ''' </summary>
   Private Sub CrgIfo_Pro()
      Dim FldrBas As String = My.Settings.FldrBas
      Dim ErrZip As Exception = Nothing
      Dim MgrZip1 As New Dalrenix.MgrZip()
      If Not System.IO.Directory.Exists(FldrBas) Then Exit Sub

      Dim FldrBakTmp As String = My.Computer.FileSystem.CombinePath(FldrBas, "Tmp")
      If Not System.IO.Directory.Exists(FldrBakTmp) Then
         My.Computer.FileSystem.CreateDirectory(FldrBakTmp)
      End If
      Dim FldrRcpIn As String = My.Computer.FileSystem.CombinePath(FldrBas, "RcpIn")
      If Not System.IO.Directory.Exists(FldrRcpIn) Then
         My.Computer.FileSystem.CreateDirectory(FldrRcpIn)
      End If
      Dim DRcpIn As New System.IO.DirectoryInfo(FldrRcpIn)
      Dim FTmp As System.IO.FileInfo, FTmps As System.IO.FileInfo()
      FTmps = DRcpIn.GetFiles("*.zip", IO.SearchOption.TopDirectoryOnly)
      If FTmps.Length > 0 Then
         For I As Integer = 1 To FTmps.Length
            FTmp = FTmps(I - 1)

            Msg_Set("--------------------------------------------------------")
            Msg_Set("--------------------------------------------------------")
            Msg_Set(String.Format("Descomprimiendo {0}", FTmp.FullName))
            Msg_Set("--------------------------------------------------------")

            ' ErrZip is checked after the call; when it holds an error, the message is logged and
            ' the zip stays in RcpIn for a later run.
            MgrZip1.Arch_UnzipAll(FTmp.FullName, FldrBakTmp, ErrZip)
            If ErrZip Is Nothing Then
               Dim DTmp As System.IO.DirectoryInfo, FTmp_i As System.IO.FileInfo()
               DTmp = New System.IO.DirectoryInfo(FldrBakTmp)
               FTmp_i = DTmp.GetFiles("*.xml", IO.SearchOption.TopDirectoryOnly)
               ' Two slots per XML file, one for the data file and one for its schema file, all
               ' deleted after the loop.
               Dim Archs(FTmp_i.Length * 2 - 1) As String, FLs As Integer = 0
               For Each FI2 As System.IO.FileInfo In FTmp_i
                  Dim Nom As String, PosIni As Integer, LngTbl As Integer, NomArchSc As String, Tbl As String
                  Nom = FI2.Name
                  ' The table name lies between the first and last underscore: "A_Clientes_7.xml"
                  ' gives PosIni 2 and length 8, so "Clientes". With a single underscore the
                  ' length becomes -1 and Substring throws.
                  PosIni = Nom.IndexOf("_") + 1
                  LngTbl = Nom.LastIndexOf("_") - PosIni
                  NomArchSc = FI2.FullName.Replace(".xml", ".xsc")
                  Archs(FLs) = FI2.FullName
                  FLs += 1
                  Archs(FLs) = NomArchSc
                  FLs += 1
                  Tbl = Nom.Substring(PosIni, LngTbl)
                  CrgDat(FldrBakTmp, Tbl, FI2.FullName, NomArchSc)
                  ' Cancelling leaves the extracted files and the zip where they are, and clearing
                  ' the flag lets the next run start normally.
                  If _EsCnc Then
                     Msg_Set("Proceso cancelado por el usuario.")
                     _EsCnc = False
                     Exit Sub
                  End If
               Next
               Msg_Set("Borrando temporales...")
               Try
                  ' A failed delete is only logged and does not stop the zip from being backed up.
                  Archs_Brr(Archs)
               Catch ex As Exception
                  Msg_Set(ex.Message)
               End Try
               Msg_Set("Respaldando archivos recibidos...")
               Try
                  Arch_MovBak(FTmp.FullName)
               Catch ex As Exception
                  Msg_Set(ex.Message)
               End Try
            Else
               Msg_Set(ErrZip.Message)
            End If
         Next
         Msg_Set("----------------------------")
         Msg_Set("Fin")
      Else
         Msg_Set("No hay archivos para cargar")
         Msg_Set("Fin")
      End If
   End Sub

   ''' <summary>
   ''' Deletes in order and rethrows the first failure, so any files after it stay on disk.
   ''' </summary>
   Private Sub Archs_Brr(ByVal NomArchs() As String)
      For I As Integer = 0 To (NomArchs.Length - 1)
         Try
            My.Computer.FileSystem.DeleteFile(NomArchs(I))
         Catch ex As Exception
            Throw ex
         End Try
      Next
   End Sub

   ''' <summary>
   ''' Moves the file into a Bak folder beside its parent, so ".../Base/RcpIn/x.zip" goes to
   ''' ".../Base/Bak/x.zip". If the move raises an IOException, for instance because the name
   ''' already exists in Bak, it waits five seconds and retries with overwrite.
   ''' </summary>
   Private Sub Arch_MovBak(ByVal Arch As String)
      Dim DirBas, DirBak, FDst, Nom As String

      DirBas = My.Computer.FileSystem.GetParentPath(Arch)
      DirBas = My.Computer.FileSystem.GetParentPath(DirBas)
      DirBak = My.Computer.FileSystem.CombinePath(DirBas, "Bak")
      If Not System.IO.Directory.Exists(DirBak) Then
         System.IO.Directory.CreateDirectory(DirBak)
      End If
      Nom = My.Computer.FileSystem.GetName(Arch)
      FDst = My.Computer.FileSystem.CombinePath(DirBak, Nom)
      If System.IO.File.Exists(Arch) Then
         Try
            My.Computer.FileSystem.MoveFile(Arch, FDst)
         Catch ex As System.IO.IOException
            Thread.Sleep(5000)
            My.Computer.FileSystem.MoveFile(Arch, FDst, True)
         Catch ex As Exception
            Throw ex
         End Try
      End If
   End Sub


   ''' <summary>
   ''' Appends one line to the named file in the base folder; any failure is swallowed, so script
   ''' writing never interrupts a load.
   ''' </summary>
   Private Sub ArchScript_Write(ByVal Txt As String, Optional ByVal NomArch As String = "Script.sql")
      Try
         _Stm = New System.IO.StreamWriter(System.IO.Path.Combine(_FldrBas, NomArch), True)
         _Stm.WriteLine(Txt)
         _Stm.Flush()
         _Stm.Close()
      Catch ex As System.Exception
      End Try
   End Sub


   ''' <summary>
   ''' Only sets the flag; a running load notices it at its next row.
   ''' </summary>
   Private Sub cmdCnc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCnc.Click
      _EsCnc = True
   End Sub

   ''' <summary>
   ''' Copies every log line, one per line, to the clipboard.
   ''' </summary>
   Private Sub cmdCopLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopLog.Click
      Dim SBd As New StringBuilder, Txt As Object

      For Each Txt In lstLog.Items
         SBd.AppendLine(CStr(Txt))
      Next
      Clipboard.SetText(SBd.ToString)

   End Sub
   Private Sub cmdElimLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdElimLog.Click
      lstLog.Items.Clear()
   End Sub

   ''' <summary>
   ''' The timer gets the current up-down values before it starts, and the buttons are then updated
   ''' from its state.
   ''' </summary>
   Private Sub cmdIni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIni.Click
      TmrExe.HorIniExe_Set(upHor.Value.ToString, upMin.Value.ToString)
      TmrExe.Ini_Tmr()
      Scr_Mdo()
   End Sub
   Private Sub cmdDet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDet.Click
      TmrExe.Stop_Tmr()
      Scr_Mdo()
   End Sub

   ''' <summary>
   ''' Start is enabled only while the timer reports it is not running, and stop only while it is.
   ''' </summary>
   Private Sub Scr_Mdo()

      cmdIni.Enabled = Not TmrExe.EsIniTmr
      cmdDet.Enabled = TmrExe.EsIniTmr

   End Sub
   Delegate Sub SetLstCallBack(ByVal Txt As String)
   ''' <summary>
   ''' Invoke moves the call onto the form's thread when it arrives from another thread, since the
   ''' list box may only be touched there.
   ''' </summary>
   Private Sub SetLst(ByVal Msg As String)
      If Me.lstLog.InvokeRequired Then
         Dim D As New SetLstCallBack(AddressOf SetLst)
         Me.Invoke(D, New Object() {Msg})
      Else
         lstLog.Items.Add(Msg)
      End If
   End Sub
   Delegate Sub SetLstIdxCallBack()
   ''' <summary>
   ''' Selecting the last item keeps the newest message in view.
   ''' </summary>
   Private Sub SetLstIdx()
      If Me.lstLog.InvokeRequired Then
         Dim D As New SetLstIdxCallBack(AddressOf SetLstIdx)
         Me.Invoke(D, New Object() {})
      Else
         lstLog.SelectedIndex = lstLog.Items.Count - 1
      End If
   End Sub

   ''' <summary>
   ''' The timer's IniExe event runs the same full load as the load button.
   ''' </summary>
   Private Sub TmrExe_IniExe() Handles TmrExe.IniExe
      CrgIfo_Pro()
   End Sub
   ''' <summary>
   ''' Only the hour, minute and second parts are shown, so 1 day 2 hours remaining reads 02:00:00.
   ''' </summary>
   Private Sub TmrExe_Tick(ByRef Queda As System.TimeSpan) Handles TmrExe.Tick
      ntfPro.Text = String.Format("Carga de información Lattice - {0:00}:{1:00}:{2:00}", Queda.Hours, Queda.Minutes, Queda.Seconds)
   End Sub

   ''' <summary>
   ''' Brings back the window that FormClosing minimized and hid from the taskbar.
   ''' </summary>
   Private Sub ntfPro_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ntfPro.MouseDoubleClick
      If Me.WindowState = FormWindowState.Minimized Then
         Me.WindowState = FormWindowState.Normal
      End If

      Me.ShowInTaskbar = True
      Me.Activate()
   End Sub

   ''' <summary>
   ''' Settings are reloaded only when the dialog returns OK.
   ''' </summary>
   Private Sub mnuCfg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCfg.Click
      Dim DlgCfg As New GE_DlgCfg
      DlgCfg.ShowDialog(Me)
      If DlgCfg.DialogResult = Windows.Forms.DialogResult.OK Then
         Prf_Crg()
      End If
   End Sub
   ''' <summary>
   ''' Setting the flag first makes FormClosing allow the close instead of hiding the form.
   ''' </summary>
   Private Sub mnuSal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSal.Click
      Me._EsCrrByMnu = True
      Me.Close()
   End Sub

   Private Sub mnuAbt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbt.Click
      Dim DlgAcer As New DlgAbt
      DlgAcer.ShowDialog(Me)
   End Sub

End Class
