Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports ultragrid_numbers_in_rowselectors_vb

' Runs Form1 as the program joins it, under Xvfb where there is no display.
Public Class Form1Tests

    Private Function ShowForm1() As Form1
        Dim form As New Form1
        form.Show()
        ' DoEvents handles the messages queued by Show before the form is returned, so each test
        ' inspects a form that has already been laid out.
        Application.DoEvents()
        Return form
    End Function

    Private Function Grid(form As Form) As UltraGrid
        ' Single throws unless exactly one UltraGrid sits directly in the form's Controls, so
        ' these helpers depend on the grid and the button being top-level children.
        Return form.Controls.OfType(Of UltraGrid).Single()
    End Function

    Private Function Button1(form As Form) As Button
        Return form.Controls.OfType(Of Button).Single()
    End Function

    Private Sub Click(grid As UltraGrid, row As Integer)
        ' Column 1 is a data cell, not the row header at -1, so with FullRowSelect the click
        ' selects the whole row; the point lies 2 pixels inside the cell's corner.
        Dim bounds As Rectangle = grid.GetCellDisplayRectangle(1, row, False)
        Dim args As New MouseEventArgs(MouseButtons.Left, 1, bounds.X + 2, bounds.Y + 2, 0)
        ' OnMouseDown and OnMouseUp are protected members of DataGridView, so reflection calls
        ' them directly. This gives the grid a left click without a real pointer or window focus.
        For Each name As String In {"OnMouseDown", "OnMouseUp"}
            GetType(DataGridView).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {args})
        Next
    End Sub

    Private Function SelectorTexts(grid As UltraGrid) As String()
        ' Refresh repaints synchronously, so OnCellPainting has run the filter on each visible
        ' header before the Tags are read. A row that was never painted has no Tag, and reading
        ' its ChildElements would then throw, so every row must fit on screen.
        grid.Refresh()
        ' Each row becomes its header's text children joined by "|". A header holding one child
        ' with "3" reads "3", and two children would read "3|3".
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", CType(r.HeaderCell.Tag, UIElement).ChildElements.Cast(Of TextUIElement).Select(Function(t) t.Text))).ToArray()
    End Function

    <Fact>
    Public Sub StartShowsGridAndButton()
        Using form As Form1 = ShowForm1()
            Assert.Equal("Form1", form.Text)
            Assert.True(Grid(form).Visible)
            Assert.Equal("Button1", Button1(form).Text)
        End Using
    End Sub

    <Fact>
    Public Sub GridShowsGeneratedRows()
        Using form As Form1 = ShowForm1()
            Dim g As UltraGrid = Grid(form)
            Assert.Equal({"Key", "Date", "Column 2", "Column 3", "Column 4"}, g.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))
            Assert.Equal(Enumerable.Range(0, 10), g.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells(0).Value)))
            Assert.StartsWith("Column 0", g.Rows(9).Cells(2).Value)
            Assert.IsType(Of DBNull)(g.Rows(9).Cells(3).Value)
        End Using
    End Sub

    <Fact>
    Public Sub Button1AddsRowWithNextKey()
        Using form As Form1 = ShowForm1()
            Button1(form).PerformClick()
            Button1(form).PerformClick()
            ' Skip(10) passes the ten generated rows with keys 0 to 9. Two clicks must add keys 10
            ' and 11, each one past the highest key so far.
            Assert.Equal({10, 11}, Grid(form).Rows.Cast(Of DataGridViewRow).Skip(10).Select(Function(r) CInt(r.Cells(0).Value)))
        End Using
    End Sub

    <Fact>
    Public Sub ClickSelectsThatRowAlone()
        Using form As Form1 = ShowForm1()
            Dim g As UltraGrid = Grid(form)
            Click(g, 2)
            Click(g, 5)
            ' After row 2 and then row 5 are clicked, only row 5 may stay selected.
            Assert.Equal({5}, g.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) r.Index))
            ' The stub clears MultiSelect after InitializeLayout only when SelectTypeRow is
            ' SingleAutoDrag, so this checks the layout handler's choice.
            Assert.False(g.MultiSelect)
        End Using
    End Sub

    <Fact>
    Public Sub InitializeLayoutSetsRowSelectorAppearance()
        Using form As Form1 = ShowForm1()
            Dim look As Appearance = Grid(form).DisplayLayout.Override.RowSelectorAppearance
            Assert.Equal("Arial", look.FontData.Name)
            Assert.Equal(10.0F, look.FontData.SizeInPoints)
            Assert.Equal(HAlign.Center, look.TextHAlign)
            Assert.Equal(Alpha.Transparent, look.ImageAlpha)
        End Using
    End Sub

    <Fact>
    Public Sub RowSelectorsShowRowNumbers()
        Using form As Form1 = ShowForm1()
            Dim g As UltraGrid = Grid(form)
            Dim numbers As String() = Enumerable.Range(0, 10).Select(Function(i) i.ToString).ToArray()
            Assert.Equal(numbers, SelectorTexts(g))
            ' The second read catches a filter that adds children on every paint. Each header's
            ' element persists in its Tag, so a filter like that would turn "0" into "0|0".
            Assert.Equal(numbers, SelectorTexts(g))
            Button1(form).PerformClick()
            ' The added row gets the next index, 10, and its header must be painted with that
            ' text.
            Assert.Equal("10", SelectorTexts(g).Last())
        End Using
    End Sub

    <Fact>
    Public Sub FilterLeavesOtherElementsAlone()
        Dim other As New TextUIElement(Nothing, "x")
        ' The element has no row in its context chain. The filter is expected to decline it,
        ' returning False and adding no children.
        Assert.False(New NumbersInRowSelectors().BeforeCreateChildElements(other))
        Assert.Empty(other.ChildElements)
    End Sub

End Class
