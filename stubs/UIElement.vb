' Stand-in for the grid library's UI elements and appearance: only the members that src/ calls.
Namespace Infragistics.Win

    Public Interface IUIElementCreationFilter
        Sub AfterCreateChildElements(parent As UIElement)
        Function BeforeCreateChildElements(parent As UIElement) As Boolean
    End Interface

    Public MustInherit Class UIElement
        Private ReadOnly parentElement As UIElement
        Private ReadOnly context As Object

        Protected Sub New(parent As UIElement, context As Object)
            parentElement = parent
            Me.context = context
        End Sub

        Public Property Rect As Rectangle

        Public ReadOnly Property ChildElements As New List(Of UIElement)

        ' The element's bounds less the one-pixel border.
        Public ReadOnly Property RectInsideBorders As Rectangle
            Get
                Dim inside As Rectangle = Rect
                inside.Inflate(-1, -1)
                Return inside
            End Get
        End Property

        ' The context object of the given type that this element or its nearest parent holds.
        Public Function GetContext(type As Type) As Object
            If type.IsInstanceOfType(context) Then Return context
            If parentElement Is Nothing Then Return Nothing
            Return parentElement.GetContext(type)
        End Function
    End Class

    Public Class TextUIElement
        Inherits UIElement

        Public Sub New(parent As UIElement, text As String)
            MyBase.New(parent, Nothing)
            Me.Text = text
        End Sub

        Public Property Text As String
    End Class

    Public Enum Alpha
        [Default]
        Transparent
    End Enum

    ' Default and Center stand in the order of StringAlignment's Near and Center.
    Public Enum HAlign
        [Default]
        Center
    End Enum

    Public Enum VAlign
        [Default]
        Middle
    End Enum

    Public Class FontData
        Public Property Name As String = Control.DefaultFont.Name
        Public Property SizeInPoints As Single = Control.DefaultFont.SizeInPoints
    End Class

    Public Class Appearance
        Public Property ImageAlpha As Alpha
        Public Property TextHAlign As HAlign
        Public Property TextVAlign As VAlign
        Public ReadOnly Property FontData As New FontData
    End Class

End Namespace
