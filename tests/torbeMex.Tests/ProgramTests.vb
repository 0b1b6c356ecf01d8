Imports torbeMex

Public Class ProgramTests
    <Fact>
    Public Sub J1_StartOpensNewOrderWithToday()
        Dim frm As New frmMain()
        frm.Show()
        Try
            Assert.True(frm.radCreate.Checked)
            Assert.Equal(Format(Now, "yyyy/MM/dd"), frm.txtJuchuD.Text)
            Assert.Equal(3, frm.cmbChiku.Items.Count)
            Assert.Equal("東京", frm.cmbChiku.Text)
            Assert.Equal(1, frm.Grid.MaxRows)
            Assert.Equal(8, MyModule.DJUCHU.Rows.Count)
        Finally
            Ui.Answering(Sub() frm.Close(), DialogResult.OK)
        End Try
        Assert.Equal({"終了します。よろしいですか？"}, Ui.Messages.ToArray())
    End Sub
End Class
