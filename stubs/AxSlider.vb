' Stand-in for AxMSComctlLib.AxSlider, the ActiveX slider of the Windows common controls, which
' can't be hosted without COM. A plain TrackBar with the members its one user (the draft form
' frmMainWindow) sets; the saved ActiveX state is accepted and ignored.
Namespace Global.AxMSComctlLib

    Public Class AxSlider
        Inherits System.Windows.Forms.TrackBar

        Public Property OcxState As System.Windows.Forms.AxHost.State
        Public Property ContainingControl As System.Windows.Forms.ContainerControl
    End Class

End Namespace
