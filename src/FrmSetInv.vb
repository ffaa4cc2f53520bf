''' <summary>
''' Shows the folio value read by LeeNonSetSNC and lets the user replace it. The button sends the
''' typed text to PerformEdit. On a 64-bit OS, PerformEdit writes the value into the file at
''' strPathNonSet; on other systems it hands the value to SetInv.
''' </summary>
Public Class FrmSetInv
    Sub FrmSetInv_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TxbFolNonSet.Text = LeeNonSetSNC()
        TxbNewFolio.Text = TxbFolNonSet.Text
        TxbNewFolio.Select()
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        PerformEdit(TxbNewFolio.Text)
    End Sub
    Sub PerformEdit(strN As String)
        If Environment.Is64BitOperatingSystem Then
            Try
                ' Non-numeric text gets a message and nothing is written.
                If IsNumeric(strN) Then
                    Dim strPath As String = strPathNonSet
                    Dim strData As String = String.Empty
                    'CONVIERTO EL NON A HEXA Y LO REVIERTO
                    Dim strDataBytes As Byte() = Hex_To_Bytes(Reverse(Hex(strN).PadLeft(4 * 2, "0"c)))
                    ' Four bytes go to position 20; e.g. 300 gives hex 12C, padded to 0000012C
                    ' before reversing.
                    EditFile(strPath, 20, 4, strDataBytes)
                    ' Both boxes are refreshed from LeeNonSetSNC after the write.
                    TxbFolNonSet.Text = LeeNonSetSNC()
                    TxbNewFolio.Text = TxbFolNonSet.Text
                Else
                    MsgBox("Folio Invalido!")
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Else
            SetInv(strN)
        End If
        ' Focus returns with the caret at the end, whichever branch ran.
        TxbNewFolio.Select()
        TxbNewFolio.SelectionStart = TxbNewFolio.Text.Length
    End Sub

End Class
