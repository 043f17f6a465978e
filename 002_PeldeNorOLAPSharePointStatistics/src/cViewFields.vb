''' <summary>
''' Stores one view field and converts it to and from a ";"-joined line, while cViewFields only
''' holds a Collection of these.
''' </summary>
Public Class cViewField

    Public DisplayName As String

    Public IsColumnField As Boolean

    Public IndexNumber As Integer

    Public MeasurePosition As Integer

    ''' <summary>
    ''' CInt(True) is -1, so a column field is written as, for example, "Sales;-1;2;0", and CBool
    ''' reads any nonzero value back as True.
    ''' </summary>
    Public Function ToText() As String
        On Error GoTo ErrorHandler
100:    ToText = DisplayName & ";" & CInt(IsColumnField) & ";" & IndexNumber & ";" & MeasurePosition
        Exit Function
ErrorHandler:
        subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "ViewField.ToText")
    End Function

    ''' <summary>
    ''' A line with fewer than four parts raises an error, and the fields assigned before the error
    ''' keep their new values.
    ''' </summary>
    Public Sub FromText(ByVal strField As String)
        On Error GoTo ErrorHandler
100:    Dim tmp
110:    tmp = Split(strField, ";")
120:    Me.DisplayName = tmp(0)
130:    Me.IsColumnField = CBool(tmp(1))
140:    Me.IndexNumber = tmp(2)
150:    Me.MeasurePosition = tmp(3)
        Exit Sub
ErrorHandler:
170:    subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "ViewField.FromText")
    End Sub
End Class
Public Class cViewFields

    Public dicList As New Collection

End Class
