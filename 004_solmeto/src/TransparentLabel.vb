''' <summary>
''' Draws only its text and lets the parent's pixels show through. OnPaintBackground paints nothing,
''' and OnPaint toggles bPaintOnce: one pass hides the label and forces the parent to repaint under
''' its Bounds, and the next pass draws Text at (1,1).
''' </summary>
Public Class TransparentLabel
    Inherits Control

    Private bPaintOnce As Boolean = False

    Public Sub New()
        MyBase.New()
    End Sub

#Region "Poziv drawText... realno crtanje"
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If Not bPaintOnce Then
            bPaintOnce = True
            Me.Visible = False
            Me.Parent.Invalidate(Me.Bounds)

            Me.Parent.Update()

            Me.Visible = True
        Else
            bPaintOnce = False

            ' (re)draw this label
            Dim gr As Graphics = e.Graphics
            Dim sb As New SolidBrush(Me.ForeColor)
            gr.DrawString(Me.Text, Me.Font, sb, 1, 1)
            sb.Dispose()
        End If
    End Sub
#End Region

End Class
