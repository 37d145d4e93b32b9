''' <summary>
''' Holds a writable key, object value and unit, plus read-only ValueUnit and KeyUnit strings.
''' </summary>
Public Interface ITrioDictionary
    Property Key() As String
    Property Value() As Object
    Property Unit() As String
    ReadOnly Property ValueUnit() As String
    ReadOnly Property KeyUnit() As String
End Interface
