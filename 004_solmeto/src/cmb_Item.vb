''' <summary>
''' Holds a display text and an integer id; ToString returns only the text.
''' </summary>
Public Class cmb_Item
    Public text As String
    Public id As Integer

    Public Overrides Function ToString() As String
        Return text
    End Function

End Class
