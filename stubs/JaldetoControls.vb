' Stand-in for the GUI library's controls (JALDETO.GUI.Controls): a parameter control (caption,
' value and unit), a label and a button that the translator can fill.
Namespace JALDETO.GUI.Controls

    Public Class CJaldetoLabel
        Inherits Label

        Public Property TranslatorKey() As String

        Public Property Caption() As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property
    End Class

    Public Class CJaldetoButton
        Inherits Button

        Public Property TranslatorKey() As String
        Public Property ParentBackColorWhite() As Boolean
    End Class

    ''' <summary>
    ''' One parameter: its caption, its value (a drop-down of a dictionary list, or a text box) and its unit.
    ''' A list is one dictionary entry "value=text;value=text".
    ''' </summary>
    Public Class CParameterControl
        Inherits UserControl

        Public Enum e_ParamType
            ParamSelect
            ParamString
        End Enum

        Public Enum e_DataState
            DataControlled
        End Enum

        Public Event DataChangedByUser(ByVal Sender As CParameterControl)

        Private ReadOnly m_lblCaption As New Label With {.Dock = DockStyle.Fill}
        Private ReadOnly m_lblUnit As New Label With {.Dock = DockStyle.Right}
        Private ReadOnly m_cboValue As New ComboBox With {.Dock = DockStyle.Right, .DropDownStyle = ComboBoxStyle.DropDownList}
        Private ReadOnly m_txtValue As New TextBox With {.Dock = DockStyle.Right}
        Private m_Arg As IFunctionArgument
        Private m_strList As String
        Private m_astrKeys As New List(Of String)
        Private m_strValue As String = ""
        Private m_bSetByCode As Boolean

        Public Property ControlType() As e_ParamType
        Public Property Conversion() As Double
        Public Property Edit() As String
        Public Property Splitter1Pos() As Integer
        Public Property Splitter2Pos() As Integer
        Public Property DataState() As e_DataState

        Public Sub New()
            Controls.Add(m_lblCaption)
            Controls.Add(m_cboValue)
            Controls.Add(m_txtValue)
            Controls.Add(m_lblUnit)
            AddHandler m_cboValue.SelectedIndexChanged, AddressOf OnUserChange
            AddHandler m_txtValue.TextChanged, AddressOf OnUserChange
        End Sub

        Public Property Caption() As String
            Get
                Return m_lblCaption.Text
            End Get
            Set(ByVal value As String)
                m_lblCaption.Text = value
            End Set
        End Property

        Public Property Unit() As String
            Get
                Return m_lblUnit.Text
            End Get
            Set(ByVal value As String)
                m_lblUnit.Text = value
            End Set
        End Property

        Public Property StringLength() As Integer
            Get
                Return m_txtValue.MaxLength
            End Get
            Set(ByVal value As Integer)
                m_txtValue.MaxLength = value
            End Set
        End Property

        ''' <param name="a_strConversion">conversion factor; the stand-in shows values as they are</param>
        ''' <param name="a_strListOrFormat">the dictionary list of a ParamSelect, the format of a ParamString</param>
        Public Sub InitControl(ByVal a_Type As e_ParamType, ByVal a_arg As IFunctionArgument, ByVal a_env As IAppEnvironment, _
                               ByVal a_strConversion As String, ByVal a_strListOrFormat As String)
            ControlType = a_Type
            m_Arg = a_arg
            m_strList = a_strListOrFormat
            m_cboValue.Visible = (a_Type = e_ParamType.ParamSelect)
            m_txtValue.Visible = (a_Type = e_ParamType.ParamString)
            ' The stand-in's data model holds no units.
            Unit = ""
            Value = a_arg.Value
            ArrangeColumns()
        End Sub

        ''' <summary>The caption from the dictionary entry for the argument's ID, and the list's texts.</summary>
        Public Sub SetLanguage(ByVal a_translator As CJaldetoPrivateGUITranslator)
            If m_Arg Is Nothing Then Return
            Dim strCaption As String = a_translator.GetEntry(m_Arg.ID)
            If strCaption <> m_Arg.ID Then Caption = strCaption
            If ControlType <> e_ParamType.ParamSelect Then Return
            m_bSetByCode = True
            m_cboValue.Items.Clear()
            m_astrKeys.Clear()
            For Each strItem As String In a_translator.GetEntry(m_strList).Split(";"c)
                Dim astrPair() As String = strItem.Split("="c)
                If astrPair.Length = 2 Then
                    m_astrKeys.Add(astrPair(0))
                    m_cboValue.Items.Add(astrPair(1))
                End If
            Next
            m_bSetByCode = False
            Value = m_strValue
        End Sub

        Public Property Value() As String
            Get
                If ControlType = e_ParamType.ParamString Then Return m_txtValue.Text
                Return m_strValue
            End Get
            Set(ByVal value As String)
                m_bSetByCode = True
                m_strValue = If(value, "")
                If ControlType = e_ParamType.ParamString Then
                    m_txtValue.Text = m_strValue
                Else
                    m_cboValue.SelectedIndex = m_astrKeys.IndexOf(m_strValue)
                End If
                m_bSetByCode = False
            End Set
        End Property

        Public ReadOnly Property IntValue() As Integer
            Get
                Return CInt(Val(Value))
            End Get
        End Property

        ''' <summary>The text that the control shows for its value.</summary>
        Public ReadOnly Property Proc() As String
            Get
                If ControlType = e_ParamType.ParamString Then Return m_txtValue.Text
                Return If(m_cboValue.SelectedIndex >= 0, CStr(m_cboValue.SelectedItem), m_strValue)
            End Get
        End Property

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            ArrangeColumns()
        End Sub

        ''' <summary>From the right: the unit takes Splitter2Pos and the value Splitter1Pos percent of the width; the caption the rest.</summary>
        Private Sub ArrangeColumns()
            m_cboValue.Width = Width * Splitter1Pos \ 100
            m_txtValue.Width = m_cboValue.Width
            m_lblUnit.Width = Width * Splitter2Pos \ 100
        End Sub

        Private Sub OnUserChange(ByVal sender As Object, ByVal e As EventArgs)
            If m_bSetByCode Then Return
            If m_cboValue.SelectedIndex >= 0 Then m_strValue = m_astrKeys(m_cboValue.SelectedIndex)
            RaiseEvent DataChangedByUser(Me)
        End Sub

    End Class

End Namespace
