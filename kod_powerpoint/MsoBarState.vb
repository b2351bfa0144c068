''' <summary>
''' The state of a toggle control as FindControl(...).State reports it, in Office's button state
''' values: a control that is up (its bar or aid is not shown) gives 0, one that is down gives -1.
''' </summary>
Enum MsoBarState
    msoBarNotPresent = 0
    msoBarChecked = -1
End Enum
