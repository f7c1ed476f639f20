''' <summary>
''' The news ticker under the sponsor pictures. Its text moves from right to left, ScrollSpeed pixels
''' a step on a timer of its own. Once the text has wholly left the control it starts again from the
''' right and TextScrollComplete is raised. MarqueeText and Text are one value.
''' </summary>
Public Class ScrollingMarque
    Inherits Control

    Public Event TextScrollComplete()

    Private WithEvents tmr_STEP As New Timer With {.Interval = 40, .Enabled = True}
    Private mint_POSITION As Integer

    Public Property ScrollSpeed As Integer = 1
    Public Property TextShadow As Boolean
    Public Property ShadowColor As Color = Color.Black

    Public Sub New()
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
    End Sub

    Public Property MarqueeText() As String
        Get
            Return Text
        End Get
        Set(ByVal Value As String)
            Text = Value
        End Set
    End Property

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        MyBase.OnTextChanged(e)
        mint_POSITION = Width
        Invalidate()
    End Sub

    Private Sub tmr_STEP_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr_STEP.Tick
        mint_POSITION -= ScrollSpeed
        If mint_POSITION + TextRenderer.MeasureText(Text, Font).Width < 0 Then
            mint_POSITION = Width
            RaiseEvent TextScrollComplete()
        End If
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim int_TOP As Integer = (Height - Font.Height) \ 2
        If TextShadow Then
            TextRenderer.DrawText(e.Graphics, Text, Font, New Point(mint_POSITION + 1, int_TOP + 1), ShadowColor)
        End If
        TextRenderer.DrawText(e.Graphics, Text, Font, New Point(mint_POSITION, int_TOP), ForeColor)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then tmr_STEP.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
