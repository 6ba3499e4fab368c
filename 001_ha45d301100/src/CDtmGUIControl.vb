Imports System.Runtime.InteropServices
Imports DtmMainLib.GUI
''' <summary>
''' class to supervise the dtm dll
''' </summary>
''' <remarks></remarks>
<ComClass(CDtmGUIControl.ClassId, CDtmGUIControl.InterfaceId, CDtmGUIControl.EventsId)> _
<ComVisible(True)> <ProgId("ha45d301_1_00.CDtmGUIControl")> _
Public Class CDtmGUIControl
    Inherits CKrohneActiveXInterface

#Region "Public Constants"
    ''' <summary>
    ''' These identifiers fix the COM identity used by the ComClass attribute; changing
    ''' one means hosts registered against the old values no longer find this control.
    ''' </summary>
    Public Const ClassId As String = "6408585F-6E57-48D0-803E-0ACE839BF536"
    Public Const InterfaceId As String = "A2D1D375-5BAC-4011-A305-368618767C8A"
    Public Const EventsId As String = "B63CD374-340C-439E-A4CE-A149DB0B2F01"
    ''' <summary>
    ''' Must stay equal to the ProgId attribute, which repeats the same string as a literal.
    ''' </summary>
    Public Const ProgIdId As String = "ha45d301_1_00.CDtmGUIControl"
#End Region 'Public Constants

    Public ReadOnly Property AssemblyName() As String
        Get
            Return System.Reflection.Assembly.GetExecutingAssembly.ToString
        End Get
    End Property

    ''' <summary>
    ''' registers the dtm dll as com component and as instance of 
    ''' the ika rt
    ''' </summary>
    ''' <param name="t"></param>
    ''' <remarks></remarks>
    <ComRegisterFunction()> _
    Public Shared Sub RegisterFunction(ByVal t As Type)
        ' Runs when the assembly is registered for COM.
        IKS.DTM.FDT.Runtime.CRTRegisterServices.Register(t, _
            IKS.DTM.FDT.Runtime.CRTRegisterServices.RTCommProtocolId.Tcp)
    End Sub

    ''' <summary>
    ''' removes the dtm dll as instances of the ika rt
    ''' </summary>
    ''' <param name="t"></param>
    ''' <remarks></remarks>
    <ComUnregisterFunction()> _
    Public Shared Sub UnregisterFunction(ByVal t As Type)
        IKS.DTM.FDT.Runtime.CRTRegisterServices.Unregister(t)
    End Sub

End Class
