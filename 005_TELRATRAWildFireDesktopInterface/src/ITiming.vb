''' <summary>
''' Holds timing values: a period flag and span, calculate and save step spans, and a stop date with
''' a maximum-hour span.
''' </summary>
Public Interface ITiming
    Property IsPeriod() As Boolean
    Property Period() As TimeSpan
    Property StepCalculate() As TimeSpan
    Property StepSave() As TimeSpan
    Property StopDate() As Date
    Property StopDateMaxHour() As TimeSpan
End Interface
