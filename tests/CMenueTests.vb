''' <summary>
''' Checks that cMenue raises MenueItemClicked with the clicked item as sender, first for each item
''' clicked in code, in the order cut, copy, paste, delete, then for the Delete key sent to a box
''' using it.
''' </summary>
Public Class CMenueTests

    <Fact>
    Public Sub ItemClicksAndShortcutKeysRaiseMenueItemClickedWithTheItem()
        Using form As New Form(), box As New TextBox(), menu As New numericTextbox.cMenue()
            Dim clicked As New List(Of String)
            AddHandler menu.MenueItemClicked, Sub(sender) clicked.Add(CType(sender, ToolStripItem).Name)
            For Each item As ToolStripItem In menu.Items
                item.PerformClick()
            Next
            Assert.Equal({"mnCut", "mnCopy", "mnPaste", "mnDel"}, clicked)
            box.ContextMenuStrip = menu
            form.Controls.Add(box)
            form.Show()
            box.Focus()
            ' Delete goes through the box's pre-processing and must reach the menu, making a fifth
            ' click.
            box.PreProcessMessage(Message.Create(box.Handle, &H100, CType(Keys.Delete, IntPtr), IntPtr.Zero))
            Assert.Equal("mnDel", clicked.Last())
            Assert.Equal(5, clicked.Count)
        End Using
    End Sub
End Class
