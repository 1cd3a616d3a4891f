''' <summary>
''' The main window's history (MainForm.History): the records of the closed fractal windows,
''' newest last. A record opens again as a fractal window on double click.
''' </summary>
Friend NotInheritable Class HistoryForm
    Inherits Form

    Friend WithEvents HistoryList As New ListView

    Public Sub New()
        HistoryList.Dock = DockStyle.Fill
        HistoryList.View = View.Details
        HistoryList.FullRowSelect = True
        HistoryList.Columns.Add("", 120)
        HistoryList.Columns.Add("", 240)
        Controls.Add(HistoryList)
        ClientSize = New Size(380, 260)
    End Sub

    ''' <summary>
    ''' Lists the records: kind and caption.
    ''' </summary>
    Friend Sub RefreshHistory()
        HistoryList.BeginUpdate()
        HistoryList.Items.Clear()
        For Each Registro As String() In AppHost.Forms.MainForm.History.Items
            HistoryList.Items.Add(Split(Registro(7), StringDecoder.GetText(-671535737))(0)).SubItems.Add(Registro(14))
        Next
        HistoryList.EndUpdate()
    End Sub

    Private Sub OnItemActivate(ByVal sender As Object, ByVal e As EventArgs) Handles HistoryList.ItemActivate
        ImportService.AbrirRegistro(AppHost.Forms.MainForm.History.Items(HistoryList.SelectedIndices(0)), Nothing)
    End Sub
End Class
