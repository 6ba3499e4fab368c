' Stand-in for the DTM runtime's private-function interface (IKS.DTM.PrivateFunctions), which the
' runtime hands to every private function, and for the runtime's own side of it: the function
' argument and the application environment that the host creates.

Namespace IKS.DTM.PrivateFunctions

    <Flags()> Public Enum TParameterFlags
        Visible = 1
        Enabled = 2
        IsReadOnly = 4
    End Enum

    Public Enum TCurrentAction
        DTMNoAction = 0
        DTMValidateAll = 1
        DTMManufacturingFilter = 2
    End Enum

    Public Enum TResponseCodeClass
        responseClassNoCommError = 0
        responseClassCommandError = 1
    End Enum

    Public Interface IFunctionArgument
        ReadOnly Property ID() As String
        ReadOnly Property DefaultValue() As String
        Property Value() As String
        Property IntValue() As Integer
        Property DoubleValue() As Double
        Property ParameterFlags() As TParameterFlags
    End Interface

    Public Interface IAppEnvironment
        Function ShowMessage(ByVal a_strText As String, ByVal a_strCaption As String, ByVal a_buttons As MessageBoxButtons, _
                             ByVal a_icon As MessageBoxIcon, ByVal a_defaultButton As MessageBoxDefaultButton) As DialogResult
        ReadOnly Property CurrentAction() As TCurrentAction
        ReadOnly Property Language() As String
    End Interface

    ''' <summary>A function screen that the host shows and exchanges its arguments with.</summary>
    Public Interface IExternGUIControl
        Event UpdateData(ByVal a_args() As IFunctionArgument)
        Sub UpdateDataToExternalControl(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment)
        Function Close() As Boolean
    End Interface

    Public Interface ICommunicationItemEventArgs
        ReadOnly Property ResponseCodeClass() As TResponseCodeClass
        ReadOnly Property ResponseCodeText() As String
        Function ResponseCode() As Byte()
    End Interface

    ''' <summary>The runtime's function argument: one value, read and written as text, integer or double.</summary>
    Public Class CFunctionArgument
        Implements IFunctionArgument

        Public Sub New(ByVal a_strID As String, ByVal a_strDefaultValue As String)
            ID = a_strID
            DefaultValue = a_strDefaultValue
            Value = a_strDefaultValue
        End Sub

        Public ReadOnly Property ID() As String Implements IFunctionArgument.ID
        Public ReadOnly Property DefaultValue() As String Implements IFunctionArgument.DefaultValue
        Public Property Value() As String Implements IFunctionArgument.Value
        Public Property ParameterFlags() As TParameterFlags = TParameterFlags.Visible Or TParameterFlags.Enabled Implements IFunctionArgument.ParameterFlags

        Public Property DoubleValue() As Double Implements IFunctionArgument.DoubleValue
            Get
                Dim dValue As Double
                Double.TryParse(Value, NumberStyles.Float, CultureInfo.InvariantCulture, dValue)
                Return dValue
            End Get
            Set(ByVal value As Double)
                ' 12 digits (a HART float holds 7) drop the rounding noise of a conversion: 33.8, not 33.7999999999999.
                Me.Value = value.ToString("G12", CultureInfo.InvariantCulture)
            End Set
        End Property

        Public Property IntValue() As Integer Implements IFunctionArgument.IntValue
            Get
                Return CInt(DoubleValue)
            End Get
            Set(ByVal value As Integer)
                Me.Value = value.ToString(CultureInfo.InvariantCulture)
            End Set
        End Property
    End Class

    ''' <summary>The runtime's application environment: message boxes, language, the current action and the device.</summary>
    Public Class CAppEnvironment
        Implements IAppEnvironment

        Public Overridable Function ShowMessage(ByVal a_strText As String, ByVal a_strCaption As String, ByVal a_buttons As MessageBoxButtons, _
                                                ByVal a_icon As MessageBoxIcon, ByVal a_defaultButton As MessageBoxDefaultButton) As DialogResult Implements IAppEnvironment.ShowMessage
            Return MessageBox.Show(a_strText, a_strCaption, a_buttons, a_icon, a_defaultButton)
        End Function

        Public Property CurrentAction() As TCurrentAction = TCurrentAction.DTMNoAction Implements IAppEnvironment.CurrentAction

        Public ReadOnly Property Language() As String Implements IAppEnvironment.Language
            Get
                Return CultureInfo.CurrentUICulture.Name
            End Get
        End Property

        ''' <summary>The device that the host is connected to; Nothing offline.</summary>
        Public Property Device() As HART.CHartDevice
    End Class

End Namespace
