''' <summary>
''' Record that GetAllLists fills with a list's title, braced GUID and view URL.
''' </summary>
Public Class cField
    Public sName As String
    Public sURL As String
    Public GUID As String
    Public Count As Integer
    Public ListType As mSharePoint.enSharePointListType

End Class
