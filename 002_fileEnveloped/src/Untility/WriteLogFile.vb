Imports System.IO
Namespace Untility
Public Class WriteLogFile

    ''' <summary>
    ''' Full path of the target log. Either constructor sets it to one file per day, named from the
    ''' Minguo date, and it can be reassigned before WriteLog.
    ''' </summary>
    Public LogFileName As String = ""
    ''' <summary>
    ''' Holds formatted lines queued by AddLog until WriteLog writes and clears them.
    ''' </summary>
    Private arrMsg As New ArrayList

    Public Sub New()
        ' Path.GetFullPath(".") resolves against the process's current directory. The log
        ' subfolder must already exist for WriteLog to open the file.
        LogFileName = Path.GetFullPath(".") & "\log\Envelop_" & GetSysDateTime(0, 0) & ".LOG"
    End Sub

    Public Sub New(argLogFilePath As String, other As String)
        ' other is inserted between "Envelop_" and the date, so other "A" gives Envelop_A followed
        ' by the seven-digit date.
        LogFileName = argLogFilePath & "\Envelop_" & other & GetSysDateTime(0, 0) & ".LOG"
    End Sub

    ''' <summary>
    ''' Queues a timestamped line in memory. Nothing reaches disk until WriteLog runs, so callers
    ''' must call WriteLog to persist queued lines. Once 1000 lines are queued, each further message
    ''' goes straight through WriteLog together with the queue.
    ''' </summary>
    Public Sub AddLog(argMsg As String)

        If arrMsg.Count < 1000 Then
            Dim strTmp As String = GetSysDateTime(0, 1)
            ' The 13-character stamp YYYMMDDhhmmss is sliced into YYY/MM/DD hh:mm:ss, and the
            ' offsets assume a three-digit year.
            strTmp = strTmp.Substring(0, 3) & "/" & strTmp.Substring(3, 2) & "/" & strTmp.Substring(5, 2) & " " &
                    strTmp.Substring(7, 2) & ":" & strTmp.Substring(9, 2) & ":" & strTmp.Substring(11, 2)
            arrMsg.Add("[ " & strTmp & " ] " & argMsg)
        Else
            WriteLog(argMsg)
        End If
    End Sub

    ''' <summary>
    ''' Appends the queued lines in their original order, then argMsg stamped at write time, to
    ''' LogFileName. FileMode.Append creates the file if it is absent. If the open throws, the queue
    ''' is left intact because Clear comes later.
    ''' </summary>
    Public Sub WriteLog(argMsg As String)

        Dim astream As FileStream = New FileStream(LogFileName, FileMode.Append)
        Dim sw As StreamWriter = New StreamWriter(astream)

        If arrMsg.Count > 0 Then
            For i As Integer = 0 To arrMsg.Count - 1
                Dim strTemp As String = arrMsg(i).ToString()
                sw.WriteLine(strTemp)
            Next
            arrMsg.Clear()
        End If
        Dim strTime As String = GetSysDateTime(0, 1)
        strTime = strTime.Substring(0, 3) & "/" & strTime.Substring(3, 2) & "/" & strTime.Substring(5, 2) & " " &
                    strTime.Substring(7, 2) & ":" & strTime.Substring(9, 2) & ":" & strTime.Substring(11, 2)
        Dim str As String = "[ " & strTime & " ] " & argMsg
        sw.WriteLine(str)
        sw.Close()

    End Sub

    ''' <summary>
    ''' Builds the same date string as Utility.GetSysDateTime. This class calls it with argFmt 0, so
    ''' file names and stamps carry the Minguo year.
    ''' </summary>
    Public Function GetSysDateTime(argFmt As Integer, argTime As Integer) As String
        ' 處理函數 - 組合系統或服務的日期時間
        ' argFmt -> 0:民國年 其他:西元年
        ' argTime -> 1:含時分秒 2:含時分秒毫秒 其他:只有日期

        Dim dtDt As DateTime = System.DateTime.Now()
        Dim strYear As String = dtDt.Year.ToString()
        If argFmt = 0 Then
            strYear = (dtDt.Year - 1911).ToString().PadLeft(3, "0"c)
        End If
        Dim strTime As String = ""
        If argTime = 1 Then
            strTime = dtDt.Hour.ToString().PadLeft(2, "0"c) & dtDt.Minute.ToString().PadLeft(2, "0"c) & dtDt.Second.ToString().PadLeft(2, "0"c)
        ElseIf argTime = 2 Then
            strTime = dtDt.Hour.ToString().PadLeft(2, "0"c) & dtDt.Minute.ToString().PadLeft(2, "0"c) & dtDt.Second.ToString().PadLeft(2, "0"c) & dtDt.Millisecond.ToString().PadLeft(2, "0"c)
        End If

        Return strYear & dtDt.Month.ToString().PadLeft(2, "0"c) & dtDt.Day.ToString().PadLeft(2, "0"c) & strTime
    End Function

End Class
End Namespace
