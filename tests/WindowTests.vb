<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class WindowTests

    <Test>
    Public Sub StartsWithATreeNodeForEveryPage()
        Using form As New PelteMex.Config(False)
            form.Show()
            Assert.AreEqual(form.ConfigTab.TabPages.Count, form.treeConfig.Nodes.Count)
            For Each page As TabPage In form.ConfigTab.TabPages
                Assert.IsTrue(form.treeConfig.Nodes.ContainsKey(page.Name), page.Name)
            Next
        End Using
    End Sub

End Class
