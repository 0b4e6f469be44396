' Stand-in for the ZipStorer class (genePUB). Reading hands on to System.IO.Compression's ZipArchive.
' Writing lays out the zip records itself, with DeflateStream for deflated entries, because
' ZipArchive cannot write a stored entry (the .epub's mimetype must be stored).
Imports System.IO
Imports System.IO.Compression

Namespace genePUB

    Public Class ZipStorer
        Implements IDisposable

        Public Enum Compression As UShort
            Store = 0
            Deflate = 8
        End Enum

        ''' <summary>
        ''' The library's ZipFileEntry also carries the method, sizes, CRC, offsets, time and
        ''' comment of an entry. This stub's entry carries only the name.
        ''' </summary>
        Public Structure ZipFileEntry
            Public FilenameInZip As String
        End Structure

        Private Class WrittenEntry
            Public Name As Byte()
            Public Comment As Byte()
            Public Method As Compression
            Public DosTime As UShort
            Public DosDate As UShort
            Public Crc As UInteger
            Public CompressedSize As UInteger
            Public Size As UInteger
            Public Offset As UInteger
        End Class

        Private archive As ZipArchive
        Private zipFile As FileStream
        Private written As New List(Of WrittenEntry)
        Private zipComment As String

#Region "Reading"
        Public Shared Function Open(ByVal filename As String, ByVal access As FileAccess) As ZipStorer
            Dim zip As New ZipStorer
            zip.zipFile = New FileStream(filename, FileMode.Open, access)
            zip.archive = New ZipArchive(zip.zipFile, If(access = FileAccess.Read, ZipArchiveMode.Read, ZipArchiveMode.Update))
            Return zip
        End Function

        Public Function ReadCentralDir() As List(Of ZipFileEntry)
            Return archive.Entries.Select(Function(e) New ZipFileEntry With {.FilenameInZip = e.FullName}).ToList()
        End Function

        ''' <summary>
        ''' Missing folders on the way to filename are made. A folder entry (name ending in "/")
        ''' only makes its folder.
        ''' </summary>
        Public Function ExtractFile(ByVal entry As ZipFileEntry, ByVal filename As String) As Boolean
            Dim folder As String = Path.GetDirectoryName(filename)
            If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
            If entry.FilenameInZip.EndsWith("/") Then Return True
            Using source As Stream = archive.GetEntry(entry.FilenameInZip).Open(), target As New FileStream(filename, FileMode.Create)
                source.CopyTo(target)
            End Using
            Return True
        End Function
#End Region

#Region "Writing"
        Public Shared Function Create(ByVal filename As String, ByVal comment As String) As ZipStorer
            Dim zip As New ZipStorer
            zip.zipFile = New FileStream(filename, FileMode.Create, FileAccess.Write)
            zip.zipComment = comment
            Return zip
        End Function

        Public Sub AddFile(ByVal method As Compression, ByVal pathname As String, ByVal filenameInZip As String, ByVal comment As String)
            Using source As New FileStream(pathname, FileMode.Open, FileAccess.Read)
                AddStream(method, filenameInZip, source, File.GetLastWriteTime(pathname), comment)
            End Using
        End Sub

        ''' <summary>
        ''' Writes the entry's local header and data at once, in the order of the calls, so the
        ''' first entry added is the first in the zip. Names get "/" separators.
        ''' </summary>
        Public Sub AddStream(ByVal method As Compression, ByVal filenameInZip As String, ByVal source As Stream, ByVal modTime As DateTime, ByVal comment As String)
            Dim raw As New MemoryStream
            source.CopyTo(raw)
            Dim data As Byte() = raw.ToArray()
            If method = Compression.Deflate Then
                Dim packed As New MemoryStream
                Using deflater As New DeflateStream(packed, CompressionMode.Compress, True)
                    deflater.Write(data, 0, data.Length)
                End Using
                data = packed.ToArray()
            End If

            Dim entry As New WrittenEntry With {
                .Name = Text.Encoding.UTF8.GetBytes(filenameInZip.Replace("\", "/")),
                .Comment = Text.Encoding.UTF8.GetBytes(If(comment, "")),
                .Method = method,
                .DosTime = CUShort((modTime.Hour << 11) Or (modTime.Minute << 5) Or (modTime.Second \ 2)),
                .DosDate = CUShort(((modTime.Year - 1980) << 9) Or (modTime.Month << 5) Or modTime.Day),
                .Crc = Crc32(raw.ToArray()),
                .CompressedSize = CUInt(data.Length),
                .Size = CUInt(raw.Length),
                .Offset = CUInt(zipFile.Position)}

            Dim header As New BinaryWriter(zipFile)
            header.Write(&H4034B50UI)
            header.Write(CUShort(20))
            header.Write(CUShort(&H800))
            WriteEntryFields(header, entry)
            header.Write(CUShort(0))
            header.Write(entry.Name)
            header.Write(data)
            header.Flush()
            written.Add(entry)
        End Sub

        Private Sub WriteEntryFields(ByVal writer As BinaryWriter, ByVal entry As WrittenEntry)
            writer.Write(CUShort(entry.Method))
            writer.Write(entry.DosTime)
            writer.Write(entry.DosDate)
            writer.Write(entry.Crc)
            writer.Write(entry.CompressedSize)
            writer.Write(entry.Size)
            writer.Write(CUShort(entry.Name.Length))
        End Sub

        Private Shared Function Crc32(ByVal data As Byte()) As UInteger
            Dim crc As UInteger = &HFFFFFFFFUI
            For Each b As Byte In data
                crc = crc Xor b
                For bit As Integer = 0 To 7
                    crc = If((crc And 1UI) = 1UI, (crc >> 1) Xor &HEDB88320UI, crc >> 1)
                Next
            Next
            Return Not crc
        End Function
#End Region

        ''' <summary>
        ''' For a zip made with Create, writes the central directory and its end record.
        ''' </summary>
        Public Sub Close()
            If archive IsNot Nothing Then
                archive.Dispose()
                archive = Nothing
            ElseIf zipFile IsNot Nothing Then
                Dim centralStart As Long = zipFile.Position
                Dim writer As New BinaryWriter(zipFile)
                For Each entry In written
                    writer.Write(&H2014B50UI)
                    writer.Write(CUShort(20))
                    writer.Write(CUShort(20))
                    writer.Write(CUShort(&H800))
                    WriteEntryFields(writer, entry)
                    writer.Write(CUShort(0))
                    writer.Write(CUShort(entry.Comment.Length))
                    writer.Write(CUShort(0))
                    writer.Write(CUShort(0))
                    writer.Write(0UI)
                    writer.Write(entry.Offset)
                    writer.Write(entry.Name)
                    writer.Write(entry.Comment)
                Next
                Dim centralSize As Long = zipFile.Position - centralStart
                Dim comment As Byte() = Text.Encoding.UTF8.GetBytes(If(zipComment, ""))
                writer.Write(&H6054B50UI)
                writer.Write(CUShort(0))
                writer.Write(CUShort(0))
                writer.Write(CUShort(written.Count))
                writer.Write(CUShort(written.Count))
                writer.Write(CUInt(centralSize))
                writer.Write(CUInt(centralStart))
                writer.Write(CUShort(comment.Length))
                writer.Write(comment)
                writer.Flush()
            End If
            If zipFile IsNot Nothing Then zipFile.Dispose()
            zipFile = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

    End Class

End Namespace
