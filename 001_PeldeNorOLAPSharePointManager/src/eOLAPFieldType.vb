''' <summary>
''' The kind of a row of fMain's field grid, which gives its colour.
''' </summary>
Public Enum eOLAPFieldType
    Standard
    Hierarchy
    Calculated
    MeasureCandidate
End Enum
