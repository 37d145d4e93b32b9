' Holds a date paired with a numeric value, and also offers the date trimmed to whole seconds.
Imports TELRATRA.WildFire.Desktop.Interface

Public Class DateValueClass : Implements IDateValue
    Public Sub New()
        ' Default Constrcutor
    End Sub
    Public Sub New(ByVal _date As DateTime, ByVal _value As Double)
        ' Overload Constrcutor
        DVDate = _date
        DVValue = _value
    End Sub
    Public Property DVDate As Date Implements IDateValue.DVDate
    Public ReadOnly Property DVDateTime As Date Implements IDateValue.DVDateTime
        Get
            ' Rebuilding the date from its parts drops fractional seconds and the Kind, so
            ' 10:15:30.750 reads back as 10:15:30.
            Return New Date(DVDate.Year, DVDate.Month, DVDate.Day, DVDate.Hour, DVDate.Minute, DVDate.Second)
        End Get
    End Property
    Public Property DVValue As Double Implements IDateValue.DVValue
End Class
