' Example program: plays the FDT frame and the DTM runtime for the DTM and its private functions.
'   Host.exe about | register | unregister
'   Host.exe call <Function> [--action=<TCurrentAction>] [ID=value ...]
'   Host.exe access-level [level=N] [password=P] [writeprotect=0|1]

Module Program

    ''' <summary>
    ''' Windows Forms and the COM objects made with CreateObject expect a single-threaded apartment,
    ''' so Main runs in one.
    ''' </summary>
    <STAThread()>
    Function Main(ByVal a_args() As String) As Integer
        ' With no arguments the empty string falls through to Case Else, which prints the usage
        ' line and returns 1; every recognised command returns 0.
        Select Case If(a_args.Length > 0, a_args(0), "")
            Case "about"
                CreateObject("ha45d301_1_00.CDtmMain").AboutDialog()
            Case "register"
                ha45d301_1_00.CDtmGUIControl.RegisterFunction(GetType(ha45d301_1_00.CDtmGUIControl))
                ' A new CDtmMain is created after registering only to read RTContext.
                Console.WriteLine("Registered: " & New ha45d301_1_00.CDtmMain().RTContext)
            Case "unregister"
                ha45d301_1_00.CDtmGUIControl.UnregisterFunction(GetType(ha45d301_1_00.CDtmGUIControl))
                ' When RTContext is Nothing, "no record" is printed in its place.
                Console.WriteLine("Unregistered: " & If(New ha45d301_1_00.CDtmMain().RTContext, "no record"))
            Case "call"
                CallFunction(a_args)
            Case "access-level"
                AccessLevel(a_args)
            Case Else
                Console.WriteLine("usage: Host.exe about | register | unregister | call <Function> [--action=DTMValidateAll] [ID=value ...] | access-level [level=N] [password=P] [writeprotect=0|1]")
                Return 1
        End Select
        Return 0
    End Function

    ''' <summary>Calls a private function by name, as the runtime does, and prints its arguments after the call.</summary>
    Private Sub CallFunction(ByVal a_args() As String)
        Dim anEnv As New CAppEnvironment()
        Dim anArgs As New List(Of IFunctionArgument)
        ' Skip(2) passes over the command and the function name; each remaining "ID=value" is
        ' split at its first "=", so "Unit=a=b" gives ID "Unit" and value "a=b".
        For Each strArg As String In a_args.Skip(2)
            If strArg.StartsWith("--action=") Then
                ' "--action=" is nine characters, so Substring(9) leaves the enum member's name:
                ' "--action=DTMValidateAll" sets TCurrentAction.DTMValidateAll.
                anEnv.CurrentAction = CType([Enum].Parse(GetType(TCurrentAction), strArg.Substring(9)), TCurrentAction)
            Else
                Dim iEqual As Integer = strArg.IndexOf("="c)
                anArgs.Add(New CFunctionArgument(strArg.Substring(0, iEqual), strArg.Substring(iEqual + 1)))
            End If
        Next
        ' Only a public Shared method of Cha45d301_FunctionCalls with this exact name is found,
        ' and Invoke passes it the arguments array and the environment as its two parameters.
        Dim aFunction As MethodInfo = GetType(PrFunc_ha45d301.Cha45d301_FunctionCalls).GetMethod(a_args(1), BindingFlags.Public Or BindingFlags.Static)
        Dim aResult As Object = aFunction.Invoke(Nothing, New Object() {anArgs.ToArray(), anEnv})
        Console.WriteLine("returned: " & CStr(aResult))
        ' anArgs keeps the command-line order, so index i is the i-th ID=value given, now showing
        ' any value or flags the function set.
        For i As Integer = 0 To anArgs.Count - 1
            Console.WriteLine("{0} {1}={2} [{3}]", i, anArgs(i).ID, anArgs(i).Value, anArgs(i).ParameterFlags)
        Next
    End Sub

    ''' <summary>Opens the access-level screen inside the DTM's GUI control, with a device behind it.</summary>
    Private Sub AccessLevel(ByVal a_args() As String)
        ' These defaults describe a device at level 0 with an empty password and no write
        ' protection; later "key=value" arguments overwrite them.
        Dim anOptions As New Dictionary(Of String, String) From {{"level", "0"}, {"password", ""}, {"writeprotect", "0"}}
        For Each strArg As String In a_args.Skip(1)
            ' The key is the text before the first "=" and the value is everything after it;
            ' without "=", IndexOf gives -1, so the whole argument becomes both key and value.
            anOptions(strArg.Split("="c)(0)) = strArg.Substring(strArg.IndexOf("="c) + 1)
        Next
        Dim anEnv As New CAppEnvironment()
        ' The device's entries use the same IDs as the first three arguments below.
        anEnv.Device = New HART.CHartDevice("write_protect_on_off", anOptions("writeprotect"), "eAccessLevelHart", anOptions("level"), _
                                            "stAccessPasswordSil", anOptions("password"))
        ' All five arguments start at "0" or empty; anArgs(4), SetAccessLevelHartActive, is the
        ' flag printed at the end.
        Dim anArgs() As IFunctionArgument = {New CFunctionArgument("write_protect_on_off", "0"), New CFunctionArgument("eAccessLevelHart", "0"), _
                                             New CFunctionArgument("stAccessPasswordSil", ""), New CFunctionArgument("new_eAccessLevelHart", "0"), _
                                             New CFunctionArgument("SetAccessLevelHartActive", "0")}

        Dim aScreen As IExternGUIControl = PrFunc_ha45d301.Cha45d301_FunctionCalls.SetAcessLevelHart(anArgs, anEnv)
        ' The host stands in for the runtime here: it keeps the array the screen reports and hands
        ' it straight back. anArgs is replaced, so the final printout reads the last array the
        ' screen sent.
        AddHandler aScreen.UpdateData, Sub(a_changed() As IFunctionArgument)
                                           anArgs = a_changed
                                           aScreen.UpdateDataToExternalControl(anArgs, anEnv)
                                       End Sub
        ' The control and its members are reached late-bound through Object.
        Dim aGuiControl As Object = CreateObject("ha45d301_1_00.CDtmGUIControl")
        aGuiControl.ShowExternControl(aScreen)
        Dim aForm As New Form With {.Text = aGuiControl.AssemblyName, .ClientSize = New Drawing.Size(520, 360)}
        aGuiControl.Dock = DockStyle.Fill
        aForm.Controls.Add(aGuiControl)
        ' Close's Boolean result is not used, so closing the form is never cancelled by the
        ' screen.
        AddHandler aForm.FormClosing, Sub() aScreen.Close()
        ' Application.Run blocks until the form closes; only then are the device values and the
        ' flag printed, showing what the screen left behind.
        Application.Run(aForm)

        For Each anEntry As KeyValuePair(Of String, String) In anEnv.Device.Values
            Console.WriteLine("device {0}={1}", anEntry.Key, anEntry.Value)
        Next
        Console.WriteLine("activation flag: " & anArgs(4).Value)
    End Sub

End Module
