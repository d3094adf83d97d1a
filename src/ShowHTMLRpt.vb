''' <summary>
''' The report dialog: WebBrowser1 shows the HTML that the screen hands it.
''' </summary>
Public Class ShowHTMLRpt
    Inherits System.Windows.Forms.Form

    Friend WithEvents WebBrowser1 As New System.Windows.Forms.WebBrowser

    Public Sub New()
        WebBrowser1.Dock = DockStyle.Fill
        Me.Controls.Add(WebBrowser1)
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Item Price Structure"
    End Sub
End Class
