''' <summary>
''' The lookup list that HelpShow opens: a double-click or Enter on a row picks it.
''' </summary>
Public Class HelpList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The grid is Friend so that HelpShow can bind the rows to it and, after the dialog closes,
    ''' read the picked row's cell by column name.
    ''' </summary>
    Friend WithEvents DataGridView1 As New System.Windows.Forms.DataGridView

    ''' <summary>
    ''' The grid is read-only, has no new-row line and selects single whole rows, so CurrentRow is
    ''' always one real data row.
    ''' </summary>
    Public Sub New()
        With DataGridView1
            .Dock = DockStyle.Fill
            .ReadOnly = True
            .AllowUserToAddRows = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
        End With
        Me.Controls.Add(DataGridView1)
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Help"
    End Sub

    ''' <summary>
    ''' Enter is caught here before the grid acts on it, so the row that is current when Enter is
    ''' pressed is the one picked. Setting DialogResult closes the modal dialog. With no current
    ''' row, the key passes on unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter AndAlso DataGridView1.CurrentRow IsNot Nothing Then
            Me.DialogResult = DialogResult.OK
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Row index -1 is the column header, so double-clicking a header does not pick anything.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex >= 0 Then Me.DialogResult = DialogResult.OK
    End Sub
End Class
