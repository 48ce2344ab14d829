Imports System.Collections
Namespace Untility
''' <summary>
''' Typed list of XMLFile built on CollectionBase. Each member goes through the protected List,
''' which runs OnValidate and the matching OnInsert, OnSet or OnRemove hook before changing the
''' inner list.
''' </summary>
Public Class XMLFileCollection
    Inherits CollectionBase

  
    Public Sub New()
    End Sub

   
    Default Public Property Item(ByVal index As Integer) As XMLFile

        Get
            ' Out-of-range indexes throw ArgumentOutOfRangeException from CollectionBase.
            Return (CType(List(index), XMLFile))
        End Get
        Set(ByVal Value As XMLFile)
            List(index) = Value
        End Set
    End Property

  
    Public Function Add(ByVal value As XMLFile) As Integer
        ' Returns the new element's zero-based index; duplicates are allowed.
        Return (List.Add(value))
    End Function

   
    Public Function IndexOf(ByVal value As XMLFile) As Integer
        ' Lookups compare with the element's Equals and report the first match, or -1 when the
        ' value is absent.
        Return (List.IndexOf(value))
    End Function

 
    Public Sub Insert(ByVal index As Integer, ByVal value As XMLFile)
        List.Insert(index, value)
    End Sub

   
    Public Sub Remove(ByVal value As XMLFile)
        ' Removes only the first match; CollectionBase throws ArgumentException when value is not
        ' in the list.
        List.Remove(value)
    End Sub

 
    Public Function Contains(ByVal value As XMLFile) As Boolean
     
        Return (List.Contains(value))
    End Function

  
    Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As [Object])
       
        ' The test demands the exact type, so instances of a class derived from XMLFile are
        ' rejected. A Nothing value throws NullReferenceException at GetType instead of
        ' ArgumentException.
        If (value.GetType() IsNot GetType(XMLFile)) Then
            Throw New ArgumentException("value must be of type XMLFile.", "value")
        End If
    End Sub 'OnInsert

    Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As [Object])
      
        If value.GetType() IsNot GetType(XMLFile) Then
            Throw New ArgumentException("value must be of type XMLFile.", "value")
        End If
    End Sub 'OnRemove

    Protected Overrides Sub OnSet(ByVal index As Integer, ByVal oldValue As [Object], ByVal newValue As [Object])
      
        If newValue.GetType() IsNot GetType(XMLFile) Then
            Throw New ArgumentException("newValue must be of type XMLFile.", "newValue")
        End If
    End Sub 'OnSet


    ''' <summary>
    ''' CollectionBase runs this before every add, insert, set and remove, so the hooks above repeat
    ''' the same check.
    ''' </summary>
    Protected Overrides Sub OnValidate(ByVal value As [Object])
        If value.GetType() IsNot GetType(XMLFile) Then
            Throw New ArgumentException("value must be of type XMLFile.")
        End If
    End Sub 'OnValidate
End Class
End Namespace
