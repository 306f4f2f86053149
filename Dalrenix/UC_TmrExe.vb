Public Class UC_TmrExe
   Public Event Tick(ByRef Queda As TimeSpan)
   Public Event IniExe()
   Private _Hor As Integer, _Min As Integer, _HorExe As DateTime

   Public Property EsEnMin() As Boolean

   Public ReadOnly Property EsIniTmr() As Boolean
      Get
         Return tmrSeg.Enabled
      End Get
   End Property

   Public Sub HorIniExe_Set(ByVal Hor As String, ByVal Min As String)
      _Hor = CInt(Hor)
      _Min = CInt(Min)
   End Sub

   ''' <summary>
   ''' Counts down to the next Hor:Min, today if it is still ahead, else tomorrow.
   ''' </summary>
   Public Sub Ini_Tmr()
      _HorExe = Today.AddHours(_Hor).AddMinutes(_Min)
      If _HorExe <= Now Then
         _HorExe = _HorExe.AddDays(1)
      End If
      tmrSeg.Start()
   End Sub
   Public Sub Stop_Tmr()
      tmrSeg.Stop()
   End Sub

   Private Sub tmrSeg_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrSeg.Tick
      Dim Queda As TimeSpan = _HorExe - Now

      If Queda <= TimeSpan.Zero Then
         ' The next run is set first: the load pumps messages, and the ticks meanwhile must count
         ' down to tomorrow instead of starting a second load.
         _HorExe = _HorExe.AddDays(1)
         RaiseEvent IniExe()
         Exit Sub
      End If
      RaiseEvent Tick(Queda)
      lblQda.Text = String.Format("{0:00}:{1:00}:{2:00}", Queda.Hours, Queda.Minutes, Queda.Seconds)
   End Sub
End Class
