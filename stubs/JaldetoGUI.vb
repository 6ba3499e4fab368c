' Stand-in for the GUI library of private function screens (JALDETO.GUI): the translator that reads
' the dictionaries shipped beside the private functions, the base of a function screen that talks to
' the device through the runtime, and the style guide colours.
Namespace JALDETO.GUI

    Public Class CStyleGuideColors
        Public Shared ReadOnly COLOR_BACK_ORIENTATION As Color = Color.FromArgb(230, 241, 250)
        Public Shared ReadOnly COLOR_BACKGROUND As Color = Color.FromArgb(242, 242, 242)
    End Class

    ''' <summary>
    ''' Reads dictionaries from "Dictionaries\NAME.txt" beside this assembly: one entry a line,
    ''' key, English and German text separated by tabs. Other languages fall back to English.
    ''' </summary>
    Public Class CJaldetoPrivateGUITranslator

        Private ReadOnly m_Entries As New Dictionary(Of String, String())
        Private ReadOnly m_Controls As New List(Of Control)
        Private m_iLanguage As Integer = 0

        ''' <param name="a_bOption">taken as the library takes it; the stand-in has no use for it</param>
        Public Sub New(ByVal a_env As IAppEnvironment, ByVal a_strDictionary As String, ByVal a_bOption As Boolean)
            If a_strDictionary IsNot Nothing Then AddDictionaryFile(a_strDictionary)
        End Sub

        Public Sub AddDictionaryFile(ByVal a_strName As String)
            Dim strFolder As String = Path.GetDirectoryName(New Uri(GetType(CJaldetoPrivateGUITranslator).Assembly.CodeBase).LocalPath)
            For Each strLine As String In File.ReadAllLines(Path.Combine(strFolder, "Dictionaries", a_strName & ".txt"))
                Dim astrParts() As String = strLine.Split(ControlChars.Tab)
                If astrParts.Length >= 2 AndAlso Not strLine.StartsWith("#") Then m_Entries(astrParts(0)) = astrParts
            Next
        End Sub

        ''' <summary>Chooses the language of the entries and sets the registered controls' texts.</summary>
        Public Sub RunTranslation(ByVal a_strLanguage As String)
            m_iLanguage = If(a_strLanguage IsNot Nothing AndAlso a_strLanguage.StartsWith("de"), 1, 0)
            For Each aControl As Object In m_Controls
                aControl.Text = GetEntry(aControl.TranslatorKey)
            Next
        End Sub

        ''' <summary>The entry in the chosen language; the key itself where there is none.</summary>
        Public Function GetEntry(ByVal a_strKey As String) As String
            Dim astrParts() As String = Nothing
            If a_strKey Is Nothing OrElse Not m_Entries.TryGetValue(a_strKey, astrParts) Then Return a_strKey
            Return If(astrParts.Length > m_iLanguage + 1, astrParts(m_iLanguage + 1), astrParts(1))
        End Function

        Public Sub RegisterCtrl(ByVal a_control As Control)
            m_Controls.Add(a_control)
        End Sub

    End Class

    ''' <summary>
    ''' Base of a function screen. Device transactions complete after the call has returned, on the UI
    ''' thread, and raise CommTransactionsFinished or CommTransactionsFinishedWithError.
    ''' </summary>
    Public Class CJaldetoAuxPrivateGUIComm
        Inherits UserControl
        Implements IExternGUIControl

        Public Event CommTransactionsFinished()
        Public Event CommTransactionsFinishedWithError(ByVal a_args As ICommunicationItemEventArgs)
        Public Event UpdateDataToExternalControlFinished()
        Public Event UpdateData(ByVal a_args() As IFunctionArgument) Implements IExternGUIControl.UpdateData

        Private m_Args() As IFunctionArgument
        Private m_Env As IAppEnvironment

        Public Sub New(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
            m_Args = a_args
            m_Env = a_env
            Translator = New CJaldetoPrivateGUITranslator(a_env, Nothing, True)
            Dim aHost As CAppEnvironment = TryCast(a_env, CAppEnvironment)
            If aHost IsNot Nothing Then ICommunication = aHost.Device
        End Sub

        Public Sub New()
            Translator = New CJaldetoPrivateGUITranslator(Nothing, Nothing, True)
        End Sub

        Public ReadOnly Property Translator() As CJaldetoPrivateGUITranslator

        Public ReadOnly Property FunctionArguments() As IFunctionArgument()
            Get
                Return m_Args
            End Get
        End Property

        Public ReadOnly Property AppEnvironment() As IAppEnvironment
            Get
                Return m_Env
            End Get
        End Property

        ''' <summary>The device the host is connected to; Nothing offline.</summary>
        Public ReadOnly Property ICommunication() As HART.CHartDevice

        ''' <summary>Whether device errors are also shown in a message box.</summary>
        Public Property ShowErrorDlg() As Boolean = True

        Public Sub ReadFromDevice(ByVal a_args() As IFunctionArgument)
            CompleteLater(Function() ICommunication.Read(a_args))
        End Sub

        Public Sub WriteToDevice(ByVal a_args() As IFunctionArgument)
            CompleteLater(Function() ICommunication.Write(a_args))
        End Sub

        Private Sub CompleteLater(ByVal a_transaction As Func(Of HART.CHartResponse))
            Dim aTimer As New Timer With {.Interval = 1}
            AddHandler aTimer.Tick, Sub()
                                        aTimer.Dispose()
                                        Dim aResponse As HART.CHartResponse = a_transaction()
                                        If aResponse Is Nothing Then
                                            RaiseEvent CommTransactionsFinished()
                                        Else
                                            If ShowErrorDlg Then MessageBox.Show(aResponse.ResponseCodeText, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            RaiseEvent CommTransactionsFinishedWithError(aResponse)
                                        End If
                                    End Sub
            aTimer.Start()
        End Sub

        ''' <summary>Tells the host that the arguments changed.</summary>
        Public Sub RaiseUpdateDataEvent()
            RaiseEvent UpdateData(m_Args)
        End Sub

        ''' <summary>Takes the arguments that the host hands back.</summary>
        Public Overridable Sub UpdateDataToExternalControl(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) Implements IExternGUIControl.UpdateDataToExternalControl
            m_Args = a_args
            m_Env = a_env
            RaiseEvent UpdateDataToExternalControlFinished()
        End Sub

        Public Overridable Function Close() As Boolean Implements IExternGUIControl.Close
            Return True
        End Function

        Public Overridable Sub SetLanguage(ByVal a_strLanguage As String)
            Translator.RunTranslation(a_strLanguage)
        End Sub

    End Class

End Namespace
