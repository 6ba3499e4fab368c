' Stand-in for the GUI library's unit conversion (JALDETO.Conversion): converts values between the
' HART unit codes of one family (absolute temperature, EMF, resistance).
Namespace JALDETO.Conversion

    Public Class CUnitConversion

        ' HART unit code -> family, scale and offset: value in the family's base unit = (value + offset) * scale.
        Private Shared ReadOnly s_Units As New Dictionary(Of Integer, Double()) From {
            {32, {1, 1.0, 273.15}}, {33, {1, 5.0 / 9.0, 459.67}}, {34, {1, 5.0 / 9.0, 0}}, {35, {1, 1.0, 0}},
            {36, {2, 0.001, 0}}, {58, {2, 1.0, 0}},
            {37, {3, 1.0, 0}}, {163, {3, 1000.0, 0}}}

        ''' <summary>args(0) the unit to convert to, args(1) the unit the values are in, args(2...) the values.</summary>
        Public Shared Sub DoUnitConversion(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
            Convert(a_args)
        End Sub

        ''' <summary>The same conversion for values just read from the device.</summary>
        Public Shared Sub DoUnitConversionAfterUpload(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
            Convert(a_args)
        End Sub

        Private Shared Sub Convert(ByVal a_args() As IFunctionArgument)
            Dim anUnitTo As Double() = Nothing
            Dim anUnitFrom As Double() = Nothing
            If Not s_Units.TryGetValue(a_args(0).IntValue, anUnitTo) OrElse Not s_Units.TryGetValue(a_args(1).IntValue, anUnitFrom) _
               OrElse anUnitTo(0) <> anUnitFrom(0) OrElse anUnitTo Is anUnitFrom Then Return
            For i As Integer = 2 To a_args.Length - 1
                a_args(i).DoubleValue = (a_args(i).DoubleValue + anUnitFrom(2)) * anUnitFrom(1) / anUnitTo(1) - anUnitTo(2)
            Next
        End Sub

    End Class

End Namespace
