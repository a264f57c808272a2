' Defines the integer-backed option sets for icon sizes, confirmations, import formats, attachment
' panel and view modes, print steps, recurrence and snooze defaults. Each enum carries XmlRoot so
' that, serialized on its own, it gets a root element named enum. Every member has an explicit
' value, so reordering members leaves their numbers unchanged. XmlSerializer writes enum values by
' member name, so renaming a member stops earlier XML from reading back.
Imports System.Xml.Serialization

<XmlRoot("enum")> _
Public Enum eAddEditToDoList_IconSize As Integer
    Size16 = 0
    Size24 = 1
    Size32 = 2
    Size48 = 3
    ''' <summary>
    ''' SizeTree is a fifth choice that eOptions_Tree_IconSize lacks; that enum stops at Size48 = 3,
    ''' so a value of 4 cast across would have no named member there.
    ''' </summary>
    SizeTree = 4
End Enum

<XmlRoot("enum")> _
Public Enum eConfirmations As Integer
    ''' <summary>
    ''' None is 0, which is also the value an uninitialized eConfirmations variable or field holds.
    ''' </summary>
    None = 0
    DeleteTask = 1
    DeleteRecurrentTask = 2
    DeleteToDoList = 3
    ReplaceNotes = 4
    DeleteTaskFromArchive = 5
    DeleteAllTasksFromArchive = 6
    ExitSTDL = 7
    MakeDBDefault = 8
    MakeNewDBDefault = 9
    EmailSentOK = 10
    SendEmptyEmail = 11
    SortOrderedList = 12
    OverwriteDatabaseWhenDeployingToUSB = 13
    OverwriteSettingsWhenDeployingToUSB = 14
    InsertLargeImage = 15
    ToDoListToMemo = 16
    MemoToToDoList = 17
    RemoveFormattingFromNotes = 18
    ClearNotes = 19
    EmptyFilter = 20
    EmbeddNonPhysicalItem = 21
    EmailLargeAttachments = 22
End Enum

<XmlRoot("enum")> _
Public Enum eEditors_SelectTimeAmount_Types As Integer
    TimeEstimate = 0
    TimeSpent = 1
End Enum

<XmlRoot("enum")> _
Public Enum eImport_FieldFormats_PercentDoneFormats As Integer
    Format0to1 = 0
    Format0to100 = 1
End Enum

<XmlRoot("enum")> _
Public Enum eImport_FieldFormats_TimeEstimateTimeSpentFormat As Integer
    Unit = 0
    UnitInField = 1
End Enum

<XmlRoot("enum")> _
Public Enum eImport_FieldFormats_TimeUnits As Integer
    ''' <summary>
    ''' Tick through Year rise in value from the finest unit to the coarsest, 0 to 8, so numeric
    ''' comparisons between members follow unit size.
    ''' </summary>
    Tick = 0
    Millisecond = 1
    Second = 2
    Minute = 3
    Hour = 4
    Day = 5
    Week = 6
    Month = 7
    Year = 8
End Enum

<XmlRoot("enum")> _
Public Enum eImport_TargetToDoLists As Integer
    NewToDoList = 0
    CurrentToDoList = 1
    SelectedToDoList = 2
End Enum

<XmlRoot("enum")> _
Public Enum eMain_AttachmentsPanel_Columns As Integer
    Name = 0
    ''' <summary>
    ''' Type is bracketed because it is a reserved word in Visual Basic; the member is still named
    ''' Type.
    ''' </summary>
    [Type] = 1
    Details = 2
End Enum

<XmlRoot("enum")> _
Public Enum eMain_AttachmentsPanel_ViewMode As Integer
    Icons = 0
    Details = 1
End Enum

<XmlRoot("enum")> _
Public Enum eMain_AttachmentsPanel_Visible As Integer
    Hide = 0
    Show = 1
    HideIfNoAttachments = 2
End Enum

<XmlRoot("enum")> _
Public Enum eMain_ViewMode As Integer
    SelectedToDoList = 0
    SelectedToDoListAndSubLists = 1
    AllToDoLists = 2
End Enum

<XmlRoot("enum")> _
Public Enum eOptions_General_StartupType As Integer
    None = 0
    Current_User = 1
End Enum

<XmlRoot("enum")> _
Public Enum eOptions_Reminder_WhenTaskWithReminderIsSetDone As Integer
    DontDisableReminder = 0
    DisableReminder = 1
    AskIfDisable = 2
End Enum

<XmlRoot("enum")> _
Public Enum eOptions_TaskView_Coloring_ColoringMode As Integer
    OwnColumn = 0
    TaskName = 1
    AllColumns = 2
End Enum

<XmlRoot("enum")> _
Public Enum eOptions_Tree_DisplayWhichNumbers As Integer
    SmartNumbering = 0
    NumberOfItems = 1
    NumberOfItemsAndSubItems = 2
End Enum

<XmlRoot("enum")> _
Public Enum eOptions_Tree_IconSize As Integer
    Size16 = 0
    Size24 = 1
    Size32 = 2
    Size48 = 3
End Enum

<XmlRoot("enum")> _
Public Enum ePrint_Step1_ToDoLists As Integer
    CurrentlyDisplayed = 0
    All = 1
    UserSelected = 2
End Enum

<XmlRoot("enum")> _
Public Enum ePrint_Step2_Columns As Integer
    SameAsTaskListView = 0
    UserSelected = 1
End Enum

<XmlRoot("enum")> _
Public Enum ePrint_Step3_GroupBy As Integer
    ''' <summary>
    ''' GroupBy and ePrint_Step3_Sort share many member names but not their numbers: Status is 2
    ''' here and 1 in Sort, so a value must not be cast from one enum to the other.
    ''' </summary>
    DontGroup = 0
    ToDoList = 1
    Status = 2
    FullStatus = 3
    Priority = 4
    [Type] = 5
    AssignedTo = 6
    Context = 7
    DueDate = 8
    StartDate = 9
    CompletionDate = 10
    CreationDate = 11
    ChangeDate = 12
    PercentDone = 13
    TimeEstimate = 14
    TimeSpent = 15
End Enum

<XmlRoot("enum")> _
Public Enum ePrint_Step3_Sort As Integer
    SameAsTaskView = 0
    Status = 1
    TaskName = 2
    AssignedTo = 3
    ChangeDate = 4
    CompletionDate = 5
    Context = 6
    CreationDate = 7
    DueDate = 8
    PercentDone = 9
    Priority = 10
    Recurrence = 11
    Reminder = 12
    StartDate = 13
    TimeEstimate = 14
    TimeLeft = 15
    TimeSpent = 16
    ToDoList = 17
    ToDoListFullPath = 18
    [Type] = 19
End Enum

<XmlRoot("enum")> _
Public Enum ePrint_Step4_TextSize As Integer
    VerySmall = 0
    Small = 1
    Medium = 2
    Large = 3
    VeryLarge = 4
    ExtraLarge = 5
End Enum

<XmlRoot("enum")> _
Public Enum eRecurrenceAction As Integer
    SetUndone = 0
    SetUndoneAndNotify = 1
    Duplicate = 2
    DuplicateAndNotify = 3
    Notify = 4
End Enum

<XmlRoot("enum")> _
Public Enum eRecurrencePattern As Integer
    Daily = 0
    Weekly = 1
    MonthlyOnDay = 2
    MonthlyOnWeekday = 3
    YearlyOnDay = 4
    YearlyOnWeekday = 5
    ''' <summary>
    ''' Hourly has the value 6, after the yearly patterns, so numeric order does not follow interval
    ''' length; a test such as pattern &lt; Weekly would not include Hourly.
    ''' </summary>
    Hourly = 6
End Enum

<XmlRoot("enum")> _
Public Enum eReminder_Snooze_SnoozeButtonDefaultValueTypes As Integer
    ''' <summary>
    ''' Minutes through Years (0 to 5) are units of length, while Monday, FirstOfNextMonth and
    ''' TomorrowMorning (6 to 8) name points in time, so only the first six can act as a multiplier
    ''' for an amount.
    ''' </summary>
    Minutes = 0
    Hours = 1
    Days = 2
    Weeks = 3
    Months = 4
    Years = 5
    Monday = 6
    FirstOfNextMonth = 7
    TomorrowMorning = 8
End Enum

<XmlRoot("enum")> _
Public Enum frmSelectNewValueFromCombo_eComboType As Integer
    Context = 0
    [Type] = 1
    Priority = 2
    Status = 3
    Contact = 4
End Enum
