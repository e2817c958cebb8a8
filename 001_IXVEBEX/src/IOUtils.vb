' Reads and writes whole text files, reporting failures through a message box or ErrorLog.Log and
' returning Nothing or False instead of throwing, and gzip-compresses UTF-8 strings to bytes and
' back in memory. ISI2FileInfo builds a backslash-separated full path from its parts, or splits
' one into them, and then reads the file's timestamps and size once.
Imports System.IO


Public Class IOUtils

    Public Shared Function ReadTextFile(ByVal FilePath As String) As String
        Try
            ' A missing file shows a message and returns Nothing, so callers must check for
            ' Nothing.
            If File.Exists(FilePath) = False Then
                MessageBox.Show("Errore: Il file  " + FilePath + "  non esiste!")
                Return Nothing
            End If
            Using sr As StreamReader = File.OpenText(FilePath)
                Dim str As String = sr.ReadToEnd()
                sr.Close()
                Return str
            End Using
        Catch ex As Exception
            ' Any read failure is logged and also returns Nothing.
            Call ErrorLog.Log("Errore nella lettura del file  " + FilePath, ex, False, "", True, True, False)
            Return Nothing
        End Try
    End Function

    Public Shared Function WriteTextFile(ByVal FilePath As String, ByVal FileContent As String, Optional ByVal Overwrite As Boolean = False) As Boolean
        Try
            If File.Exists(FilePath) Then
                ' Without Overwrite an existing file is refused with False. If Delete fails, the
                ' error is only logged and execution continues to CreateText, whose own failure is
                ' caught below.
                If Overwrite Then
                    Try
                        'se il file esiste e sono in modalità sovrascrivi, cancello il file e lo ricreo poi
                        File.Delete(FilePath)
                    Catch ex As Exception
                        Call ErrorLog.Log("WriteTextFile", ex, False, "Impossibile sovvrascrivere il file '" & FilePath & "'", True, True, False)
                    End Try
                Else
                    MessageBox.Show("Il file  " + FilePath + " esiste già!")
                    Return False
                End If
            End If
            Using sw As StreamWriter = File.CreateText(FilePath)
                sw.Write(FileContent)
                sw.Close()
            End Using

            Return True
        Catch ex As Exception
            Call ErrorLog.Log("Errore nella scrittura del file  " + FilePath + "  FileContent.length=" + FileContent.Length.ToString(), ex, False, "", True, True, False)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Expects bytes in the gzip format written by CompressString; StreamReader decodes them as
    ''' UTF-8 by default.
    ''' </summary>
    Public Shared Function DecompressString(bytes() As Byte) As String
        Using input As New MemoryStream(bytes),
    output As New System.IO.Compression.GZipStream(input, IO.Compression.CompressionMode.Decompress),
    reader = New StreamReader(output)
            Return reader.ReadToEnd()
        End Using
    End Function

    Public Shared Function CompressString(input As String) As Byte()
        Using output As New MemoryStream(),
    gzip = New System.IO.Compression.GZipStream(output, IO.Compression.CompressionMode.Compress)
            Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(input)
            gzip.Write(bytes, 0, bytes.Length)
            ' Closing the gzip stream flushes its last block and footer into output before ToArray
            ' copies the bytes.
            gzip.Close()
            Return output.ToArray()
        End Using
    End Function
End Class

Public Class ISI2FileInfo
    Public Property fileName As String
    Public Property filePath As String
    Public Property filePathName As String
    Public Property fileDimension As Long
    Public Property fileDateLastMod As DateTime
    Public Property fileDateLastAccess As DateTime

    Public Sub New(ByVal completePath As String)
        filePathName = completePath

        fileName = GetFileNameFromCopletePath(filePathName)
        filePath = GetFilePathFromCopletePath(filePathName)
        Init()
    End Sub
    Public Sub New(ByVal fileName As String, ByVal filePath As String)
        ' Example: filePath "C:\dati" and fileName "a.txt" give "C:\dati\a.txt"; a trailing
        ' backslash is not doubled.
        filePathName = IIf(filePath.EndsWith("\"), filePath + fileName, filePath + "\" + fileName).ToString
        Me.fileName = fileName
        Me.filePath = filePath
        Init()
    End Sub
    ''' <summary>
    ''' Metadata is read only at construction and never refreshed; FileInfo.Length throws if the
    ''' file does not exist.
    ''' </summary>
    Private Sub Init()
        fileDateLastAccess = File.GetLastAccessTime(filePathName)
        fileDateLastMod = File.GetLastWriteTime(filePathName)
        Dim fileInfo As New System.IO.FileInfo(filePathName)
        fileDimension = fileInfo.Length
    End Sub
    Public Function GetFileDimensionKB() As Long
        ' Integer division truncates, so 1500 bytes gives 1.
        Return fileDimension \ 1024
    End Function
    Private Function GetFilePathFromCopletePath(ByVal completePath As String) As String
        ' Example: "C:\dati\a.txt" gives "C:\dati"; with no backslash, LastIndexOf returns -1 and
        ' Substring throws.
        Return completePath.Substring(0, completePath.LastIndexOf("\"))
    End Function
    Private Function GetFileNameFromCopletePath(ByVal completePath As String) As String
        ' Example: "C:\dati\a.txt" gives "a.txt"; with no backslash, the start is 0 and the whole
        ' string is returned.
        Return completePath.Substring(completePath.LastIndexOf("\") + 1, completePath.Length - completePath.LastIndexOf("\") - 1)
    End Function
End Class
