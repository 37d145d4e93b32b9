Imports TELRATRA.WildFire.Desktop.Interface

''' <summary>
''' Временные параметры расчета, как их задает калькулятор.
''' </summary>
Public Class TimingClass
    Implements ITiming

    ''' <summary>
    ''' These are plain auto-properties with no checks or links between them. Until set, they hold
    ''' the type defaults: False, zero spans and Date.MinValue.
    ''' </summary>
    Public Property IsPeriod As Boolean Implements ITiming.IsPeriod
    Public Property Period As TimeSpan Implements ITiming.Period
    Public Property StepCalculate As TimeSpan Implements ITiming.StepCalculate
    Public Property StepSave As TimeSpan Implements ITiming.StepSave
    Public Property StopDate As Date Implements ITiming.StopDate
    Public Property StopDateMaxHour As TimeSpan Implements ITiming.StopDateMaxHour
End Class
