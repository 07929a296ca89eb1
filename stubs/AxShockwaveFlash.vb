' Stand-in for the Flash ActiveX player (AxShockwaveFlashObjects.AxShockwaveFlash), a renderer that
' cannot be had here. It takes what frmCargar sets and paints only its background colour.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace AxShockwaveFlashObjects

    Public Class AxShockwaveFlash
        Inherits Control
        Implements ISupportInitialize

        Public Property OcxState As AxHost.State
        Public Property Movie As String
        Public Property ScaleMode As Integer

        Public WriteOnly Property BGColor As String
            Set(value As String)
                BackColor = ColorTranslator.FromHtml("#" & value)
            End Set
        End Property

        Public Sub Play()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
