' Keeps CDepartment objects in a CollectionBase list, filled through Add, which copies loose
' values into a new object. Lookups scan the list in its current order and match on store id
' together with imported department id. SortByName reorders the list in place through SwapItems.
Option Strict On
Option Explicit On

Public Class CDepartmentCollection
    Inherits CollectionBase

    Default Public ReadOnly Property Item(ByVal intIndex As Integer) As CDepartment
        Get
            Return (CType(List.Item(intIndex), CDepartment))
        End Get
    End Property

    ''' <summary>
    ''' Returns the lngID of the first department whose store id and imported id both match, or 0
    ''' when none does.
    ''' </summary>
    Public Function GetImportedDeptDeptID(ByVal lngStoreID As Long, _
                                            ByVal lngImportedDeptID As Long) As Long

        Dim objDepartment As CDepartment

        For Each objDepartment In List
            If objDepartment.lngStoreID = lngStoreID And objDepartment.lngImportedDeptID = lngImportedDeptID Then
                Return (objDepartment.lngID)
            End If
        Next
        Return (0)
    End Function
    Public Function ImportedDeptIDExists(ByVal lngStoreID As Long, _
                                        ByVal lngImportedDeptID As Long) As Boolean

        Dim objDepartment As CDepartment

        For Each objDepartment In List
            If objDepartment.lngStoreID = lngStoreID And objDepartment.lngImportedDeptID = lngImportedDeptID Then
                Return (True)
            End If
        Next
        Return (False)

    End Function
    Public Sub Add(ByVal lngID As Long, ByVal strName As String, ByVal blnShow As Boolean, _
        ByVal lngStoreID As Long, ByVal lngImportedDeptID As Long)
        Dim objDepartment As New CDepartment

        With objDepartment
            .lngID = lngID
            .strName = strName
            .blnShow = blnShow
            .lngStoreID = lngStoreID
            .lngImportedDeptID = lngImportedDeptID
        End With
        List.Add(objDepartment)
    End Sub
    
    ''' <summary>
    ''' Repeats full passes, swapping neighbours whose upper-cased names are out of order, until a
    ''' pass makes no swap; e.g. Dairy, bakery becomes bakery, Dairy because BAKERY sorts before
    ''' DAIRY. Equal names never swap, so their order is kept. An empty or one-item list ends after
    ''' a single pass with no comparisons.
    ''' </summary>
    Public Sub SortByName()

        'Bubble Sort  

        Dim blnDone As Boolean
        Dim intIndex As Integer

        Do

            blnDone = True

            For intIndex = 0 To List.Count - 2
                If UCase(Me(intIndex).strName) > UCase(Me(intIndex + 1).strName) Then
                    SwapItems(intIndex, intIndex + 1)
                    blnDone = False
                End If
            Next
        Loop Until blnDone
    End Sub
    Private Sub SwapItems(ByVal intIndex1 As Integer, ByVal intIndex2 As Integer)
        Dim objDepartment As CDepartment

        objDepartment = CType(List.Item(intIndex1), CDepartment)
        List.Item(intIndex1) = List.Item(intIndex2)
        List.Item(intIndex2) = objDepartment
    End Sub
End Class
