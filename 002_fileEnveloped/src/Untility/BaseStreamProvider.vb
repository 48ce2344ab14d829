Imports System.IO

Namespace Untility
''' <summary>
''' StreamProvider媒體模式，實體透過filePath來取得實體檔案流到Stream.
''' </summary>
''' <remarks></remarks>
Public MustInherit Class BaseStreamProvider
    ''' <summary>
    ''' Each subclass returns a readable stream for the named file, and callers obtain an instance
    ''' through Create rather than choosing a subclass themselves.
    ''' </summary>
    Public MustOverride Function getStream(ByVal fileName As String) As Stream

    ''' <summary>
    ''' Returns a file-backed StreamProvider only when XMLFile.mediaEnveFiles is Nothing or has no
    ''' entry for xf.fileName. Every other outcome, including an exception from the lookup, gives
    ''' Nothing, so callers must check the result before calling getStream.
    ''' </summary>
    Public Shared Function Create(ByVal xf As XMLFile) As BaseStreamProvider
        Try
            If XMLFile.mediaEnveFiles IsNot Nothing AndAlso XMLFile.mediaEnveFiles(xf.fileName) IsNot Nothing Then
            Else
                Return New StreamProvider()
            End If
        Catch ex As Exception
            Dim s As String = ex.Message
            Return Nothing
        End Try

        Return Nothing
    End Function

End Class


Public Class StreamProvider
    Inherits BaseStreamProvider
    ''' <summary>
    ''' Copies the whole file into memory and closes the file before returning, so the file handle
    ''' is held only for the copy and the caller gets a stream positioned at 0. A missing or
    ''' unopenable file throws from the FileStream constructor, which sits outside the Try. A
    ''' failure during the copy returns Nothing.
    ''' </summary>
    Public Overrides Function getStream(ByVal fileName As String) As Stream
        Dim stream As FileStream = New FileStream(fileName, FileMode.Open, FileAccess.Read)  ' 這裡有可能檔案鎖定，所以2次讀取合併成1次讀取就不要遇到 另一個處理序已經使用檔案造成鎖定狀況
        Dim ms As New MemoryStream()
        Dim readActualLen As Integer
        '2014/4/3 改為read前readActualLen,bytes SetLength 1KB, length 亦是 1KB
        Dim bytes(1024) As Byte

        Try
            ms = StreamToMemory(stream)

            stream.Close()
            Return ms

        Catch ex As Exception
            ms.Close()
            stream.Close()
            Return Nothing
        End Try

    End Function
    Private Shared Function StreamToMemory(input As Stream) As MemoryStream
        Const bufferSize As Integer = 1024
        Dim ret As MemoryStream
        Dim buffer = New Byte(bufferSize - 1) {}
        Dim bytesRead = bufferSize

        ' Pre-sizing from Length avoids regrowing the buffer. CType throws OverflowException for
        ' inputs larger than Integer.MaxValue bytes, and getStream turns that into Nothing.
        If input.CanSeek Then

            ret = New MemoryStream(CType(input.Length, Integer))
        Else
            ret = New MemoryStream()
        End If

        While True
            ' bytesRead also serves as the request size. After a short read, such as 300 of 1024
            ' bytes, later reads ask for at most 300 bytes. The loop still ends only when Read
            ' returns 0.
            bytesRead = input.Read(buffer, 0, bytesRead)
            If bytesRead = 0 Then Exit While

            ret.Write(buffer, 0, bytesRead)
        End While

        ' Rewind so the caller reads from the first byte instead of from the end of the copied
        ' data.
        ret.Position = 0


        Return ret

    End Function
End Class

End Namespace
