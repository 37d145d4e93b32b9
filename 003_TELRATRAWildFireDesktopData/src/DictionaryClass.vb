' Holds a key, a value and a unit, and formats the key or the value with the unit appended only
' when a unit is set.
Imports TELRATRA.WildFire.Desktop.Interface

Public Class DictionaryClass : Implements ITrioDictionary
    Public Sub New()
        ' Default Constructor
    End Sub
    Public Sub New(ByVal k As String, ByVal v As String, ByVal u As String)
        Key = k
        Value = v
        Unit = u
    End Sub

    Public Property Key As String Implements ITrioDictionary.Key

    Public Property Value As Object Implements ITrioDictionary.Value

    Public Property Unit As String Implements ITrioDictionary.Unit

    Public ReadOnly Property KeyUnit As String Implements ITrioDictionary.KeyUnit
        Get
            ' VB string equality treats Nothing as "", so an unset unit also yields the bare key.
            If Unit = "" Then
                Return Key
            Else
                ' With Key "Speed" and Unit "km/h", this gives "Speed, km/h".
                Return Convert.ToString(Key) & ", " & Unit
            End If
        End Get
    End Property

    Public ReadOnly Property ValueUnit As String Implements ITrioDictionary.ValueUnit
        Get
            If Unit = "" Then
                Return CStr(Value)
            Else
                ' Value 12 with unit "km/h" gives "12 km/h", separated by a space rather than a
                ' comma.
                Return Convert.ToString(Value) & " " & Unit
            End If
        End Get
    End Property
End Class
