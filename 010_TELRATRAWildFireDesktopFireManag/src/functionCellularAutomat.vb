''' <summary>
''' Stateless numeric helpers for a cell grid: each function takes scalar inputs and returns one
''' value, so callers can apply them per cell in any order. funcCA_State classifies a cell, and
''' funcCA_Fuel decrements its fuel.
''' </summary>
Module functionCellularAutomat

    ''' <summary>
    ''' Step gate: zero or negative gives 0 and any positive value gives 1, so multiplying by it
    ''' cancels a result once fuel is gone.
    ''' </summary>
    Private Function funcCA_Sign(ByVal v As Double) As Double
        If v <= 0 Then funcCA_Sign = 0 Else funcCA_Sign = 1
    End Function

    Function funcCA_01(ByVal Temperature As Double, ByVal Humidity As Double, _
                       ByVal Heat As Double, ByVal paramA As Double, _
                       ByVal paramB As Double, ByVal paramC As Double, ByVal Fuel As Double) As Double

        Dim p As Double, T As Double
        p = Heat + paramA + paramB + paramC
        ' Example: Temperature 20, Humidity 0.5, Heat 2 and params 1, 1, 1 give p = 5 and T = 50;
        ' with Fuel 0 the gate makes T = 0.
        T = Temperature * Humidity * p * funcCA_Sign(Fuel)
        funcCA_01 = T

    End Function
    Function funcCA_02a(ByVal alfa As Double, ByVal b As Double, ByVal d As Double, _
                       ByVal f As Double, ByVal h As Double, _
                       ByVal NN As Double, ByVal EE As Double, ByVal SS As Double, ByVal WW As Double, _
                       ByVal Hij_1 As Double, ByVal Hi1j As Double, ByVal Hij1 As Double, _
                       ByVal Hi_1j As Double) As Double
        Dim p1, p2, p3, p4 As Double
        p1 = NN * b * Hij_1
        p2 = EE * d * Hi1j
        p3 = SS * f * Hij1
        p4 = WW * h * Hi_1j
        funcCA_02a = alfa * (p1 + p2 + p3 + p4)
    End Function
    Function funcCA_02b(ByVal betta As Double, ByVal a As Double, ByVal c As Double, _
                        ByVal e As Double, ByVal g As Double, _
                        ByVal NW As Double, ByVal NE As Double, ByVal SE As Double, ByVal SW As Double, _
                        ByVal Hi_1j_1 As Double, ByVal Hi1j_1 As Double, ByVal Hi1j1 As Double, _
                        ByVal Hi_1j1 As Double) As Double
        Dim p1, p2, p3, p4 As Double
        p1 = NW * a * Hi_1j_1
        p2 = NE * c * Hi1j_1
        p3 = SE * e * Hi1j1
        p4 = SW * g * Hi_1j1
        funcCA_02b = betta * (p1 + p2 + p3 + p4)
    End Function
    Function funcCA_02c(ByVal gamma As Double, ByVal Hij As Double) As Double
        funcCA_02c = gamma * Hij
    End Function

    Function funcCA_State(ByVal veg As Double, ByVal fuel As Double, ByVal heat As Double, _
                          ByVal Th As Double, ByVal Ti As Double) As ECellularState

        ' Tests run in priority order, and heat equal to Th or Ti falls to the next higher state.
        ' Example: veg 1, fuel 3, heat 5, Th 4, Ti 8 gives csAccumulation.
        If veg <= 0 Then funcCA_State = ECellularState.csInert : Exit Function
        If fuel <= 0 Then funcCA_State = ECellularState.csDead : Exit Function
        If heat < Th Then funcCA_State = ECellularState.csNormal : Exit Function
        If heat < Ti Then funcCA_State = ECellularState.csAccumulation : Exit Function
        funcCA_State = ECellularState.csBurning
    End Function
    Function funcCA_Fuel(ByVal fuel As Double, ByVal delta As Double) As Double
        Dim p As Double
        p = fuel - delta
        ' Clamp at zero: fuel 3 with delta 5 yields 0, not -2.
        If p < 0 Then p = 0
        funcCA_Fuel = p
    End Function

End Module
