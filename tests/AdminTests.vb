Imports Admin

Public Class AdminChecksTests

    <Fact>
    Public Sub ActorWithoutIdIsRefused()
        MsgBoxes.Reset()
        Dim Frm As New FrmInsertActor
        Frm.Show()
        Frm.TxtFName.Text = "Ann"
        Frm.TxtLName.Text = "Lee"
        Frm.CmdSubmit.PerformClick()
        Assert.Equal({"Please enter the actor ID."}, MsgBoxes.Texts)
        Assert.True(Frm.Visible)
        Frm.Close()
    End Sub

    <Fact>
    Public Sub CustomerCardChecks()
        MsgBoxes.Reset()
        Dim Frm As New FrmInsertCustomer
        Frm.Show()
        Frm.TxtFName.Text = "Ann"
        Frm.TxtLName.Text = "Lee"
        Frm.TxtAddress.Text = "1 Main St"
        Frm.TxtCCNumber.Text = "123456789012345"
        Frm.CmdSubmitReg.PerformClick()
        Frm.TxtCCNumber.Text = "1234567890123456"
        Frm.DtpCCValidUpto.Value = Now.AddYears(-1)
        Frm.CmdSubmitReg.PerformClick()
        Assert.Equal({"Invalid credit card number. Please re-enter the credit card number.", "Invalid date"}, MsgBoxes.Texts)
        Frm.Close()
    End Sub
End Class
