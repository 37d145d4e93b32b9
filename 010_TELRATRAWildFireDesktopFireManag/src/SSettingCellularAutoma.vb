''' <summary>
''' Holds five Double settings as a value type, each kept in a private field behind a property that
''' stores and returns the value unchanged, with no range checks.
''' </summary>
Public Structure SSettingCellularAutoma

    ''' <summary>
    ''' A new or default instance leaves this and the other four fields at 0.0 until a setter runs.
    ''' </summary>
    Private dCellSize As Double
    Property CellSize() As Double
        Get
            Return dCellSize
        End Get
        Set(ByVal value As Double)
            dCellSize = value
        End Set
    End Property

    Private dHeatThreshold As Double
    Property HeatThreshold() As Double
        Get
            Return dHeatThreshold
        End Get
        Set(ByVal value As Double)
            dHeatThreshold = value
        End Set
    End Property

    Private dBurnThreshold As Double
    Property BurnThreshold() As Double
        Get
            Return dBurnThreshold
        End Get
        Set(ByVal value As Double)
            dBurnThreshold = value
        End Set
    End Property

    Private dBurnSpeed As Double
    Property BurnSpeed() As Double
        Get
            Return dBurnSpeed
        End Get
        Set(ByVal value As Double)
            dBurnSpeed = value
        End Set
    End Property

    Private dFuel As Double
    ''' <summary>
    ''' Assigning an instance copies all five values, so changes through a copy leave the source
    ''' unchanged.
    ''' </summary>
    Property Fuel() As Double
        Get
            Return dFuel
        End Get
        Set(ByVal value As Double)
            dFuel = value
        End Set
    End Property

End Structure
