Imports System.IO
Imports System.IO.Compression

Public Class MgrZip
   ''' <summary>
   ''' Extracts every file of the archive into FldrDst, replacing files of the same name. ErrZip is
   ''' Nothing when it worked, else the exception, which is not thrown.
   ''' </summary>
   Public Sub Arch_UnzipAll(ByVal Arch As String, ByVal FldrDst As String, ByRef ErrZip As Exception)
      ErrZip = Nothing
      Try
         Using Zip As ZipArchive = ZipFile.OpenRead(Arch)
            For Each Ent As ZipArchiveEntry In Zip.Entries
               If Ent.Name = "" Then Continue For
               Dim ArchDst As String = Path.Combine(FldrDst, Ent.FullName)
               Directory.CreateDirectory(Path.GetDirectoryName(ArchDst))
               Ent.ExtractToFile(ArchDst, True)
            Next
         End Using
      Catch ex As Exception
         ErrZip = ex
      End Try
   End Sub
End Class
