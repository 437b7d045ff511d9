Public Class MainWindowTests

    <Fact>
    Public Sub StartShowsPaletteFixedBlocksAndPnL()
        Ui.Run(Sub()
                   Dim f = StartMain()
                   Dim tabs = f.pnlUnitOperations.Controls.OfType(Of TabControl)().Single()
                   Assert.Equal(3, tabs.TabPages.Count)
                   For Each page As TabPage In tabs.TabPages
                       Assert.True(page.Controls(0).Controls.Count >= 3)
                   Next
                   Assert.Equal({"Ingredients", "Products"}, f.blocks.Select(Function(b) DirectCast(b.Tag, UnitProps).Operation).ToArray())
                   Assert.True(f.dgvFinance.Rows.Count > 5)
               End Sub)
    End Sub
End Class
