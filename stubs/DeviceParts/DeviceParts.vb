' Stand-in for the handheld SDK's InputPanel and Phone, which are not to be had on this machine.
' Only the members that the program calls are here.
Namespace Microsoft.WindowsCE.Forms
    ''' <summary>The soft input panel. There is no on-screen keyboard here: Enabled only keeps its value.</summary>
    Public Class InputPanel
        Inherits System.ComponentModel.Component

        Private _enabled As Boolean

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        Public Property Enabled() As Boolean
            Get
                Return _enabled
            End Get
            Set(ByVal value As Boolean)
                _enabled = value
            End Set
        End Property
    End Class
End Namespace

Namespace Microsoft.WindowsMobile.Telephony
    ''' <summary>The phone. Talk reports on standard output the number it would dial.</summary>
    Public Class Phone
        Public Sub Talk(ByVal phoneNumber As String, ByVal showPrompt As Boolean)
            Console.WriteLine("phone: dial " & phoneNumber)
            Console.Out.Flush()
        End Sub
    End Class
End Namespace
