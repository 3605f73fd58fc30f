' Keeps CStore objects in a CollectionBase list, returns them by index already cast to CStore, and
' reorders them in place by name.
Option Strict On

Public Class CStoreCollection
    Inherits CollectionBase


    Default Public ReadOnly Property _
        Item(ByVal intIndex As Integer) As CStore
        Get
            Return CType(list(intIndex), CStore)
        End Get
    End Property

    Public Sub Add(ByVal store As CStore)
        list.Add(store)
    End Sub

    Public Sub SortByName()
        Dim intIndex As Integer

        Dim blnDone As Boolean = False
        ' Bubble sort: each pass swaps neighbours whose names are out of order, and passes repeat
        ' until one makes no swap.
        Do Until blnDone = True
            blnDone = True
            For intIndex = 0 To list.Count - 2
                If Item(intIndex).strName > Item(intIndex + 1).strName Then
                    SwapItems(intIndex, intIndex + 1)
                    blnDone = False
                End If
            Next
        Loop
    End Sub

    Private Sub SwapItems(ByVal intIndex1 As Integer, ByVal intIndex2 As Integer)
        Dim objTemp As CStore
        objTemp = CType(list(intIndex1), CStore)
        list(intIndex1) = list(intIndex2)
        list(intIndex2) = objTemp
    End Sub
End Class
