' Stand-in for the Flash ActiveX control (AxShockwaveFlashObjects.AxShockwaveFlash) that shows the
' ad bar on the contact card. The ad service and ActiveX are not available here, so this control
' only keeps the members that the card sets and shows nothing.
Imports System.ComponentModel

Namespace Global.AxShockwaveFlashObjects

    Public Class AxShockwaveFlash
        Inherits Control
        Implements ISupportInitialize

        Public Property ContainingControl As ContainerControl
        Public Property OcxState As AxHost.State
        Public Property Movie As String

        Public Sub Play()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
