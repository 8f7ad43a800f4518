' Stand-in for the java.io / java.util.zip classes of J#'s vjslib, which is not served for this host.
' Only the members the program calls, done over System.IO and System.IO.Compression.
Imports System.IO
Imports System.IO.Compression

Namespace java.io
    Public Class FileInputStream
        Private ReadOnly Src As FileStream

        Public Sub New(ByVal name As String)
            Src = File.OpenRead(name)
        End Sub

        ''' <summary>Reads into a signed-byte buffer; returns -1 at the end of the file, as Java does.</summary>
        Public Function read(ByVal b As SByte(), ByVal off As Integer, ByVal len As Integer) As Integer
            Dim Buf(len - 1) As Byte
            Dim N As Integer = Src.Read(Buf, 0, len)
            ' A len of 0 also gives -1 here, where Java's read returns 0 for a zero length.
            If N <= 0 Then Return -1
            Buffer.BlockCopy(Buf, 0, b, off, N)
            Return N
        End Function

        Public Sub close()
            Src.Dispose()
        End Sub
    End Class

    Public Class FileOutputStream
        Friend ReadOnly Dest As FileStream

        Public Sub New(ByVal name As String)
            Dest = New FileStream(name, FileMode.Create, FileAccess.ReadWrite)
        End Sub

        Public Sub close()
            Dest.Dispose()
        End Sub
    End Class
End Namespace

Namespace java.util.zip
    Public Class ZipEntry
        Public Const STORED As Integer = 0
        Public Const DEFLATED As Integer = 8
        Friend ReadOnly Name As String
        Friend Method As Integer = DEFLATED

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public Sub setMethod(ByVal method As Integer)
            Me.Method = method
        End Sub
    End Class

    Public Class ZipOutputStream
        Private ReadOnly Archive As ZipArchive
        Private Entry As Stream

        Public Sub New(ByVal out As java.io.FileOutputStream)
            ' leaveOpen True means close here leaves the file open, unlike Java's
            ' ZipOutputStream.close, which also closes the underlying stream.
            Archive = New ZipArchive(out.Dest, ZipArchiveMode.Create, True)
        End Sub

        Public Sub putNextEntry(ByVal e As ZipEntry)
            closeEntry()
            Entry = Archive.CreateEntry(e.Name, If(e.Method = ZipEntry.STORED, CompressionLevel.NoCompression, CompressionLevel.Optimal)).Open()
        End Sub

        Public Sub write(ByVal b As SByte(), ByVal off As Integer, ByVal len As Integer)
            Dim Buf(len - 1) As Byte
            Buffer.BlockCopy(b, off, Buf, 0, len)
            Entry.Write(Buf, 0, len)
        End Sub

        Public Sub closeEntry()
            If Entry IsNot Nothing Then Entry.Dispose() : Entry = Nothing
        End Sub

        Public Sub close()
            closeEntry()
            Archive.Dispose()
        End Sub
    End Class
End Namespace
