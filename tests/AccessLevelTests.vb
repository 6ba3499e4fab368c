' Job 13: the access-level screen, opened through SetAcessLevelHart against the device stand-in.

Public Class AccessLevelTests

    ''' <summary>
    ''' xUnit creates a fresh instance for each test, so the environment, its device and the
    ''' recorded messages never carry over between tests.
    ''' </summary>
    Private m_Env As New CRecordingEnvironment()
    Private m_Args() As IFunctionArgument = ScreenArgs()
    Private m_Screen As Control
    ''' <summary>
    ''' Counts UpdateData events raised after Open attaches its handler; a successful write is
    ''' expected to bring it to 2, and Close adds one more.
    ''' </summary>
    Private m_iUpdates As Integer

    Public Shared Function ScreenArgs() As IFunctionArgument()
        ' The order is 0 write protect, 1 current level, 2 password, 3 new level and 4 activation
        ' flag, and the tests read m_Args by these indexes.
        Return MakeArgs("write_protect_on_off=0", "eAccessLevelHart=0", "stAccessPasswordSil=", "new_eAccessLevelHart=0", "SetAccessLevelHartActive=0")
    End Function

    ''' <summary>Opens the screen against a device and waits for the first read, as the host does.</summary>
    Private Sub Open(ByVal a_strLevel As String, Optional ByVal a_strWriteProtect As String = "0")
        ' The device's password is 1234, so raising succeeds only when that is typed; the level
        ' and write-protect values given here are what the first read shows.
        m_Env.Device = New HART.CHartDevice("write_protect_on_off", a_strWriteProtect, "eAccessLevelHart", a_strLevel, "stAccessPasswordSil", "1234")
        m_Screen = CType(Cha45d301_FunctionCalls.SetAcessLevelHart(m_Args, m_Env), Control)
        ' Attached after SetAcessLevelHart returns, so events raised while the screen is being
        ' built are not counted.
        AddHandler CType(m_Screen, IExternGUIControl).UpdateData, Sub(a_args() As IFunctionArgument) m_iUpdates += 1
        ' The visible new-level drop-down marks the end of the first read; PumpUntil pumps
        ' messages for up to ten seconds and fails the test if the drop-down never shows.
        PumpUntil(Function() Par("par_new_eAccessLevelHart").Visible)
    End Sub

    Private Function Find(ByVal a_strName As String) As Control
        Return m_Screen.Controls.Find(a_strName, True)(0)
    End Function

    Private Function Par(ByVal a_strName As String) As CParameterControl
        Return CType(Find(a_strName), CParameterControl)
    End Function

    ''' <summary>Chooses a new level in the drop-down as the user does, and types the password.</summary>
    Private Sub ChooseLevel(ByVal a_iLevel As Integer, Optional ByVal a_strPassword As String = Nothing)
        ' Setting SelectedIndex raises the change event as a user's choice would, so the prompt
        ' and the Write button update at once.
        Par("par_new_eAccessLevelHart").Controls.OfType(Of ComboBox)().First().SelectedIndex = a_iLevel
        If a_strPassword IsNot Nothing Then Par("par_stAccessPasswordSil").Controls.OfType(Of TextBox)().First().Text = a_strPassword
    End Sub

    Private Function Acknowledge() As String
        Return Find("lbl_Acknowledge").Text
    End Function

    <Fact>
    Public Sub RaisingTheLevelWithThePasswordWritesAndReadsItBack()
        Open("1")
        Assert.Equal("Service", Par("par_eAccessLevelHart").Proc)
        Assert.Equal("Off", Par("par_write_protect_on_off").Proc)
        ' Opening sets the activation flag to 1; Close is expected to clear it.
        Assert.Equal(1, m_Args(4).IntValue)
        ChooseLevel(2, "1234")
        CType(Find("btn_Write"), Button).PerformClick()
        PumpUntil(Function() Acknowledge() <> "")
        Assert.Equal("Access level set to Specialist.", Acknowledge())
        Assert.Equal("2", m_Env.Device.Values("eAccessLevelHart"))
        Assert.Equal("Specialist", Par("par_eAccessLevelHart").Proc)
        Assert.Equal(2, m_iUpdates)
        Assert.True(Find("btn_AccessLevel").Enabled)

        ' Pushing a changed argument 1 in through UpdateDataToExternalControl must refresh the
        ' displayed level, here to Operator.
        m_Args(1).Value = "0"
        CType(m_Screen, IExternGUIControl).UpdateDataToExternalControl(m_Args, m_Env)
        Assert.Equal("Operator", Par("par_eAccessLevelHart").Proc)
    End Sub

    <Fact>
    Public Sub AWrongPasswordKeepsTheLevelAndShowsTheFailure()
        Open("0")
        ChooseLevel(1, "9999")
        CType(Find("btn_Write"), Button).PerformClick()
        ' Waits for the exact failure text, because an empty label only means there is no result
        ' yet.
        PumpUntil(Function() Acknowledge() = "Failed to set the access level.")
        Assert.Equal("0", m_Env.Device.Values("eAccessLevelHart"))
        Assert.Equal("Operator", Par("par_eAccessLevelHart").Proc)
    End Sub

    <Fact>
    Public Sub RaisingAsksForThePasswordKeepingOrLoweringForANewOne()
        Open("1")
        Dim aWrite As Control = Find("btn_Write")
        Assert.False(aWrite.Enabled)
        ChooseLevel(2)
        Assert.Equal("Enter the password:", Find("lbl_PasswordInput").Text)
        Assert.False(aWrite.Enabled)
        ' Lowering from 1 to 0 asks for a new password instead, and Write is enabled once one is
        ' typed.
        ChooseLevel(0, "5678")
        Assert.Equal("Enter a new password:", Find("lbl_PasswordInput").Text)
        Assert.True(aWrite.Enabled)
        ' Enter writes, and is marked as handled.
        Assert.True(m_Screen.PreProcessMessage(Message.Create(IntPtr.Zero, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)))
        PumpUntil(Function() Acknowledge() <> "")
        Assert.Equal("Access level set to Operator.", Acknowledge())
        Assert.Equal("5678", m_Env.Device.Values("stAccessPasswordSil"))
    End Sub

    <Fact>
    Public Sub ADeviceErrorShowsItsText()
        Open("0", "1")
        Assert.Equal("On", Par("par_write_protect_on_off").Proc)
        ChooseLevel(1, "1234")
        CType(Find("btn_Write"), Button).PerformClick()
        PumpUntil(Function() Acknowledge() <> "")
        Assert.Equal("In write protect mode", Acknowledge())
        ' After the device reports its error, the current-level argument keeps its 0 and the
        ' access-level button is usable again.
        Assert.Equal("0", m_Args(1).Value)
        Assert.True(Find("btn_AccessLevel").Enabled)
    End Sub

    <Fact>
    Public Sub CloseClearsTheActivationFlagAndLanguageTranslates()
        Open("0")
        Dim aScreen As CSetAccessLevelHart = CType(m_Screen, CSetAccessLevelHart)
        aScreen.SetLanguage("de-DE")
        Assert.Equal("In Gerät schreiben", Find("btn_Write").Text)
        Assert.Equal("Zugriffsebene", Par("par_eAccessLevelHart").Caption)
        Assert.Equal("Bediener", Par("par_eAccessLevelHart").Proc)
        Dim iUpdates As Integer = m_iUpdates
        Assert.True(aScreen.Close())
        Assert.Equal(0, m_Args(4).IntValue)
        Assert.Equal(iUpdates + 1, m_iUpdates)
    End Sub

    <Fact>
    Public Sub OfflineBothButtonsStayDisabled()
        ' No device is assigned and Open is bypassed, so a single DoEvents lets the screen settle
        ' instead of waiting for a read.
        m_Screen = CType(Cha45d301_FunctionCalls.SetAcessLevelHart(m_Args, m_Env), Control)
        Application.DoEvents()
        Assert.False(Find("btn_Write").Enabled)
        Assert.False(Find("btn_AccessLevel").Enabled)
        Assert.Equal(0, m_Env.Messages.Count)
    End Sub

End Class
