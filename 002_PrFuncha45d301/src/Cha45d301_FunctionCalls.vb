''' <summary>
''' Keeps the parameters of two sensor channels consistent. Each public Shared function receives an
''' array of IFunctionArgument objects in a fixed positional layout, plus the application
''' environment. It changes values and Visible, Enabled or IsReadOnly flags on those argument
''' objects in place. The PoeCheck, OnRead, OnChanged and OnPreEdit handlers pick arguments by index
''' and hand them to private Update_ helpers; each helper applies one dependency rule driven by the
''' numeric probe-type code and returns the same argument object it was given. Probe types are
''' classified by numeric ranges of the G_PROBETYPE constants, so every range test depends on their
''' numeric order. Unit conversion is delegated to JALDETO.Conversion.CUnitConversion, and each
''' handler with a Try block shows caught exceptions through a_env.ShowMessage and returns False or
''' Nothing instead of rethrowing.
''' </summary>
Public Class Cha45d301_FunctionCalls

    ''' <summary>
    ''' Comma-separated probe-type codes returned unchanged by OnRange_EProbeTypeTmpChannel1 after
    ''' it refreshes the dependent parameters. The codes are the same numbers the G_PROBETYPE
    ''' constants below use; for example 12, 240 and 253 appear in both.
    ''' </summary>
    Const CHANNEL1_ALLOWED_SENSOR_TYPES As String = "1,12,22,63,72,74,91,129,130,131,132,133,134,136,137,138,139,140,141,240,241,253"
    ''' <summary>
    ''' Returned unchanged by OnRange_EProbeTypeTmpChannel2 after the same refresh that the
    ''' channel-1 range function performs.
    ''' </summary>
    Const CHANNEL2_ALLOWED_SENSOR_TYPES As String = ""

#Region "//////////////////  Konstantendefinitionen   //////////////////"
    ''' <summary>
    ''' Probe-type codes. The classifiers treat RTD-like types as the block 12 to 91 and
    ''' thermocouples as a block starting at 131, so reordering or renumbering these values changes
    ''' every range test below.
    ''' </summary>
    Const G_PROBETYPE_OHMS As Integer = 1
    Const G_PROBETYPE_PT100_A003850 As Integer = 12
    Const G_PROBETYPE_CU10_A004270 As Integer = 81
    Const G_PROBETYPE_CU10_A004260 As Integer = 91
    ''' <summary>
    ''' MILLIVOLTS (129) and VOLTS (130) sit just below TC_TYPE_B (131), so no thermocouple range
    ''' test that starts at 131 includes them; they are always matched by explicit equality.
    ''' </summary>
    Const G_PROBETYPE_MILLIVOLTS As Integer = 129
    Const G_PROBETYPE_VOLTS As Integer = 130
    ''' <summary>
    ''' Thermocouple upper bounds differ by test: IS_CH_TYPE_THERMOCOUPLES stops at TC_TYPE_T (141),
    ''' while IS_CH1_TYPE_TC and Update_eNumberOfWiresChannel stop at TC_TYPE_U (143).
    ''' </summary>
    Const G_PROBETYPE_TC_TYPE_B As Integer = 131
    Const G_PROBETYPE_TC_TYPE_T As Integer = 141
    Const G_PROBETYPE_POTENTIOMETER As Integer = 241
    Const G_PROBETYPE_TC_TYPE_U As Integer = 143
    ''' <summary>
    ''' Most rules test NONE by exact equality with 251, but IS_NONE accepts any code of 251 or
    ''' more, which also takes in SPECIAL (253).
    ''' </summary>
    Const G_PROBETYPE_NONE As Integer = 251
    ''' <summary>
    ''' PTx (240) counts as RTD-like in IS_CH_TYPE_RTD and also falls inside the 131 to 240 range
    ''' that G_ULS_DUN_CHPROBETYPE maps to temperature units.
    ''' </summary>
    Const G_PROBETYPE_PTx_A003850 As Integer = 240
    ''' <summary>
    ''' SPECIAL (253) is RTD-like for IS_CH_TYPE_RTD, always gets 3 wires, and is treated like NONE
    ''' when the channel unit is chosen.
    ''' </summary>
    Const G_PROBETYPE_SPECIAL As Integer = 253

    ''' <summary>
    ''' Wire-count codes held by the eNumberOfWires parameters. The rules compare counts
    ''' numerically, so "greater than 2" means 3 or more and "less than 2" means OFF or EMF; EMF is
    ''' the value forced for voltage-type inputs, whose wire selector is hidden.
    ''' </summary>
    Const G_NUM_WIRES_OFF As Integer = 0
    Const G_NUM_WIRES_EMF As Integer = 1
    Const G_NUM_WIRES_2 As Integer = 2
    Const G_NUM_WIRES_3 As Integer = 3

    ''' <summary>
    ''' Generic off/on values compared with switch-like parameters such as SIL, write protect,
    ''' loop-resistance compensation and the monitoring selectors; most rules test only against
    ''' G_OFF, so any non-zero value acts as on.
    ''' </summary>
    Const G_OFF As Integer = 0
    Const G_ON As Integer = 1

    ''' <summary>
    ''' Cold-junction selection value for which Update_flTcManualCjcValueChannel shows and enables
    ''' the manual CJC value.
    ''' </summary>
    Const TC_CJC_FIXED As Integer = 3

    ''' <summary>
    ''' Process-quantity values. For NONE and SPECIAL probes, TEMPERATURE keeps the unit list and
    ''' the unit fallback on temperature units; the dunChannel handlers pair each value with a
    ''' unit-system string before running a second conversion.
    ''' </summary>
    Const G_PROCESS_QUANTITY_TEMPERATURE As Integer = 0
    Const G_PROCESS_QUANTITY_OTHER As Integer = 1

    ''' <summary>
    ''' Unit codes written to the dunChannel parameters. Update_dunChannel treats CELSIUS to KELVIN
    ''' (32 to 35) as one contiguous temperature range, so RANKINE (34) is accepted as a temperature
    ''' unit, while resistance and EMF units are each checked as an explicit pair.
    ''' </summary>
    Const G_UNICD_OHM As Integer = 37
    Const G_UNICD_KOHM As Integer = 163
    Const G_UNICD_MVOLT As Integer = 36
    Const G_UNICD_VOLT As Integer = 58
    Const G_UNICD_CELSIUS As Integer = 32
    Const G_UNICD_FAHRENHEIT As Integer = 33
    Const G_UNICD_RANKINE As Integer = 34
    Const G_UNICD_KELVIN As Integer = 35

    ''' <summary>
    ''' Handshake values for the error-clear command: OnPreEdit_eChannelErrorClear writes START, and
    ''' OnChanged_eChannelErrorClear acts only while its flags hold START, resetting each to
    ''' DONT_START as it consumes it.
    ''' </summary>
    Const ERRCLEAR_DONT_START_CLEARING As Integer = 0
    Const ERRCLEAR_START_CLEARING As Integer = 1

    ''' <summary>
    ''' Same two-value handshake for the trim correction calculation, written by
    ''' OnPreEdit_eChannelErrorCalculation and consumed by OnChanged_eChannelErrorCalculation.
    ''' </summary>
    Const ERRCORR_DONT_START_CALCUALTION As Integer = 0
    Const ERRCORR_START_CALCULATION As Integer = 1


    '////////////////// Length of structures ///////////////

    Const STRUCT_ARGS_PoeCheckEProbeTypeTmpChannel_Length As Integer = 48


#End Region


#Region "//////////////////  Uebergabeparameter lesen  //////////////////"

    ''' <summary>
    ''' Picks a message-box caption with a fixed priority: first the environment's
    ''' AppropriateGuiLabel property, if it exists and is not Nothing; then the Value of a_args(0);
    ''' then the executing assembly's product name; and finally aDefaultTitle. The property is found
    ''' through reflection on the IAppEnvironment interface type, so an interface without that
    ''' property simply moves on to the next source. The handlers' error boxes use it as their
    ''' caption.
    ''' </summary>
    Private Shared Function GetTitle(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment, ByVal aDefaultTitle As String) As String
        'Window title changes with device identification
        'if not changed fallback to exe title
        Dim pi As System.Reflection.PropertyInfo = GetType(IKS.DTM.PrivateFunctions.IAppEnvironment).GetProperty("AppropriateGuiLabel")
        ' pi is Nothing when IAppEnvironment declares no property of that name; GetValue is then
        ' skipped, and an existing property whose value is Nothing also falls through.
        If pi IsNot Nothing Then
            Dim anEnvResult As Object = pi.GetValue(a_env, Nothing)
            If anEnvResult IsNot Nothing Then
                Return anEnvResult.ToString()
            End If
        End If

        ' Only the first argument is consulted. Handlers pass their whole args array, so whatever
        ' parameter sits at index 0 of that handler's layout supplies the caption.
        If a_args IsNot Nothing AndAlso a_args.Length > 0 Then
            Return a_args(0).Value
        End If
        Dim anAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        ' With inherit set to False, GetCustomAttributes returns an array that is empty when the
        ' assembly carries no AssemblyProductAttribute, hence the length check before index 0.
        Dim aProduct() As System.Reflection.AssemblyProductAttribute = CType(anAssembly.GetCustomAttributes(GetType(System.Reflection.AssemblyProductAttribute), False), System.Reflection.AssemblyProductAttribute())
        If aProduct IsNot Nothing AndAlso aProduct.Length > 0 Then
            Return aProduct(0).Product
        End If
        Return aDefaultTitle
    End Function

    ''' <summary>
    ''' True for codes 12 to 91 inclusive, for 240 (PTx) and for 253 (SPECIAL). Example: 81
    ''' (CU10_A004270) lies inside 12..91 and counts, while 1 (OHMS), 129 (MILLIVOLTS) and 241
    ''' (POTENTIOMETER) do not. Code 253 satisfies both this test and IS_NONE.
    ''' </summary>
    Private Shared Function IS_CH_TYPE_RTD(ByVal aPar_eProbeTypeTmpChannel As IKS.DTM.PrivateFunctions.IFunctionArgument) As Boolean
        If ((aPar_eProbeTypeTmpChannel.IntValue >= G_PROBETYPE_PT100_A003850) AndAlso (aPar_eProbeTypeTmpChannel.IntValue <= G_PROBETYPE_CU10_A004260)) _
        OrElse ((aPar_eProbeTypeTmpChannel.IntValue = G_PROBETYPE_PTx_A003850) _
        Or (aPar_eProbeTypeTmpChannel.IntValue = G_PROBETYPE_SPECIAL)) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' True only for codes 131 (TC_TYPE_B) through 141 (TC_TYPE_T) inclusive. And evaluates both
    ''' comparisons, which only costs a second read of IntValue.
    ''' </summary>
    Private Shared Function IS_CH_TYPE_THERMOCOUPLES(ByVal aPar_eProbeTypeTmpChannel As IKS.DTM.PrivateFunctions.IFunctionArgument) As Boolean
        If (aPar_eProbeTypeTmpChannel.IntValue >= G_PROBETYPE_TC_TYPE_B) And (aPar_eProbeTypeTmpChannel.IntValue <= G_PROBETYPE_TC_TYPE_T) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Any code of 251 or more is treated as no sensor here, so 253 (SPECIAL) also returns True,
    ''' whereas Update_eSensorDriftMonitoring, Update_DepOf_eSensorCorrectionActiveChannel and the
    ''' visibility functions test equality with 251.
    ''' </summary>
    Private Shared Function IS_NONE(ByVal aPar_eProbeTypeTmpChannel As IKS.DTM.PrivateFunctions.IFunctionArgument) As Boolean
        If (aPar_eProbeTypeTmpChannel.IntValue >= G_PROBETYPE_NONE) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Derives the wire count and its visibility from the probe type. Thermocouples 131 to 143 and
    ''' the millivolt and volt inputs force EMF and hide the selector. All other codes first show
    ''' it; RTD-like codes 12 to 91, OHMS and PTx keep a user choice of 2 or 3 but replace OFF or
    ''' EMF with 3; POTENTIOMETER and SPECIAL always get 3; NONE gets OFF and is hidden again. Codes
    ''' outside all of these, such as 92, only become visible and keep their count.
    ''' </summary>
    Private Shared Function Update_eNumberOfWiresChannel(ByVal aPar_eNumberOfWiresChannel As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                               , ByVal aPar_eProbeTypeTmpChannel As IKS.DTM.PrivateFunctions.IFunctionArgument) As IKS.DTM.PrivateFunctions.IFunctionArgument

        If (aPar_eProbeTypeTmpChannel.IntValue >= G_PROBETYPE_TC_TYPE_B AndAlso aPar_eProbeTypeTmpChannel.IntValue <= G_PROBETYPE_TC_TYPE_U) _
        OrElse ((aPar_eProbeTypeTmpChannel.IntValue = G_PROBETYPE_MILLIVOLTS) _
        OrElse (aPar_eProbeTypeTmpChannel.IntValue = G_PROBETYPE_VOLTS)) Then
            aPar_eNumberOfWiresChannel.IntValue = G_NUM_WIRES_EMF
            ' Clearing Visible with And Not leaves every other flag bit, such as Enabled or
            ' IsReadOnly, as it was.
            aPar_eNumberOfWiresChannel.ParameterFlags = aPar_eNumberOfWiresChannel.ParameterFlags And (Not IKS.DTM.PrivateFunctions.TParameterFlags.Visible)
        Else
            aPar_eNumberOfWiresChannel.ParameterFlags = aPar_eNumberOfWiresChannel.ParameterFlags Or IKS.DTM.PrivateFunctions.TParameterFlags.Visible
            If (aPar_eProbeTypeTmpChannel.IntValue >= G_PROBETYPE_PT100_A003850 AndAlso aPar_eProbeTypeTmpChannel.IntValue <= G_PROBETYPE_CU10_A004260) _
            OrElse ((aPar_eProbeTypeTmpChannel.IntValue = G_PROBETYPE_OHMS) _
            OrElse (aPar_eProbeTypeTmpChannel.IntValue = G_PROBETYPE_PTx_A003850)) Then
                ' Example: a channel switched from a thermocouple to Pt100 still holds EMF (1),
                ' which is below 2 and becomes 3; a previous user choice of 2 survives unchanged.
                If aPar_eNumberOfWiresChannel.IntValue < G_NUM_WIRES_2 Then
                    aPar_eNumberOfWiresChannel.IntValue = G_NUM_WIRES_3
                End If
            ElseIf (aPar_eProbeTypeTmpChannel.IntValue = G_PROBETYPE_POTENTIOMETER) OrElse (aPar_eProbeTypeTmpChannel.IntValue = G_PROBETYPE_SPECIAL) Then
                aPar_eNumberOfWiresChannel.IntValue = G_NUM_WIRES_3
            ElseIf aPar_eProbeTypeTmpChannel.IntValue = G_PROBETYPE_NONE Then
                aPar_eNumberOfWiresChannel.IntValue = G_NUM_WIRES_OFF
                ' Visible was set at the start of this Else branch; for NONE it is cleared again,
                ' so the final state is hidden with the count at OFF.
                aPar_eNumberOfWiresChannel.ParameterFlags = aPar_eNumberOfWiresChannel.ParameterFlags And (Not IKS.DTM.PrivateFunctions.TParameterFlags.Visible)
            End If


        End If
        Return aPar_eNumberOfWiresChannel
    End Function

    ''' <summary>
    ''' Thermocouple test with upper bound 143 (TC_TYPE_U). It is applied to whatever probe-type
    ''' argument the caller passes, not only channel 1.
    ''' </summary>
    Private Shared Function IS_CH1_TYPE_TC(ByVal aPar_eProbeTypeTmpChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument) As Boolean
        If (aPar_eProbeTypeTmpChannel1.IntValue >= G_PROBETYPE_TC_TYPE_B) AndAlso (aPar_eProbeTypeTmpChannel1.IntValue <= G_PROBETYPE_TC_TYPE_U) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Shows and enables the manual cold-junction value only when the probe is a thermocouple (131
    ''' to 143) and the CJC selector equals TC_CJC_FIXED (3); otherwise both bits are cleared.
    ''' Example: probe 131 with CJC 3 makes it editable, while the same probe with any other CJC
    ''' value, or probe 12 with CJC 3, hides and disables it. Only ParameterFlags changes, never the
    ''' value.
    ''' </summary>
    Private Shared Function Update_flTcManualCjcValueChannel(ByVal aPar_flTcManualCjcValueChannel As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                               , ByVal aPar_eProbeTypeTmpChannel As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                               , ByVal aPar_eTcCjcChannel As IKS.DTM.PrivateFunctions.IFunctionArgument) As IKS.DTM.PrivateFunctions.IFunctionArgument

        Dim aPar_flTcManualCjcValueChannel_VisibleFlagTmp As IKS.DTM.PrivateFunctions.TParameterFlags
        ' Starting from the current flags keeps bits other than Visible and Enabled, for instance
        ' IsReadOnly, intact through the rewrite.
        aPar_flTcManualCjcValueChannel_VisibleFlagTmp = aPar_flTcManualCjcValueChannel.ParameterFlags

        '''Relation A)

        If IS_CH1_TYPE_TC(aPar_eProbeTypeTmpChannel) And (aPar_eTcCjcChannel.IntValue = TC_CJC_FIXED) Then
            aPar_flTcManualCjcValueChannel_VisibleFlagTmp = aPar_flTcManualCjcValueChannel_VisibleFlagTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.Visible     'this parameter is enabled and possible to modify
            aPar_flTcManualCjcValueChannel_VisibleFlagTmp = aPar_flTcManualCjcValueChannel_VisibleFlagTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.Enabled
        Else
            aPar_flTcManualCjcValueChannel_VisibleFlagTmp = aPar_flTcManualCjcValueChannel_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Visible
            aPar_flTcManualCjcValueChannel_VisibleFlagTmp = aPar_flTcManualCjcValueChannel_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Enabled
        End If

        ' The combined flags are written back in a single assignment after both bits are decided.
        aPar_flTcManualCjcValueChannel.ParameterFlags = aPar_flTcManualCjcValueChannel_VisibleFlagTmp

        Return aPar_flTcManualCjcValueChannel
    End Function

    ''' <summary>
    ''' Same pattern as the manual CJC rule. The loop-resistance value is visible and enabled only
    ''' for a thermocouple probe (131 to 143) whose loop-resistance switch equals G_ON (1); any
    ''' other combination clears both bits. Example: probe 141 with switch 1 shows it, and probe 141
    ''' with switch 0 hides it.
    ''' </summary>
    Private Shared Function Update_flTcLoopResistanceChannel(ByVal aPar_flTcLoopResistanceChannel As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                   , ByVal aPar_eProbeTypeTmpChannel As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                   , ByVal aPar_eTcLoopResistanceChannel As IKS.DTM.PrivateFunctions.IFunctionArgument) As IKS.DTM.PrivateFunctions.IFunctionArgument


        Dim aPar_flTcLoopResistanceChannel_VisibleFlagTmp As IKS.DTM.PrivateFunctions.TParameterFlags
        aPar_flTcLoopResistanceChannel_VisibleFlagTmp = aPar_flTcLoopResistanceChannel.ParameterFlags

        '''Relation A)
        If IS_CH1_TYPE_TC(aPar_eProbeTypeTmpChannel) And (aPar_eTcLoopResistanceChannel.IntValue = G_ON) Then
            aPar_flTcLoopResistanceChannel_VisibleFlagTmp = aPar_flTcLoopResistanceChannel_VisibleFlagTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.Visible     'this parameter is enabled and possible to modify
            aPar_flTcLoopResistanceChannel_VisibleFlagTmp = aPar_flTcLoopResistanceChannel_VisibleFlagTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.Enabled
        Else
            aPar_flTcLoopResistanceChannel_VisibleFlagTmp = aPar_flTcLoopResistanceChannel_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Visible
            aPar_flTcLoopResistanceChannel_VisibleFlagTmp = aPar_flTcLoopResistanceChannel_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Enabled
        End If

        aPar_flTcLoopResistanceChannel.ParameterFlags = aPar_flTcLoopResistanceChannel_VisibleFlagTmp

        Return aPar_flTcLoopResistanceChannel
    End Function


    ''' <summary>
    ''' Classifies the device from the manufacturer string and single characters of the device ID
    ''' string. With manufacturer "69" the character at index 5 must be "2"; with "91" the character
    ''' at index 2 must be "R". Both branches sit inside the length check of 6, so a "91" ID of
    ''' length 3 to 5 never counts here even when its index-2 character matches.
    ''' </summary>
    Private Shared Function IS_RAIL_TRANSMITTER(ByVal aPar_Manifacturer As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal aPar_ID As IKS.DTM.PrivateFunctions.IFunctionArgument) As Boolean

        ' And on the following conditions evaluates both operands, so the index reads rely on this
        ' length check and not on the manufacturer comparison to stay in range.
        If aPar_ID.Value.Length >= 6 Then
            If (aPar_Manifacturer.Value = "69") And (aPar_ID.Value(5) = "2") Then
                Return True
            ElseIf (aPar_Manifacturer.Value = "91") And (aPar_ID.Value(2) = "R") Then
                Return True
            End If
        End If
        Return False
    End Function


    ''' <summary>
    ''' Counterpart of IS_RAIL_TRANSMITTER. Manufacturer "69" needs an ID of at least 6 characters
    ''' with "1" at index 5; manufacturer "91" needs only 3 characters with "C" at index 2. IDs
    ''' shorter than 3 characters always give False.
    ''' </summary>
    Private Shared Function IS_HEAD_TRANSMITTER(ByVal aPar_Manifacturer As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal aPar_ID As IKS.DTM.PrivateFunctions.IFunctionArgument) As Boolean

        If aPar_ID.Value.Length >= 3 Then
            ' AndAlso short-circuits, so index 5 is read only for IDs of 6 or more characters,
            ' even though the outer check guarantees only 3.
            If (aPar_Manifacturer.Value = "69") AndAlso (aPar_ID.Value.Length >= 6) AndAlso (aPar_ID.Value(5) = "1") Then
                Return True
            ElseIf (aPar_Manifacturer.Value = "91") And (aPar_ID.Value(2) = "C") Then
                Return True
            End If
        End If
        Return False
    End Function


    ''' <summary>
    ''' VB's And binds tighter than Or, so this reads as (manufacturer is neither "69" nor "91") Or
    ''' (ID shorter than 3). A known manufacturer with a 1- or 2-character ID is therefore
    ''' undefined. A "69" ID of 3 to 5 characters is neither undefined, head nor rail.
    ''' </summary>
    Private Shared Function IS_UNDEFINED_TRANSMITTER(ByVal aPar_Manifacturer As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal aPar_ID As IKS.DTM.PrivateFunctions.IFunctionArgument) As Boolean
        If (aPar_Manifacturer.Value <> "69") And (aPar_Manifacturer.Value <> "91") Or (aPar_ID.Value.Length < 3) Then
            Return True
        End If
        Return False
    End Function


    ''' <summary>
    ''' Returns True when the caller must hide isolation monitoring. The tests run in order: a head
    ''' device with more than 2 wires on both channels, then a rail or undefined device with more
    ''' than 3 wires on both channels, then SIL equal to G_OFF. Example: a head device with 3 and 3
    ''' wires stops at the first test. With 3 and 2 wires it reaches the SIL test and returns True
    ''' only if SIL is 0.
    ''' </summary>
    Private Shared Function IS_NOT_ALLOWED_SPECIAL_COMBINATION(ByVal aPar_Manifacturer As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                    , ByVal aPar_ID As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                    , ByVal aPar_eNumberOfWiresChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                    , ByVal aPar_eNumberOfWiresChannel2 As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                    , ByVal aPar_Sil As IKS.DTM.PrivateFunctions.IFunctionArgument) As Boolean


        If IS_HEAD_TRANSMITTER(aPar_Manifacturer, aPar_ID) AndAlso (((aPar_eNumberOfWiresChannel1.IntValue > G_NUM_WIRES_2) And (aPar_eNumberOfWiresChannel2.IntValue > G_NUM_WIRES_2))) Then
            Return True

        ElseIf (IS_RAIL_TRANSMITTER(aPar_Manifacturer, aPar_ID) Or IS_UNDEFINED_TRANSMITTER(aPar_Manifacturer, aPar_ID)) AndAlso ((aPar_eNumberOfWiresChannel1.IntValue > G_NUM_WIRES_3) And (aPar_eNumberOfWiresChannel2.IntValue > G_NUM_WIRES_3)) Then
            Return True

        ElseIf aPar_Sil.IntValue = G_OFF Then
            Return True
        End If

        Return False
    End Function


    ''' <summary>
    ''' Shows and enables isolation monitoring only when both the own and the opposite channel are
    ''' RTD-like, thermocouple (131 to 141) or none (251 and up), and
    ''' IS_NOT_ALLOWED_SPECIAL_COMBINATION returns False. Ohms (1), millivolts, volts, potentiometer
    ''' or TC_TYPE_U (143) on either channel hide and disable it. Example: channel 1 Pt100 (12),
    ''' channel 2 none (251), a head device with 2 wires each and SIL on gives visible and enabled.
    ''' The stored value is never changed.
    ''' </summary>
    Private Shared Function Update_eIsolationResistanceMonitoring(ByVal aPar_eIsolationResistanceMonitoring As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                        , ByVal aPar_eProbeTypeTmpChannel As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                        , ByVal aPar_eProbeTypeTmpChannel_Op As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                        , ByVal aPar_eNumberOfWiresChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                        , ByVal aPar_eNumberOfWiresChannel2 As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                        , ByVal aPar_Manifacturer As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                        , ByVal aPar_ID As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                        , ByVal aPar_Sil As IKS.DTM.PrivateFunctions.IFunctionArgument) As IKS.DTM.PrivateFunctions.IFunctionArgument

        Dim aPar_eIsolationResistanceMonitoring_VisibleFlagTmp As IKS.DTM.PrivateFunctions.TParameterFlags
        aPar_eIsolationResistanceMonitoring_VisibleFlagTmp = aPar_eIsolationResistanceMonitoring.ParameterFlags


        If (IS_CH_TYPE_RTD(aPar_eProbeTypeTmpChannel) Or IS_CH_TYPE_THERMOCOUPLES(aPar_eProbeTypeTmpChannel) Or IS_NONE(aPar_eProbeTypeTmpChannel)) AndAlso _
           (IS_CH_TYPE_RTD(aPar_eProbeTypeTmpChannel_Op) Or IS_CH_TYPE_THERMOCOUPLES(aPar_eProbeTypeTmpChannel_Op) Or IS_NONE(aPar_eProbeTypeTmpChannel_Op)) Then

            ' The device test uses the explicit channel-1 and channel-2 wire-count arguments,
            ' whichever channel the probe-type arguments describe.
            If IS_NOT_ALLOWED_SPECIAL_COMBINATION(aPar_Manifacturer, aPar_ID, aPar_eNumberOfWiresChannel1, aPar_eNumberOfWiresChannel2, aPar_Sil) Then
                aPar_eIsolationResistanceMonitoring_VisibleFlagTmp = aPar_eIsolationResistanceMonitoring_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Visible     'this parameter is disabled and not possible to modify
                aPar_eIsolationResistanceMonitoring_VisibleFlagTmp = aPar_eIsolationResistanceMonitoring_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Enabled
            Else
                aPar_eIsolationResistanceMonitoring_VisibleFlagTmp = aPar_eIsolationResistanceMonitoring_VisibleFlagTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.Visible     'this parameter is enabled and possible to modify
                aPar_eIsolationResistanceMonitoring_VisibleFlagTmp = aPar_eIsolationResistanceMonitoring_VisibleFlagTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.Enabled
            End If
        Else
            aPar_eIsolationResistanceMonitoring_VisibleFlagTmp = aPar_eIsolationResistanceMonitoring_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Visible     'this parameter is disabled and not possible to modify
            aPar_eIsolationResistanceMonitoring_VisibleFlagTmp = aPar_eIsolationResistanceMonitoring_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Enabled
        End If

        aPar_eIsolationResistanceMonitoring.ParameterFlags = aPar_eIsolationResistanceMonitoring_VisibleFlagTmp

        Return aPar_eIsolationResistanceMonitoring
    End Function


    ''' <summary>
    ''' Hides and disables the limit when monitoring equals G_OFF, or when both channels are
    ''' RTD-like and at least one uses more than 2 wires; otherwise it shows and enables the limit.
    ''' It reads the IntValue of the monitoring parameter, not its flags. Example: both channels
    ''' Pt100 (12) with wires 3 and 2 and monitoring on give hidden, while wires 2 and 2 give shown.
    ''' </summary>
    Private Shared Function Update_flIsolationResistanceLimit(ByVal aPar_flIsolationResistanceLimit As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                    , ByVal aPar_eProbeTypeTmpChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                    , ByVal aPar_eProbeTypeTmpChannel2 As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                    , ByVal aPar_eNumberOfWiresChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                    , ByVal aPar_eNumberOfWiresChannel2 As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                    , ByVal aPar_eIsolationResistanceMonitoring As IKS.DTM.PrivateFunctions.IFunctionArgument) As IKS.DTM.PrivateFunctions.IFunctionArgument



        Dim aPar_flIsolationResistanceLimit_VisibleFlagTmp As IKS.DTM.PrivateFunctions.TParameterFlags
        aPar_flIsolationResistanceLimit_VisibleFlagTmp = aPar_flIsolationResistanceLimit.ParameterFlags

        If (IS_CH_TYPE_RTD(aPar_eProbeTypeTmpChannel1) AndAlso IS_CH_TYPE_RTD(aPar_eProbeTypeTmpChannel2) AndAlso _
           ((aPar_eNumberOfWiresChannel1.IntValue > G_NUM_WIRES_2) Or (aPar_eNumberOfWiresChannel2.IntValue > G_NUM_WIRES_2))) _
           Or (aPar_eIsolationResistanceMonitoring.IntValue = G_OFF) Then

            aPar_flIsolationResistanceLimit_VisibleFlagTmp = aPar_flIsolationResistanceLimit_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Visible     'this parameter is disabled and not possible to modify
            aPar_flIsolationResistanceLimit_VisibleFlagTmp = aPar_flIsolationResistanceLimit_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Enabled
        Else
            aPar_flIsolationResistanceLimit_VisibleFlagTmp = aPar_flIsolationResistanceLimit_VisibleFlagTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.Visible     'this parameter is enabled and possible to modify
            aPar_flIsolationResistanceLimit_VisibleFlagTmp = aPar_flIsolationResistanceLimit_VisibleFlagTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.Enabled
        End If
        aPar_flIsolationResistanceLimit.ParameterFlags = aPar_flIsolationResistanceLimit_VisibleFlagTmp


        Return aPar_flIsolationResistanceLimit
    End Function

    ''' <summary>
    ''' Shows and enables its argument only when neither probe type equals NONE (251) exactly, so a
    ''' SPECIAL probe (253) counts as present here. PoeCheck and OnRead also apply it to the single
    ''' sensor failure indication, so both selectors share one visibility rule.
    ''' </summary>
    Private Shared Function Update_eSensorDriftMonitoring(ByVal aPar_eSensorDriftMonitoring As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                , ByVal aPar_eProbeTypeTmpChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                , ByVal aPar_eProbeTypeTmpChannel2 As IKS.DTM.PrivateFunctions.IFunctionArgument) As IKS.DTM.PrivateFunctions.IFunctionArgument


        Dim aPar_eSensorDriftMonitoring_VisibleFlagTmp As IKS.DTM.PrivateFunctions.TParameterFlags
        aPar_eSensorDriftMonitoring_VisibleFlagTmp = aPar_eSensorDriftMonitoring.ParameterFlags

        If (aPar_eProbeTypeTmpChannel1.IntValue <> G_PROBETYPE_NONE) AndAlso (aPar_eProbeTypeTmpChannel2.IntValue <> G_PROBETYPE_NONE) Then
            aPar_eSensorDriftMonitoring_VisibleFlagTmp = aPar_eSensorDriftMonitoring_VisibleFlagTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.Visible     'this parameter is enabled and possible to modify
            aPar_eSensorDriftMonitoring_VisibleFlagTmp = aPar_eSensorDriftMonitoring_VisibleFlagTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.Enabled
        Else
            aPar_eSensorDriftMonitoring_VisibleFlagTmp = aPar_eSensorDriftMonitoring_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Visible
            aPar_eSensorDriftMonitoring_VisibleFlagTmp = aPar_eSensorDriftMonitoring_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Enabled
        End If

        aPar_eSensorDriftMonitoring.ParameterFlags = aPar_eSensorDriftMonitoring_VisibleFlagTmp

        Return aPar_eSensorDriftMonitoring
    End Function


    ''' <summary>
    ''' Adds one requirement to the drift-monitoring rule: the monitoring value must not be G_OFF.
    ''' Example: both channels Pt100 with monitoring 1 show the limit; switching monitoring to 0
    ''' hides and disables it without touching its value.
    ''' </summary>
    Private Shared Function Update_flSensorDriftLimit(ByVal aPar_flSensorDriftLimit As IKS.DTM.PrivateFunctions.IFunctionArgument, _
                                                      ByVal aPar_eProbeTypeTmpChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument, _
                                                      ByVal aPar_eProbeTypeTmpChannel2 As IKS.DTM.PrivateFunctions.IFunctionArgument, _
                                                      ByVal aPar_eSensorDriftMonitoring As IKS.DTM.PrivateFunctions.IFunctionArgument) As IKS.DTM.PrivateFunctions.IFunctionArgument

        Dim aPar_flSensorDriftLimit_VisibleFlagTmp As IKS.DTM.PrivateFunctions.TParameterFlags
        aPar_flSensorDriftLimit_VisibleFlagTmp = aPar_flSensorDriftLimit.ParameterFlags

        If (aPar_eProbeTypeTmpChannel1.IntValue <> G_PROBETYPE_NONE) AndAlso (aPar_eProbeTypeTmpChannel2.IntValue <> G_PROBETYPE_NONE) _
        AndAlso (aPar_eSensorDriftMonitoring.IntValue <> G_OFF) Then
            aPar_flSensorDriftLimit_VisibleFlagTmp = aPar_flSensorDriftLimit_VisibleFlagTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.Visible     'this parameter is enabled and possible to modify
            aPar_flSensorDriftLimit_VisibleFlagTmp = aPar_flSensorDriftLimit_VisibleFlagTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.Enabled
        Else
            aPar_flSensorDriftLimit_VisibleFlagTmp = aPar_flSensorDriftLimit_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Visible
            aPar_flSensorDriftLimit_VisibleFlagTmp = aPar_flSensorDriftLimit_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Enabled
        End If

        aPar_flSensorDriftLimit.ParameterFlags = aPar_flSensorDriftLimit_VisibleFlagTmp

        Return aPar_flSensorDriftLimit
    End Function

    ''' <summary>
    ''' Chooses the name of the unit list offered for a channel. RTD codes 12 to 91 and codes 131 to
    ''' 240 (thermocouples and PTx) give the temperature list. OHMS or POTENTIOMETER give
    ''' resistance, and MILLIVOLTS or VOLTS give EMF. Anything else, such as NONE (251), SPECIAL
    ''' (253) or 92, follows the process quantity: the temperature list for TEMPERATURE, otherwise
    ''' LST_G_ULS_TT_ALL_WITHOUT_TEMPERATURE.
    ''' </summary>
    Private Shared Function G_ULS_DUN_CHPROBETYPE(ByVal aPar_eProbeTypeTmpChannel As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal aPar_eProcessQuantityCh As IKS.DTM.PrivateFunctions.IFunctionArgument) As String

        Dim RTD As Integer
        Dim TC As Integer

        If (aPar_eProbeTypeTmpChannel.IntValue >= G_PROBETYPE_PT100_A003850) AndAlso (aPar_eProbeTypeTmpChannel.IntValue <= G_PROBETYPE_CU10_A004260) Then RTD = 1 Else RTD = 0
        If (aPar_eProbeTypeTmpChannel.IntValue >= G_PROBETYPE_TC_TYPE_B) AndAlso (aPar_eProbeTypeTmpChannel.IntValue <= G_PROBETYPE_PTx_A003850) Then TC = 1 Else TC = 0
        ' RTD and TC are 0 or 1, so their bitwise Or is 0 or 1, which converts to False or True
        ' for the If.
        If (RTD Or TC) Then
            'Temperature Units
            Return "LST_G_ULS_TT_TEMPERATURE"

        ElseIf (aPar_eProbeTypeTmpChannel.IntValue = G_PROBETYPE_OHMS Or aPar_eProbeTypeTmpChannel.IntValue = G_PROBETYPE_POTENTIOMETER) Then
            'Resistance Units
            Return "LST_G_ULS_TT_RESISTANCE"

        ElseIf (aPar_eProbeTypeTmpChannel.IntValue = G_PROBETYPE_MILLIVOLTS Or aPar_eProbeTypeTmpChannel.IntValue = G_PROBETYPE_VOLTS) Then
            'EMF Units
            Return "LST_G_ULS_TT_EMF"
        Else
            ' Only codes outside every named group reach this branch, so the process quantity
            ' decides the list only for those probes.
            If aPar_eProcessQuantityCh.IntValue = G_PROCESS_QUANTITY_TEMPERATURE Then
                Return "LST_G_ULS_TT_TEMPERATURE"
            Else
                Return "LST_G_ULS_TT_ALL_WITHOUT_TEMPERATURE"
            End If

        End If

    End Function


    ''' <summary>
    ''' Writes the list name from G_ULS_DUN_CHPROBETYPE into the Value string of the combo-box list
    ''' parameter. The unit value itself is coerced separately by Update_dunChannel, which the
    ''' callers run afterwards.
    ''' </summary>
    Private Shared Function Update_dunChannel_ComboBoxList(ByVal aPar_dunChannel_ComboBoxList As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                 , ByVal aPar_eProbeTypeTmpChannel As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                 , ByVal aPar_eProcessQuantityCh As IKS.DTM.PrivateFunctions.IFunctionArgument) As IKS.DTM.PrivateFunctions.IFunctionArgument


        aPar_dunChannel_ComboBoxList.Value = G_ULS_DUN_CHPROBETYPE(aPar_eProbeTypeTmpChannel, aPar_eProcessQuantityCh)

        Return aPar_dunChannel_ComboBoxList
    End Function

    ''' <summary>
    ''' Coerces the unit parameter to one that fits the probe type, and whenever it replaces the
    ''' unit it also stores the new unit in the previous-unit parameter. Resistance probes accept
    ''' OHM or KOHM and fall back to OHM; voltage probes accept MVOLT or VOLT and fall back to
    ''' MVOLT; other probes accept 32 to 35 and fall back to CELSIUS. Example: switching to OHMS
    ''' while the unit is CELSIUS (32) sets both unit and previous unit to OHM (37).
    ''' </summary>
    Private Shared Function Update_dunChannel(ByVal aPar_dunChannel As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                    , ByVal aPar_dunChannel1_previous As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                    , ByVal aPar_eProbeTypeTmpChannel As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                    , ByVal Par_eProcessQuantityCh As IKS.DTM.PrivateFunctions.IFunctionArgument) As IKS.DTM.PrivateFunctions.IFunctionArgument

        ' Cases match exact probe codes, so thermocouples, RTD-like types, PTx and unclassified
        ' codes all fall through to Case Else.
        Select Case aPar_eProbeTypeTmpChannel.IntValue
            Case G_PROBETYPE_OHMS, G_PROBETYPE_POTENTIOMETER
                If (aPar_dunChannel.IntValue <> G_UNICD_OHM) AndAlso (aPar_dunChannel.IntValue <> G_UNICD_KOHM) Then
                    aPar_dunChannel.IntValue = G_UNICD_OHM
                    aPar_dunChannel1_previous.IntValue = G_UNICD_OHM
                End If
            Case G_PROBETYPE_MILLIVOLTS, G_PROBETYPE_VOLTS
                If (aPar_dunChannel.IntValue <> G_UNICD_MVOLT) AndAlso (aPar_dunChannel.IntValue <> G_UNICD_VOLT) Then
                    aPar_dunChannel.IntValue = G_UNICD_MVOLT
                    aPar_dunChannel1_previous.IntValue = G_UNICD_MVOLT
                End If
            Case G_PROBETYPE_NONE, G_PROBETYPE_SPECIAL
                If (Par_eProcessQuantityCh.IntValue = G_PROCESS_QUANTITY_TEMPERATURE) Then
                    ' The valid temperature units are the contiguous codes 32 to 35. An OHM (37)
                    ' left over from a resistance probe falls outside and is replaced by CELSIUS.
                    If (aPar_dunChannel.IntValue < G_UNICD_CELSIUS) OrElse (aPar_dunChannel.IntValue > G_UNICD_KELVIN) Then
                        aPar_dunChannel.IntValue = G_UNICD_CELSIUS
                        aPar_dunChannel1_previous.IntValue = G_UNICD_CELSIUS
                    End If
                Else
                    ' A non-temperature process quantity always sets the fixed unit code 21, even
                    ' when the unit already holds some other code, and leaves the previous-unit
                    ' parameter unchanged.
                    aPar_dunChannel.IntValue = 21
                End If
            Case Else
                ' An in-range temperature unit such as FAHRENHEIT (33) is kept as it is; only
                ' codes outside 32 to 35 are replaced.
                If (aPar_dunChannel.IntValue < G_UNICD_CELSIUS) OrElse (aPar_dunChannel.IntValue > G_UNICD_KELVIN) Then
                    aPar_dunChannel.IntValue = G_UNICD_CELSIUS
                    aPar_dunChannel1_previous.IntValue = G_UNICD_CELSIUS
                End If
        End Select


        Return aPar_dunChannel
    End Function


    ''' <summary>
    ''' Locks or unlocks the probe-type selector from the write-protect switch. G_ON sets IsReadOnly
    ''' and clears Enabled; any other value clears IsReadOnly and sets Enabled. Visible and all
    ''' other bits keep their previous state.
    ''' </summary>
    Private Shared Function Update_eProbeTypeTmpChannel(ByVal aPar_eProbeTypeTmpChannel As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal aPar_write_protect As IKS.DTM.PrivateFunctions.IFunctionArgument) As IKS.DTM.PrivateFunctions.IFunctionArgument

        Dim aPar_eProbeTypeTmpChannel_VisibleFlagTmp As IKS.DTM.PrivateFunctions.TParameterFlags
        aPar_eProbeTypeTmpChannel_VisibleFlagTmp = aPar_eProbeTypeTmpChannel.ParameterFlags

        ' Only the exact value G_ON (1) locks; every other write-protect value unlocks, not just
        ' G_OFF.
        If aPar_write_protect.IntValue = G_ON Then
            aPar_eProbeTypeTmpChannel_VisibleFlagTmp = aPar_eProbeTypeTmpChannel_VisibleFlagTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.IsReadOnly       'this parameter is read only
            aPar_eProbeTypeTmpChannel_VisibleFlagTmp = aPar_eProbeTypeTmpChannel_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Enabled
        Else
            aPar_eProbeTypeTmpChannel_VisibleFlagTmp = aPar_eProbeTypeTmpChannel_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.IsReadOnly
            aPar_eProbeTypeTmpChannel_VisibleFlagTmp = aPar_eProbeTypeTmpChannel_VisibleFlagTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.Enabled      'this parameter is enabled and possible to modify
        End If
        aPar_eProbeTypeTmpChannel.ParameterFlags = aPar_eProbeTypeTmpChannel_VisibleFlagTmp

        Return aPar_eProbeTypeTmpChannel
    End Function

    ''' <summary>
    ''' Shared visibility rule for the parameters that callers pass as dependents of the correction
    ''' switch. A dependent is shown and enabled only when the channel's probe type is not exactly
    ''' NONE (251) and the correction switch is not G_OFF. Example: correction 1 with probe 12 shows
    ''' it; correction 0 with any probe, or probe 251 with correction 1, hides and disables it. The
    ''' dependent's value is never touched.
    ''' </summary>
    Private Shared Function Update_DepOf_eSensorCorrectionActiveChannel(ByVal aDependentParam As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                             , ByVal aPar_eSensorCorrectionActiveChannel As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                             , ByVal aPar_eProbeTypeTmpChannel As IKS.DTM.PrivateFunctions.IFunctionArgument) As IKS.DTM.PrivateFunctions.IFunctionArgument

        Dim aParameterFlagsTmp As IKS.DTM.PrivateFunctions.TParameterFlags
        aParameterFlagsTmp = aDependentParam.ParameterFlags

        '''Relation A)
        ' at this Relation A) say function must not be called (see PTM: Call = ["0"]), only take care of parameter status
        If (aPar_eProbeTypeTmpChannel.IntValue = G_PROBETYPE_NONE) Or (aPar_eSensorCorrectionActiveChannel.IntValue = G_OFF) Then
            aParameterFlagsTmp = aParameterFlagsTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Visible        'this parameter is disabled and not possible to modify
            aParameterFlagsTmp = aParameterFlagsTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Enabled
        Else
            aParameterFlagsTmp = aParameterFlagsTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.Visible             'this parameter is enabled and possible to modify
            aParameterFlagsTmp = aParameterFlagsTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.Enabled
        End If

        aDependentParam.ParameterFlags = aParameterFlagsTmp

        Return aDependentParam
    End Function


    ''' <summary>
    ''' Toggles only the Visible bit of the measurement parameters from two sensor-type arguments.
    ''' Each channel's reading is visible when its own sensor type is not NONE (251), and the five
    ''' combined values (average, minimum, maximum and both channel differences) only when both are.
    ''' Example: sensor 1 present and sensor 2 NONE shows channel 1 and hides channel 2 and all
    ''' combined values.
    ''' </summary>
    Private Shared Sub Update_Measurement_Visibility(ByVal Par_SensorTypeChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                 , ByVal Par_SensorTypeChannel2 As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                 , ByVal Par_MeasurementsChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                 , ByVal Par_MeasurementsChannel2 As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                 , ByVal Par_MeasurementsAverage As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                 , ByVal Par_MeasurementsMinimum As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                 , ByVal Par_MeasurementsMaximum As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                 , ByVal Par_MeasurementsChannel_1_2 As IKS.DTM.PrivateFunctions.IFunctionArgument _
                                                 , ByVal Par_MeasurementsChannel_2_1 As IKS.DTM.PrivateFunctions.IFunctionArgument)

        Dim Par_MeasurementsChannel1_VisibleFlagTmp As IKS.DTM.PrivateFunctions.TParameterFlags
        Dim Par_MeasurementsChannel2_VisibleFlagTmp As IKS.DTM.PrivateFunctions.TParameterFlags
        Dim Par_MeasurementsAverage_VisibleFlagTmp As IKS.DTM.PrivateFunctions.TParameterFlags
        Dim Par_MeasurementsMinimum_VisibleFlagTmp As IKS.DTM.PrivateFunctions.TParameterFlags
        Dim Par_MeasurementsMaximum_VisibleFlagTmp As IKS.DTM.PrivateFunctions.TParameterFlags
        Dim Par_MeasurementsChannel_1_2_VisibleFlagTmp As IKS.DTM.PrivateFunctions.TParameterFlags
        Dim Par_MeasurementsChannel_2_1_VisibleFlagTmp As IKS.DTM.PrivateFunctions.TParameterFlags

        ' All flags are read into locals first and written back together at the end, so each
        ' parameter receives exactly one flag assignment and keeps its Enabled bit.
        Par_MeasurementsChannel1_VisibleFlagTmp = Par_MeasurementsChannel1.ParameterFlags
        Par_MeasurementsChannel2_VisibleFlagTmp = Par_MeasurementsChannel2.ParameterFlags
        Par_MeasurementsAverage_VisibleFlagTmp = Par_MeasurementsAverage.ParameterFlags
        Par_MeasurementsMinimum_VisibleFlagTmp = Par_MeasurementsMinimum.ParameterFlags
        Par_MeasurementsMaximum_VisibleFlagTmp = Par_MeasurementsMaximum.ParameterFlags
        Par_MeasurementsChannel_1_2_VisibleFlagTmp = Par_MeasurementsChannel_1_2.ParameterFlags
        Par_MeasurementsChannel_2_1_VisibleFlagTmp = Par_MeasurementsChannel_2_1.ParameterFlags

        ' measurement channel 1
        If Par_SensorTypeChannel1.IntValue <> G_PROBETYPE_NONE Then
            'At this Relationnn) say function must not be called (see PTM: Call = ["0"]), only take care of parameter status
            Par_MeasurementsChannel1_VisibleFlagTmp = Par_MeasurementsChannel1_VisibleFlagTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.Visible
        Else
            Par_MeasurementsChannel1_VisibleFlagTmp = Par_MeasurementsChannel1_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Visible
        End If

        ' measurement channel 2
        If Par_SensorTypeChannel2.IntValue <> G_PROBETYPE_NONE Then
            'At this Relationnn) say function must not be called (see PTM: Call = ["0"]), only take care of parameter status
            Par_MeasurementsChannel2_VisibleFlagTmp = Par_MeasurementsChannel2_VisibleFlagTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.Visible
        Else
            Par_MeasurementsChannel2_VisibleFlagTmp = Par_MeasurementsChannel2_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Visible
        End If

        ' other measurements
        If (Par_SensorTypeChannel1.IntValue <> G_PROBETYPE_NONE) And (Par_SensorTypeChannel2.IntValue <> G_PROBETYPE_NONE) Then
            Par_MeasurementsAverage_VisibleFlagTmp = Par_MeasurementsAverage_VisibleFlagTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.Visible
            Par_MeasurementsMinimum_VisibleFlagTmp = Par_MeasurementsMinimum_VisibleFlagTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.Visible
            Par_MeasurementsMaximum_VisibleFlagTmp = Par_MeasurementsMaximum_VisibleFlagTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.Visible
            Par_MeasurementsChannel_1_2_VisibleFlagTmp = Par_MeasurementsChannel_1_2_VisibleFlagTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.Visible
            Par_MeasurementsChannel_2_1_VisibleFlagTmp = Par_MeasurementsChannel_2_1_VisibleFlagTmp Or IKS.DTM.PrivateFunctions.TParameterFlags.Visible

        Else
            Par_MeasurementsAverage_VisibleFlagTmp = Par_MeasurementsAverage_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Visible
            Par_MeasurementsMinimum_VisibleFlagTmp = Par_MeasurementsMinimum_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Visible
            Par_MeasurementsMaximum_VisibleFlagTmp = Par_MeasurementsMaximum_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Visible
            Par_MeasurementsChannel_1_2_VisibleFlagTmp = Par_MeasurementsChannel_1_2_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Visible
            Par_MeasurementsChannel_2_1_VisibleFlagTmp = Par_MeasurementsChannel_2_1_VisibleFlagTmp And Not IKS.DTM.PrivateFunctions.TParameterFlags.Visible
        End If

        ' Write-back of the seven flag sets; their order does not matter because no flag decision
        ' reads another measurement parameter.
        Par_MeasurementsChannel1.ParameterFlags = Par_MeasurementsChannel1_VisibleFlagTmp
        Par_MeasurementsChannel2.ParameterFlags = Par_MeasurementsChannel2_VisibleFlagTmp
        Par_MeasurementsAverage.ParameterFlags = Par_MeasurementsAverage_VisibleFlagTmp
        Par_MeasurementsMinimum.ParameterFlags = Par_MeasurementsMinimum_VisibleFlagTmp
        Par_MeasurementsMaximum.ParameterFlags = Par_MeasurementsMaximum_VisibleFlagTmp
        Par_MeasurementsChannel_1_2.ParameterFlags = Par_MeasurementsChannel_1_2_VisibleFlagTmp
        Par_MeasurementsChannel_2_1.ParameterFlags = Par_MeasurementsChannel_2_1_VisibleFlagTmp

    End Sub
#End Region

#Region "//////////////////  Funktion zum OK/Cancel-Dialog zeigen  //////////////////"

    ''' <summary>
    ''' Shows a_args(1).Value as the message text with OK and Cancel buttons and returns True only
    ''' for DialogResult.OK. The caption comes from GetTitle with "TT51" as the last fallback.
    ''' Cancel and a caught exception both yield False.
    ''' </summary>
    Public Shared Function ShowOkCancelDlg(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean
        Try
            If a_env.ShowMessage(a_args(1).Value, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.OK Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' The error box shows the exception message and stack trace under the same caption,
            ' and the dialog then counts as not confirmed.
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

#End Region

#Region "//////////////////  Funktion zum OK-Dialog zeigen  //////////////////"

    ''' <summary>
    ''' Same as ShowOkCancelDlg but with a single OK button; it returns True when the environment
    ''' reports DialogResult.OK. OnChanged_primary_variable_is calls it and ignores the result.
    ''' </summary>
    Public Shared Function ShowOkDlg(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean
        Try
            If a_env.ShowMessage(a_args(1).Value, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.OK Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

#End Region


#Region "//////////////////  Funktion zum YesNo-Dialog zeigen  //////////////////"

    ''' <summary>
    ''' Yes/No variant: True only for DialogResult.Yes, while No and a caught exception both give
    ''' False.
    ''' </summary>
    Public Shared Function ShowYesNoDlg(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean
        Try
            If a_env.ShowMessage(a_args(1).Value, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

#End Region

#Region "//////////////////  Validate-Funktion   //////////////////"

    ''' <summary>
    ''' Runs the full per-channel rule set once for each channel during whole-device validation. For
    ''' the DTMValidateAll and DTMManufacturingFilter actions only, it splits a_args into two
    ''' consecutive blocks of 48 arguments (indices 0 to 47 and 48 to 95) and passes each block to
    ''' PoeCheckEProbeTypeTmpChannel. The host must therefore supply at least 96 arguments for those
    ''' actions. Any other action returns True without touching any parameter.
    ''' </summary>
    Public Shared Function GlobalValidate(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean
        Try
            If ((a_env.CurrentAction = IKS.DTM.PrivateFunctions.TCurrentAction.DTMValidateAll) Or (a_env.CurrentAction = IKS.DTM.PrivateFunctions.TCurrentAction.DTMManufacturingFilter)) Then
                ' The block size of 48 equals the highest index PoeCheckEProbeTypeTmpChannel reads
                ' (47) plus one. A new argument in that layout needs this constant raised, and the
                ' second block's start shifts with it.
                Dim Parameter_structCh1(0 To STRUCT_ARGS_PoeCheckEProbeTypeTmpChannel_Length - 1) As IKS.DTM.PrivateFunctions.IFunctionArgument
                For i = 0 To STRUCT_ARGS_PoeCheckEProbeTypeTmpChannel_Length - 1
                    Parameter_structCh1(i) = a_args(i)
                Next i
                Dim Parameter_structCh2(0 To STRUCT_ARGS_PoeCheckEProbeTypeTmpChannel_Length - 1) As IKS.DTM.PrivateFunctions.IFunctionArgument
                For i = 0 To STRUCT_ARGS_PoeCheckEProbeTypeTmpChannel_Length - 1
                    Parameter_structCh2(i) = a_args(i + STRUCT_ARGS_PoeCheckEProbeTypeTmpChannel_Length)
                Next i
                Dim ReturnValue_Ch1 As Boolean
                Dim ReturnValue_Ch2 As Boolean
                ' PoeCheck catches and shows its own exceptions, so a failing first channel still
                ' lets the second channel run before the results are combined.
                ReturnValue_Ch1 = PoeCheckEProbeTypeTmpChannel(Parameter_structCh1, a_env)
                ReturnValue_Ch2 = PoeCheckEProbeTypeTmpChannel(Parameter_structCh2, a_env)
                ' The result is True only if both channels returned True, and PoeCheck returns
                ' False only after it has caught and shown an exception.
                Return (ReturnValue_Ch1 And ReturnValue_Ch2)
            End If
            Return (True)
        Catch ex As Exception
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try

    End Function

#End Region

#Region "//////////////////  PoeCheck-Funktion   //////////////////"

    ''' <summary>
    ''' Applies the dependency rules for one channel to a 48-entry argument block; index 0 is read
    ''' only as a possible caption by GetTitle. The rules run in this order: wire count, manual CJC,
    ''' loop resistance, unit list, unit, isolation monitoring and limit, drift monitoring and
    ''' single sensor failure indication, drift limit, the eight correction dependents, measurement
    ''' visibility, and finally the unit-system parameters. Helpers edit the argument objects in
    ''' place, so a later rule reading a value sees what an earlier rule wrote.
    ''' </summary>
    Public Shared Function PoeCheckEProbeTypeTmpChannel(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean

        '///////////////////// Key columns ///////////////

        Dim Par_eProbeTypeTmpChannel As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_eNumberOfWiresChannel As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_Argument3 As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_Argument4 As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_Argument5 As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_eTcCjcChannel As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_flTcManualCjcValue As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_eTcLoopResistanceChannel As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_flTcLoopResistance As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_dunChannel As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_dunChannel_ComboBoxList As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_eProcessQuantityCh As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_dunChannel1_previous As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_eProbeTypeTmpChannel_Op As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_eNumberOfWiresChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_eNumberOfWiresChannel2 As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_eIsolationResistanceMonitoring As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_flIsolationResistanceLimit As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_eSensorDriftMonitoring As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_eSingleSensorFailureIndication As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_flSensorDriftLimit As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_eSensorCorrectionActive As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_flMeaRangeBegin As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_flMeaRangeEnd As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_flPcdfSensorType As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_flPcdfSpecialSensorNumber As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_eTrimPointADefaultValue As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_eTrimPointBDefaultValue As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_eProcCheckDefaultValue As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_uniSystemSUpdateReferenceInformation As IKS.DTM.PrivateFunctions.IFunctionArgument

        '///////////////////// Units ///////////////

        Dim Par_uniSystemPressure As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_uniSystemSuperHeatTemperature As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_uniSystemSuperHeatPressure As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_uniSystemReferenceDensity As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_uniSystemReferenceTemperature As IKS.DTM.PrivateFunctions.IFunctionArgument

        '///////////////////// Measurements ///////////////

        Dim Par_eSensorType1 As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_eSensorType2 As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_flMeasurementsChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_flMeasurementsChannel2 As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_flMeasurementsAverage As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_flMeasurementsMinimum As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_flMeasurementsMaximum As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_flMeasurementsChannel_1_2 As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_flMeasurementsChannel_2_1 As IKS.DTM.PrivateFunctions.IFunctionArgument

        '///////////////////// Device ///////////////

        Dim Par_eManufacturerCh1 As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_eDeviceIdCh1 As IKS.DTM.PrivateFunctions.IFunctionArgument
        Dim Par_eSil As IKS.DTM.PrivateFunctions.IFunctionArgument


        '+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++>
        '''///////////////////////////////////////////////////////////////////////
        ''' Get Function Arguments
        '''///////////////////////////////////////////////////////////////////////

        Try
            ' Fixed layout: 1 own probe type; 2 own wire count; 6 to 9 CJC and loop-resistance
            ' settings; 10 to 13 unit, unit list, process quantity and previous unit; 14 opposite
            ' probe type; 15 and 16 wire counts of channels 1 and 2; 17 to 21 monitoring
            ' parameters; 22 to 30 correction switch and dependents; 31 to 35 unit-system
            ' parameters; 36 to 44 measurement parameters; 45 to 47 manufacturer, device ID and
            ' SIL. A shorter array throws, and the Catch reports it.
            Par_eProbeTypeTmpChannel = a_args(1)
            Par_eNumberOfWiresChannel = a_args(2)
            Par_Argument3 = a_args(3)
            Par_Argument4 = a_args(4)
            Par_Argument5 = a_args(5)
            Par_eTcCjcChannel = a_args(6)
            Par_flTcManualCjcValue = a_args(7)
            Par_eTcLoopResistanceChannel = a_args(8)
            Par_flTcLoopResistance = a_args(9)
            Par_dunChannel = a_args(10)
            Par_dunChannel_ComboBoxList = a_args(11)
            Par_eProcessQuantityCh = a_args(12)
            Par_dunChannel1_previous = a_args(13)
            Par_eProbeTypeTmpChannel_Op = a_args(14)
            Par_eNumberOfWiresChannel1 = a_args(15)
            Par_eNumberOfWiresChannel2 = a_args(16)
            Par_eIsolationResistanceMonitoring = a_args(17)
            Par_flIsolationResistanceLimit = a_args(18)
            Par_eSensorDriftMonitoring = a_args(19)
            Par_eSingleSensorFailureIndication = a_args(20)
            Par_flSensorDriftLimit = a_args(21)
            Par_eSensorCorrectionActive = a_args(22)
            Par_flMeaRangeBegin = a_args(23)
            Par_flMeaRangeEnd = a_args(24)
            Par_flPcdfSensorType = a_args(25)
            Par_flPcdfSpecialSensorNumber = a_args(26)
            Par_eTrimPointADefaultValue = a_args(27)
            Par_eTrimPointBDefaultValue = a_args(28)
            Par_eProcCheckDefaultValue = a_args(29)
            Par_uniSystemSUpdateReferenceInformation = a_args(30)
            Par_uniSystemPressure = a_args(31)
            Par_uniSystemSuperHeatTemperature = a_args(32)
            Par_uniSystemSuperHeatPressure = a_args(33)
            Par_uniSystemReferenceDensity = a_args(34)
            Par_uniSystemReferenceTemperature = a_args(35)
            Par_eSensorType1 = a_args(36)
            Par_eSensorType2 = a_args(37)
            Par_flMeasurementsChannel1 = a_args(38)
            Par_flMeasurementsChannel2 = a_args(39)
            Par_flMeasurementsAverage = a_args(40)
            Par_flMeasurementsMinimum = a_args(41)
            Par_flMeasurementsMaximum = a_args(42)
            Par_flMeasurementsChannel_1_2 = a_args(43)
            Par_flMeasurementsChannel_2_1 = a_args(44)
            Par_eManufacturerCh1 = a_args(45)
            Par_eDeviceIdCh1 = a_args(46)
            Par_eSil = a_args(47)

            '''Relation A)
            Par_eNumberOfWiresChannel = Update_eNumberOfWiresChannel(Par_eNumberOfWiresChannel, Par_eProbeTypeTmpChannel)

            '''Relation F)
            Par_flTcManualCjcValue = Update_flTcManualCjcValueChannel(Par_flTcManualCjcValue, Par_eProbeTypeTmpChannel, Par_eTcCjcChannel)

            '''Relation I)
            Par_flTcLoopResistance = Update_flTcLoopResistanceChannel(Par_flTcLoopResistance, Par_eProbeTypeTmpChannel, Par_eTcLoopResistanceChannel)

            '''Relation O)
            Par_dunChannel_ComboBoxList = Update_dunChannel_ComboBoxList(Par_dunChannel_ComboBoxList, Par_eProbeTypeTmpChannel, Par_eProcessQuantityCh)

            '''Relation P)
            Par_dunChannel = Update_dunChannel(Par_dunChannel, Par_dunChannel1_previous, Par_eProbeTypeTmpChannel, Par_eProcessQuantityCh)

            '''Relation M)
            Par_eIsolationResistanceMonitoring = Update_eIsolationResistanceMonitoring(Par_eIsolationResistanceMonitoring _
                                                                                  , Par_eProbeTypeTmpChannel, Par_eProbeTypeTmpChannel_Op _
                                                                                  , Par_eNumberOfWiresChannel1 _
                                                                                  , Par_eNumberOfWiresChannel2 _
                                                                                  , Par_eManufacturerCh1 _
                                                                                  , Par_eDeviceIdCh1 _
                                                                                  , Par_eSil)

            '''Relation N)
            Par_flIsolationResistanceLimit = Update_flIsolationResistanceLimit(Par_flIsolationResistanceLimit _
                                                                                   , Par_eProbeTypeTmpChannel, Par_eProbeTypeTmpChannel_Op _
                                                                                   , Par_eNumberOfWiresChannel1 _
                                                                                   , Par_eNumberOfWiresChannel2 _
                                                                                   , Par_eIsolationResistanceMonitoring)

            '''RelationX)
            Par_eSensorDriftMonitoring = Update_eSensorDriftMonitoring(Par_eSensorDriftMonitoring, Par_eProbeTypeTmpChannel, Par_eProbeTypeTmpChannel_Op)

            '''RelationX)
            Par_eSingleSensorFailureIndication = Update_eSensorDriftMonitoring(Par_eSingleSensorFailureIndication, Par_eProbeTypeTmpChannel, Par_eProbeTypeTmpChannel_Op)

            '''Relation X)
            Par_flSensorDriftLimit = Update_flSensorDriftLimit(Par_flSensorDriftLimit, Par_eProbeTypeTmpChannel, Par_eProbeTypeTmpChannel_Op, Par_eSensorDriftMonitoring)

            '''Relation B) - E)
            Par_flMeaRangeBegin = Update_DepOf_eSensorCorrectionActiveChannel(Par_flMeaRangeBegin, Par_eSensorCorrectionActive, Par_eProbeTypeTmpChannel)
            Par_flMeaRangeEnd = Update_DepOf_eSensorCorrectionActiveChannel(Par_flMeaRangeEnd, Par_eSensorCorrectionActive, Par_eProbeTypeTmpChannel)
            Par_flPcdfSensorType = Update_DepOf_eSensorCorrectionActiveChannel(Par_flPcdfSensorType, Par_eSensorCorrectionActive, Par_eProbeTypeTmpChannel)
            Par_flPcdfSpecialSensorNumber = Update_DepOf_eSensorCorrectionActiveChannel(Par_flPcdfSpecialSensorNumber, Par_eSensorCorrectionActive, Par_eProbeTypeTmpChannel)
            Par_eTrimPointADefaultValue = Update_DepOf_eSensorCorrectionActiveChannel(Par_eTrimPointADefaultValue, Par_eSensorCorrectionActive, Par_eProbeTypeTmpChannel)
            Par_eTrimPointBDefaultValue = Update_DepOf_eSensorCorrectionActiveChannel(Par_eTrimPointBDefaultValue, Par_eSensorCorrectionActive, Par_eProbeTypeTmpChannel)
            Par_eProcCheckDefaultValue = Update_DepOf_eSensorCorrectionActiveChannel(Par_eProcCheckDefaultValue, Par_eSensorCorrectionActive, Par_eProbeTypeTmpChannel)
            ' The reference information is the last of the eight correction dependents; each of
            ' them uses this channel's own probe type, not the opposite channel's.
            Par_uniSystemSUpdateReferenceInformation = Update_DepOf_eSensorCorrectionActiveChannel(Par_uniSystemSUpdateReferenceInformation, Par_eSensorCorrectionActive, Par_eProbeTypeTmpChannel)

            '''Relation Z)
            Update_Measurement_Visibility(Par_eSensorType1 _
                                    , Par_eSensorType2 _
                                    , Par_flMeasurementsChannel1 _
                                    , Par_flMeasurementsChannel2 _
                                    , Par_flMeasurementsAverage _
                                    , Par_flMeasurementsMinimum _
                                    , Par_flMeasurementsMaximum _
                                    , Par_flMeasurementsChannel_1_2 _
                                    , Par_flMeasurementsChannel_2_1)

            '''Relation P)
            If Not (Par_uniSystemPressure.ID = "") Then
                'Update only when Parameter is available in the DB
                Par_uniSystemPressure = Update_dunChannel(Par_uniSystemPressure, Par_dunChannel1_previous, Par_eProbeTypeTmpChannel, Par_eProcessQuantityCh)
            End If
            ' As with the pressure unit before it, each unit-system parameter is coerced only when
            ' its ID is not empty. Each Update_dunChannel call here may rewrite the shared
            ' previous-unit argument at index 13, so the last call that coerces anything decides
            ' its final value.
            If Not (Par_uniSystemSuperHeatTemperature.ID = "") Then
                'Update only when Parameter is available in the DB
                Par_uniSystemSuperHeatTemperature = Update_dunChannel(Par_uniSystemSuperHeatTemperature, Par_dunChannel1_previous, Par_eProbeTypeTmpChannel, Par_eProcessQuantityCh)
            End If
            If Not (Par_uniSystemSuperHeatPressure.ID = "") Then
                'Update only when Parameter is available in the DB
                Par_uniSystemSuperHeatPressure = Update_dunChannel(Par_uniSystemSuperHeatPressure, Par_dunChannel1_previous, Par_eProbeTypeTmpChannel, Par_eProcessQuantityCh)
            End If
            If Not (Par_uniSystemReferenceDensity.ID = "") Then
                'Update only when Parameter is available in the DB
                Par_uniSystemReferenceDensity = Update_dunChannel(Par_uniSystemReferenceDensity, Par_dunChannel1_previous, Par_eProbeTypeTmpChannel, Par_eProcessQuantityCh)
            End If
            If Not (Par_uniSystemReferenceTemperature.ID = "") Then
                'Update only when Parameter is available in the DB
                Par_uniSystemReferenceTemperature = Update_dunChannel(Par_uniSystemReferenceTemperature, Par_dunChannel1_previous, Par_eProbeTypeTmpChannel, Par_eProcessQuantityCh)
            End If
            '<+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++

            Return True
        Catch ex As Exception
            ' Reports the exception with message and stack trace and returns False, which
            ' GlobalValidate turns into a failed validation for the whole device.
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try

    End Function

#End Region

#Region "//////////////////  OnRange-Funktion  //////////////////"


    ''' <summary>
    ''' Refreshes the dependent parameters by calling OnRead_EProbeTypeTmpChannel with the same
    ''' argument array, then returns the channel-1 list of selectable probe codes. The refresh
    ''' result is not checked, because that function shows its own exceptions before returning
    ''' False.
    ''' </summary>
    Public Shared Function OnRange_EProbeTypeTmpChannel1(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As String

        OnRead_EProbeTypeTmpChannel(a_args, a_env)
        Return CHANNEL1_ALLOWED_SENSOR_TYPES

    End Function


    ''' <summary>
    ''' Channel-2 counterpart: it runs the same refresh with the same 48-entry layout and returns
    ''' CHANNEL2_ALLOWED_SENSOR_TYPES unchanged.
    ''' </summary>
    Public Shared Function OnRange_EProbeTypeTmpChannel2(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As String


        OnRead_EProbeTypeTmpChannel(a_args, a_env)
        Return CHANNEL2_ALLOWED_SENSOR_TYPES

    End Function

#End Region

#Region "//////////////////  OnRead-Funktion  //////////////////"


    ''' <summary>
    ''' Uses the same 48-entry layout as PoeCheckEProbeTypeTmpChannel but runs a subset of its
    ''' rules: wire count, unit list, drift monitoring, single sensor failure indication, drift
    ''' limit, the correction dependents, measurement visibility and the unit-system units. The
    ''' manual CJC, loop-resistance, channel-unit and isolation rules are not applied here. Both
    ''' OnRange functions call it before returning their code lists.
    ''' </summary>
    Public Shared Function OnRead_EProbeTypeTmpChannel(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean


        '+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++>
        '''///////////////////////////////////////////////////////////////////////
        ''' Get Function Arguments
        '''///////////////////////////////////////////////////////////////////////
        Try
            ' Indices match PoeCheckEProbeTypeTmpChannel one for one, so a change to either layout
            ' has to be copied to the other.
            Dim Par_eProbeTypeTmpChannel As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(1)
            Dim Par_eNumberOfWiresChannel As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(2)
            Dim Par_Argument3 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(3)
            Dim Par_Argument4 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(4)
            Dim Par_Argument5 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(5)
            Dim Par_eTcCjcChannel As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(6)
            Dim Par_flTcManualCjcValue As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(7)
            Dim Par_eTcLoopResistanceChannel As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(8)
            Dim Par_flTcLoopResistance As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(9)
            Dim Par_dunChannel As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(10)
            Dim Par_dunChannel_ComboBoxList As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(11)
            Dim Par_eProcessQuantityCh As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(12)
            Dim Par_dunChannel1_previous As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(13)
            Dim Par_eProbeTypeTmpChannel_Op As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(14)
            Dim Par_eNumberOfWiresChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(15)
            Dim Par_eNumberOfWiresChannel2 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(16)
            Dim Par_eIsolationResistanceMonitoring As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(17)
            Dim Par_flIsolationResistanceLimit As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(18)
            Dim Par_eSensorDriftMonitoring As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(19)
            Dim Par_eSingleSensorFailureIndication As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(20)
            Dim Par_flSensorDriftLimit As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(21)
            Dim Par_eSensorCorrectionActive As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(22)
            Dim Par_flMeaRangeBegin As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(23)
            Dim Par_flMeaRangeEnd As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(24)
            Dim Par_flPcdfSensorType As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(25)
            Dim Par_flPcdfSpecialSensorNumber As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(26)
            Dim Par_eTrimPointADefaultValue As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(27)
            Dim Par_eTrimPointBDefaultValue As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(28)
            Dim Par_eProcCheckDefaultValue As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(29)
            Dim Par_uniSystemSUpdateReferenceInformation As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(30)
            Dim Par_uniSystemPressure As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(31)
            Dim Par_uniSystemSuperHeatTemperature As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(32)
            Dim Par_uniSystemSuperHeatPressure As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(33)
            Dim Par_uniSystemReferenceDensity As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(34)
            Dim Par_uniSystemReferenceTemperature As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(35)
            Dim Par_eSensorType1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(36)
            Dim Par_eSensorType2 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(37)
            Dim Par_flMeasurementsChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(38)
            Dim Par_flMeasurementsChannel2 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(39)
            Dim Par_flMeasurementsAverage As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(40)
            Dim Par_flMeasurementsMinimum As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(41)
            Dim Par_flMeasurementsMaximum As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(42)
            Dim Par_flMeasurementsChannel_1_2 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(43)
            Dim Par_flMeasurementsChannel_2_1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(44)
            Dim Par_eManufacturerCh1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(45)
            Dim Par_eDeviceIdCh1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(46)
            Dim Par_eSil As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(47)


            '''Relation A)
            Par_eNumberOfWiresChannel = Update_eNumberOfWiresChannel(Par_eNumberOfWiresChannel, Par_eProbeTypeTmpChannel)

            '''Relation O)
            Par_dunChannel_ComboBoxList = Update_dunChannel_ComboBoxList(Par_dunChannel_ComboBoxList, Par_eProbeTypeTmpChannel, Par_eProcessQuantityCh)


            '''RelationX)
            Par_eSensorDriftMonitoring = Update_eSensorDriftMonitoring(Par_eSensorDriftMonitoring, Par_eProbeTypeTmpChannel, Par_eProbeTypeTmpChannel_Op)

            '''RelationX)
            Par_eSingleSensorFailureIndication = Update_eSensorDriftMonitoring(Par_eSingleSensorFailureIndication, Par_eProbeTypeTmpChannel, Par_eProbeTypeTmpChannel_Op)

            '''RelationX)
            Par_flSensorDriftLimit = Update_flSensorDriftLimit(Par_flSensorDriftLimit, Par_eProbeTypeTmpChannel, Par_eProbeTypeTmpChannel_Op, Par_eSensorDriftMonitoring)

            '''Relation B) - E)
            Par_flMeaRangeBegin = Update_DepOf_eSensorCorrectionActiveChannel(Par_flMeaRangeBegin, Par_eSensorCorrectionActive, Par_eProbeTypeTmpChannel)
            Par_flMeaRangeEnd = Update_DepOf_eSensorCorrectionActiveChannel(Par_flMeaRangeEnd, Par_eSensorCorrectionActive, Par_eProbeTypeTmpChannel)
            Par_flPcdfSensorType = Update_DepOf_eSensorCorrectionActiveChannel(Par_flPcdfSensorType, Par_eSensorCorrectionActive, Par_eProbeTypeTmpChannel)
            Par_flPcdfSpecialSensorNumber = Update_DepOf_eSensorCorrectionActiveChannel(Par_flPcdfSpecialSensorNumber, Par_eSensorCorrectionActive, Par_eProbeTypeTmpChannel)
            Par_eTrimPointADefaultValue = Update_DepOf_eSensorCorrectionActiveChannel(Par_eTrimPointADefaultValue, Par_eSensorCorrectionActive, Par_eProbeTypeTmpChannel)
            Par_eTrimPointBDefaultValue = Update_DepOf_eSensorCorrectionActiveChannel(Par_eTrimPointBDefaultValue, Par_eSensorCorrectionActive, Par_eProbeTypeTmpChannel)
            Par_eProcCheckDefaultValue = Update_DepOf_eSensorCorrectionActiveChannel(Par_eProcCheckDefaultValue, Par_eSensorCorrectionActive, Par_eProbeTypeTmpChannel)
            Par_uniSystemSUpdateReferenceInformation = Update_DepOf_eSensorCorrectionActiveChannel(Par_uniSystemSUpdateReferenceInformation, Par_eSensorCorrectionActive, Par_eProbeTypeTmpChannel)

            '''Relation Z)
            Update_Measurement_Visibility(Par_eSensorType1 _
                                    , Par_eSensorType2 _
                                    , Par_flMeasurementsChannel1 _
                                    , Par_flMeasurementsChannel2 _
                                    , Par_flMeasurementsAverage _
                                    , Par_flMeasurementsMinimum _
                                    , Par_flMeasurementsMaximum _
                                    , Par_flMeasurementsChannel_1_2 _
                                    , Par_flMeasurementsChannel_2_1)

            '''Relation P)
            If Not (Par_uniSystemPressure.ID = "") Then
                ' Each unit-system coercion can again rewrite the shared previous-unit argument at
                ' index 13, so the order of these five blocks decides which value it ends with.
                Par_uniSystemPressure = Update_dunChannel(Par_uniSystemPressure, Par_dunChannel1_previous, Par_eProbeTypeTmpChannel, Par_eProcessQuantityCh)

            End If
            If Not (Par_uniSystemSuperHeatTemperature.ID = "") Then
                Par_uniSystemSuperHeatTemperature = Update_dunChannel(Par_uniSystemSuperHeatTemperature, Par_dunChannel1_previous, Par_eProbeTypeTmpChannel, Par_eProcessQuantityCh)

            End If
            If Not (Par_uniSystemSuperHeatPressure.ID = "") Then
                Par_uniSystemSuperHeatPressure = Update_dunChannel(Par_uniSystemSuperHeatPressure, Par_dunChannel1_previous, Par_eProbeTypeTmpChannel, Par_eProcessQuantityCh)
            End If
            If Not (Par_uniSystemReferenceDensity.ID = "") Then
                Par_uniSystemReferenceDensity = Update_dunChannel(Par_uniSystemReferenceDensity, Par_dunChannel1_previous, Par_eProbeTypeTmpChannel, Par_eProcessQuantityCh)

            End If
            If Not (Par_uniSystemReferenceTemperature.ID = "") Then
                Par_uniSystemReferenceTemperature = Update_dunChannel(Par_uniSystemReferenceTemperature, Par_dunChannel1_previous, Par_eProbeTypeTmpChannel, Par_eProcessQuantityCh)

            End If
            '<+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++


            Return True
        Catch ex As Exception
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try

    End Function

#End Region

#Region "//////////////////  OnChanged-Funktion  //////////////////"

    ''' <summary>
    ''' Re-evaluates isolation monitoring and then its limit after a wire count changes. This
    ''' handler has its own layout: 1 wire count of channel 1, 2 probe type of channel 1, 4 probe
    ''' type of channel 2, 5 wire count of channel 2, 6 monitoring, 7 limit, 8 manufacturer, 9
    ''' device ID and 10 SIL. Example: raising channel 1 of a head device to 3 wires while channel 2
    ''' already has 3 hides monitoring.
    ''' </summary>
    Public Shared Function OnChanged_eNumberOfWiresChannel(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean

        '+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++>
        '''///////////////////////////////////////////////////////////////////////
        ''' Get Function Arguments
        '''///////////////////////////////////////////////////////////////////////
        Try
            Dim Par_eNumberOfWiresChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(1)
            Dim Par_eProbeTypeTmpChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(2)
            Dim Par_Argument3 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(3)
            Dim Par_eProbeTypeTmpChannel2 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(4)
            Dim Par_eNumberOfWiresChannel2 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(5)
            Dim Par_eIsolationResistanceMonitoring As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(6)
            Dim Par_flIsolationResistanceLimit As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(7)
            Dim Par_eManufacturer As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(8)
            Dim Par_eID As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(9)
            Dim Par_eSil As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(10)

            '''Relation M)
            Par_eIsolationResistanceMonitoring = Update_eIsolationResistanceMonitoring(Par_eIsolationResistanceMonitoring, Par_eProbeTypeTmpChannel1, Par_eProbeTypeTmpChannel2, Par_eNumberOfWiresChannel1, Par_eNumberOfWiresChannel2, Par_eManufacturer, Par_eID, Par_eSil)

            '''Relation N)
            Par_flIsolationResistanceLimit = Update_flIsolationResistanceLimit(Par_flIsolationResistanceLimit, Par_eProbeTypeTmpChannel1, Par_eProbeTypeTmpChannel2, Par_eNumberOfWiresChannel1, Par_eNumberOfWiresChannel2, Par_eIsolationResistanceMonitoring)

            '<+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++

            Return True
        Catch ex As Exception
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Only the limit depends on the monitoring switch, so only that rule runs. The layout is 1
    ''' monitoring, 2 and 3 probe types of channels 1 and 2, 4 and 5 their wire counts, and 6 the
    ''' limit.
    ''' </summary>
    Public Shared Function OnChanged_eIsolationResistanceMonitoring(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean

        '+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++>
        '''///////////////////////////////////////////////////////////////////////
        ''' Get Function Arguments
        '''///////////////////////////////////////////////////////////////////////
        Try
            Dim Par_eIsolationResistanceMonitoring As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(1)
            Dim Par_eProbeTypeTmpChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(2)
            Dim Par_eProbeTypeTmpChannel2 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(3)
            Dim Par_eNumberOfWiresChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(4)
            Dim Par_eNumberOfWiresChannel2 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(5)
            Dim Par_flIsolationResistanceLimit As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(6)

            '''Relation N)
            Par_flIsolationResistanceLimit = Update_flIsolationResistanceLimit(Par_flIsolationResistanceLimit, Par_eProbeTypeTmpChannel1, Par_eProbeTypeTmpChannel2, Par_eNumberOfWiresChannel1, Par_eNumberOfWiresChannel2, Par_eIsolationResistanceMonitoring)

            '<+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++

            Return True
        Catch ex As Exception
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Re-applies the manual CJC rule when the CJC selector of channel 1 changes. The layout is 1
    ''' selector, 2 probe type and 3 manual value; only the flags of the manual value change.
    ''' </summary>
    Public Shared Function OnChanged_eTcCjcChannel1(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean

        '+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++>
        '''///////////////////////////////////////////////////////////////////////
        ''' Get Function Arguments
        '''///////////////////////////////////////////////////////////////////////
        Try
            Dim Par_eTcCjcChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(1)
            Dim Par_eProbeTypeTmpChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(2)
            Dim Par_flTcManualCjcValue As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(3)

            '''Relation F)
            Par_flTcManualCjcValue = Update_flTcManualCjcValueChannel(Par_flTcManualCjcValue, Par_eProbeTypeTmpChannel1, Par_eTcCjcChannel1)

            '<+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++

            Return True
        Catch ex As Exception
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loop-resistance counterpart of OnChanged_eTcCjcChannel1, with the same three-argument
    ''' layout: 1 switch, 2 probe type, 3 loop-resistance value.
    ''' </summary>
    Public Shared Function OnChanged_eTcLoopResistanceChannel1(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean

        '+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++>
        '''///////////////////////////////////////////////////////////////////////
        ''' Get Function Arguments
        '''///////////////////////////////////////////////////////////////////////
        Try
            Dim Par_eTcLoopResistanceChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(1)
            Dim Par_eProbeTypeTmpChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(2)
            Dim Par_flTcLoopResistance As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(3)

            '''Relation I)
            Par_flTcLoopResistance = Update_flTcLoopResistanceChannel(Par_flTcLoopResistance, Par_eProbeTypeTmpChannel1, Par_eTcLoopResistanceChannel1)

            '<+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++

            Return True
        Catch ex As Exception
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' The process quantity matters only for probe codes that none of the named groups cover, where
    ''' it picks both the unit list and the unit fallback. Both are therefore refreshed, list first
    ''' and unit second. Example: probe 251 switched to OTHER gets
    ''' LST_G_ULS_TT_ALL_WITHOUT_TEMPERATURE and unit code 21.
    ''' </summary>
    Public Shared Function OnChanged_eProcessQuantityCh(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean

        '+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++>
        '''///////////////////////////////////////////////////////////////////////
        ''' Get Function Arguments
        '''///////////////////////////////////////////////////////////////////////
        Try
            Dim Par_eProcessQuantityCh As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(1)
            Dim Par_eProbeTypeTmpChannel As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(2)
            Dim Par_dunChannel As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(3)
            Dim Par_dunChannel_ComboBoxList As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(4)
            Dim Par_dunChannel1_previous As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(5)

            '''Relation O)
            Par_dunChannel_ComboBoxList = Update_dunChannel_ComboBoxList(Par_dunChannel_ComboBoxList, Par_eProbeTypeTmpChannel, Par_eProcessQuantityCh)

            '''Relation P)
            Par_dunChannel = Update_dunChannel(Par_dunChannel, Par_dunChannel1_previous, Par_eProbeTypeTmpChannel, Par_eProcessQuantityCh)

            '<+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++

            Return True
        Catch ex As Exception
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Converts unit-dependent values after the channel unit changes. Arguments 2 to 9, unit first,
    ''' go to DoUnitConversion as an eight-entry array. Then, when the unit-system string at index 1
    ''' is "1" with a TEMPERATURE process quantity at index 10, or "2" with OTHER, a second
    ''' conversion runs on arguments 2, 3, 11, 12 and 13. The array needs at least 11 entries, or 14
    ''' when the second step runs.
    ''' </summary>
    Public Shared Function OnChanged_dunChannel(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean


        '+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++>
        '''///////////////////////////////////////////////////////////////////////
        ''' Get Function Arguments
        '''///////////////////////////////////////////////////////////////////////
        Try
            ' Index 1 is read as a plain string and compared with "1" and "2" below; any other
            ' value skips the second conversion.
            Dim UnitSystem As String = a_args(1).Value
            Dim Par_dunChannel As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(2)
            Dim Par_eProcessQuantity As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(10)
            ' a_argsConv holds references to the same argument objects, so values the conversion
            ' writes are seen through a_args as well.
            Dim a_argsConv(0 To 7) As IKS.DTM.PrivateFunctions.IFunctionArgument
            For i As Integer = 0 To 7
                a_argsConv(i) = a_args(i + 2)
            Next
            ' The first conversion always runs, before the condition for the second one is
            ' evaluated.
            JALDETO.Conversion.CUnitConversion.DoUnitConversion(a_argsConv, a_env)
            ' VB's And evaluates both comparisons. Example: UnitSystem "1" with process quantity 0
            ' makes ConditionUS True, and the second conversion runs.
            Dim ConditionUS As Boolean = (UnitSystem = "1") And (Par_eProcessQuantity.IntValue = G_PROCESS_QUANTITY_TEMPERATURE)
            Dim ConditionSI As Boolean = (UnitSystem = "2") And (Par_eProcessQuantity.IntValue = G_PROCESS_QUANTITY_OTHER)

            If (ConditionUS Or ConditionSI) Then
                Dim a_argsConv1(0 To 4) As IKS.DTM.PrivateFunctions.IFunctionArgument
                a_argsConv1(0) = a_args(2)
                a_argsConv1(1) = a_args(3)
                a_argsConv1(2) = a_args(11)
                a_argsConv1(3) = a_args(12)
                a_argsConv1(4) = a_args(13)
                JALDETO.Conversion.CUnitConversion.DoUnitConversion(a_argsConv1, a_env)
            End If
            '<+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++

            Return True
        Catch ex As Exception
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function


#End Region

#Region "//////////////////  OnRead-Funktion  //////////////////"

    ''' <summary>
    ''' Mirror of OnChanged_dunChannel with the same argument layout and conditions, calling
    ''' DoUnitConversionAfterUpload for both steps instead of DoUnitConversion.
    ''' </summary>
    Public Shared Function OnRead_dunChannel(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean
        Try
            Dim UnitSystem As String = a_args(1).Value
            Dim Par_dunChannel As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(2)
            Dim Par_eProcessQuantity As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(10)
            Dim a_argsConv(0 To 7) As IKS.DTM.PrivateFunctions.IFunctionArgument
            For i As Integer = 0 To 7
                a_argsConv(i) = a_args(i + 2)
            Next
            ' Same eight-argument slice, starting at index 2, as in OnChanged_dunChannel; only the
            ' conversion method differs.
            JALDETO.Conversion.CUnitConversion.DoUnitConversionAfterUpload(a_argsConv, a_env)
            Dim ConditionUS As Boolean = (UnitSystem = "1") And (Par_eProcessQuantity.IntValue = G_PROCESS_QUANTITY_TEMPERATURE)
            Dim ConditionSI As Boolean = (UnitSystem = "2") And (Par_eProcessQuantity.IntValue = G_PROCESS_QUANTITY_OTHER)

            If (ConditionUS Or ConditionSI) Then
                Dim a_argsConv1(0 To 4) As IKS.DTM.PrivateFunctions.IFunctionArgument
                a_argsConv1(0) = a_args(2)
                a_argsConv1(1) = a_args(3)
                a_argsConv1(2) = a_args(11)
                a_argsConv1(3) = a_args(12)
                a_argsConv1(4) = a_args(13)
                JALDETO.Conversion.CUnitConversion.DoUnitConversionAfterUpload(a_argsConv1, a_env)
            End If
            '<+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++


            Return True
        Catch ex As Exception
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try

    End Function

#End Region

#Region "//////////////// Process visibility based on temperature span  //////////////////"

    ''' <summary>
    ''' Sets the allowed range and default of the sensor drift limit for the new temperature unit,
    ''' then rescales the limit from a value captured before conversion. Celsius and Kelvin use 0.1
    ''' to 20 with default 1; Fahrenheit uses 0.18 to 36 with default 1.8, the same bounds times
    ''' 1.8. Only the factor 1.8 is applied, with no offset, which treats the limit as a temperature
    ''' difference. Any other unit code, such as RANKINE (34), changes nothing.
    ''' </summary>
    Private Shared Sub AdjustTemperatureSpanValues( _
            ByVal aPar_uniSystemTemperature As IKS.DTM.PrivateFunctions.IFunctionArgument, _
             ByVal aPar_flSensorDriftLimit As IKS.DTM.PrivateFunctions.IFunctionArgument, _
             ByVal aPar_Inv_flSensorDriftLimit_Min As IKS.DTM.PrivateFunctions.IFunctionArgument, _
             ByVal aPar_Inv_flSensorDriftLimit_Max As IKS.DTM.PrivateFunctions.IFunctionArgument, _
             ByVal aPar_Inv_flSensorDriftLimit_Def As IKS.DTM.PrivateFunctions.IFunctionArgument, _
             ByVal aVal_flSensorDriftLimit As Double, _
             ByVal aVal_Inv_Prev_uniSystemTemperature As Integer)

        ' An unmatched unit code leaves minimum, maximum, default and the limit as the preceding
        ' conversion left them.
        Select Case aPar_uniSystemTemperature.IntValue
            Case G_UNICD_CELSIUS
                aPar_Inv_flSensorDriftLimit_Min.DoubleValue = 0.1
                aPar_Inv_flSensorDriftLimit_Max.DoubleValue = 20.0
                aPar_Inv_flSensorDriftLimit_Def.DoubleValue = 1.0
                Select Case aVal_Inv_Prev_uniSystemTemperature
                    Case G_UNICD_FAHRENHEIT
                        ' Example: a limit of 3.6 saved under Fahrenheit becomes 3.6 / 1.8 = 2.0
                        ' in Celsius.
                        aPar_flSensorDriftLimit.DoubleValue = aVal_flSensorDriftLimit / 1.8
                    Case Else
                        ' From Celsius, Kelvin or an unrecognised previous unit, the saved value
                        ' is written back unchanged, overwriting whatever the preceding conversion
                        ' left in the limit.
                        aPar_flSensorDriftLimit.DoubleValue = aVal_flSensorDriftLimit
                End Select
            Case G_UNICD_FAHRENHEIT
                aPar_Inv_flSensorDriftLimit_Min.DoubleValue = 0.18
                aPar_Inv_flSensorDriftLimit_Max.DoubleValue = 36.0
                aPar_Inv_flSensorDriftLimit_Def.DoubleValue = 1.8
                Select Case aVal_Inv_Prev_uniSystemTemperature
                    Case G_UNICD_CELSIUS, G_UNICD_KELVIN
                        ' Example: 2.0 saved under Celsius or Kelvin becomes 2.0 × 1.8 = 3.6 in
                        ' Fahrenheit; a previous unit that was already Fahrenheit keeps the value
                        ' as is.
                        aPar_flSensorDriftLimit.DoubleValue = aVal_flSensorDriftLimit * 1.8
                    Case Else
                        aPar_flSensorDriftLimit.DoubleValue = aVal_flSensorDriftLimit
                End Select
            Case G_UNICD_KELVIN
                ' Kelvin shares the Celsius bounds because a step of one kelvin equals a step of
                ' one degree Celsius.
                aPar_Inv_flSensorDriftLimit_Min.DoubleValue = 0.1
                aPar_Inv_flSensorDriftLimit_Max.DoubleValue = 20.0
                aPar_Inv_flSensorDriftLimit_Def.DoubleValue = 1.0
                Select Case aVal_Inv_Prev_uniSystemTemperature
                    Case G_UNICD_FAHRENHEIT
                        aPar_flSensorDriftLimit.DoubleValue = aVal_flSensorDriftLimit / 1.8
                    Case Else
                        aPar_flSensorDriftLimit.DoubleValue = aVal_flSensorDriftLimit
                End Select
        End Select
    End Sub

#End Region


#Region "//////////////////  OnChanged-Funktion  //////////////////"

    ''' <summary>
    ''' Handles a change of temperature unit. It saves the drift limit and the previous unit, passes
    ''' every argument except index 0 to DoUnitConversion, and then lets AdjustTemperatureSpanValues
    ''' set the bounds and rescale the limit from the saved value. The layout is 2 new unit, 3
    ''' previous unit, 4 to 6 minimum, maximum and default of the limit, and 7 the limit.
    ''' </summary>
    Public Shared Function OnChanged_uniSystemTemperature(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean


        Try
            'Getting Actual Value
            Dim Par_eTemperatureUnitType As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(2)
            Dim Par_Prev_uniSystemTemperature As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(3)
            Dim Par_Inv_flSensorDriftLimit_Min As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(4)
            Dim Par_Inv_flSensorDriftLimit_Max As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(5)
            Dim Par_Inv_flSensorDriftLimit_Def As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(6)
            Dim Par_flSensorDriftLimit As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(7)

            'Convert Values (using previous value)
            Dim Unit_Conversion_aVal_flSensorDriftLimit As Double = Par_flSensorDriftLimit.DoubleValue
            ' Both saved values are read before DoUnitConversion runs, so the rescaling always
            ' starts from the pre-conversion limit and previous unit, whatever the conversion
            ' writes meanwhile.
            Dim Unit_Conversion_aVal_Prev_uniSystemTemperature As Integer = Par_Prev_uniSystemTemperature.IntValue
            ' The upper bound a_args.Length - 2 makes the array one entry shorter than a_args; the
            ' named reads above already require at least eight arguments.
            Dim a_argsConv(0 To a_args.Length - 2) As IKS.DTM.PrivateFunctions.IFunctionArgument
            For i As Integer = 1 To a_args.Length - 1
                a_argsConv(i - 1) = a_args(i)
            Next
            ' The conversion receives the arguments shifted down by one, so its index 0 is
            ' a_args(1) and its index 1 is the new unit.
            JALDETO.Conversion.CUnitConversion.DoUnitConversion(a_argsConv, a_env)

            ' Runs last so that its bounds and its rescaled limit win over any values the
            ' conversion wrote.
            AdjustTemperatureSpanValues( _
                         Par_eTemperatureUnitType, _
                         Par_flSensorDriftLimit, _
                         Par_Inv_flSensorDriftLimit_Min, _
                         Par_Inv_flSensorDriftLimit_Max, _
                         Par_Inv_flSensorDriftLimit_Def, _
                         Unit_Conversion_aVal_flSensorDriftLimit, _
                         Unit_Conversion_aVal_Prev_uniSystemTemperature _
                         )

            Return True
        Catch ex As Exception
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

#End Region

#Region "//////////////////  OnRead-Funktion  //////////////////"

    ''' <summary>
    ''' Same sequence as OnChanged_uniSystemTemperature, with DoUnitConversionAfterUpload in place
    ''' of DoUnitConversion; the same eight-argument minimum applies.
    ''' </summary>
    Public Shared Function OnRead_uniSystemTemperature(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean


        Try
            'Getting Actual Value
            Dim Par_eTemperatureUnitType As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(2)
            Dim Par_Prev_uniSystemTemperature As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(3)
            Dim Par_Inv_flSensorDriftLimit_Min As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(4)
            Dim Par_Inv_flSensorDriftLimit_Max As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(5)
            Dim Par_Inv_flSensorDriftLimit_Def As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(6)
            Dim Par_flSensorDriftLimit As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(7)

            'Convert Values (using previous value)
            Dim Unit_Conversion_aVal_flSensorDriftLimit As Double = Par_flSensorDriftLimit.DoubleValue
            Dim Unit_Conversion_aVal_Prev_uniSystemTemperature As Integer = Par_Prev_uniSystemTemperature.IntValue
            Dim a_argsConv(0 To a_args.Length - 2) As IKS.DTM.PrivateFunctions.IFunctionArgument
            For i As Integer = 1 To a_args.Length - 1
                a_argsConv(i - 1) = a_args(i)
            Next
            JALDETO.Conversion.CUnitConversion.DoUnitConversionAfterUpload(a_argsConv, a_env)

            AdjustTemperatureSpanValues( _
                         Par_eTemperatureUnitType, _
                         Par_flSensorDriftLimit, _
                         Par_Inv_flSensorDriftLimit_Min, _
                         Par_Inv_flSensorDriftLimit_Max, _
                         Par_Inv_flSensorDriftLimit_Def, _
                         Unit_Conversion_aVal_flSensorDriftLimit, _
                         Unit_Conversion_aVal_Prev_uniSystemTemperature _
                         )

            Return True
        Catch ex As Exception
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try

    End Function

#End Region

#Region "//////////////////  OnChanged-Funktion  //////////////////"

    ''' <summary>
    ''' Copies the column-data value into the PV-visibility parameter and converts a five-argument
    ''' set whose second entry is chosen by that value. It then shows a_args(1).Value in an OK box
    ''' through ShowOkDlg. Example: column data 2 selects a_args(7), placed between a_args(4) and
    ''' the fixed a_args(13) to a_args(15). A column value that indexes past the array throws, and
    ''' the Catch reports it.
    ''' </summary>
    Public Shared Function OnChanged_primary_variable_is(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean

        '+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++>
        '''///////////////////////////////////////////////////////////////////////
        ''' Get Function Arguments
        '''///////////////////////////////////////////////////////////////////////
        Try
            Dim Par_primary_variable_is As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(1)
            Dim Par_ColumnData As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(2)
            Dim Par_PvVariablesVisible As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(3)
            ' The column value is copied first and then reused as an offset from index 5 for the
            ' second conversion entry.
            Par_PvVariablesVisible.IntValue = Par_ColumnData.IntValue
            Dim a_argsConv(0 To 4) As IKS.DTM.PrivateFunctions.IFunctionArgument
            a_argsConv(0) = a_args(4)
            a_argsConv(1) = a_args(5 + Par_ColumnData.IntValue)
            a_argsConv(2) = a_args(13)
            a_argsConv(3) = a_args(14)
            a_argsConv(4) = a_args(15)

            ' The OK box is shown only after the conversion succeeds; an exception in the
            ' conversion skips it and shows the error box instead.
            JALDETO.Conversion.CUnitConversion.DoUnitConversion(a_argsConv, a_env)

            '<+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++
            ShowOkDlg(a_args, a_env)

            Return True
        Catch ex As Exception
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

#End Region


#Region "//////////////////  OnChanged-Funktion  //////////////////"

    ''' <summary>
    ''' Keeps drift monitoring and single sensor failure indication mutually exclusive: any non-off
    ''' drift value forces the indication to G_OFF, and then the drift limit visibility is
    ''' recomputed. The layout is 1 drift monitoring, 2 indication, 3 and 4 probe types of channels
    ''' 1 and 2, and 5 the limit.
    ''' </summary>
    Public Shared Function OnChanged_eSensorDriftMonitoring(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean

        '+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++>
        '''///////////////////////////////////////////////////////////////////////
        ''' Get Function Arguments
        '''///////////////////////////////////////////////////////////////////////
        Try
            Dim Par_eSensorDriftMonitoring As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(1)
            Dim Par_eSingleSensorFailureIndication As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(2)
            Dim Par_eProbeTypeTmpChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(3)
            Dim Par_eProbeTypeTmpChannel2 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(4)
            Dim Par_flSensorDriftLimit As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(5)

            ' Any non-zero drift value counts as on. Turning drift monitoring off leaves the
            ' indication as it was.
            If Par_eSensorDriftMonitoring.IntValue <> G_OFF Then
                Par_eSingleSensorFailureIndication.IntValue = G_OFF
            End If

            '''Relation AA)
            Par_flSensorDriftLimit = Update_flSensorDriftLimit(Par_flSensorDriftLimit, Par_eProbeTypeTmpChannel1, Par_eProbeTypeTmpChannel2, Par_eSensorDriftMonitoring)


            '<+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++

            Return True
        Catch ex As Exception
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

#End Region


#Region "//////////////////  OnChanged-Funktion  //////////////////"

    ''' <summary>
    ''' Reverse side of the exclusion: switching the indication to any non-zero value forces drift
    ''' monitoring to G_OFF. Only these two values are involved; no flags change in this handler.
    ''' </summary>
    Public Shared Function OnChanged_eSingleSensorFailureIndication(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean

        '+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++>
        '''///////////////////////////////////////////////////////////////////////
        ''' Get Function Arguments
        '''///////////////////////////////////////////////////////////////////////
        Try
            Dim Par_eSingleSensorFailureIndication As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(1)
            Dim Par_eSensorDriftMonitoring As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(2)

            If Par_eSingleSensorFailureIndication.IntValue <> G_OFF Then
                Par_eSensorDriftMonitoring.IntValue = G_OFF
            End If


            '<+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++

            Return True
        Catch ex As Exception
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

#End Region


#Region "//////////////////  OnPreEdit-Funktion //////////////////"

    ''' <summary>
    ''' Arms the clear request by writing ERRCLEAR_START_CLEARING to a_args(12), the same index that
    ''' OnChanged_eChannelErrorClear checks as its second flag. It returns True unless the write
    ''' throws.
    ''' </summary>
    Public Shared Function OnPreEdit_eChannelErrorClear(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean

        Try
            'clear start button after first click
            Dim Par_eChannelErrorClear As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(12)
            Par_eChannelErrorClear.IntValue = ERRCLEAR_START_CLEARING

            Return True

        Catch ex As Exception
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function
#End Region

#Region "//////////////////  OnChanged-Funktion  //////////////////"

    ''' <summary>
    ''' Resets the trim correction of one channel. It proceeds only when its own flag at index 1 and
    ''' the second flag at index 12 both hold START, clearing each to DONT_START as it goes, so a
    ''' repeated change without a new arm does nothing. For a channel with a sensor and a wire count
    ''' other than OFF, the trim inputs and their defaults are set to range begin and end, and
    ''' gradient and offset to 0.
    ''' </summary>
    Public Shared Function OnChanged_eChannelErrorClear(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean

        '+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++>
        '''///////////////////////////////////////////////////////////////////////
        ''' Get Function Arguments
        '''///////////////////////////////////////////////////////////////////////
        Try
            Dim Par_eChannelErrorClear As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(1)
            Dim Par_eProbeTypeTmpChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(2)
            Dim Par_eNumberOfWiresChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(3)
            Dim Par_flMeaRangeBegin1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(4)
            Dim Par_flMeaRangeEnd1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(5)
            Dim Par_flTrimCorrectInput1_Tmp As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(6)
            Dim Par_eTrimPointADefaultValue1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(7)
            Dim Par_flTrimCorrectInput2_Tmp As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(8)
            Dim Par_eTrimPointBDefaultValue1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(9)
            Dim Par_Calibration_Gradient As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(10)
            Dim Par_Calibration_Offset As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(11)
            Dim Par_eChannelErrorClear_Op As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(12)

            ' If the own flag is not START, nothing is reset and the second flag keeps its value.
            If Par_eChannelErrorClear.IntValue <> ERRCLEAR_START_CLEARING Then Return True
            Par_eChannelErrorClear.IntValue = ERRCLEAR_DONT_START_CLEARING

            ' The own flag is already cleared at this point, so a missing second flag still
            ' consumes the first one.
            If Par_eChannelErrorClear_Op.IntValue <> ERRCLEAR_START_CLEARING Then Return True
            Par_eChannelErrorClear_Op.IntValue = ERRCLEAR_DONT_START_CLEARING

            ' Example: range 0 to 100 gives input 1 and point A = 0, input 2 and point B = 100,
            ' and gradient and offset 0. A later calculation with these unchanged inputs also
            ' yields 0 for both.
            If (Par_eProbeTypeTmpChannel1.IntValue <> G_PROBETYPE_NONE AndAlso Par_eNumberOfWiresChannel1.IntValue <> G_NUM_WIRES_OFF) Then
                '''clear error
                Par_flTrimCorrectInput1_Tmp.DoubleValue = Par_flMeaRangeBegin1.DoubleValue
                Par_eTrimPointADefaultValue1.DoubleValue = Par_flMeaRangeBegin1.DoubleValue

                Par_flTrimCorrectInput2_Tmp.DoubleValue = Par_flMeaRangeEnd1.DoubleValue
                Par_eTrimPointBDefaultValue1.DoubleValue = Par_flMeaRangeEnd1.DoubleValue

                Par_Calibration_Gradient.DoubleValue = 0.0
                Par_Calibration_Offset.DoubleValue = 0.0
            End If

            '<+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++

            Return True
        Catch ex As Exception
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

#End Region

#Region "//////////////////  OnPreEdit-Funktion //////////////////"

    ''' <summary>
    ''' Arms the trim calculation by writing ERRCORR_START_CALCULATION to a_args(14), the index
    ''' OnChanged_eChannelErrorCalculation checks as its second flag.
    ''' </summary>
    Public Shared Function OnPreEdit_eChannelErrorCalculation(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean

        Try
            'Start Calculation after first start correction click
            Dim Par_eChannelErrorCalculation As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(14)
            Par_eChannelErrorCalculation.IntValue = ERRCORR_START_CALCULATION


            Return True
        Catch ex As Exception
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function
#End Region


#Region "//////////////////  OnChanged-Funktion  //////////////////"

    ''' <summary>
    ''' Computes the two correction values of one channel from two trim measurements. After the same
    ''' two-flag handshake as the clear handler, and only for a channel with a sensor and a wire
    ''' count other than OFF, each trim input is checked against a window around its range end
    ''' point. A violation shows a formatted message and stops without writing anything. Otherwise
    ''' offset and gradient are derived from the differences between the default trim points and the
    ''' measured inputs.
    ''' </summary>
    Public Shared Function OnChanged_eChannelErrorCalculation(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean

        '+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++>
        '''///////////////////////////////////////////////////////////////////////
        ''' Get Function Arguments
        '''///////////////////////////////////////////////////////////////////////
        Try
            Dim Par_eChannelErrorCalculation As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(1)
            Dim Par_eProbeTypeTmpChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(2)
            Dim Par_eNumberOfWiresChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(3)
            Dim Par_flMeaRangeBegin1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(4)
            Dim Par_flMeaRangeEnd1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(5)
            Dim Par_flTrimCorrectInput1_Tmp As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(6)
            Dim Par_eTrimPointADefaultValue1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(7)
            Dim Par_flTrimCorrectInput2_Tmp As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(8)
            Dim Par_eTrimPointBDefaultValue1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(9)
            Dim Par_Calibration_Gradient As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(10)
            Dim Par_Calibration_Offset As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(11)
            Dim Par_MsgTrimCorrectInput1Range As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(12)
            Dim Par_MsgTrimCorrectInput2Range As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(13)
            Dim Par_eChannelErrorCalculation_Op As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(14)

            ' Same handshake as OnChanged_eChannelErrorClear: the own flag at index 1 and the
            ' second flag at index 14, each reset to DONT_START once consumed.
            If Par_eChannelErrorCalculation.IntValue <> ERRCORR_START_CALCULATION Then Return True
            Par_eChannelErrorCalculation.IntValue = ERRCORR_DONT_START_CALCUALTION

            If Par_eChannelErrorCalculation_Op.IntValue <> ERRCORR_START_CALCULATION Then Return True
            Par_eChannelErrorCalculation_Op.IntValue = ERRCORR_DONT_START_CALCUALTION


            ' A channel without a sensor, or with wire count OFF, still consumes both flags but
            ' computes nothing.
            If (Par_eProbeTypeTmpChannel1.IntValue <> G_PROBETYPE_NONE AndAlso Par_eNumberOfWiresChannel1.IntValue <> G_NUM_WIRES_OFF) Then
                '''Relation H)
                'first check range
                'Relation Value must be in:  calibration_point1_new +/- 10% of (calibration_point1_new - calibration_point2_new)
                Dim Par_flTrimCorrectInput1_Min As Double = Par_flMeaRangeBegin1.DoubleValue - (Math.Abs(Par_flMeaRangeBegin1.DoubleValue - Par_flMeaRangeEnd1.DoubleValue) / 10)
                Dim Par_flTrimCorrectInput1_Max As Double = Par_flMeaRangeBegin1.DoubleValue + (Math.Abs(Par_flMeaRangeBegin1.DoubleValue - Par_flMeaRangeEnd1.DoubleValue) / 10)
                ' The window is range begin ± 10 % of |begin − end|. Example: range 0 to 100 gives
                ' −10 to 10 for input 1, so an input of 12 is rejected. Because of Math.Abs, a
                ' reversed range such as 100 to 0 gives the same half-width.
                If (Par_flTrimCorrectInput1_Tmp.DoubleValue < Par_flTrimCorrectInput1_Min) Or (Par_flTrimCorrectInput1_Tmp.DoubleValue > Par_flTrimCorrectInput1_Max) Then
                    'react on violation
                    Dim Message As String
                    ' The message text from index 12 serves as a composite format string that
                    ' receives the minimum as argument 0 and the maximum as argument 1.
                    Message = String.Format(Par_MsgTrimCorrectInput1Range.Value, Par_flTrimCorrectInput1_Min, Par_flTrimCorrectInput1_Max)
                    ' The caption is taken directly from a_args(0).Value rather than GetTitle. The
                    ' handler still returns True, and gradient and offset keep their earlier
                    ' values.
                    a_env.ShowMessage(Message, a_args(0).Value, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Return True
                End If
                ' The window for input 2 is centred on the range end with the same half-width: 90
                ' to 110 for a range of 0 to 100.
                Dim Par_flTrimCorrectInput2_Min As Double = Par_flMeaRangeEnd1.DoubleValue - (Math.Abs(Par_flMeaRangeBegin1.DoubleValue - Par_flMeaRangeEnd1.DoubleValue) / 10)
                Dim Par_flTrimCorrectInput2_Max As Double = Par_flMeaRangeEnd1.DoubleValue + (Math.Abs(Par_flMeaRangeBegin1.DoubleValue - Par_flMeaRangeEnd1.DoubleValue) / 10)
                If (Par_flTrimCorrectInput2_Tmp.DoubleValue < Par_flTrimCorrectInput2_Min) Or (Par_flTrimCorrectInput2_Tmp.DoubleValue > Par_flTrimCorrectInput2_Max) Then
                    'react on violation
                    Dim Message As String
                    Message = String.Format(Par_MsgTrimCorrectInput2Range.Value, Par_flTrimCorrectInput2_Min, Par_flTrimCorrectInput2_Max)
                    a_env.ShowMessage(Message, a_args(0).Value, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Return True
                End If

                '3.Berechnung ref. x, ref. y
                '//////////////////////////////////////////////////
                Dim Par_Calibration_Offset_tmp As Double
                Dim Par_Calibration_Gradient_tmp As Double
                Dim Par_Input_Value_Factor_tmp As Double
                Dim diff_x_jetzt As Double
                Dim diff_y_jetzt As Double
                ' diff_x is default B minus measured input 2, and diff_y is default A minus
                ' measured input 1: the deviations at the two trim points.
                diff_x_jetzt = Par_eTrimPointBDefaultValue1.DoubleValue - Par_flTrimCorrectInput2_Tmp.DoubleValue
                diff_y_jetzt = Par_eTrimPointADefaultValue1.DoubleValue - Par_flTrimCorrectInput1_Tmp.DoubleValue

                ' Example: range 0 to 100, defaults A = 0 and B = 100, inputs 2 and 98 give diff_x
                ' = 2, diff_y = −2 and factor = (−2 − 2) / (2 − 98) ≈ 0.0417. Then offset = 0.0417
                ' × (100 − 98) + 2 ≈ 2.083, and gradient = 0.0417 × (0 − 2) − 2 ≈ −2.083. The
                ' inputs can be equal only when begin equals end; Double division by zero then
                ' gives Infinity or NaN rather than an exception.
                Par_Input_Value_Factor_tmp = (diff_y_jetzt - diff_x_jetzt) / (Par_flTrimCorrectInput1_Tmp.DoubleValue - Par_flTrimCorrectInput2_Tmp.DoubleValue)
                Par_Calibration_Offset_tmp = Par_Input_Value_Factor_tmp * (Par_flMeaRangeEnd1.DoubleValue - Par_flTrimCorrectInput2_Tmp.DoubleValue) + diff_x_jetzt
                Par_Calibration_Gradient_tmp = Par_Input_Value_Factor_tmp * (Par_flMeaRangeBegin1.DoubleValue - Par_flTrimCorrectInput1_Tmp.DoubleValue) + diff_y_jetzt


                ' Offset is written to index 11 and gradient to index 10; both come from the same
                ' factor, so neither depends on the other's stored value.
                Par_Calibration_Offset.DoubleValue = Par_Calibration_Offset_tmp
                Par_Calibration_Gradient.DoubleValue = Par_Calibration_Gradient_tmp
                '///////////////////////////////////////////
            End If

            '<+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++
            Return True
        Catch ex As Exception
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

#End Region


#Region "//////////////////  OnChanged-Funktion  //////////////////"

    ''' <summary>
    ''' Re-applies the correction visibility rule to its eight dependents when the correction switch
    ''' changes. The layout is 1 switch, 2 probe type, then 3 to 10 in this order: range begin,
    ''' range end, sensor type, special sensor number, trim point A and B defaults, process check
    ''' default, reference information.
    ''' </summary>
    Public Shared Function OnChanged_eSensorCorrectionActiveChannel(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean

        Try
            Dim Par_eSensorCorrectionActiveChannel As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(1)
            Dim Par_eProbeTypeTmpChannel As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(2)
            Dim Par_flMeaRangeBegin As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(3)
            Dim Par_flMeaRangeEnd As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(4)
            Dim Par_flPcdfSensorType As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(5)
            Dim Par_flPcdfSpecialSensorNumber As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(6)
            Dim Par_eTrimPointADefaultValue As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(7)
            Dim Par_eTrimPointBDefaultValue As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(8)
            Dim Par_eProcCheckDefaultValue As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(9)
            Dim Par_uniSystemSUpdateReferenceInformation As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(10)


            '''Relation B) - E)
            Par_flMeaRangeBegin = Update_DepOf_eSensorCorrectionActiveChannel(Par_flMeaRangeBegin, Par_eSensorCorrectionActiveChannel, Par_eProbeTypeTmpChannel)
            Par_flMeaRangeEnd = Update_DepOf_eSensorCorrectionActiveChannel(Par_flMeaRangeEnd, Par_eSensorCorrectionActiveChannel, Par_eProbeTypeTmpChannel)
            Par_flPcdfSensorType = Update_DepOf_eSensorCorrectionActiveChannel(Par_flPcdfSensorType, Par_eSensorCorrectionActiveChannel, Par_eProbeTypeTmpChannel)
            Par_flPcdfSpecialSensorNumber = Update_DepOf_eSensorCorrectionActiveChannel(Par_flPcdfSpecialSensorNumber, Par_eSensorCorrectionActiveChannel, Par_eProbeTypeTmpChannel)
            Par_eTrimPointADefaultValue = Update_DepOf_eSensorCorrectionActiveChannel(Par_eTrimPointADefaultValue, Par_eSensorCorrectionActiveChannel, Par_eProbeTypeTmpChannel)
            Par_eTrimPointBDefaultValue = Update_DepOf_eSensorCorrectionActiveChannel(Par_eTrimPointBDefaultValue, Par_eSensorCorrectionActiveChannel, Par_eProbeTypeTmpChannel)
            Par_eProcCheckDefaultValue = Update_DepOf_eSensorCorrectionActiveChannel(Par_eProcCheckDefaultValue, Par_eSensorCorrectionActiveChannel, Par_eProbeTypeTmpChannel)
            Par_uniSystemSUpdateReferenceInformation = Update_DepOf_eSensorCorrectionActiveChannel(Par_uniSystemSUpdateReferenceInformation, Par_eSensorCorrectionActiveChannel, Par_eProbeTypeTmpChannel)


            '<+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++

            Return True
        Catch ex As Exception
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

#End Region


#Region "//////////////////  OnRead-Funktion  //////////////////"

    ''' <summary>
    ''' Copies the Value string of a_args(0) unchanged into a_args(1); nothing is converted or
    ''' checked.
    ''' </summary>
    Public Shared Function OnRead_FamilyStatus(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean

        '+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++>
        '''///////////////////////////////////////////////////////////////////////
        ''' Get Function Arguments
        '''///////////////////////////////////////////////////////////////////////
        Try
            Dim Par_FamilyStatus As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(0)
            Dim Par_Variant As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(1)

            Par_Variant.Value = Par_FamilyStatus.Value

            '<+++DO NOT REMOVE this procedure is automatically called again with different parameters by the host+++

            Return True
        Catch ex As Exception
            a_env.ShowMessage("Exception: " & ex.Message & Environment.NewLine & "Source:  " & ex.StackTrace, GetTitle(a_args, a_env, "TT51"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try

    End Function

#End Region

#Region "//////////////////  Ext. GUI-Funktionen  //////////////////"


    ''' <summary>
    ''' Creates a CSetAccessLevelHart from the arguments and returns it as the external GUI control.
    ''' If construction throws, a fixed error text is shown and Nothing is returned, so callers must
    ''' be ready for Nothing.
    ''' </summary>
    Public Shared Function SetAcessLevelHart(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As IKS.DTM.PrivateFunctions.IExternGUIControl

        Try 'prevents a crash of the DTM if an exception will be thrown
            Return New CSetAccessLevelHart(a_args, a_env)
        Catch
            ' A bare Catch with a fixed English text and caption; GetTitle is not used here.
            a_env.ShowMessage("An exception occured during call of CSetAccessLevelHart.", "Exception occured", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

        Return Nothing 'on exception...
    End Function


#End Region


#Region "//////////////////  GDT V5 functions //////////////////"

    ''' <summary>
    ''' Accepts a_args(0).Value when it equals the DefaultValue of a_args(1) or of a_args(2);
    ''' otherwise it shows a translated error and returns False. The translator reads its entries
    ''' for "PrFunc" in the environment's language. There is no Try block, so an exception from the
    ''' translator or the argument reads reaches the caller unhandled.
    ''' </summary>
    Public Shared Function DeviceTypeValidation(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean

        Dim IsOk As Boolean = True

        'Initialize language translator
        Dim aTranslator As New JALDETO.GUI.CJaldetoPrivateGUITranslator(a_env, "PrFunc", False)
        ' The translator is built and run on every call before the check, so its entries always
        ' match the current environment language.
        aTranslator.RunTranslation(a_env.Language)

        'Check if value is within valid range
        If (a_args(0).Value <> a_args(1).DefaultValue) And (a_args(0).Value <> a_args(2).DefaultValue) Then
            IsOk = False
            a_env.ShowMessage(aTranslator.GetEntry("msg_InvalidDeviceType"), aTranslator.GetEntry("cap_InvalidDeviceType"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End If

        Return IsOk

    End Function


    ''' <summary>
    ''' Same two-default check as DeviceTypeValidation, using the manufacturer message and caption
    ''' entries and equally without a Try block.
    ''' </summary>
    Public Shared Function DeviceManufacturerValidation(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As Boolean

        Dim IsOk As Boolean = True

        'Initialize language translator
        Dim aTranslator As New JALDETO.GUI.CJaldetoPrivateGUITranslator(a_env, "PrFunc", False)
        aTranslator.RunTranslation(a_env.Language)

        'Check if value is within valid range
        If (a_args(0).Value <> a_args(1).DefaultValue) And (a_args(0).Value <> a_args(2).DefaultValue) Then
            IsOk = False
            a_env.ShowMessage(aTranslator.GetEntry("msg_InvalidManufacturer"), aTranslator.GetEntry("cap_InvalidManufacturer"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End If

        Return IsOk

    End Function

    ''' <summary>
    ''' Make Pv visible dependant on sensor combination
    ''' </summary>
    ''' <param name="a_args"></param>
    ''' <param name="a_env"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SetPvVisibility(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As String

        ' Returns the list of selectable PV indices and forces or hides the PV parameter,
        ' depending on which channels have a sensor (probe type other than exactly 251). The four
        ' If blocks are mutually exclusive and together cover every combination. Both present
        ' gives "0,1,2,3,4,5,6" and visible; only channel 2 gives "1" with PV forced to 1; only
        ' channel 1 gives "0" with PV forced to 0; neither gives the full list with Visible
        ' cleared.
        Dim sReturn As String = "0,1"
        Dim eProbeTypeTmpChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(0)
        Dim eProbeTypeTmpChannel2 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(1)
        Dim Pv As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(2)
        Dim PvVisible As IKS.DTM.PrivateFunctions.TParameterFlags = Pv.ParameterFlags

        If (eProbeTypeTmpChannel1.IntValue <> G_PROBETYPE_NONE) And (eProbeTypeTmpChannel2.IntValue <> G_PROBETYPE_NONE) Then
            sReturn = "0,1,2,3,4,5,6"
            PvVisible = PvVisible Or IKS.DTM.PrivateFunctions.TParameterFlags.Visible
        End If
        If (eProbeTypeTmpChannel1.IntValue = G_PROBETYPE_NONE) And (eProbeTypeTmpChannel2.IntValue <> G_PROBETYPE_NONE) Then
            sReturn = "1"
            If Pv.IntValue <> 1 Then
                Pv.IntValue = 1
            End If
            PvVisible = PvVisible Or IKS.DTM.PrivateFunctions.TParameterFlags.Visible
        End If
        If (eProbeTypeTmpChannel1.IntValue <> G_PROBETYPE_NONE) And (eProbeTypeTmpChannel2.IntValue = G_PROBETYPE_NONE) Then
            sReturn = "0"
            If Pv.IntValue <> 0 Then
                Pv.IntValue = 0
            End If
            PvVisible = PvVisible Or IKS.DTM.PrivateFunctions.TParameterFlags.Visible
        End If
        If (eProbeTypeTmpChannel1.IntValue = G_PROBETYPE_NONE) And (eProbeTypeTmpChannel2.IntValue = G_PROBETYPE_NONE) Then
            sReturn = "0,1,2,3,4,5,6"
            PvVisible = PvVisible And Not IKS.DTM.PrivateFunctions.TParameterFlags.Visible
        End If

        ' Only the Visible bit was changed in the local copy; all other flag bits are written back
        ' exactly as they were read.
        Pv.ParameterFlags = PvVisible
        Return sReturn

    End Function

    ''' <summary>
    ''' Variant for the secondary-variable selector, in which index 7 is allowed in every case. Both
    ''' sensors give "0,1,2,3,4,5,6,7"; only channel 2 gives "1,7"; only channel 1 gives "0,7";
    ''' neither gives "7". A selection outside the allowed list becomes 7 when a_args(3).Value is
    ''' "Qv", otherwise the index of the present channel. This function never changes flags.
    ''' </summary>
    Public Shared Function SetTvTvQvVisibility(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment) As String

        Dim sReturn As String = "0,1"
        Dim eProbeTypeTmpChannel1 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(0)
        Dim eProbeTypeTmpChannel2 As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(1)
        Dim Tv As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(2)
        Dim SoftwareVersion As IKS.DTM.PrivateFunctions.IFunctionArgument = a_args(3)

        If (eProbeTypeTmpChannel1.IntValue <> G_PROBETYPE_NONE) And (eProbeTypeTmpChannel2.IntValue <> G_PROBETYPE_NONE) Then
            sReturn = "0,1,2,3,4,5,6,7"
        End If
        If (eProbeTypeTmpChannel1.IntValue = G_PROBETYPE_NONE) And (eProbeTypeTmpChannel2.IntValue <> G_PROBETYPE_NONE) Then
            sReturn = "1,7"
            ' Example: only channel 2 present, current selection 3 and a version text other than
            ' "Qv": 3 is neither 1 nor 7, so the selection becomes 1.
            If Tv.IntValue <> 1 And Tv.IntValue <> 7 Then
                If SoftwareVersion.Value = "Qv" Then
                    Tv.IntValue = 7
                Else
                    Tv.IntValue = 1
                End If
            End If
        End If
        If (eProbeTypeTmpChannel1.IntValue <> G_PROBETYPE_NONE) And (eProbeTypeTmpChannel2.IntValue = G_PROBETYPE_NONE) Then
            sReturn = "0,7"
            ' A current selection of 0 or 7 is kept; anything else is replaced, by 7 for "Qv" and
            ' by 0 otherwise.
            If Tv.IntValue <> 0 And Tv.IntValue <> 7 Then
                If SoftwareVersion.Value = "Qv" Then
                    Tv.IntValue = 7
                Else
                    Tv.IntValue = 0
                End If
            End If
        End If
        ' With no sensor on either channel, only 7 remains and the selection is forced there
        ' regardless of the version text.
        If (eProbeTypeTmpChannel1.IntValue = G_PROBETYPE_NONE) And (eProbeTypeTmpChannel2.IntValue = G_PROBETYPE_NONE) Then
            sReturn = "7"
            If Tv.IntValue <> 7 Then
                Tv.IntValue = 7
            End If
        End If
        Return sReturn

    End Function
#End Region
End Class
