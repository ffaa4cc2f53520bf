''' <summary>
''' Edits the mail settings held in shared variables: Load fills them through Read_regs_email and
''' copies them into the controls, and Save copies the controls back, calls Save_regs_email and
''' closes the form. Recipients are stored as one comma-joined string, split into the list box on
''' load and rejoined on save. Add and delete change only the list box until Save. The database
''' option is kept subordinate to the send option.
''' </summary>
Public Class FrmEmailSetup

    Private Sub FrmEmailSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LstBoxEmail.Items.Clear()
        VarsSubsFuncs.Read_regs_email()
        txbEmail.Text = mEmailAccount
        txbPassword.Text = mEmailPassword
        txbServer.Text = mEmailServer
        txbPort.Text = mEmailPort
        cboSSL.Text = mEmailSSL
        ChkSendEmail.Checked = CBool(mSendEmail)
        ChkAddBd.Checked = CBool(mSendDb)
        ' Checked False raises no change event, so the box beside it is set here as well.
        ChkSendEmail_CheckedChanged(ChkSendEmail, EventArgs.Empty)
        ' Remove drops only the first empty entry, so an empty setting yields an empty list, but
        ' "a,,,b" still leaves one blank.
        mLstEmailSendTo = mEmailSendTo.ToString.Split(",").ToList
        mLstEmailSendTo.Remove("")
        LstBoxEmail.Items.AddRange(mLstEmailSendTo.ToArray)
        btnSave.Focus()
        BtnSee.Visible = False
    End Sub

    Private Sub BtnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        mLstEmailSendTo.Clear()
        ' The list box is the only source on save; items "a" and "b" become "a,b".
        mLstEmailSendTo.AddRange(LstBoxEmail.Items.Cast(Of String))
        mEmailSendTo = String.Join(",", mLstEmailSendTo.ToArray)
        mEmailAccount = txbEmail.Text.Trim
        mEmailPassword = txbPassword.Text
        mEmailServer = txbServer.Text.Trim
        mEmailPort = txbPort.Text.Trim
        mEmailSSL = cboSSL.Text.Trim
        ' CheckState converts to 1 when checked and 0 when not, which Load reads back with CBool.
        mSendEmail = CInt(ChkSendEmail.CheckState)
        mSendDb = CInt(ChkAddBd.CheckState)
        Save_regs_email()
        Me.Close()
    End Sub

    Private Sub BtnCardex_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCardex.Click
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The blank test trims, but the duplicate test and the added item use the raw text, and
        ' the comparison is case-sensitive.
        If TxbAddEmail.Text.Trim <> "" AndAlso Not LstBoxEmail.Items.Contains(TxbAddEmail.Text) Then
            LstBoxEmail.Items.Add(TxbAddEmail.Text)
            TxbAddEmail.Text = String.Empty
        End If
    End Sub

    Private Sub FrmEmailSetup_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        btnSave.Focus()
    End Sub

    Private Sub BtnDel_Click(sender As Object, e As EventArgs) Handles BtnDel.Click
        LstBoxEmail.Items.Remove(LstBoxEmail.SelectedItem)
        TxbAddEmail.Text = String.Empty
        LstBoxEmail.ClearSelected()
    End Sub

    Private Sub BtnSee_MouseDown(sender As Object, e As MouseEventArgs) Handles BtnSee.MouseDown
        txbPassword.PasswordChar = String.Empty
    End Sub

    Private Sub BtnSee_MouseUp(sender As Object, e As MouseEventArgs) Handles BtnSee.MouseUp
        txbPassword.PasswordChar = "*"
    End Sub

    Private Sub BtnTest_Click(sender As Object, e As EventArgs) Handles BtnTest.Click
        ' Uses the last saved recipients, so unsaved list edits are not tested.
        SendMail(mEmailSendTo, "Test", "Test Email", "")
    End Sub

    Private Sub Label5_DoubleClick(sender As Object, e As EventArgs) Handles Label5.DoubleClick
        If txbEmail.Text.ToLower <> "soporte.cuenta@correo.example" Then
            BtnSee.Visible = Not BtnSee.Visible
        End If
    End Sub

    Private Sub ChkSendEmail_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSendEmail.CheckedChanged
        ' With sending off, ChkAddBd is cleared, so a saved mSendDb of 1 needs mSendEmail of 1.
        ChkAddBd.Enabled = ChkSendEmail.Checked
        If Not ChkAddBd.Enabled Then
            ChkAddBd.Checked = False
        End If
    End Sub

End Class
