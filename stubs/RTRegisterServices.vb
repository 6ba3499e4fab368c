' Stand-in for the DTM runtime's registration services (IKS.DTM.FDT.Runtime): the runtime's record
' of a registered DTM assembly is a plain text file beside that assembly, so it lasts between runs.

Namespace IKS.DTM.FDT.Runtime

    Public Class CRTRegisterServices

        Public Enum RTCommProtocolId
            Tcp
        End Enum

        Public Shared Sub Register(ByVal t As Type, ByVal a_protocol As RTCommProtocolId)
            File.WriteAllText(RecordFile(t.Assembly), t.Assembly.FullName & ";" & a_protocol.ToString())
        End Sub

        Public Shared Sub Unregister(ByVal t As Type)
            File.Delete(RecordFile(t.Assembly))
        End Sub

        ''' <summary>The record of the assembly, or Nothing when it is not registered.</summary>
        Public Shared Function GetRecord(ByVal a_assembly As Assembly) As String
            Dim strFile As String = RecordFile(a_assembly)
            If Not File.Exists(strFile) Then Return Nothing
            Return File.ReadAllText(strFile)
        End Function

        Private Shared Function RecordFile(ByVal a_assembly As Assembly) As String
            Dim strFolder As String = Path.GetDirectoryName(New Uri(a_assembly.CodeBase).LocalPath)
            Return Path.Combine(strFolder, a_assembly.GetName().Name & ".rtregistration.txt")
        End Function

    End Class

End Namespace
