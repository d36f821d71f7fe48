' Stand-in for the grid library's UltraGrid: only the members that src/ calls. WinForms'
' DataGridView shows the bound data; the grid runs its CreationFilter on each row selector.
Namespace Infragistics.Win.UltraWinGrid

    Public Enum SelectType
        [Default]
        SingleAutoDrag
    End Enum

    Public Class UltraGridOverride
        Public Property SelectTypeRow As SelectType
        Public ReadOnly Property RowSelectorAppearance As New Appearance
    End Class

    Public Class UltraGridLayout
        Public ReadOnly Property Override As New UltraGridOverride
    End Class

    Public Class InitializeLayoutEventArgs
        Inherits EventArgs

        Public Sub New(layout As UltraGridLayout)
            Me.Layout = layout
        End Sub

        Public ReadOnly Property Layout As UltraGridLayout
    End Class

    Public Class UltraGridRow
        Private ReadOnly gridRow As DataGridViewRow

        Public Sub New(gridRow As DataGridViewRow)
            Me.gridRow = gridRow
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return gridRow.Index
            End Get
        End Property
    End Class

    Public Class RowSelectorUIElement
        Inherits UIElement

        Public Sub New(row As UltraGridRow)
            MyBase.New(Nothing, row)
        End Sub
    End Class

    Public Class UltraGrid
        Inherits DataGridView

        Public Event InitializeLayout As EventHandler(Of InitializeLayoutEventArgs)

        Public Sub New()
            AllowUserToAddRows = False
            SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End Sub

        Public ReadOnly Property DisplayLayout As New UltraGridLayout

        Public Property CreationFilter As IUIElementCreationFilter

        Protected Overrides Sub OnDataSourceChanged(e As EventArgs)
            MyBase.OnDataSourceChanged(e)
            RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs(DisplayLayout))
            MultiSelect = DisplayLayout.Override.SelectTypeRow <> SelectType.SingleAutoDrag
        End Sub

        ' Row headers are the row selectors. Each keeps its element in the header cell's Tag, so
        ' the filter's children last from one paint to the next.
        Protected Overrides Sub OnCellPainting(e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            ' Only row headers reach the filter in this stub. The real UltraGrid passes every UI
            ' element it creates through its CreationFilter, so a filter written against it must
            ' check what kind of element it receives.
            If e.ColumnIndex <> -1 OrElse e.RowIndex < 0 OrElse CreationFilter Is Nothing Then Return
            Dim header As DataGridViewRowHeaderCell = Rows(e.RowIndex).HeaderCell
            If header.Tag Is Nothing Then header.Tag = New RowSelectorUIElement(New UltraGridRow(Rows(e.RowIndex)))
            Dim element As RowSelectorUIElement = header.Tag
            element.Rect = e.CellBounds
            If CreationFilter.BeforeCreateChildElements(element) Then
                Dim look As Appearance = DisplayLayout.Override.RowSelectorAppearance
                e.PaintBackground(e.ClipBounds, False)
                If look.ImageAlpha <> Alpha.Transparent Then e.PaintContent(e.ClipBounds)
                Using font As New Font(look.FontData.Name, look.FontData.SizeInPoints),
                      brush As New SolidBrush(e.CellStyle.ForeColor), format As New StringFormat
                    format.Alignment = CType(look.TextHAlign, StringAlignment)
                    format.LineAlignment = CType(look.TextVAlign, StringAlignment)
                    For Each child As TextUIElement In element.ChildElements.OfType(Of TextUIElement)()
                        e.Graphics.DrawString(child.Text, font, brush, child.Rect, format)
                    Next
                End Using
                e.Handled = True
            End If
            CreationFilter.AfterCreateChildElements(element)
        End Sub
    End Class

End Namespace
