' Stand-in for Microsoft.WindowsCE.Forms.InputPanel, the device's soft keyboard: it keeps its
' Enabled state and raises EnabledChanged when that changes.
Namespace Microsoft.WindowsCE.Forms

    Public Class InputPanel
        Private blEnabled As Boolean

        Public Event EnabledChanged As EventHandler

        Public Property Enabled As Boolean
            Get
                Return blEnabled
            End Get
            Set(ByVal value As Boolean)
                If value <> blEnabled Then
                    blEnabled = value
                    RaiseEvent EnabledChanged(Me, EventArgs.Empty)
                End If
            End Set
        End Property
    End Class

End Namespace
