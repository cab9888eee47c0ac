' Stand-in for AxComctlLib, the ActiveX wrappers of the VB6 common controls (ComCtl), which
' can't be had here: a plain status bar and a plain progress bar.
Imports System.ComponentModel

Namespace AxComctlLib

    Public Class AxStatusBar
        Inherits StatusStrip
        Implements ISupportInitialize

        Public Property OcxState As AxHost.State

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Value runs from 0 to 100.</summary>
    Public Class AxProgressBar
        Inherits ProgressBar
        Implements ISupportInitialize

        Public Property OcxState As AxHost.State

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
