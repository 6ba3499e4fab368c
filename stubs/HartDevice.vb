' Stand-in for the HART transmitter behind the runtime's communication: it holds its values under
' the arguments' IDs and answers reads and writes of them. Only the access-level rules that the
' access-level screen relies on are kept; nothing else of the real device is rebuilt.
Namespace HART

    ''' <summary>A device answer other than success: response code, its class and its text.</summary>
    Public Class CHartResponse
        Implements ICommunicationItemEventArgs

        Private ReadOnly m_byCode As Byte
        Private ReadOnly m_strText As String

        Public Sub New(ByVal a_byCode As Byte, ByVal a_strText As String)
            m_byCode = a_byCode
            m_strText = a_strText
        End Sub

        Public ReadOnly Property ResponseCodeClass() As TResponseCodeClass Implements ICommunicationItemEventArgs.ResponseCodeClass
            Get
                Return TResponseCodeClass.responseClassCommandError
            End Get
        End Property

        Public ReadOnly Property ResponseCodeText() As String Implements ICommunicationItemEventArgs.ResponseCodeText
            Get
                Return m_strText
            End Get
        End Property

        Public Function ResponseCode() As Byte() Implements ICommunicationItemEventArgs.ResponseCode
            Return New Byte() {m_byCode}
        End Function
    End Class

    Public Class CHartDevice

        Public Const RC_WRITE_PROTECTED As Byte = 7
        Public Const RC_ACCESS_DENIED As Byte = 9

        Private ReadOnly m_strWriteProtectID As String
        Private ReadOnly m_strLevelID As String
        Private ReadOnly m_strPasswordID As String

        Public Sub New(ByVal a_strWriteProtectID As String, ByVal a_strWriteProtect As String, _
                       ByVal a_strLevelID As String, ByVal a_strLevel As String, _
                       ByVal a_strPasswordID As String, ByVal a_strPassword As String)
            m_strWriteProtectID = a_strWriteProtectID
            m_strLevelID = a_strLevelID
            m_strPasswordID = a_strPasswordID
            Values(a_strWriteProtectID) = a_strWriteProtect
            Values(a_strLevelID) = a_strLevel
            Values(a_strPasswordID) = a_strPassword
        End Sub

        Public ReadOnly Property Values() As New Dictionary(Of String, String)

        ''' <summary>Copies the device's values into the arguments with the same IDs.</summary>
        Public Function Read(ByVal a_args() As IFunctionArgument) As CHartResponse
            For Each anArg As IFunctionArgument In a_args
                If Values.ContainsKey(anArg.ID) Then anArg.Value = Values(anArg.ID)
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Takes the access level and password. Raising the level needs the password the device holds;
        ''' keeping or lowering it sets the given password as the new one.
        ''' </summary>
        Public Function Write(ByVal a_args() As IFunctionArgument) As CHartResponse
            If Values(m_strWriteProtectID) = "1" Then Return New CHartResponse(RC_WRITE_PROTECTED, "In write protect mode")

            Dim anIncoming As New Dictionary(Of String, String)
            For Each anArg As IFunctionArgument In a_args
                anIncoming(anArg.ID) = anArg.Value
            Next
            If Not anIncoming.ContainsKey(m_strLevelID) Then Return Nothing

            Dim strPassword As String = If(anIncoming.ContainsKey(m_strPasswordID), anIncoming(m_strPasswordID), "")
            If Val(anIncoming(m_strLevelID)) > Val(Values(m_strLevelID)) Then
                If strPassword <> Values(m_strPasswordID) Then Return New CHartResponse(RC_ACCESS_DENIED, "Access denied: wrong password")
            Else
                Values(m_strPasswordID) = strPassword
            End If
            Values(m_strLevelID) = anIncoming(m_strLevelID)
            Return Nothing
        End Function

    End Class

End Namespace
