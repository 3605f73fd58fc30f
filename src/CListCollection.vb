''' <summary>
''' Typed CollectionBase list of CList objects with two date sorts. Each sort repeats adjacent swaps
''' through SwapItems until a full pass makes none, so lists with equal dates keep their order.
''' </summary>
Public Class CListCollection
  Inherits CollectionBase

  Default Public ReadOnly Property Item(ByVal intIndex As Integer) As CList
    Get
      Return CType(Me.List.Item(intIndex), CList)
    End Get
  End Property

  Public Sub Add(ByVal objList As CList)
    List.Add(objList)
  End Sub

  Public Sub SortByDate()
    Dim blnSorted As Boolean
    Dim inti As Integer
    blnSorted = False
    Do While blnSorted = False
      blnSorted = True
      For inti = 0 To List.Count - 2
        ' Swaps when the earlier entry has the later date, which puts the oldest list first.
        If Me.Item(inti).datDate > Me.Item(inti + 1).datDate Then
          Call SwapItems(inti, inti + 1)
          blnSorted = False
        End If
      Next
    Loop
  End Sub

  Public Sub SortByDateDesc()
    Dim blnSorted As Boolean
    Dim inti As Integer
    blnSorted = False
    Do While blnSorted = False
      blnSorted = True
      For inti = 0 To List.Count - 2
        ' The reversed test puts the newest list first.
        If Me.Item(inti).datDate < Me.Item(inti + 1).datDate Then
          Call SwapItems(inti, inti + 1)
          blnSorted = False
        End If
      Next
    Loop
  End Sub

  Private Sub SwapItems(ByVal intIndex1 As Integer, ByVal intIndex2 As Integer)
    Dim objList As CList
    objList = CType(List.Item(intIndex1), CList)
    List.Item(intIndex1) = List.Item(intIndex2)
    List.Item(intIndex2) = objList
  End Sub
End Class
