<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The assembly setting above runs tests one after another, as they share the system clipboard and
''' read pixels from the screen.
''' </summary>
Public Class FormTests

    <Fact>
    Public Sub Form1OpensWithItsFiveBoxesConfiguredAsLabelled()
        Using form As New Test.Form1()
            form.Show()
            Dim box = Function(name As String) CType(form.Controls(name), IxlaTro.advancedTexbox)
            Assert.Equal(5, form.Controls.OfType(Of IxlaTro.advancedTexbox)().Count())
            ' Only the first box's menu is checked for localized text; its cut item reads
            ' "ausschneiden".
            Assert.Equal("ausschneiden", box("advancedTexbox1").ContextMenuStrip.Items(0).Text)
            Assert.Equal(IxlaTro.advancedTexbox._IType.NoValidation, box("AdvancedTexbox2").InputType)
            Assert.Equal(IxlaTro.advancedTexbox._TriPos.Top_Right, box("AdvancedTexbox2").TriPosition)
            Assert.Equal(IxlaTro.advancedTexbox._IType.[Integer], box("AdvancedTexbox3").InputType)
            Assert.Equal(IxlaTro.advancedTexbox._IType.[Decimal], box("AdvancedTexbox4").InputType)
            Assert.Equal(2, box("AdvancedTexbox4").DecimalPlaces)
            Assert.Equal(IxlaTro.advancedTexbox._TriColor.Red, box("AdvancedTexbox5").TriangleColor)
            ' Box 3 keeps a transparent triangle while box 5 draws a red one.
            Assert.Equal(IxlaTro.advancedTexbox._TriColor.Transparent, box("AdvancedTexbox3").TriangleColor)
        End Using
    End Sub
End Class
