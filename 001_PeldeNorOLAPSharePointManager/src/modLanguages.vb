''' <summary>
''' The Manager's texts.
''' </summary>
Public Module modLanguages

    ''' <summary>
    ''' "[X]" is replaced by the days left in the trial.
    ''' </summary>
    Public Const LANG_DAYS_LEFT As String = "Trial version: [X] days left in your trial period."

End Module
