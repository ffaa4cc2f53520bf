''' <summary>
''' Shows the records of the loaded order queue (listOrderQ), one 126-character record a line.
''' </summary>
Public Class NQueOrderQue
    Private Sub NQueOrderQue_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBox1.Lines = listOrderQ.ToArray
        Me.Text = "OrderQue - " & listOrderQ.Count & " registros"
    End Sub
End Class
