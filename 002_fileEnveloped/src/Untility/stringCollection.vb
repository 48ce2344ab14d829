Namespace Untility
''' <summary>
''' String list built on CollectionBase with the same validation hooks as XMLFileCollection.
''' Duplicates and empty strings are accepted, but Nothing is not.
''' </summary>
Public Class stringCollection
    Inherits System.Collections.CollectionBase

    Public Sub New()
    End Sub


    Public Default Property Item(ByVal index As Integer) As String

        Get
            ' Out-of-range indexes throw ArgumentOutOfRangeException from CollectionBase.
            Return CType(List(index), String)
        End Get
        Set(ByVal Value As String)
            List(index) = Value
        End Set
    End Property

    Public Function Add(ByVal value As String) As Integer
        Return List.Add(value)
    End Function

    Public Function IndexOf(ByVal value As String) As Integer
        ' Matching is ordinal and case-sensitive through String.Equals, returning the first index
        ' or -1.
        Return List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As String)
        List.Insert(index, value)
    End Sub

    Public Sub Remove(ByVal value As String)
        ' Removes only the first equal string, and CollectionBase throws ArgumentException if none
        ' matches.
        List.Remove(value)
    End Sub

    Public Function Contains(ByVal value As String) As Boolean
        ' If value is not of type string, this will return false.
        Return List.Contains(value)
    End Function

    Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As [Object])
        ' Because String is sealed, the exact-type test accepts every non-null string. Nothing
        ' fails at GetType with NullReferenceException.
        If value.GetType() IsNot GetType(String) Then
            Throw New ArgumentException("value must be of type string.", "value")
        End If
    End Sub
    Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As [Object])
        If value.GetType() IsNot GetType(String) Then
            Throw New ArgumentException("value must be of type string.", "value")
        End If
    End Sub
    Protected Overrides Sub OnSet(ByVal index As Integer, ByVal oldValue As [Object], ByVal newValue As [Object])
        If newValue.GetType() IsNot GetType(String) Then
            Throw New ArgumentException("newValue must be of type string.", "newValue")
        End If
    End Sub
    ''' <summary>
    ''' CollectionBase calls this before each add, insert, set and remove, ahead of the matching
    ''' hook.
    ''' </summary>
    Protected Overrides Sub OnValidate(ByVal value As [Object])
        If value.GetType() IsNot GetType(String) Then
            Throw New ArgumentException("value must be of type string.")
        End If
    End Sub

End Class
End Namespace
