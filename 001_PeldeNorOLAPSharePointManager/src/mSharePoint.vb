''' <summary>
''' SharePoint list kinds, numbered as the list templates are, so a list's BaseTemplate converts to
''' one and a list type filter (intListType) compares with BaseTemplate.
''' </summary>
Public Module mSharePoint

    Public Enum enSharePointListType
        GenericList = 100
        Survey = 102
        Links = 103
        Announcements = 104
        Contacts = 105
        Events = 106
        Tasks = 107
        DiscussionBoard = 108
        GanttTasks = 150
        TasksWithTimeline = 171
        IssueTracking = 1100
    End Enum

End Module
