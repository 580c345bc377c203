Imports System.IO
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Checksum
Namespace Zip
''' <summary>
''' Thin wrapper over the two worker classes; each call creates a new worker, so no state carries
''' over between calls.
''' </summary>
Public Class RunZip

''' <summary>
''' Compresses every file under Dir, recursively, into a new archive at ZipFile, with entry names
''' relative to Dir.
''' </summary>
Sub ZipToFile(ByVal Dir As String, ByVal ZipFile As String)
    Dim myzip As New ZipFloClass
    myzip.ZipFile(Dir, ZipFile)
End Sub
''' <summary>
''' Turns the worker's string error convention into an exception, so a failed extraction reaches the
''' caller as an IOException carrying the original message.
''' </summary>
Sub UnZipToDir(ByVal file As String, ByVal dir As String)
    Dim unzipC As New UnZipFloClass
    Dim jg As String = unzipC.unZipFile(file, dir)
    ' Substring(3) removes the three-character "1; " prefix.
    If jg.StartsWith("1; ") Then Throw New IOException(jg.Substring(3))  '解压失败

End Sub
End Class

Public Class ZipFloClass
    Public Sub ZipFile(ByVal strFile As String, ByVal strZip As String)

        ' The appended separator makes the root end with it, and zipDir relies on that to cut
        ' entry names; an empty strFile throws here.
        If strFile(strFile.Length - 1) <> Path.DirectorySeparatorChar Then
            strFile += Path.DirectorySeparatorChar
        End If
        ' File.Create overwrites any existing archive; level 6 sits mid-way on the 0-9 deflate
        ' scale, and Finish writes the archive's central directory before disposal.
        Using s As New ZipOutputStream(File.Create(strZip))
            s.SetLevel(6)
            zipDir(strFile, s, strFile)
            s.Finish()
        End Using

    End Sub

    ''' <summary>
    ''' Walks the tree depth-first, passing the same staticFile root to every recursive call; only
    ''' files become entries, so an empty folder leaves no trace in the archive.
    ''' </summary>
    Private Sub zipDir(ByVal strFile As String, ByVal s As ZipOutputStream, ByVal staticFile As String)
        If strFile(strFile.Length - 1) <> Path.DirectorySeparatorChar Then
            strFile += Path.DirectorySeparatorChar
        End If
        Dim crc As New Crc32()
        Dim filenames As String() = Directory.GetFileSystemEntries(strFile)
        Dim entryPath As String
        For Each entryPath In filenames
            If Directory.Exists(entryPath) Then
                zipDir(entryPath, s, staticFile)
            Else
                Dim buffer As Byte()

                Dim fs As FileStream = File.OpenRead(entryPath)

                buffer = New Byte(fs.Length - 1) {}
                fs.Read(buffer, 0, buffer.Length)
                ' staticFile ends with a separator, so its last separator marks where the root
                ' ends; e.g. root C:\data\ and file C:\data\sub\a.txt give the entry name
                ' sub\a.txt.
                Dim tempfile As String = entryPath.Substring((staticFile.LastIndexOf(Path.DirectorySeparatorChar) + 1))
                Dim entry As New ZipEntry(tempfile)

                entry.DateTime = DateTime.Now
                entry.Size = fs.Length
                fs.Close()
                ' One Crc32 serves the whole walk, so Reset clears the previous file's value; size
                ' and CRC are computed over the full buffer and set before PutNextEntry.
                crc.Reset()
                crc.Update(buffer)
                entry.Crc = crc.Value
                s.PutNextEntry(entry)
                s.Write(buffer, 0, buffer.Length)

            End If
        Next entryPath

    End Sub
End Class

Public Class UnZipFloClass
    ''' <summary>
    ''' Extracts each entry of TargetFile under fileDir, skipping any whose resolved path leaves
    ''' fileDir, and reports the outcome through its return value instead of throwing: rootFile on
    ''' success, or "1; " plus the exception message on any failure.
    ''' </summary>
    Public Function unZipFile(ByVal TargetFile As String, ByVal fileDir As String) As String
        Dim rootFile As String = " "
        Dim strmZipInputStream As ZipInputStream = Nothing
        Dim strmWriter As FileStream = Nothing
        Try

            strmZipInputStream = New ZipInputStream(File.OpenRead(TargetFile.Trim))

            Dim strFile As String
            Dim strDirectory As String = fileDir
            ' The trailing backslash stops a sibling folder such as C:\out2 from passing the
            ' prefix test for C:\out.
            Dim strBaseFull As String = Path.GetFullPath(fileDir + "\")
            Dim strrootDirectory As String = " "
            Dim theEntry As ZipEntry
            While Not (InlineAssignHelper(theEntry, strmZipInputStream.GetNextEntry())) Is Nothing
                ' Nested entries yield their first folder plus a backslash, others the whole
                ' folder name; e.g. a\c\d.txt gives a\ and a\b.txt gives a.
                strrootDirectory = Path.GetDirectoryName(theEntry.Name)
                If strrootDirectory.IndexOf("\") >= 0 Then
                    strrootDirectory = strrootDirectory.Substring(0, strrootDirectory.IndexOf("\") + 1)
                End If
                Dim strPath As String = Path.GetDirectoryName(theEntry.Name)
                Dim strFileName As String = Path.GetFileName(theEntry.Name)
                If strPath <> " " Then
                    ' Skips entries whose folder resolves outside the base; e.g. fileDir C:\out
                    ' with entry ..\x.txt resolves to C:\ and is dropped.
                    If Not IsInsideDir(strBaseFull, fileDir + "\" + strPath + "\") Then
                        Continue While
                    End If
                    strDirectory = fileDir + "\" + strPath
                    If Not Directory.Exists(strDirectory) Then
                        Directory.CreateDirectory(strDirectory)
                    End If
                ElseIf strPath = " " AndAlso strFileName <> "" Then
                    strDirectory = fileDir
                    rootFile = strFileName

                ElseIf strPath <> " " AndAlso strFileName <> "" Then
                    If strPath.IndexOf("\") > 0 Then
                        strDirectory = fileDir + "\" + strPath
                    End If
                End If
                If strPath = strrootDirectory Then
                    strDirectory = fileDir + "\" + strrootDirectory
                End If

                If strFileName <> String.Empty Then

                    strFile = strDirectory + "\" + strFileName

                    ' The final file path is checked again before anything is written.
                    If Not IsInsideDir(strBaseFull, strFile) Then
                        Continue While
                    End If

                    ' Overwrites any existing file, then copies the entry in 2048-byte chunks
                    ' until Read returns 0 at the end of the current entry.
                    strmWriter = File.Create(strFile)

                    Dim size As Integer = 2048
                    Dim data(2047) As Byte
                    While True
                        size = strmZipInputStream.Read(data, 0, data.Length)

                        If size > 0 Then
                            strmWriter.Write(data, 0, size)

                        Else
                            Exit While
                        End If
                    End While

                    strmWriter.Close()
                End If
            End While
            strmZipInputStream.Close()

            Return rootFile
        Catch ex As Exception

            Return "1; " + ex.Message

        Finally
            If strmWriter IsNot Nothing Then strmWriter.Close()
            If strmZipInputStream IsNot Nothing Then strmZipInputStream.Close()
        End Try
    End Function
    ''' <summary>
    ''' Compares the normalized full path against the base prefix, ignoring case as Windows paths
    ''' do.
    ''' </summary>
    Private Shared Function IsInsideDir(ByVal baseFull As String, ByVal target As String) As Boolean
        Return Path.GetFullPath(target).StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
    End Function
    ''' <summary>
    ''' Stores and returns the value, so the While condition can fetch the next entry and test it
    ''' for Nothing in one expression.
    ''' </summary>
    Private Shared Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function
End Class
End Namespace
