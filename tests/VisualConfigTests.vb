Public Class VisualConfigTests

    <Fact>
    Public Sub MainWindowStartsTitledAndTinted()
        Using frm As New FrmMain()
            frm.Show()
            Assert.Equal("GExtractor", frm.Text)
            Assert.Equal(Color.FromArgb(240, 242, 247).ToArgb(), frm.BackColor.ToArgb())
        End Using
    End Sub

End Class
