' Builds a DataTable of sample rows, binds it to an UltraGrid on load and installs a creation
' filter that writes each row's index into its row selector. The InitializeLayout handler centres
' and sizes that selector text, and the button appends blank rows that the bound grid picks up.
' The filter works on each row selector's child elements before the grid would fill them.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Public Class Form1

    Private dt1 As DataTable
    ''' <summary>
    ''' Shared so every call draws from one seeded sequence.
    ''' </summary>
    Private Shared rnd As New Random

    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(Form1)
    End Sub

    ''' <summary>
    ''' Needs at least three columns, because each row is added with three values.
    ''' </summary>
    Private Function GetData(ByVal NumberOfRows As Integer, ByVal NumberOfColumns As Integer) As DataTable
        Dim columnNumber As Integer
        Dim dt As New DataTable() ' Just to have some data to display
        With dt
            For i As Integer = 1 To NumberOfColumns
                Select Case i
                    Case 1
                        With .Columns.Add("Key", GetType(Int32))
                            ' Rows are added with Nothing here, so the auto-increment supplies 0,
                            ' 1, 2 and so on.
                            .AutoIncrement = True
                        End With
                    Case 2
                        .Columns.Add("Date", GetType(DateTime))
                    Case Else
                        .Columns.Add("Column " & i - 1, GetType(String))
                End Select
            Next
            With .Rows
                For i As Integer = 1 To NumberOfRows
                    ' The date is now plus 0 to 4999 hours, and only the first string column gets
                    ' a value, so the rest stay null.
                    dt.Rows.Add(Nothing, Now.AddHours(rnd.Next(0, 5000)), "Column " & columnNumber & Environment.NewLine & ", Row " & i - 1)
                Next
            End With
            ' Marks the generated rows as unchanged.
            .AcceptChanges()
        End With
        Return dt
    End Function

    Private Function RandomString() As String
        Dim s As String
        For i As Integer = 1 To rnd.Next(5, 10)
            s &= RandomCharacter()
        Next
        Return s
    End Function

    Private Function RandomCharacter() As String
        Dim c As Integer = rnd.Next(65, 90)
        Return Chr(c)
    End Function

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dt1 = GetData(10, 5) ' 10 rows in 5 columns'
        UltraGrid1.DataSource = dt1
        UltraGrid1.CreationFilter = New NumbersInRowSelectors
    End Sub

    Private Sub UltraGrid1_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles UltraGrid1.InitializeLayout
        With e.Layout
            With .Override.RowSelectorAppearance
                .ImageAlpha = Alpha.Transparent
                .TextHAlign = Infragistics.Win.HAlign.Center
                .TextVAlign = Infragistics.Win.VAlign.Middle
                .FontData.Name = "Arial"
                .FontData.SizeInPoints = 10
            End With
        End With
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Apart from the auto-incremented Key, every field stays null.
        Dim newRow As DataRow = dt1.NewRow
        dt1.Rows.Add(newRow)
    End Sub

End Class

Public Class NumbersInRowSelectors
    Implements Infragistics.Win.IUIElementCreationFilter

    Public Sub AfterCreateChildElements(ByVal parent As UIElement) Implements IUIElementCreationFilter.AfterCreateChildElements

    End Sub

    ''' <summary>
    ''' Returning True for a row selector stops the grid from creating its default children, and any
    ''' other element falls through to False.
    ''' </summary>
    Public Function BeforeCreateChildElements(ByVal parent As UIElement) As Boolean Implements IUIElementCreationFilter.BeforeCreateChildElements
        If TypeOf parent Is RowSelectorUIElement Then
            Dim row As UltraGridRow = CType(parent.GetContext(GetType(UltraGridRow)), UltraGridRow)
            ' The index is zero-based, so the first row shows 0.
            Dim index As Integer = row.Index
            Dim textElement As TextUIElement
            ' When the grid rebuilds, the existing text element is reused instead of adding a
            ' second one.
            If parent.ChildElements.Count = 0 Then
                textElement = New TextUIElement(parent, index.ToString)
                parent.ChildElements.Add(textElement)
            Else
                textElement = CType(parent.ChildElements(0), TextUIElement)
                textElement.Text = index.ToString
            End If
            ' The bounds are reset on every pass so the text follows the selector when it is
            ' resized.
            textElement.Rect = parent.RectInsideBorders
            Return True
        End If
    End Function

End Class
