''' <summary>
''' Shows a browser control navigated to a caller-supplied address.
''' </summary>
Public Class frmBrowse
    Public Sub New(ByVal url As String)
        InitializeComponent()
        wb1.Url = New Uri("http://" & url, UriKind.Absolute)
    End Sub
End Class
