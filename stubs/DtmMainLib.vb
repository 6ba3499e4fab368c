' Stand-in for the DTM runtime's base library (DtmMainLib): the HART DTM base class that a DTM
' object derives from, and the ActiveX user control in which the runtime shows a DTM's screens.
Namespace DtmMainLib.DtmMain

    Public MustInherit Class CDtmMainPrototypeHART

        ''' <param name="a_strInstallationPath">the DTM's installation folder</param>
        ''' <param name="a_bOption">taken as the runtime takes it; the stand-in has no use for it</param>
        Public Sub New(ByVal a_strInstallationPath As String, ByVal a_bOption As Boolean)
            InstallationPath = a_strInstallationPath
        End Sub

        Public ReadOnly Property InstallationPath() As String

        ''' <summary>The runtime's record of this DTM's assembly while it is registered, else Nothing.</summary>
        Public ReadOnly Property RTContext() As String
            Get
                Return IKS.DTM.FDT.Runtime.CRTRegisterServices.GetRecord(Me.GetType().Assembly)
            End Get
        End Property

        Public MustOverride Sub AboutDialog()

    End Class

End Namespace

Namespace DtmMainLib.GUI

    Public Class CKrohneActiveXInterface
        Inherits UserControl

        ''' <summary>Opens a function screen inside this control, filling it.</summary>
        Public Sub ShowExternControl(ByVal a_control As IExternGUIControl)
            Dim aControl As Control = CType(a_control, Control)
            Controls.Clear()
            aControl.Dock = DockStyle.Fill
            Controls.Add(aControl)
        End Sub

    End Class

End Namespace
