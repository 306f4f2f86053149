' SqlSvr: a stand-in for SQL Server, not SQL Server. It answers only the TDS 7.4 messages that
' CrgIfoLat's load sends through System.Data.SqlClient (pre-login, a SQL login with any user and
' password, sp_executesql) and runs each statement in SQLite: database D is the file D.db in the
' folder, its tables made beforehand. Start: mono SqlSvr.exe [port] [folder] (127.0.0.1, 1433).
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Mono.Data.Sqlite

Module SqlSvr
   Private _Fldr As String

   Sub Main(ByVal Args As String())
      Dim Prt As Integer = If(Args.Length > 0, CInt(Args(0)), 1433)
      _Fldr = If(Args.Length > 1, Args(1), Environment.CurrentDirectory)
      Dim Lsn As New TcpListener(IPAddress.Loopback, Prt)
      Lsn.Start()
      Console.WriteLine("SqlSvr: 127.0.0.1:{0}, {1}", Prt, _Fldr)
      Do
         Dim Cli As TcpClient = Lsn.AcceptTcpClient()
         Dim Hil As New Thread(Sub() Cnx_Atn(Cli))
         Hil.IsBackground = True
         Hil.Start()
      Loop
   End Sub

   ''' <summary>
   ''' Answers one client's messages until it closes the connection or its login is refused.
   ''' </summary>
   Private Sub Cnx_Atn(ByVal Cli As TcpClient)
      Dim Stm As NetworkStream = Cli.GetStream()
      Dim Cnn As SqliteConnection = Nothing
      Try
         Do
            Dim Tpo As Byte, Msg As Byte() = Msg_Lee(Stm, Tpo)
            If Msg Is Nothing Then Exit Do
            Dim Rsp As New MemoryStream, Bw As New BinaryWriter(Rsp)
            Select Case Tpo
               Case &H12
                  ' PRELOGIN: VERSION, ENCRYPTION 2 (not supported), INSTOPT, THREADID, MARS.
                  Bw.Write(New Byte() {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 4, 4, 0, 38, 0, 1, &HFF,
                                       11, 0, 0, 0, 0, 0, 2, 0, 0, 0, 0, 0, 0})
               Case &H10
                  Cnn = Login_Pro(Msg, Bw)
               Case &H3
                  Rpc_Pro(Msg, Cnn, Bw)
               Case Else
                  Err_Esc(Bw, 50000, String.Format("Mensaje TDS {0:X2} no soportado", Tpo))
                  Done_Esc(Bw, &HFD, 2, 0)
            End Select
            Bw.Flush()
            Dim Dat As Byte() = Rsp.ToArray(), Lng As Integer = Dat.Length + 8
            Stm.Write(New Byte() {4, 1, CByte(Lng >> 8), CByte(Lng And &HFF), 0, 0, 1, 0}, 0, 8)
            Stm.Write(Dat, 0, Dat.Length)
            If Tpo = &H10 AndAlso Cnn Is Nothing Then Exit Do
         Loop
      Catch ex As IOException
      Finally
         If Cnn IsNot Nothing Then Cnn.Close()
         Cli.Close()
      End Try
   End Sub

   ''' <summary>
   ''' Joins the packets of one message (the last has bit 1 of its status set). Nothing when the
   ''' client has closed.
   ''' </summary>
   Private Function Msg_Lee(ByVal Stm As Stream, ByRef Tpo As Byte) As Byte()
      Dim Msg As New MemoryStream, Cab(7) As Byte
      Do
         If Not Byts_Lee(Stm, Cab) Then Return Nothing
         Tpo = Cab(0)
         Dim Dat(Cab(2) * 256 + Cab(3) - 9) As Byte
         If Not Byts_Lee(Stm, Dat) Then Return Nothing
         Msg.Write(Dat, 0, Dat.Length)
      Loop Until (Cab(1) And 1) = 1
      Return Msg.ToArray()
   End Function
   Private Function Byts_Lee(ByVal Stm As Stream, ByVal Buf As Byte()) As Boolean
      Dim Pos As Integer = 0
      Do While Pos < Buf.Length
         Dim N As Integer = Stm.Read(Buf, Pos, Buf.Length - Pos)
         If N = 0 Then Return False
         Pos += N
      Loop
      Return True
   End Function

   ''' <summary>
   ''' LOGIN7: opens D.db for database D, attached a second time as dbo so that [dbo].[T] resolves.
   ''' Returns Nothing when there is no such file.
   ''' </summary>
   Private Function Login_Pro(ByVal Msg As Byte(), ByVal Bw As BinaryWriter) As SqliteConnection
      Dim BD As String = Encoding.Unicode.GetString(Msg, BitConverter.ToUInt16(Msg, 68), BitConverter.ToUInt16(Msg, 70) * 2)
      Dim Arch As String = Path.Combine(_Fldr, BD & ".db")
      If Not File.Exists(Arch) Then
         Err_Esc(Bw, 4060, String.Format("Cannot open database ""{0}"" requested by the login. The login failed.", BD))
         Done_Esc(Bw, &HFD, 2, 0)
         Return Nothing
      End If
      Dim Cnn As New SqliteConnection("Data Source=" & Arch)
      Cnn.Open()
      Using Cmd As New SqliteCommand("ATTACH DATABASE @Arch AS dbo", Cnn)
         Cmd.Parameters.AddWithValue("@Arch", Arch)
         Cmd.ExecuteNonQuery()
      End Using
      ' ENVCHANGE database, ENVCHANGE SQL collation (SQL_Latin1_General_CP1_CI_AS), LOGINACK, DONE.
      Bw.Write(CByte(&HE3)) : Bw.Write(CUShort(3 + BD.Length * 2)) : Bw.Write(CByte(1)) : BVar_Esc(Bw, BD) : Bw.Write(CByte(0))
      Bw.Write(New Byte() {&HE3, 8, 0, 7, 5, 9, 4, &HD0, 0, &H34, 0})
      Bw.Write(CByte(&HAD)) : Bw.Write(CUShort(22)) : Bw.Write(New Byte() {1, &H74, 0, 0, 4})
      BVar_Esc(Bw, "SqlSvr") : Bw.Write(New Byte() {11, 0, 0, 0})
      Done_Esc(Bw, &HFD, 0, 0)
      Return Cnn
   End Function

   ''' <summary>
   ''' RPC to sp_executesql: the first value is the statement, the second the declared parameters,
   ''' the others are bound by their names. SQLite's errors go back with its code as the number,
   ''' but a UNIQUE constraint (a duplicate key) as SQL Server's 2627.
   ''' </summary>
   Private Sub Rpc_Pro(ByVal Msg As Byte(), ByVal Cnn As SqliteConnection, ByVal Bw As BinaryWriter)
      Dim Pos As Integer = BitConverter.ToInt32(Msg, 0)
      Dim LngNom As Integer = BitConverter.ToUInt16(Msg, Pos)
      Pos += If(LngNom = &HFFFF, 4, 2 + LngNom * 2) + 2
      Dim Noms As New List(Of String), Vlrs As New List(Of Object)
      Do While Pos < Msg.Length
         Noms.Add(Encoding.Unicode.GetString(Msg, Pos + 1, Msg(Pos) * 2))
         Pos += 2 + Msg(Pos) * 2
         Vlrs.Add(Vlr_Lee(Msg, Pos))
      Loop
      Try
         Using Cmd As New SqliteCommand(CStr(Vlrs(0)), Cnn)
            For I As Integer = 2 To Noms.Count - 1
               Cmd.Parameters.AddWithValue(Noms(I), Vlrs(I))
            Next
            Done_Esc(Bw, &HFF, &H11, Cmd.ExecuteNonQuery())
         End Using
         Bw.Write(CByte(&H79)) : Bw.Write(0)
         Done_Esc(Bw, &HFE, 0, 0)
      Catch ex As SqliteException
         Err_Esc(Bw, If(ex.Message.Contains("UNIQUE constraint failed"), 2627, CInt(ex.ErrorCode)), ex.Message)
         Done_Esc(Bw, &HFE, 2, 0)
      End Try
   End Sub

   ''' <summary>
   ''' Reads a parameter's TYPE_INFO and value: NVARCHAR (PLP when its length is FFFF), INTN,
   ''' BITN, DATETIMN, NUMERICN/DECIMALN and FLTN. A length of 0 is NULL.
   ''' </summary>
   Private Function Vlr_Lee(ByVal Msg As Byte(), ByRef Pos As Integer) As Object
      Dim Tpo As Byte = Msg(Pos)
      If Tpo = &HE7 Then
         Dim EsPlp As Boolean = BitConverter.ToUInt16(Msg, Pos + 1) = &HFFFF, Txt As New MemoryStream
         Pos += 8
         If EsPlp Then
            If BitConverter.ToInt64(Msg, Pos) = -1 Then Pos += 8 : Return DBNull.Value
            Pos += 8
            Do While BitConverter.ToInt32(Msg, Pos) > 0
               Txt.Write(Msg, Pos + 4, BitConverter.ToInt32(Msg, Pos))
               Pos += 4 + BitConverter.ToInt32(Msg, Pos)
            Loop
            Pos += 4
         Else
            Dim Lng As Integer = BitConverter.ToUInt16(Msg, Pos)
            Pos += 2
            If Lng = &HFFFF Then Return DBNull.Value
            Txt.Write(Msg, Pos, Lng)
            Pos += Lng
         End If
         Return Encoding.Unicode.GetString(Txt.ToArray())
      End If
      Dim Scl As Byte = 0
      If Tpo = &H6A OrElse Tpo = &H6C Then
         Scl = Msg(Pos + 3)
         Pos += 2
      End If
      Dim LngVlr As Integer = Msg(Pos + 2), Ini As Integer = Pos + 3
      Pos = Ini + LngVlr
      If LngVlr = 0 Then Return DBNull.Value
      Select Case Tpo
         Case &H26
            Select Case LngVlr
               Case 1 : Return Msg(Ini)
               Case 2 : Return BitConverter.ToInt16(Msg, Ini)
               Case 4 : Return BitConverter.ToInt32(Msg, Ini)
               Case Else : Return BitConverter.ToInt64(Msg, Ini)
            End Select
         Case &H68
            Return Msg(Ini) <> 0
         Case &H6F
            Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(Msg, Ini)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(Msg, Ini + 4) / 0.3))
         Case &H6A, &H6C
            Dim Mag(15) As Byte
            Array.Copy(Msg, Ini + 1, Mag, 0, LngVlr - 1)
            Return New Decimal(BitConverter.ToInt32(Mag, 0), BitConverter.ToInt32(Mag, 4), BitConverter.ToInt32(Mag, 8), Msg(Ini) = 0, Scl)
         Case &H6D
            Return If(LngVlr = 4, CDbl(BitConverter.ToSingle(Msg, Ini)), BitConverter.ToDouble(Msg, Ini))
      End Select
      Throw New NotSupportedException(String.Format("Tipo TDS {0:X2} no soportado", Tpo))
   End Function

   Private Sub BVar_Esc(ByVal Bw As BinaryWriter, ByVal Txt As String)
      Bw.Write(CByte(Txt.Length))
      Bw.Write(Encoding.Unicode.GetBytes(Txt))
   End Sub
   ''' <summary>
   ''' DONE (FD), DONEPROC (FE) or DONEINPROC (FF): status (1 more, 2 error, 10 count) and rows.
   ''' </summary>
   Private Sub Done_Esc(ByVal Bw As BinaryWriter, ByVal Tkn As Byte, ByVal Sts As UShort, ByVal Nro As Long)
      Bw.Write(Tkn) : Bw.Write(Sts) : Bw.Write(CUShort(0)) : Bw.Write(Nro)
   End Sub
   ''' <summary>
   ''' ERROR: number, state 1, class 16, message, server, no procedure, line 1.
   ''' </summary>
   Private Sub Err_Esc(ByVal Bw As BinaryWriter, ByVal Nro As Integer, ByVal Msg As String)
      Bw.Write(CByte(&HAA)) : Bw.Write(CUShort(26 + Msg.Length * 2))
      Bw.Write(Nro) : Bw.Write(New Byte() {1, 16}) : Bw.Write(CUShort(Msg.Length)) : Bw.Write(Encoding.Unicode.GetBytes(Msg))
      BVar_Esc(Bw, "SqlSvr") : Bw.Write(CByte(0)) : Bw.Write(1)
   End Sub
End Module
