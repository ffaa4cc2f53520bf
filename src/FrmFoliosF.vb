''' <summary>
''' Shows the folio entries gathered in FrmSetQue.lstFoliosErr in an always-on-top list and counts
''' only those not beginning with an asterisk.
''' </summary>
Public Class FrmFoliosF
    Private Sub FrmFoliosF_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.TopMost = True
        Dim Lines As Integer = 0
        ListBox1.Items.AddRange(FrmSetQue.lstFoliosErr.ToArray)
        LblCount.Text = ListBox1.Items.Count - Lines
        LblCount.Text = (From item In (From item As Object In ListBox1.Items Select CStr(item)) Where Not item.StartsWith("*")).Count
    End Sub
End Class
