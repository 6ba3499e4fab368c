' Jobs 1 to 4: the DTM object, its About box, its registration with the runtime and its GUI control,
' created by ProgId as the frame creates them.

Public Class DtmTests

    ''' <summary>Calls AboutDialog and reads the message box's text, closing it from a timer.</summary>
    Private Shared Function AboutText() As String
        Dim strText As String = Nothing
        ' A WinForms timer ticks through the message loop that the modal About box runs, so its
        ' handler runs while AboutDialog is still blocked.
        Dim aTimer As New Timer With {.Interval = 50}
        AddHandler aTimer.Tick, Sub()
                                    ' ToList copies OpenForms first, because closing a form
                                    ' changes that collection during the loop.
                                    For Each aForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        ' Only a form with a non-public msgbox_text field is read
                                        ' and closed; any other form stays open.
                                        Dim aField As FieldInfo = aForm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                        If aField IsNot Nothing Then
                                            strText = CStr(aField.GetValue(aForm))
                                            aForm.Close()
                                        End If
                                    Next
                                End Sub
        aTimer.Start()
        CreateObject("ha45d301_1_00.CDtmMain").AboutDialog()
        aTimer.Dispose()
        Return strText
    End Function

    <Fact>
    Public Sub DtmObjectHandsItsInstallationFolderToTheRuntime()
        Dim aDtm As Object = CreateObject("ha45d301_1_00.CDtmMain")
        Assert.IsType(Of ha45d301_1_00.CDtmMain)(aDtm)
        ' CodeBase is a file URI, and the folder of its local path is the expected installation
        ' path.
        Assert.Equal(Path.GetDirectoryName(New Uri(GetType(ha45d301_1_00.CDtmMain).Assembly.CodeBase).LocalPath), aDtm.InstallationPath)
    End Sub

    <Fact>
    Public Sub RegistrationLastsGivesTheContextAndShowsTheVersion()
        Dim aType As Type = GetType(ha45d301_1_00.CDtmGUIControl)
        ' Unregistering first makes the test start from the unregistered state, where the version
        ' is blank.
        ha45d301_1_00.CDtmGUIControl.UnregisterFunction(aType)
        Assert.Equal("IKS DTM Version: ", AboutText())

        ha45d301_1_00.CDtmGUIControl.RegisterFunction(aType)
        Try
            ' While the type is registered, RTContext is the assembly's full name followed by
            ' ;Tcp.
            Assert.Equal(aType.Assembly.FullName & ";Tcp", CreateObject("ha45d301_1_00.CDtmMain").RTContext)
            Assert.Equal("IKS DTM Version: 1.0.0.0", AboutText())
        Finally
            ' This sits in Finally so that a failed assertion still leaves the type unregistered
            ' for later tests.
            ha45d301_1_00.CDtmGUIControl.UnregisterFunction(aType)
        End Try
        Assert.Null(CreateObject("ha45d301_1_00.CDtmMain").RTContext)
        Assert.Equal("IKS DTM Version: ", AboutText())
    End Sub

    <Fact>
    Public Sub GuiControlIsFoundByItsProgIdAndHoldsAFunctionScreen()
        Dim aControl As Object = CreateObject("ha45d301_1_00.CDtmGUIControl")
        Assert.IsType(Of ha45d301_1_00.CDtmGUIControl)(aControl)
        Assert.StartsWith("ha45d301100, Version=1.0.0.0", aControl.AssemblyName)
        Dim aScreen As Control = CType(Cha45d301_FunctionCalls.SetAcessLevelHart(AccessLevelTests.ScreenArgs(), New CRecordingEnvironment()), Control)
        ' ShowExternControl is expected to make itself the screen's parent and dock the screen to
        ' fill it.
        aControl.ShowExternControl(aScreen)
        Assert.Same(aControl, aScreen.Parent)
        Assert.Equal(DockStyle.Fill, aScreen.Dock)
    End Sub

End Class
