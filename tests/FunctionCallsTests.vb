' Jobs 5 to 12: the private functions of part 002, called as the runtime calls them.

Public Class FunctionCallsTests

    ''' <summary>
    ''' A new instance per test means Messages starts empty for every test and for every Theory row.
    ''' </summary>
    Private ReadOnly m_Env As New CRecordingEnvironment()

    <Fact>
    Public Sub MessageDialogsShowTheTextAndReturnTheAnswer()
        Dim anArgs() As IFunctionArgument = MakeArgs("title=Channel 1", "text=Start?")
        m_Env.Answer = DialogResult.Cancel
        Assert.False(Cha45d301_FunctionCalls.ShowOkCancelDlg(anArgs, m_Env))
        m_Env.Answer = DialogResult.Yes
        Assert.True(Cha45d301_FunctionCalls.ShowYesNoDlg(anArgs, m_Env))
        m_Env.Answer = DialogResult.OK
        Assert.True(Cha45d301_FunctionCalls.ShowOkDlg(anArgs, m_Env))
        ' Each dialog records its caption, text and button set joined by |; Answer decides the
        ' result, so Cancel gives False and Yes or OK give True.
        Assert.Equal({"Channel 1|Start?|OKCancel", "Channel 1|Start?|YesNo", "Channel 1|Start?|OK"}, m_Env.Messages)
    End Sub

    <Fact>
    Public Sub ChannelCheckSetsTheDependentsOfAThermocouple()
        ' ChannelArgs fills 48 arguments with 0 and then sets the listed indexes; the tests use
        ' index 1 as the probe type and index 2 as the wire count.
        Dim anArgs() As IFunctionArgument = ChannelArgs("1=131", "2=3", "6=3", "10=0", "14=12")
        Assert.True(Cha45d301_FunctionCalls.PoeCheckEProbeTypeTmpChannel(anArgs, m_Env))
        ' For probe 131 the wire count 3 is expected to become 1 and be hidden, argument 7 to be
        ' shown, argument 11 to get the list name and argument 10 to be set to 32.
        Assert.Equal(1, anArgs(2).IntValue)
        Assert.False(IsVisible(anArgs(2)))
        Assert.True(IsVisible(anArgs(7)))
        Assert.Equal("LST_G_ULS_TT_TEMPERATURE", anArgs(11).Value)
        Assert.Equal(32, anArgs(10).IntValue)
        ' The same probe 12 yields a full range list for channel 1 but an empty string for channel
        ' 2.
        Assert.Equal("1,12,22,63,72,74,91,129,130,131,132,133,134,136,137,138,139,140,141,240,241,253", Cha45d301_FunctionCalls.OnRange_EProbeTypeTmpChannel1(ChannelArgs("1=12"), m_Env))
        Assert.Equal("", Cha45d301_FunctionCalls.OnRange_EProbeTypeTmpChannel2(ChannelArgs("1=12"), m_Env))
        Assert.Empty(m_Env.Messages)
    End Sub

    <Theory>
    <InlineData(TCurrentAction.DTMValidateAll, 1, 3)>
    <InlineData(TCurrentAction.DTMManufacturingFilter, 1, 3)>
    <InlineData(TCurrentAction.DTMNoAction, 0, 0)>
    Public Sub GlobalValidateChecksBothChannelsOnlyWhenValidating(ByVal a_action As TCurrentAction, ByVal a_iWires1 As Integer, ByVal a_iWires2 As Integer)
        ' The two 48-argument channel blocks sit back to back, so channel 2's wire count is at
        ' index 48 + 2.
        Dim anArgs() As IFunctionArgument = ChannelArgs("1=131").Concat(ChannelArgs("1=1")).ToArray()
        ' Both validating actions set channel 1 (probe 131) to 1 wire and channel 2 (probe 1) to
        ' 3; DTMNoAction leaves both at the 0 that ChannelArgs gave them.
        m_Env.CurrentAction = a_action
        Assert.True(Cha45d301_FunctionCalls.GlobalValidate(anArgs, m_Env))
        Assert.Equal(a_iWires1, anArgs(2).IntValue)
        Assert.Equal(a_iWires2, anArgs(48 + 2).IntValue)
    End Sub

    <Theory>
    <InlineData(131, 3, 1, False)>
    <InlineData(12, 0, 3, True)>
    <InlineData(12, 2, 2, True)>
    <InlineData(241, 2, 3, True)>
    <InlineData(251, 3, 0, False)>
    Public Sub WireCountFollowsTheProbeType(ByVal a_iProbe As Integer, ByVal a_iWires As Integer, ByVal a_iExpected As Integer, ByVal a_bVisible As Boolean)
        ' The rows expect probe 131 to force 1 wire and hide it, probe 12 to turn 0 into 3 but
        ' keep 2 and show it, probe 241 to turn 2 into 3 and show it, and probe 251 to set 0 and
        ' hide it.
        Dim anArgs() As IFunctionArgument = ChannelArgs("1=" & a_iProbe, "2=" & a_iWires)
        Assert.True(Cha45d301_FunctionCalls.OnRead_EProbeTypeTmpChannel(anArgs, m_Env))
        Assert.Equal(a_iExpected, anArgs(2).IntValue)
        Assert.Equal(a_bVisible, IsVisible(anArgs(2)))
    End Sub

    <Fact>
    Public Sub DependentParametersFollowTheirSwitch()
        ' The arguments are 1 process quantity, 2 probe, 3 unit, 4 list name and 5 previous unit;
        ' with probe 251 the list excludes temperature and the unit moves from 32 to 21, while
        ' probe 91 brings the temperature list back.
        Dim anArgs() As IFunctionArgument = MakeArgs("t=", "eProcessQuantityCh=1", "eProbeTypeTmpChannel=251", "dunChannel=32", "list=", "prev=32")
        Assert.True(Cha45d301_FunctionCalls.OnChanged_eProcessQuantityCh(anArgs, m_Env))
        Assert.Equal("LST_G_ULS_TT_ALL_WITHOUT_TEMPERATURE", anArgs(4).Value)
        Assert.Equal(21, anArgs(3).IntValue)
        anArgs(2).IntValue = 91
        Cha45d301_FunctionCalls.OnChanged_eProcessQuantityCh(anArgs, m_Env)
        Assert.Equal("LST_G_ULS_TT_TEMPERATURE", anArgs(4).Value)

        ' Arguments 3 to 10 depend on the switch at argument 1: they are hidden while it is 0 and
        ' all shown when it is 1.
        anArgs = MakeArgs("t=", "eSensorCorrectionActiveChannel=0", "eProbeTypeTmpChannel=12", "a=0", "b=0", "c=0", "d=0", "e=0", "f=0", "g=0", "h=0")
        Assert.True(Cha45d301_FunctionCalls.OnChanged_eSensorCorrectionActiveChannel(anArgs, m_Env))
        Assert.All(anArgs.Skip(3), Sub(a) Assert.False(IsVisible(a)))
        anArgs(1).IntValue = 1
        Cha45d301_FunctionCalls.OnChanged_eSensorCorrectionActiveChannel(anArgs, m_Env)
        Assert.All(anArgs.Skip(3), Sub(a) Assert.True(IsVisible(a)))

        anArgs = MakeArgs("t=", "eIsolationResistanceMonitoring=0", "probe1=131", "probe2=131", "wires1=1", "wires2=1", "limit=5")
        Assert.True(Cha45d301_FunctionCalls.OnChanged_eIsolationResistanceMonitoring(anArgs, m_Env))
        Assert.False(IsVisible(anArgs(6)))
        anArgs(1).IntValue = 1
        Cha45d301_FunctionCalls.OnChanged_eIsolationResistanceMonitoring(anArgs, m_Env)
        Assert.True(IsVisible(anArgs(6)))
    End Sub

    <Theory>
    <InlineData("OnChanged_eTcCjcChannel1", 3, 131, True)>
    <InlineData("OnChanged_eTcCjcChannel1", 0, 131, False)>
    <InlineData("OnChanged_eTcCjcChannel1", 3, 12, False)>
    <InlineData("OnChanged_eTcLoopResistanceChannel1", 1, 141, True)>
    <InlineData("OnChanged_eTcLoopResistanceChannel1", 0, 141, False)>
    <InlineData("OnChanged_eTcLoopResistanceChannel1", 1, 12, False)>
    Public Sub ThermocoupleValuesShowOnlyForAThermocoupleWithTheirSwitch(ByVal a_strFunction As String, ByVal a_iSwitch As Integer, ByVal a_iProbe As Integer, ByVal a_bShown As Boolean)
        Dim anArgs() As IFunctionArgument = MakeArgs("title=Channel1", "switch=" & a_iSwitch, "probe=" & a_iProbe, "value=20")
        ' GetMethod by name lets the same rows drive both functions, and Invoke gets Nothing as
        ' its target because they are Shared.
        Assert.True(CBool(GetType(Cha45d301_FunctionCalls).GetMethod(a_strFunction).Invoke(Nothing, New Object() {anArgs, m_Env})))
        Dim aShown As TParameterFlags = TParameterFlags.Visible Or TParameterFlags.Enabled
        ' Only the Visible and Enabled bits are compared: both are set when the switch is nonzero
        ' and the probe is that row's 131 or 141, and neither is set otherwise.
        Assert.Equal(If(a_bShown, aShown, CType(0, TParameterFlags)), anArgs(3).ParameterFlags And aShown)
    End Sub

    <Theory>
    <InlineData("69", "000001", 3, 3, 1, False)>
    <InlineData("69", "000001", 2, 3, 1, True)>
    <InlineData("91", "00C", 3, 3, 1, False)>
    <InlineData("69", "000002", 3, 3, 1, True)>
    <InlineData("69", "000002", 4, 4, 1, False)>
    <InlineData("17", "000000", 4, 4, 1, False)>
    <InlineData("69", "000002", 3, 3, 0, False)>
    Public Sub IsolationMonitoringDependsOnTransmitterWiresAndSil(ByVal a_strManufacturer As String, ByVal a_strID As String, ByVal a_iWires1 As Integer, _
                                                                  ByVal a_iWires2 As Integer, ByVal a_iSil As Integer, ByVal a_bVisible As Boolean)
        ' The layout is 1 and 5 wire counts, 2 and 4 probes, 6 monitoring switch, 7 limit, 8
        ' manufacturer, 9 ID and 10 SIL.
        Dim anArgs() As IFunctionArgument = MakeArgs("t=", "wires1=" & a_iWires1, "probe1=12", "a3=", "probe2=12", "wires2=" & a_iWires2, _
                                                     "mon=1", "limit=5", "manufacturer=" & a_strManufacturer, "id=" & a_strID, "sil=" & a_iSil)
        Assert.True(Cha45d301_FunctionCalls.OnChanged_eNumberOfWiresChannel(anArgs, m_Env))
        ' Argument 6 is expected to be visible for 69/000001 with wires 2 and 3, and for 69/000002
        ' with 3 and 3 at SIL 1; 69/000001 with 3 and 3, manufacturer 91, four wires, manufacturer
        ' 17 or SIL 0 all hide it.
        Assert.Equal(a_bVisible, IsVisible(anArgs(6)))
    End Sub

    <Fact>
    Public Sub DriftMonitoringAndSingleSensorFailureIndicationExcludeEachOther()
        Dim anArgs() As IFunctionArgument = MakeArgs("t=", "drift=1", "single=1", "probe1=12", "probe2=12", "limit=1")
        anArgs(5).ParameterFlags = 0
        Assert.True(Cha45d301_FunctionCalls.OnChanged_eSensorDriftMonitoring(anArgs, m_Env))
        ' Turning drift monitoring on while single failure indication is also on clears the
        ' indication to 0 and shows the limit even though its flags were cleared; the reverse call
        ' clears drift.
        Assert.Equal(0, anArgs(2).IntValue)
        Assert.True(IsVisible(anArgs(5)))
        anArgs = MakeArgs("t=", "single=1", "drift=1")
        Assert.True(Cha45d301_FunctionCalls.OnChanged_eSingleSensorFailureIndication(anArgs, m_Env))
        Assert.Equal(0, anArgs(2).IntValue)
    End Sub

    <Fact>
    Public Sub UnitsConvertTheValuesAndTheDriftLimitSpan()
        Dim anArgs() As IFunctionArgument = MakeArgs("t=", "system=0", "dunChannel=33", "previous=32", "v1=100", "v2=0", "v3=-40", "v4=0", "v5=0", "v6=0", "pq=0")
        Assert.True(Cha45d301_FunctionCalls.OnChanged_dunChannel(anArgs, m_Env))
        ' The expected values fit v × 1.8 + 32: 100 gives 212, 0 gives 32 and -40 stays -40, while
        ' the unit and previous-unit arguments keep 33 and 32.
        Assert.Equal({"212", "32", "-40"}, {anArgs(4).Value, anArgs(5).Value, anArgs(6).Value})
        Assert.Equal({"33", "32"}, {anArgs(2).Value, anArgs(3).Value})
        anArgs = MakeArgs("t=", "system=0", "dunChannel=35", "previous=32", "v1=100", "v2=0", "v3=0", "v4=0", "v5=0", "v6=0", "pq=0")
        Assert.True(Cha45d301_FunctionCalls.OnRead_dunChannel(anArgs, m_Env))
        ' With unit 35 the read expects 100 + 273.15 = 373.15, checked to six decimals.
        Assert.Equal(373.15, anArgs(4).DoubleValue, 6)

        anArgs = MakeArgs("t=", "uni=33", "type=33", "prev=32", "min=0", "max=0", "def=0", "drift=1")
        Assert.True(Cha45d301_FunctionCalls.OnChanged_uniSystemTemperature(anArgs, m_Env))
        ' Arguments 4 to 7 become 0.18, 36, 1.8 and 1.8; the drift limit 1 turns into 1.8, scaled
        ' without the 32 offset as a span is.
        Assert.Equal({0.18, 36.0, 1.8, 1.8}, anArgs.Skip(4).Select(Function(a) a.DoubleValue))

        ' The six unnamed arguments are fillers that put v1 at index 13, and its 1500 is expected
        ' to become 1.5, which is 1500 divided by 1000.
        anArgs = MakeArgs("t=PV", "text=PV changed", "column=1", "visible=0", "pvUnit=163", "unit0=37", "unit1=37", "", "", "", "", "", "", "v1=1500", "v2=0", "v3=0")
        Assert.True(Cha45d301_FunctionCalls.OnChanged_primary_variable_is(anArgs, m_Env))
        Assert.Equal(1.5, anArgs(13).DoubleValue, 6)
        ' The call also sets argument 3 to 1 and shows one OK message with the title and the text.
        Assert.Equal(1, anArgs(3).IntValue)
        Assert.Equal({"PV|PV changed|OK"}, m_Env.Messages)
    End Sub

    Private Shared Function TrimArgs(ByVal a_strInput1 As String, ByVal a_strInput2 As String) As IFunctionArgument()
        ' The layout is 6 and 8 measured inputs, 7 and 9 points A and B, 10 gradient, 11 offset,
        ' and 12 and 13 range messages with {0} and {1} slots.
        Return MakeArgs("title=Trim", "start=0", "probe=12", "wires=3", "begin=0", "end=100", "input1=" & a_strInput1, "pointA=0", _
                        "input2=" & a_strInput2, "pointB=100", "gradient=5", "offset=5", "msg1=Point A between {0} and {1}", "msg2=Point B between {0} and {1}", "start_op=0")
    End Function

    <Fact>
    Public Sub ClearingTheTrimResetsPointsGradientAndOffset()
        Dim anArgs() As IFunctionArgument = TrimArgs("3", "97")
        anArgs(1).IntValue = 1
        ' Pre-edit is expected to set argument 12 to 1, and the change then resets it together
        ' with the start flag.
        Assert.True(Cha45d301_FunctionCalls.OnPreEdit_eChannelErrorClear(anArgs, m_Env))
        Assert.Equal(1, anArgs(12).IntValue)
        Assert.True(Cha45d301_FunctionCalls.OnChanged_eChannelErrorClear(anArgs, m_Env))
        ' Clearing sets each input to its point, 0 and 100, and sets the gradient and the offset
        ' to 0.
        Assert.Equal({0.0, 0.0, 100.0, 100.0, 0.0, 0.0}, anArgs.Skip(6).Take(6).Select(Function(a) a.DoubleValue))
        Assert.Equal({0, 0}, {anArgs(1).IntValue, anArgs(12).IntValue})
    End Sub

    <Theory>
    <InlineData("20", "101", "Trim|Point A between -10 and 10|OK", 5.0, 5.0)>
    <InlineData("1", "120", "Trim|Point B between 90 and 110|OK", 5.0, 5.0)>
    <InlineData("1", "101", Nothing, -1.0, -1.0)>
    Public Sub TrimCalculationChecksTheRangeThenSetsGradientAndOffset(ByVal a_strInput1 As String, ByVal a_strInput2 As String, ByVal a_strMessage As String, _
                                                                       ByVal a_dGradient As Double, ByVal a_dOffset As Double)
        Dim anArgs() As IFunctionArgument = TrimArgs(a_strInput1, a_strInput2)
        anArgs(1).IntValue = 1
        Assert.True(Cha45d301_FunctionCalls.OnPreEdit_eChannelErrorCalculation(anArgs, m_Env))
        Assert.True(Cha45d301_FunctionCalls.OnChanged_eChannelErrorCalculation(anArgs, m_Env))
        ' Input 20 lies outside point A 0 ± 10 and input 120 outside point B 100 ± 10, so a
        ' message with those bounds appears and the gradient and offset keep their 5; inputs 1 and
        ' 101 pass without a message and give -1 and -1.
        Assert.Equal(If(a_strMessage Is Nothing, {}, {a_strMessage}), m_Env.Messages)
        Assert.Equal({a_dGradient, a_dOffset}, {anArgs(10).DoubleValue, anArgs(11).DoubleValue})
    End Sub

    <Fact>
    Public Sub FamilyStatusIsCopiedIntoTheVariant()
        Dim anArgs() As IFunctionArgument = MakeArgs("FamilyStatus=4", "Variant=0")
        Assert.True(Cha45d301_FunctionCalls.OnRead_FamilyStatus(anArgs, m_Env))
        Assert.Equal("4", anArgs(1).Value)
    End Sub

    <Theory>
    <InlineData("en-US", "Invalid device type|The connected device type does not fit this DTM.|OK", "Invalid manufacturer")>
    <InlineData("de-DE", "Ungültiger Gerätetyp|Der angeschlossene Gerätetyp passt nicht zu diesem DTM.|OK", "Ungültiger Hersteller")>
    Public Sub ValidationsShowATranslatedMessageOnAMismatch(ByVal a_strCulture As String, ByVal a_strTypeMessage As String, ByVal a_strManufacturerEntry As String)
        Dim aCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentUICulture
        ' The message text follows the UI culture, which is restored in Finally so that other
        ' tests keep their own.
        Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(a_strCulture)
        Try
            ' Type 227 and manufacturer 91 each equal one of the two arguments that follow them
            ' and show nothing, while 5 fails and shows a message; the manufacturer message is
            ' checked only by its caption.
            Assert.True(Cha45d301_FunctionCalls.DeviceTypeValidation(MakeArgs("type=227", "a=227", "b=228"), m_Env))
            Assert.True(Cha45d301_FunctionCalls.DeviceManufacturerValidation(MakeArgs("manufacturer=91", "a=69", "b=91"), m_Env))
            Assert.Empty(m_Env.Messages)
            Assert.False(Cha45d301_FunctionCalls.DeviceTypeValidation(MakeArgs("type=5", "a=227", "b=228"), m_Env))
            Assert.False(Cha45d301_FunctionCalls.DeviceManufacturerValidation(MakeArgs("manufacturer=5", "a=69", "b=91"), m_Env))
            Assert.Equal(a_strTypeMessage, m_Env.Messages(0))
            Assert.StartsWith(a_strManufacturerEntry & "|", m_Env.Messages(1))
        Finally
            Threading.Thread.CurrentThread.CurrentUICulture = aCulture
        End Try
    End Sub

    <Theory>
    <InlineData(12, 12, 3, "0,1,2,3,4,5,6", 3, True, "0,1,2,3,4,5,6,7", 3)>
    <InlineData(251, 12, 0, "1", 1, True, "1,7", 1)>
    <InlineData(12, 251, 1, "0", 0, True, "0,7", 0)>
    <InlineData(251, 251, 0, "0,1,2,3,4,5,6", 0, False, "7", 7)>
    Public Sub PvAndTvListsFollowTheSensorCombination(ByVal a_iProbe1 As Integer, ByVal a_iProbe2 As Integer, ByVal a_iVariable As Integer, ByVal a_strPvList As String, _
                                                      ByVal a_iPv As Integer, ByVal a_bPvVisible As Boolean, ByVal a_strTvList As String, ByVal a_iTv As Integer)
        Dim anArgs() As IFunctionArgument = MakeArgs("probe1=" & a_iProbe1, "probe2=" & a_iProbe2, "variable=" & a_iVariable, "version=Tv")
        anArgs(2).ParameterFlags = 0
        ' With both probes at 12 the full PV list comes back; with one probe at 251 the list
        ' narrows to 1 or 0 and the variable moves there; with both at 251 the list stays full but
        ' is hidden and the variable is set to 0.
        Assert.Equal(a_strPvList, Cha45d301_FunctionCalls.SetPvVisibility(anArgs, m_Env))
        Assert.Equal(a_iPv, anArgs(2).IntValue)
        Assert.Equal(a_bPvVisible, IsVisible(anArgs(2)))
        ' The variable is reset before each call, since each call may move it.
        anArgs(2).IntValue = a_iVariable
        Assert.Equal(a_strTvList, Cha45d301_FunctionCalls.SetTvTvQvVisibility(anArgs, m_Env))
        Assert.Equal(a_iTv, anArgs(2).IntValue)
        anArgs(2).IntValue = a_iVariable
        anArgs(3).Value = "Qv"
        Cha45d301_FunctionCalls.SetTvTvQvVisibility(anArgs, m_Env)
        ' With Qv the variable is expected to stay where it is only when the Tv call kept it;
        ' otherwise it becomes 7.
        Assert.Equal(If(a_iTv = a_iVariable, a_iTv, 7), anArgs(2).IntValue)
    End Sub

    <Fact>
    Public Sub TooFewArgumentsShowTheExceptionAndReturnFalse()
        ' Two arguments are too few: the exception is caught and shown once, with argument 0 as
        ' the caption and Exception: before its text, and the function returns False.
        Assert.False(Cha45d301_FunctionCalls.OnChanged_eTcCjcChannel1(MakeArgs("title=Channel1", "switch=3"), m_Env))
        Assert.StartsWith("Channel1|Exception: Index was outside the bounds of the array.", Assert.Single(m_Env.Messages))
    End Sub

End Class
