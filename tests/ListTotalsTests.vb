''' <summary>
''' Job 23's rules: the totals UpdateListTotals shows, and the same figures from the properties the
''' printed report uses.
''' </summary>
Public Class ListTotalsTests
    Inherits DataTest

    <Fact>
    Public Sub Totals_RoundOnceAndCountWeightItemsAsOne()
        Dim lngDeptID As Long
        Dim objStore As CStore = NewStore("Corner", lngDeptID)
        Dim objList As CList = NewList(objStore, "Weekly", #3/2/2026#, 0.0825)
        objList.AddItem(objStore.AddItem("Apples", 1.99D, lngDeptID, "Lb", True), 1.99D, 2.5)
        objList.AddItem(objStore.AddItem("Soda", 1.25D, lngDeptID, "Can", False), 1.25D, 2.5)
        objList.AddItem(objStore.AddItem("Bread", 3.5D, lngDeptID, "Loaf", False), 3.5D, 3)

        Dim decSubTotal, decTax, decTotal As Decimal
        Dim lngItemCount As Long
        objList.GetListTotals(decSubTotal, decTax, decTotal, lngItemCount)
        ' 4.975 + 3.125 + 10.5 = 18.6; tax 18.60 * 0.0825 = 1.5345, rounded to 1.53.
        Assert.Equal(18.6D, decSubTotal)
        Assert.Equal(1.53D, decTax)
        Assert.Equal(20.13D, decTotal)
        ' Apples count 1 whatever their weight; 2.5 cans round to even, 2; 3 loaves count 3.
        Assert.Equal(6, lngItemCount)

        Assert.Equal(New Object() {decSubTotal, decTax, decTotal, lngItemCount}, New Object() {objList.decSubTotal, objList.decTax, objList.decTotal, objList.lngItemCount})
    End Sub

End Class
