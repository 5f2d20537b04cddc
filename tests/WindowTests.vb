''' <summary>
''' Tests the main window's navigation tree and its printing, each on a fresh window from NewWindow
''' that Using disposes. The tree must mirror ConfigTab page for page by name and text, and the
''' relay node's children must mirror RelayTab. Selecting a top node switches the outer tab, and
''' selecting a child switches the inner tab as well. Printing is checked by rendering the current
''' page through a preview controller and counting dark pixels, and by confirming that a print made
''' after a preview no longer uses a preview controller.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class WindowTests

    <Test>
    Public Sub StartsWithATreeNodeForEveryPage()
        Using form = NewWindow()
            Assert.AreEqual(form.ConfigTab.TabPages.Count, form.treeConfig.Nodes.Count)
            For Each page As TabPage In form.ConfigTab.TabPages
                Assert.IsNotEmpty(page.Text)
                ' Each node is looked up by a key equal to its page's Name, and its text must
                ' equal the page text.
                Assert.AreEqual(page.Text, form.treeConfig.Nodes(page.Name).Text)
            Next
            Assert.AreEqual(form.RelayTab.TabPages.Count, form.treeConfig.Nodes("pgeRelay").Nodes.Count)
        End Using
    End Sub

    <Test>
    Public Sub SelectingANodeShowsItsPageAndInnerTab()
        Using form = NewWindow()
            form.treeConfig.SelectedNode = form.treeConfig.Nodes("pgeTrend")
            Assert.AreSame(form.pgeTrend, form.ConfigTab.SelectedTab)
            form.treeConfig.SelectedNode = form.treeConfig.Nodes("pgeTrigAux").Nodes("TabPage3")
            Assert.AreSame(form.pgeTrigAux, form.ConfigTab.SelectedTab)
            Assert.AreSame(form.TabPage3, form.ANTabControl.SelectedTab)
        End Using
    End Sub

    <Test>
    Public Sub PrintPreviewRendersTheCurrentPage()
        Using form = NewWindow()
            form.treeConfig.SelectedNode = form.treeConfig.Nodes("pgeACV")
            Application.DoEvents()
            Dim preview As New Drawing.Printing.PreviewPrintController
            form.PrintDocument1.PrintController = preview
            ' With a PreviewPrintController, Print renders pages to images instead of sending them
            ' to a printer.
            form.PrintDocument1.Print()
            Dim page As Drawing.Bitmap = preview.GetPreviewPageInfo()(0).Image
            ' The page's first label is drawn in dark text near the top left of the margins.
            Dim dark As Integer = 0
            ' The scan covers 301 by 41 pixels, and more than 20 pixels with brightness under 0.3
            ' count as text drawn there.
            For x As Integer = 100 To 400
                For y As Integer = 100 To 140
                    If page.GetPixel(x, y).GetBrightness() < 0.3 Then dark += 1
                Next
            Next
            Assert.Greater(dark, 20)
        End Using
    End Sub

    <Test>
    Public Sub PrintAfterAPreviewGoesToThePrinter()
        Using form = NewWindow()
            Dim items = form.FileToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem)()
            TestSupport.Answering(DialogResult.Cancel, Sub() items.First(Function(item) item.Text = "Print Pre&view...").PerformClick())
            Dim toPreview As Boolean = True
            ' toPreview starts True, so the assertion also fails if PrintPage never runs.
            AddHandler form.PrintDocument1.PrintPage, Sub(sender, e) toPreview = form.PrintDocument1.PrintController.IsPreview
            TestSupport.Answering(DialogResult.OK, Sub() items.First(Function(item) item.Text = "&Print...").PerformClick())
            Assert.IsFalse(toPreview)
        End Using
    End Sub

End Class
