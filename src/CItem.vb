' Holds one item's data in memory, with no logic beyond a computed extended price.
' CFileStoreItems2 fills it from file lines but does not set the quantity, list IDs or department
' name.
Option Strict On
Public Class CItem
  Private m_lngID As Long
  Private m_lngListItemID As Long
  Private m_strName As String
  Private m_decPrice As Decimal
  Private m_dblQuantity As Double
  Private m_lngDeptID As Long
  Private m_strDeptName As String
  Private m_strPackageType As String
  Private m_blnSoldByWeight As Boolean
  Private m_blnShow As Boolean
  Private m_lngStoreID As Long
  Private m_lngImportedItemID As Long
  ''' <summary>
  ''' Unlike the other members, this is a public field with no backing property.
  ''' </summary>
  Public lngListID As Long

  Public Property lngID() As Long
    Get
      Return m_lngID
    End Get
    Set(ByVal Value As Long)
      m_lngID = Value
    End Set
  End Property

  Public Property lngListItemID() As Long
    Get
      Return m_lngListItemID
    End Get
    Set(ByVal Value As Long)
      m_lngListItemID = Value
    End Set
  End Property

  Public Property strName() As String
    Get
      Return m_strName
    End Get
    Set(ByVal Value As String)
      m_strName = Value
    End Set
  End Property

  Public Property decPrice() As Decimal
    Get
      Return m_decPrice
    End Get
    Set(ByVal Value As Decimal)
      m_decPrice = Value
    End Set
  End Property

  ''' <summary>
  ''' Under Option Strict, Decimal times Double yields a Double, so the product is converted back to
  ''' Decimal. For price 2.50 and quantity 1.5 the result is 3.75; with quantity left at 0 it is 0.
  ''' </summary>
  Public ReadOnly Property decExtendedPrice() As Decimal
    Get
      Return CType(m_decPrice * m_dblQuantity, Decimal)
    End Get
  End Property

  ''' <summary>
  ''' Quantity is a Double, so it can hold fractional amounts.
  ''' </summary>
  Public Property dblQuantity() As Double
    Get
      Return m_dblQuantity
    End Get
    Set(ByVal Value As Double)
      m_dblQuantity = Value
    End Set
  End Property

  Public Property lngDeptID() As Long
    Get
      Return m_lngDeptID
    End Get
    Set(ByVal Value As Long)
      m_lngDeptID = Value
    End Set
  End Property

  Public Property strDeptName() As String
    Get
      Return m_strDeptName
    End Get
    Set(ByVal Value As String)
      m_strDeptName = Value
    End Set
  End Property

  Public Property strPackageType() As String
    Get
      Return m_strPackageType
    End Get
    Set(ByVal Value As String)
      m_strPackageType = Value
    End Set
  End Property

  Public Property blnSoldByWeight() As Boolean
    Get
      Return m_blnSoldByWeight
    End Get
    Set(ByVal Value As Boolean)
      m_blnSoldByWeight = Value
    End Set
  End Property

  ''' <summary>
  ''' GetStoreDeptItemsShown sets this True on every item it returns, since it only returns shown
  ''' lines.
  ''' </summary>
  Public Property blnShow() As Boolean
    Get
      Return m_blnShow
    End Get
    Set(ByVal Value As Boolean)
      m_blnShow = Value
    End Set
  End Property

  Public Property lngStoreID() As Long
    Get
      Return m_lngStoreID
    End Get
    Set(ByVal Value As Long)
      m_lngStoreID = Value
    End Set
  End Property


  ''' <summary>
  ''' Holds 0 when the file line's imported item field is empty.
  ''' </summary>
  Public Property lngImportedItemID() As Long
    Get
      Return m_lngImportedItemID
    End Get
    Set(ByVal Value As Long)
      m_lngImportedItemID = Value
    End Set
  End Property

End Class
