' Stand-ins for the FarPoint Spread cell types the Manager uses: a tick box, a drop-down list and plain text.
Namespace FarPoint.Win.Spread.CellType

    Public Interface ICellType
    End Interface

    ''' <summary>A tick box; its text reads "True" or "False".</summary>
    Public Class CheckBoxCellType
        Implements ICellType
    End Class

    ''' <summary>A drop-down offering the items of ListControl; Editable False means pick only.</summary>
    Public Class ComboBoxCellType
        Implements ICellType
        Public Property Editable As Boolean = True
        Public Property ListControl As ListBox
    End Class

    Public Class TextCellType
        Implements ICellType
    End Class

End Namespace
