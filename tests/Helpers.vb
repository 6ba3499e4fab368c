' Shared by the tests: the WinForms message loop is pumped on the test's own thread, so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>An application environment that records the messages shown and answers them.</summary>
Public Class CRecordingEnvironment
    Inherits CAppEnvironment

    Public ReadOnly Messages As New List(Of String)
    Public Answer As DialogResult = DialogResult.OK

    Public Overrides Function ShowMessage(ByVal a_strText As String, ByVal a_strCaption As String, ByVal a_buttons As MessageBoxButtons, _
                                          ByVal a_icon As MessageBoxIcon, ByVal a_defaultButton As MessageBoxDefaultButton) As DialogResult
        Messages.Add(a_strCaption & "|" & a_strText & "|" & a_buttons.ToString())
        Return Answer
    End Function
End Class

Public Module Helpers

    ''' <summary>Arguments as the runtime makes them, from "ID=value", in order from argument 0.</summary>
    Public Function MakeArgs(ByVal ParamArray a_pairs() As String) As IFunctionArgument()
        Return a_pairs.Select(Function(p) CType(New CFunctionArgument(p.Split("="c)(0), p.Substring(p.IndexOf("="c) + 1)), IFunctionArgument)).ToArray()
    End Function

    ''' <summary>The 48 arguments of one channel's check, all "0", with "index=value" set; 31 to 35 lack in the database.</summary>
    Public Function ChannelArgs(ByVal ParamArray a_set() As String) As IFunctionArgument()
        Dim anArgs(47) As IFunctionArgument
        For i As Integer = 0 To 47
            anArgs(i) = New CFunctionArgument(If(i >= 31 And i <= 35, "", "p" & i), "0")
        Next
        For Each strSet As String In a_set
            anArgs(CInt(strSet.Split("="c)(0))).Value = strSet.Split("="c)(1)
        Next
        Return anArgs
    End Function

    Public Function IsVisible(ByVal a_arg As IFunctionArgument) As Boolean
        Return (a_arg.ParameterFlags And TParameterFlags.Visible) <> 0
    End Function

    Public Sub PumpUntil(ByVal a_condition As Func(Of Boolean))
        Dim anEnd As Date = Now.AddSeconds(10)
        While Not a_condition() AndAlso Now < anEnd
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
        Assert.True(a_condition())
    End Sub

End Module
