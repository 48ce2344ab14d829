Imports System.Data.SqlClient


''' <summary>DBAction 資料庫動作序列</summary>
Public Class DBAction
    Inherits ArrayList
    ''' <summary>新增資料庫動作</summary>
    Public Function AddCommand(Command As String) As Integer
        Return Add(Command)
    End Function
    ''' <summary>新增資料庫動作</summary>
    Public Function AddCommand(CommandList() As String) As Integer
        For Each Command As String In CommandList
            Add(Command)
        Next
        ' Returns the index of the last item after the additions; an empty array added to an empty
        ' collection returns -1.
        Return MyClass.Count - 1
    End Function
    Public Function ToStringArray() As String()
        Dim len As Integer = MyClass.Count
        Dim Commands(len - 1) As String
        MyClass.CopyTo(Commands)
        Return Commands
    End Function

    ''' <summary>執行資料庫動作</summary>
    Public Function Execute() As Boolean
        ' Passes itself as an ArrayList to the list overload, so all queued commands run in one
        ' transaction on one connection.
        Return CommonDB.ExecuteModifyQueries(Me)
    End Function


End Class
