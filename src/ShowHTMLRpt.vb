''' <summary>
''' The preview window of a document: branch, document type and number over the page that the
''' form's preview builds, shown in WebBrowser1.
''' </summary>
Public Class ShowHTMLRpt
    Inherits Form

    Friend brancode As New TextBox With {.ReadOnly = True, .Location = New Point(10, 8), .Size = New Size(50, 26)}
    Friend doctype As New TextBox With {.ReadOnly = True, .Location = New Point(66, 8), .Size = New Size(80, 26)}
    Friend docno As New TextBox With {.ReadOnly = True, .Location = New Point(152, 8), .Size = New Size(200, 26)}
    Friend WebBrowser1 As New WebBrowser With {.Dock = DockStyle.Fill}

    Public Sub New()
        Dim Panel1 As New Panel With {.Dock = DockStyle.Top, .Height = 42}
        Panel1.Controls.AddRange(New Control() {brancode, doctype, docno})
        Controls.AddRange(New Control() {WebBrowser1, Panel1})
        ClientSize = New Size(1000, 700)
        StartPosition = FormStartPosition.CenterScreen
        Text = "Preview"
    End Sub
End Class
