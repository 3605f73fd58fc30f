' Holds one department record as plain get/set properties with no validation: its id, name, shown
' flag, owning store id and imported department id. CDepartmentCollection.Add fills one from loose
' values, and the collection's lookups match on the store id and imported id pair.
Option Strict On
Option Explicit On

Public Class CDepartment
    Private m_lngID As Long
    Private m_strName As String
    Private m_blnShow As Boolean
    Private m_lngStoreID As Long
    Private m_lngImportedDeptID As Long

    Public Property lngID() As Long
        Get
            Return (m_lngID)
        End Get
        Set(ByVal Value As Long)
            m_lngID = Value
        End Set
    End Property

    Public Property strName() As String
        Get
            Return (m_strName)
        End Get
        Set(ByVal Value As String)
            m_strName = Value
        End Set
    End Property

    Public Property blnShow() As Boolean
        Get
            Return (m_blnShow)
        End Get
        Set(ByVal Value As Boolean)
            m_blnShow = Value
        End Set
    End Property

    Public Property lngStoreID() As Long
        Get
            Return (m_lngStoreID)
        End Get
        Set(ByVal Value As Long)
            m_lngStoreID = Value
        End Set
    End Property

    ''' <summary>
    ''' Zero is what CFileDepartments.Add stores when a department is added without an imported id.
    ''' </summary>
    Public Property lngImportedDeptID() As Long
        Get
            Return (m_lngImportedDeptID)
        End Get
        Set(ByVal Value As Long)
            m_lngImportedDeptID = Value
        End Set
    End Property
End Class
