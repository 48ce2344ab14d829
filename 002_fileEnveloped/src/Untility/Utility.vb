Option Strict On
Option Explicit On

Imports System
Imports System.IO
Imports System.Xml
Imports System.Text

Namespace Untility
Public Class Utility

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Hashes the file contents with the algorithm named by an XML-DSig digest URI, matched
    ''' case-insensitively through ToUpper, and returns the digest in Base64. For SHA-1, 20 bytes
    ''' become 28 characters; for SHA-256, 32 bytes become 44. An unknown URI or any failure opening
    ''' or reading the file returns "", so "" must be treated as no hash. A null argAlgo throws
    ''' before any Try.
    ''' </summary>
    Public Function GetFileHash(argFilePath As String, argAlgo As String) As String

        If argAlgo.ToUpper() = "HTTP://WWW.W3.ORG/2000/09/XMLDSIG#SHA1" Then
            Try
                Dim hash_provider As New System.Security.Cryptography.SHA1CryptoServiceProvider
                ' FileShare.ReadWrite lets the file be hashed while another process still has it
                ' open for writing.
                Dim fs_org As System.IO.FileStream = New System.IO.FileStream(argFilePath, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)
                Dim hash_org() As Byte
                hash_org = hash_provider.ComputeHash(fs_org)
                fs_org.Close()
                Return Convert.ToBase64String(hash_org)
            Catch
                Return ""
            End Try
        ElseIf argAlgo.ToUpper() = "HTTP://WWW.W3.ORG/2001/04/XMLDSIG-MORE#SHA256" Then
            Try
                Dim hash_provider As New System.Security.Cryptography.SHA256CryptoServiceProvider
                Dim fs_org As System.IO.FileStream = New System.IO.FileStream(argFilePath, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)
                Dim hash_org() As Byte
                hash_org = hash_provider.ComputeHash(fs_org)
                fs_org.Close()
                Return Convert.ToBase64String(hash_org)
            Catch
                Return ""
            End Try
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Uses the same URI matching and Base64 output as GetFileHash, but over the UTF-8 bytes of
    ''' argString. A null argString makes GetBytes throw, which is caught and returns "".
    ''' </summary>
    Public Function GetStrHash(argString As String, argAlgo As String) As String
        If argAlgo.ToUpper() = "HTTP://WWW.W3.ORG/2000/09/XMLDSIG#SHA1" Then
            Dim hash_provider As New System.Security.Cryptography.SHA1CryptoServiceProvider
            Dim hash_org() As Byte
            Try
                Dim str_org() As Byte = System.Text.Encoding.UTF8.GetBytes(argString)
                hash_org = hash_provider.ComputeHash(str_org)
                Return Convert.ToBase64String(hash_org)
            Catch
                Return ""
            End Try
        ElseIf argAlgo.ToUpper() = "HTTP://WWW.W3.ORG/2001/04/XMLDSIG-MORE#SHA256" Then
            Try
                Dim hash_provider As New System.Security.Cryptography.SHA256CryptoServiceProvider
                Dim hash_org() As Byte
                Dim str_org() As Byte = System.Text.Encoding.UTF8.GetBytes(argString)
                hash_org = hash_provider.ComputeHash(str_org)
                Return Convert.ToBase64String(hash_org)
            Catch
                Return ""
            End Try
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Parses argXML and runs it through the inclusive C14N transform, which drops comments, then
    ''' reads the canonical bytes back as text. Malformed XML or any other failure returns "" from
    ''' the initial value of cXML.
    ''' </summary>
    Public Function GetCanonicalXML(argXML As String) As String
        Dim cXML As String = ""

        Try
            Dim xmlDoc As XmlDocument
            xmlDoc = New XmlDocument
            xmlDoc.LoadXml(argXML)
            Dim fdt As System.Security.Cryptography.Xml.XmlDsigC14NTransform
            fdt = New System.Security.Cryptography.Xml.XmlDsigC14NTransform()
            fdt.LoadInput(xmlDoc) ' 取得轉化輸出結果
            Dim trst As Stream = CType(fdt.GetOutput(GetType(Stream)), Stream)
            Dim stm As StreamReader = New StreamReader(trst)   ' 顯示輸出結果
            cXML = stm.ReadToEnd() ' 微軟將XML裡面的 13 轉成 &#xD, 這是多餘的
            ' Only the exact "&#xD;" form is removed. The IndexOf test just skips the Replace when
            ' no carriage-return reference occurs.
            If cXML.IndexOf("&#xD") <> -1 Then
                cXML = cXML.Replace("&#xD;", "") '把多惰性的東西刪除
            End If
        Catch
        End Try

        Return cXML
    End Function

    ''' <summary>
    ''' Returns the part after the last backslash and before the last dot. For example,
    ''' "C:\data\report.v1.xml" gives nLeft 8 and nRight 17, so the result is "report.v1". When
    ''' there is no dot, or the only dot lies in a folder name, nRight falls before nLeft and the
    ''' rest of the name is kept. With no backslash, nLeft is 0.
    ''' </summary>
    Public Function getFileNameNoExtension(fileName As String) As String
        Dim nLeft As Integer = fileName.LastIndexOf("\") + 1
        Dim nRight As Integer = fileName.LastIndexOf(".")
        If nRight < nLeft Then nRight = fileName.Length
        Return fileName.Substring(nLeft, nRight - nLeft)
    End Function


    ''' <summary>
    ''' Returns everything before the last backslash, without a trailing one: "C:\data\a.xml" gives
    ''' "C:\data". A name with no backslash makes LastIndexOf return -1, and Substring then throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Function getFileFolder(fileName As String) As String
        Dim nRight As Integer = fileName.LastIndexOf("\")
        Return fileName.Substring(0, nRight)
    End Function


    ''' <summary>
    ''' Returns the label of the first ready drive whose root name, such as "C:\", begins
    ''' currentDir. The StartsWith test is case-sensitive, and "" means no ready drive matched.
    ''' </summary>
    Public Function GetDriveVolumeLabel(currentDir As String) As String
        Dim myDrives As DriveInfo()
        myDrives = DriveInfo.GetDrives()
        For i As Integer = 0 To myDrives.Length - 1
            If myDrives(i).IsReady And currentDir.StartsWith(myDrives(i).Name) Then
                Return myDrives(i).VolumeLabel
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' 檢查欲轉換的資料是否為數字
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Function CheckNumber(argNumStr As String) As Boolean

        '先判斷是否以空白字串傳入
        If argNumStr = "" Then
            ' VB's = treats Nothing as equal to "", so a null argument also ends here.
            Return False
        End If

        '再利用integer.Parse來判斷
        Try
            ' Only values that parse as a positive Int32 are accepted: "0", "-5", "1.5" and
            ' "3000000000" all return False. Integer.Parse tolerates surrounding spaces and a
            ' leading "+", so " +7 " returns True.
            Dim number As Integer = Integer.Parse(argNumStr)
            If number <= 0 Then
                Return False
            End If
        Catch
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Every date part is zero-padded, so a Minguo date is 7 characters, 13 with argTime 1, and 16
    ''' with argTime 2 (three-digit milliseconds). A Gregorian date is 8 characters.
    ''' </summary>
    Public Function GetSysDateTime(argFmt As Integer, argTime As Integer) As String
        ' 處理函數 - 組合系統或服務的日期時間
        ' argFmt -> 0:民國年 其他:西元年
        ' argTime -> 1:含時分秒 2:含時分秒毫秒 其他:只有日期

        Dim dtDt As DateTime = System.DateTime.Now()
        Dim strYear As String = dtDt.Year.ToString()
        If argFmt = 0 Then
            ' A year of 1911 plus n becomes n padded to three digits; callers that slice this
            ' string rely on that fixed width.
            strYear = (dtDt.Year - 1911).ToString().PadLeft(3, "0"c)
        End If
        Dim strTime As String = ""
        If argTime = 1 Then
            strTime = dtDt.Hour.ToString().PadLeft(2, "0"c) & dtDt.Minute.ToString().PadLeft(2, "0"c) & dtDt.Second.ToString().PadLeft(2, "0"c)
        ElseIf argTime = 2 Then
            strTime = dtDt.Hour.ToString().PadLeft(2, "0"c) & dtDt.Minute.ToString().PadLeft(2, "0"c) & dtDt.Second.ToString().PadLeft(2, "0"c) & dtDt.Millisecond.ToString().PadLeft(3, "0"c)
        End If

        Return strYear & dtDt.Month.ToString().PadLeft(2, "0"c) & dtDt.Day.ToString().PadLeft(2, "0"c) & strTime
    End Function

End Class
End Namespace
