''' <summary>
''' Windows Forms control that guides the user through changing a device's access level. It reads
''' the write-protect state and the current level, lets the user pick a new level and type a
''' password, writes the level and password together, then reads back to confirm the change.
''' Progress is held in m_Step: button clicks move it forward and start a read or write, and the
''' base class's transaction-finished events continue the sequence once the device answers.
''' UpdateOperability works out which buttons and inputs are enabled or visible from m_Step and from
''' whether a communication link exists, so it runs after every step change. Values pass through
''' FunctionArguments: index 0 is write protection, 1 the current and requested level, 2 the
''' password, 3 the new-level picker and 4 an activation flag.
''' </summary>
Public Class CSetAccessLevelHart
    Inherits JALDETO.GUI.CJaldetoAuxPrivateGUIComm

#Region "Declarations"

    ''' <summary>
    ''' The numeric order of these steps matters, because UpdateOperability and the handlers compare
    ''' steps with &lt;, &lt;= and &gt;= as well as with equality.
    ''' </summary>
    Private Enum eMethSteps
        Init = 0
        ReadAccessLevel = 1
        ChangeAccessLevel = 2
        EnterPassword = 3
        WriteAccessLevel = 4
        ReadbackAccessLevel = 5
        Finish = 6
    End Enum

    Private m_Step As eMethSteps = eMethSteps.Init
    ''' <summary>
    ''' Set from argument 1 after the first read, and later compared with the user's choice to pick
    ''' the password prompt.
    ''' </summary>
    Private m_iAccessLevelOriginal As Integer '< The original access level before performing the method
    ''' <summary>
    ''' Compared with the read-back level to decide whether the write succeeded.
    ''' </summary>
    Private m_iAccessLevelDesired As Integer '< The desired access level after finishing the method

#End Region

    Public Sub New(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment)
        MyBase.New(a_args, a_env)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MyInitialize(a_args)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "Methods"
    ''' <summary>
    ''' Member values initialisation for the control itself and its sub-controls
    ''' </summary>
    ''' <param name="a_args">function parameters</param>
    ''' <remarks>This function is intended to be called by its constructor</remarks>
    Private Sub MyInitialize(ByVal a_args() As IKS.DTM.PrivateFunctions.IFunctionArgument)

        ' Must activate this function here instead of the one on the device because it sets the access level (this 
        ' variable is on the device database).
        a_args(4).IntValue = 1 ' Activate this function so can be executed even if "maintenance is activated" is false.

        Me.Translator.AddDictionaryFile("PrFunc")
        Me.Translator.AddDictionaryFile("DTMDataModel")

        SetJaldetoStyleGuideColors()

        Me.Translator.RegisterCtrl(cap_SetPasswordMethod)
        Me.Translator.RegisterCtrl(btn_Write)
        Me.Translator.RegisterCtrl(btn_AccessLevel)

        ' The picker is bound to argument 3, but a user change is copied into argument 1, because
        ' argument 1 is the one that gets written.
        par_write_protect_on_off.InitControl(JALDETO.GUI.Controls.CParameterControl.e_ParamType.ParamSelect, FunctionArguments(0), AppEnvironment, _
                                        "1", "LST_ON_OFF_write_protect")
        par_eAccessLevelHart.InitControl(JALDETO.GUI.Controls.CParameterControl.e_ParamType.ParamSelect, FunctionArguments(1), AppEnvironment, _
                                         "1", "LST_AccessLevelHart")
        par_stAccessPasswordSil.InitControl(JALDETO.GUI.Controls.CParameterControl.e_ParamType.ParamString, FunctionArguments(2), AppEnvironment, _
                                        "1", "%c")
        par_new_eAccessLevelHart.InitControl(JALDETO.GUI.Controls.CParameterControl.e_ParamType.ParamSelect, FunctionArguments(3), AppEnvironment, _
                                         "1", "LST_AccessLevelHart")

        ' Both are display-only and are filled from device reads.
        par_write_protect_on_off.Enabled = False
        par_eAccessLevelHart.Enabled = False

        m_Step = eMethSteps.Init
        UpdateOperability()

        SetLanguage(AppEnvironment.Language)

        ' Starts the first device read straight away, using the same handler as a manual click.
        btn_AccessLevel.PerformClick()

    End Sub

    Private Sub SetJaldetoStyleGuideColors()

        Me.Panel1.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACK_ORIENTATION
        Me.Panel2.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACK_ORIENTATION
        Me.pnl_Achnowledge.BackColor = JALDETO.GUI.CStyleGuideColors.COLOR_BACKGROUND
        Me.BackColor = Color.White

    End Sub

    Private Sub UpdateOperability()

        ' The control counts as online whenever a communication object is present, and every
        ' action button needs that.
        Dim bIsOnline As Boolean = Not (ICommunication Is Nothing)
        Dim bNewCode As Boolean = (m_Step = eMethSteps.EnterPassword)

        ' And binds tighter than AndAlso here, so the test is online and in EnterPassword, and
        ' only then is the password length checked.
        btn_Write.Enabled = bIsOnline And bNewCode AndAlso par_stAccessPasswordSil.Value.Length > 0
        ' Makes Write the default button only while it can be used.
        btn_Write.NotifyDefault(btn_Write.Enabled)
        btn_AccessLevel.Enabled = bIsOnline And (m_Step = eMethSteps.Init Or m_Step = eMethSteps.Finish)

        ' The new-level picker shows only during ChangeAccessLevel and EnterPassword, that is
        ' steps 2 and 3.
        par_new_eAccessLevelHart.Visible = (m_Step >= eMethSteps.ChangeAccessLevel And m_Step <= eMethSteps.EnterPassword)

        ' Before EnterPassword the password box is cleared, so a password is never carried over
        ' from an earlier cycle.
        If m_Step < eMethSteps.EnterPassword Then
            par_stAccessPasswordSil.Value = "" '(re-)show input validation message
        End If

        lbl_PasswordInput.Visible = bNewCode
        par_stAccessPasswordSil.Visible = bNewCode

        ' At Init and ReadAccessLevel the result text from a previous run is cleared.
        If m_Step <= eMethSteps.ReadAccessLevel Then
            lbl_Acknowledge.Caption = ""
        End If
        lbl_Acknowledge.Visible = True

        ' The acknowledge panel shows only once a read has started and there is a message in it.
        pnl_Achnowledge.Visible = (m_Step >= eMethSteps.ReadAccessLevel AndAlso lbl_Acknowledge.Caption.Length > 0)

    End Sub

    Private Sub btn_Write_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Write.Click

        If m_Step >= eMethSteps.EnterPassword Then
            m_Step = eMethSteps.WriteAccessLevel

            ' The typed password is copied into argument 2 just before the write, so argument 1,
            ' already set from the picker, and the password are sent in one write.
            FunctionArguments(2).Value = par_stAccessPasswordSil.Value

            Dim args(1) As IKS.DTM.PrivateFunctions.IFunctionArgument
            args(0) = FunctionArguments(1)
            args(1) = FunctionArguments(2)
            WriteToDevice(args)

            UpdateOperability()
        End If

    End Sub

    Private Sub btn_AccessLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AccessLevel.Click

        If m_Step = eMethSteps.Init Or _
           eMethSteps.Finish Then
            m_Step = eMethSteps.ReadAccessLevel

            ' Reads write protection and the current level. The result is handled in
            ' CommTransactionsFinished under ReadAccessLevel.
            Dim args(1) As IKS.DTM.PrivateFunctions.IFunctionArgument
            args(0) = FunctionArguments(0)
            args(1) = FunctionArguments(1)
            ReadFromDevice(args)

            UpdateOperability()
        End If

    End Sub

    ''' <summary>
    ''' Continues the sequence after each successful device transaction. The ChangeAccessLevel and
    ''' EnterPassword steps wait for user input, so they do nothing here.
    ''' </summary>
    Private Sub CSetAccessLevelHart_CommTransactionsFinished() Handles MyBase.CommTransactionsFinished

        Select Case m_Step
            Case eMethSteps.ReadAccessLevel
                par_write_protect_on_off.Value = FunctionArguments(0).Value
                par_write_protect_on_off.DataState = JALDETO.GUI.Controls.CParameterControl.e_DataState.DataControlled
                par_eAccessLevelHart.Value = FunctionArguments(1).Value
                par_eAccessLevelHart.DataState = JALDETO.GUI.Controls.CParameterControl.e_DataState.DataControlled
                ' Keeps the level as read before any change, to choose the password prompt later.
                m_iAccessLevelOriginal = FunctionArguments(1).IntValue

                par_new_eAccessLevelHart.Value = FunctionArguments(1).Value
                par_new_eAccessLevelHart.DataState = JALDETO.GUI.Controls.CParameterControl.e_DataState.DataControlled

                m_Step = eMethSteps.ChangeAccessLevel
                UpdateOperability()

                ' Publishes the freshly read values to the rest of the application.
                RaiseUpdateDataEvent()

            Case eMethSteps.ChangeAccessLevel

            Case eMethSteps.EnterPassword

            Case eMethSteps.WriteAccessLevel
                ' After a successful write the same two values are read again, so the result can
                ' be confirmed from the device and not just assumed.
                Dim args(1) As IKS.DTM.PrivateFunctions.IFunctionArgument
                args(0) = FunctionArguments(0)
                args(1) = FunctionArguments(1)
                ReadFromDevice(args)

                m_Step = eMethSteps.ReadbackAccessLevel
                UpdateOperability()

            Case eMethSteps.ReadbackAccessLevel
                par_write_protect_on_off.Value = FunctionArguments(0).Value
                par_write_protect_on_off.DataState = JALDETO.GUI.Controls.CParameterControl.e_DataState.DataControlled
                par_eAccessLevelHart.Value = FunctionArguments(1).Value
                par_eAccessLevelHart.DataState = JALDETO.GUI.Controls.CParameterControl.e_DataState.DataControlled

                'Check the value
                If par_eAccessLevelHart.IntValue = m_iAccessLevelDesired Then
                    ' The message includes the level's display text, and only a confirmed change
                    ' is published.
                    lbl_Acknowledge.Caption = String.Format(Translator.GetEntry("pmtAccessLevelSetToX"), par_eAccessLevelHart.Proc)
                    RaiseUpdateDataEvent()
                Else
                    ' When the read-back level differs from the requested one, a failure message
                    ' is shown instead and nothing is published.
                    lbl_Acknowledge.Caption = Me.Translator.GetEntry("pmtFailedToSetAccessLevel")
                End If

                m_Step = eMethSteps.Finish
                UpdateOperability()
        End Select

    End Sub

    ''' <summary>
    ''' Errors of the no-communication-error class are ignored. For the rest, the response text is
    ''' shown to the user.
    ''' </summary>
    Private Sub CSetAccessLevelHart_CommTransactionsFinishedWithError(ByVal a_args As IKS.DTM.PrivateFunctions.ICommunicationItemEventArgs) Handles MyBase.CommTransactionsFinishedWithError

        If a_args.ResponseCodeClass <> IKS.DTM.PrivateFunctions.TResponseCodeClass.responseClassNoCommError Then

            lbl_Acknowledge.Caption = a_args.ResponseCodeText

            ' A first response-code byte of 9 is handled by reading the device again and treating
            ' the result like a normal read-back, so success or failure is decided by the level
            ' actually found there.
            If a_args.ResponseCode.Length > 0 AndAlso a_args.ResponseCode(0) = 9 Then
                Dim args(1) As IKS.DTM.PrivateFunctions.IFunctionArgument
                args(0) = FunctionArguments(0)
                args(1) = FunctionArguments(1)
                ReadFromDevice(args)
                m_Step = eMethSteps.ReadbackAccessLevel
                UpdateOperability()
            Else

                ' Only failures during writing or read-back end the sequence. Errors in other
                ' steps leave m_Step as it is and only show the message.
                Select Case m_Step
                    Case eMethSteps.WriteAccessLevel, _
                         eMethSteps.ReadbackAccessLevel
                        ' A failed write leaves the device at the level last read, which is published.
                        If m_Step = eMethSteps.WriteAccessLevel Then FunctionArguments(1).Value = par_eAccessLevelHart.Value
                        m_Step = eMethSteps.Finish
                        UpdateOperability()
                        RaiseUpdateDataEvent()
                End Select

            End If

        End If

    End Sub

    ''' <summary>
    ''' After the base class copies in external data, the current-level display is refreshed from
    ''' argument 1.
    ''' </summary>
    Public Overrides Sub UpdateDataToExternalControl(ByVal a_parameters() As IKS.DTM.PrivateFunctions.IFunctionArgument, ByVal a_env As IKS.DTM.PrivateFunctions.IAppEnvironment)

        MyBase.UpdateDataToExternalControl(a_parameters, a_env)

        par_eAccessLevelHart.Value = FunctionArguments(1).Value

    End Sub

    ''' <summary>
    ''' Recomputes operability and reapplies translations to the parameter controls once external
    ''' data has been applied.
    ''' </summary>
    Private Sub CSetAccessLevelHart_UpdateDataToExternalControlFinished() Handles MyBase.UpdateDataToExternalControlFinished

        UpdateOperability()

        par_write_protect_on_off.SetLanguage(Translator)
        par_eAccessLevelHart.SetLanguage(Translator)
        par_stAccessPasswordSil.SetLanguage(Translator)
        par_new_eAccessLevelHart.SetLanguage(Translator)

    End Sub

    Private Sub par_new_eAccessLevelHart_DataChangedByUser(ByVal Sender As JALDETO.GUI.Controls.CParameterControl) Handles par_new_eAccessLevelHart.DataChangedByUser

        ' This also matches when already in EnterPassword, so choosing again updates the requested
        ' level and the prompt. For example, with an original level of 1, picking 2 gives
        ' pmtEnterPassword, while picking 0 or 1 gives pmtEnterNewPassword.
        If m_Step >= eMethSteps.ChangeAccessLevel Then
            m_Step = eMethSteps.EnterPassword
            FunctionArguments(1).Value = par_new_eAccessLevelHart.Value
            m_iAccessLevelDesired = par_new_eAccessLevelHart.IntValue
            If par_new_eAccessLevelHart.IntValue > m_iAccessLevelOriginal Then
                lbl_PasswordInput.Caption = Me.Translator.GetEntry("pmtEnterPassword")
            Else
                lbl_PasswordInput.Caption = Me.Translator.GetEntry("pmtEnterNewPassword")
            End If

            UpdateOperability()
        End If

    End Sub

    ''' <summary>
    ''' Typing a password can turn the Write button on or off, because it needs a non-empty value.
    ''' </summary>
    Private Sub par_stAccessPasswordSil_DataChangedByUser(ByVal Sender As JALDETO.GUI.Controls.CParameterControl) Handles par_stAccessPasswordSil.DataChangedByUser

        UpdateOperability()

    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Enter starts the write only while Write is enabled. Otherwise the key goes to normal
        ' processing.
        If (btn_Write.Enabled = True) And (keyData = Keys.Enter) Then
            btn_Write.PerformClick()
            Return True
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    Public Overrides Function Close() As Boolean

        ' The cleared flag is published through RaiseUpdateDataEvent before the base class closes
        ' the control.
        FunctionArguments(4).IntValue = 0 ' De-activate this function so cannot be executed even if "maintenance is activated" is false.
        RaiseUpdateDataEvent()
        Return MyBase.Close()

    End Function

    Public Overrides Sub SetLanguage(ByVal a_strLanguage As String)

        ' The base call sets the language first, then each parameter control takes its texts from
        ' the shared Translator.
        MyBase.SetLanguage(a_strLanguage)

        par_write_protect_on_off.SetLanguage(Translator)
        par_eAccessLevelHart.SetLanguage(Translator)
        par_stAccessPasswordSil.SetLanguage(Translator)
        par_new_eAccessLevelHart.SetLanguage(Translator)

    End Sub
#End Region


End Class
