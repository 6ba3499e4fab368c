' Builds the COM-visible HART DTM main object by handing the base class the directory that holds
' its own assembly, and replaces the About dialog with a message box that shows the assembly
' version once a runtime context exists.
Imports System.Runtime.InteropServices
Imports DtmMainLib.DtmMain
Imports DtmMainLib.GUI
Imports System
Imports System.Windows.Forms
Imports System.Reflection

''' <summary>
''' class to supervise the dtm dll
''' </summary>
''' <remarks></remarks>
<ComClass(CDtmMain.ClassId, CDtmMain.InterfaceId, CDtmMain.EventsId)> _
<ComVisible(True)> _
<ProgId("ha45d301_1_00.CDtmMain")> _
Public Class CDtmMain
    Inherits CDtmMainPrototypeHART

#Region "Public Constants"
    Public Const ClassId As String = "BBC7180D-04A6-4C35-9120-C77DEB06E441"
    Public Const InterfaceId As String = "89A9C90B-3851-4068-BD91-B0122D92EC6E"
    Public Const EventsId As String = "1DD6CEE9-EB30-437E-9FDC-2B89B855EDDB"
    Public Const ProgIdId As String = "ha45d301_1_00.CDtmMain"
#End Region 'Public Constants

    Public Sub New()
        MyBase.New(GetInstallationPath(), False)
    End Sub

    Private Shared Function GetInstallationPath() As String
        Dim uriCodeBase = New Uri(System.Reflection.MethodBase.GetCurrentMethod.DeclaringType().Assembly.CodeBase)
        Return System.IO.Path.GetDirectoryName(uriCodeBase.LocalPath)
    End Function

    Public Overrides Sub AboutDialog()
        Dim strMessage As String = "IKS DTM Version: "
        ' Without a runtime context, the message shows only the label and no version number.
        If Me.RTContext IsNot Nothing Then
            Dim assemblyVersion As Version = Assembly.GetAssembly(Me.GetType()).GetName().Version
            If assemblyVersion IsNot Nothing Then
                strMessage &= String.Format("{0}.{1}.{2}.{3}", assemblyVersion.Major, assemblyVersion.Minor, assemblyVersion.Build, assemblyVersion.Revision)
            Else
                strMessage &= "not yet accessible"
            End If
        End If
        MessageBox.Show(strMessage, "About IKS DTM")
    End Sub

End Class
