' Describes one list field. FromSPField copies its flags, title, type kind, braced GUID and
' internal name from a client Field, and cData reads Name, FieldType and Formula.
Imports Microsoft.SharePoint.Client

Public Class cSharePointField
    Public Name As String
    Public Caption As String
    Public bReadOnly As Boolean
    Public FieldType As Microsoft.SharePoint.Client.FieldType
    Public ColName As String 'AS_GUID
    Public Merge As Boolean
    Public Alternatives
    Public Hidden As Boolean
    Public Sealed As Boolean
    Public IsSelected As Boolean

    ''' <summary>
    ''' Formula stays Nothing here, which Trim turns into an empty string, so cData treats the field
    ''' as a plain column.
    ''' </summary>
    Public Sub FromSPField(ByVal objField As Field)

        On Error GoTo ErrorHandler

        bReadOnly = objField.ReadOnlyField
        Caption = objField.Title
        FieldType = objField.FieldTypeKind
        ColName = objField.Id.ToString("B")
        Name = objField.InternalName
        Hidden = objField.Hidden
        Sealed = objField.Sealed


        Exit Sub
ErrorHandler:
        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "SPField.FromSPField")
        Exit Sub


    End Sub
    Public functionName As String
    Public Formula As String

End Class
