' Implements an IP address entry control made of four digit-only octet text boxes separated by
' three dot boxes. Each octet's key handlers pass their octet number to shared KeyDown and
' KeyPress routines. Those routines filter characters and move focus between octets, and
' Validate_OCTET clamps an out-of-range octet to its bound. Per-octet bounds live in two arrays
' indexed 1 to 4, and several paths use a box's Tag as that index. Leaving the first or last octet
' by arrow or Enter raises GotoPreviousControl or GotoNextControl so the host can move focus.
' SetEditIp loads a dotted string into the boxes, IPText reads them back, and ValidateIP checks
' all four, rejecting empty boxes.
#Region "IMPORTS"
Imports System.ComponentModel
Imports Microsoft.VisualBasic

#End Region

Public Class IPBOX
    ''' <summary>
    ''' Raised by Up or Left at the start of octet 1 once its value passes the bounds check, an
    ''' empty box included; the control does not move focus itself.
    ''' </summary>
    Public Event GotoPreviousControl()
    ''' <summary>
    ''' Raised from octet 4 by Right or Down at the end of its text, or by Enter, once the value
    ''' passes the bounds check; the host decides where focus goes.
    ''' </summary>
    Public Event GotoNextControl()
    ''' <summary>
    ''' Upper bound per octet, indexed by octet number 1 to 4; element 0 is reachable through
    ''' OctetMax(0) but no check reads it.
    ''' </summary>
    Private lng_OCTET_MAX() As Long = {255, 255, 255, 255, 255}
    ''' <summary>
    ''' Lower bound per octet with the same indexing; declared with upper bound 4, so it also has
    ''' five elements, all starting at 0, giving a default range of 0 to 255.
    ''' </summary>
    Private lng_OCTET_MIN(4) As Long

#Region "PROPERTIES"


    ''' <summary>
    ''' Default indexed property, so ipBox(2) = 10 sets the minimum of octet 2. An index outside 0
    ''' to 4 throws inside the Try and is swallowed: Get then returns 0 and Set changes nothing. Min
    ''' and max are not compared, so a minimum above the maximum is accepted.
    ''' </summary>
    Default Public Property OctetMin(ByVal int_INDEX As Integer) As Long
        Get
            Try
                OctetMin = lng_OCTET_MIN(int_INDEX)
            Catch
            End Try
        End Get
        Set(ByVal Value As Long)
            Try
                lng_OCTET_MIN(int_INDEX) = Value
            Catch
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Same indexing and error swallowing as OctetMin; a failed Get returns 0.
    ''' </summary>
    Public Property OctetMax(ByVal int_INDEX As Integer) As Long
        Get
            Try
                OctetMax = lng_OCTET_MAX(int_INDEX)
            Catch
            End Try
        End Get
        Set(ByVal Value As Long)
            Try
                lng_OCTET_MAX(int_INDEX) = Value
            Catch
            End Try
        End Set
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Numbers other than 1 to 4 fall back to the first octet, so Focus() with no argument and
    ''' Focus(9) behave alike.
    ''' </summary>
    Public Sub Focus(Optional ByVal int_OCTET As Integer = 1)
        Select Case int_OCTET
            Case 1
                txt_OCTET1.Focus()
            Case 2
                txt_OCTET2.Focus()
            Case 3
                txt_OCTET3.Focus()
            Case 4
                txt_OCTET4.Focus()
            Case Else
                txt_OCTET1.Focus()
        End Select
    End Sub
    Public Sub SetEditIp(ByVal str_VALUE As String)
        If str_VALUE Like "*#.*#.*#.*#" Then
            Dim characters() As Char = str_VALUE.ToCharArray
            Dim ocnt As Integer = 0
            Dim str_buffer As String = ""
            Dim i As Integer = 0
            ' Characters accumulate in str_buffer until a dot, which flushes them to the next
            ' octet box; a run longer than three characters becomes "0". Tracing "192.1680.1.5":
            ' octet 1 gets "192", octet 2 "0", octet 3 "1", and "5" is left for octet 4.
            For i = 0 To UBound(characters)
                If characters(i) <> "." Then
                    str_buffer = str_buffer & characters(i)
                Else
                    ocnt = ocnt + 1
                    Select Case ocnt
                        Case 1
                            Me.txt_OCTET1.Text = IIf(Len(str_buffer) <= 3, str_buffer, "0")
                        Case 2
                            Me.txt_OCTET2.Text = IIf(Len(str_buffer) <= 3, str_buffer, "0")
                        Case 3
                            Me.txt_OCTET3.Text = IIf(Len(str_buffer) <= 3, str_buffer, "0")
                    End Select
                    str_buffer = ""
                End If
            Next
            ' Whatever follows the last dot lands here under the same length check, since
            ' TextBox.MaxLength limits typing only. Dots past the third reset the buffer, so
            ' "1.2.3.4.5" puts "5" here.
            Me.txt_OCTET4.Text = IIf(Len(str_buffer) <= 3, str_buffer, "0")
        End If
    End Sub
#End Region

#Region "READ-ONLY PROPERTIES"
    ''' <summary>
    ''' The separators come from the dot boxes' own text. Octets are returned as typed, so an empty
    ''' octet leaves two separators adjacent, and no range check is applied.
    ''' </summary>
    Public ReadOnly Property IPText() As String
        Get
            IPText = Me.txt_OCTET1.Text & Me.txt_DECIMAL1.Text & Me.txt_OCTET2.Text & Me.txt_DECIMAL2.Text & Me.txt_OCTET3.Text & Me.txt_DECIMAL3.Text & Me.txt_OCTET4.Text
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Get reports only the control's own color. Set walks Me.Controls, which holds direct children
    ''' only, so a TextBox nested inside another container keeps its old color.
    ''' </summary>
    Public Property IPBackcolor() As Color
        Get
            IPBackcolor = Me.BackColor
        End Get
        Set(ByVal Value As Color)
            Me.BackColor = Value
            Dim cItem As Control
            For Each cItem In Me.Controls
                If TypeOf cItem Is TextBox Then
                    cItem.BackColor = Value
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' Checks octets 1 to 4 in order with override on, so an empty box fails as well as one out of
    ''' range. At the first failure it stops: an out-of-range box is overwritten with the bound it
    ''' crossed, focused and fully selected, while an empty box is only focused. Later octets are
    ''' not checked, and True comes back only when all four pass. With default bounds,
    ''' "10","300","","1" returns False and octet 2 becomes "255"; octet 3 is never reached.
    ''' </summary>
    Public Function ValidateIP() As Boolean
        ' Five slots so that slot n is octet n, matching the bound arrays; slot 0 stays Nothing.
        Dim arr_TEXT_BOXES() As TextBox = New TextBox(4) {}
        Dim arr_CORRECTION() As Boolean = New Boolean(4) {}
        Dim int_COUNT As Integer = 0
        arr_TEXT_BOXES(1) = Me.txt_OCTET1
        arr_TEXT_BOXES(2) = Me.txt_OCTET2
        arr_TEXT_BOXES(3) = Me.txt_OCTET3
        arr_TEXT_BOXES(4) = Me.txt_OCTET4
        For int_COUNT = 1 To 4
            With arr_TEXT_BOXES(int_COUNT)
                Select Case Validate_OCTET(lng_OCTET_MIN(int_COUNT), lng_OCTET_MAX(int_COUNT), True, arr_TEXT_BOXES(int_COUNT))
                    Case 1
                        Invalid_Value_Message(Val(arr_TEXT_BOXES(int_COUNT).Text), lng_OCTET_MIN(int_COUNT), lng_OCTET_MAX(int_COUNT))
                        ValidateIP = False
                        .Text = lng_OCTET_MAX(int_COUNT)
                        .Focus()
                        .SelectAll()
                        Exit Function
                    Case -1
                        Invalid_Value_Message(Val(arr_TEXT_BOXES(int_COUNT).Text), lng_OCTET_MIN(int_COUNT), lng_OCTET_MAX(int_COUNT))
                        ValidateIP = False
                        .Text = lng_OCTET_MIN(int_COUNT)
                        .Focus()
                        .SelectAll()
                        Exit Function
                    Case -2
                        ValidateIP = False
                        .Focus()
                        Exit Function
                End Select
            End With
        Next int_COUNT
        ValidateIP = True
        Exit Function
    End Function

    Private Sub Invalid_Value_Message(ByVal lng_CURRENT_VALUE As Long, ByVal lng_MIN_VALUE As Long, ByVal lng_MAX_VALUE As Long)

    End Sub

    ''' <summary>
    ''' Return codes are 0 for valid, 1 for above max, -1 for below min and -2 for empty while
    ''' override is on. A non-empty box is range-tested with or without override. An empty box
    ''' without override returns 0, so a blank box is accepted while typing.
    ''' </summary>
    Private Function Validate_OCTET(ByVal int_MIN_VALUE As Integer, ByVal int_MAX_VALUE As Integer, ByVal bln_OVERRIDE As Boolean, ByRef obj_TEXT_BOX As TextBox) As Integer
        If Len(obj_TEXT_BOX.Text) > 0 Then
            ' Val reads leading digits and stops at the first other character, so "12a" counts as
            ' 12.
            Dim int_CURRENT_VALUE As Integer = Val(obj_TEXT_BOX.Text)
            ' Both bounds are inclusive: with 0 and 255, "255" returns 0 and "256" returns 1.
            If int_CURRENT_VALUE <= int_MAX_VALUE And int_CURRENT_VALUE >= int_MIN_VALUE Then
                Validate_OCTET = 0      'TEXT IS VALID
            ElseIf int_CURRENT_VALUE > int_MAX_VALUE Then
                Validate_OCTET = 1      'VALUE IS TOO LARGE
            Else
                Validate_OCTET = -1     'VALUE IS TOO SMALL
            End If
        Else
            If Not bln_OVERRIDE Then
                Validate_OCTET = 0      'CONTROL IS EMPTY, 
            ElseIf Len(obj_TEXT_BOX.Text) = 0 Then
                Validate_OCTET = -2     'OVERRIDE ON BUT NO VALUE IN CONTROL
            End If
        End If
    End Function

    ''' <summary>
    ''' Validates the box being left, not the target, with bounds looked up by that box's Tag, which
    ''' must therefore convert to its octet number 1 to 4. A valid or empty value moves focus to
    ''' octet int_INDEX; an index outside 1 to 4 leaves focus where it is. An out-of-range value is
    ''' replaced with the crossed bound and selected, and focus stays. With default bounds, "300" in
    ''' octet 1 becomes "255", selected, in octet 1.
    ''' </summary>
    Private Sub Set_Octet_Focus(ByVal int_INDEX As Integer, ByRef obj_TEXT_BOX As TextBox)
        Select Case Validate_OCTET(lng_OCTET_MIN(obj_TEXT_BOX.Tag), lng_OCTET_MAX(obj_TEXT_BOX.Tag), False, obj_TEXT_BOX)
            Case 0
                Select Case int_INDEX
                    Case 1
                        With Me.txt_OCTET1
                            .Focus()
                        End With
                    Case 2
                        With Me.txt_OCTET2
                            .Focus()
                        End With
                    Case 3
                        With Me.txt_OCTET3
                            .Focus()
                        End With
                    Case 4
                        With Me.txt_OCTET4
                            .Focus()
                        End With
                End Select
            Case 1
                With obj_TEXT_BOX
                    Invalid_Value_Message(Val(.Text), lng_OCTET_MIN(.Tag), lng_OCTET_MAX(.Tag))
                    .Text = lng_OCTET_MAX(.Tag)
                    .SelectAll()
                End With
            Case -1
                With obj_TEXT_BOX
                    Invalid_Value_Message(Val(.Text), lng_OCTET_MIN(.Tag), lng_OCTET_MAX(.Tag))
                    .Text = lng_OCTET_MIN(.Tag)
                    .SelectAll()
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Runs before the character is inserted, and setting e.Handled drops it, so only digits and
    ''' backspace reach the box. A dot is always dropped; on octets 1 to 3 it also tries to move to
    ''' the next octet through Set_Octet_Focus. So typing "192." in octet 1 ends in octet 2 with no
    ''' dot inserted. Every other character, letters and minus signs included, is discarded.
    ''' </summary>
    Private Sub Handle_KEYPRESS_Keys(ByVal int_INDEX As Integer, ByRef e As System.Windows.Forms.KeyPressEventArgs)
        Dim txt As TextBox
        ' int_INDEX comes from the per-box handlers as 1 to 4; any other value would leave txt as
        ' Nothing.
        Select Case int_INDEX
            Case 1
                txt = Me.txt_OCTET1
            Case 2
                txt = Me.txt_OCTET2
            Case 3
                txt = Me.txt_OCTET3
            Case 4
                txt = Me.txt_OCTET4
        End Select
        Select Case Asc(e.KeyChar)
            Case Asc(vbBack)
                e.Handled = False
                Exit Select
            Case Asc(".")
                e.Handled = True
                If int_INDEX < 4 Then Set_Octet_Focus(int_INDEX + 1, txt)
                Exit Select
            Case Asc("0") To Asc("9")
                e.Handled = False
                Exit Select
            Case Else
                e.Handled = True
                Exit Select
        End Select
    End Sub

#Region "KEY DOWN EVENT HANDLER"
    ''' <summary>
    ''' KeyDown fires before the key edits the text, so the lengths and caret positions tested here
    ''' are those from before the key acts.
    ''' </summary>
    Private Sub Handle_KEYDOWN_keys(ByVal int_INDEX As Integer, ByRef e As System.Windows.Forms.KeyEventArgs)
        'RESPONSIBLE FOR: BACKSPACE HANDLING, MOVEMENT BETWEEN OCTETS WITH THE ARROW KEYS, ENTER KEY (MOVE TO NEXT CONTROL)
        Dim txt As TextBox
        Select Case int_INDEX
            Case 1
                txt = Me.txt_OCTET1
            Case 2
                txt = Me.txt_OCTET2
            Case 3
                txt = Me.txt_OCTET3
            Case 4
                txt = Me.txt_OCTET4
        End Select
        Select Case e.KeyCode
            Case Keys.Back
                e.Handled = False
                ' With one character or none, backspace also moves to the previous octet after the
                ' current one is checked. For example, octet 2 holding "7" sends focus to octet 1,
                ' whose Enter handler selects all its text.
                If Len(txt.Text) <= 1 Then If int_INDEX > 1 Then Set_Octet_Focus(int_INDEX - 1, txt)
                Exit Select
            Case Keys.Delete
                e.Handled = False
                Exit Select
            Case Keys.Up, Keys.Left
                ' Leaves only when the caret is at the start. Entering an octet selects all of it,
                ' which puts SelectionStart at 0, so Left pressed right after arriving moves on at
                ' once.
                If txt.SelectionStart = 0 Then
                    If int_INDEX > 1 Then
                        Set_Octet_Focus(int_INDEX - 1, txt)
                    Else
                        ' Octet 1 has no octet to its left, so its value is checked here before
                        ' the host is asked to move focus back; an empty box passes because
                        ' override is off.
                        Select Case Validate_OCTET(lng_OCTET_MIN(txt.Tag), lng_OCTET_MAX(txt.Tag), False, txt)
                            Case 0
                                RaiseEvent GotoPreviousControl()
                            Case 1
                                With txt
                                    Invalid_Value_Message(Val(.Text), lng_OCTET_MIN(.Tag), lng_OCTET_MAX(.Tag))
                                    .Text = lng_OCTET_MAX(.Tag)
                                    .SelectAll()
                                End With
                            Case -1
                                With txt
                                    Invalid_Value_Message(Val(.Text), lng_OCTET_MIN(.Tag), lng_OCTET_MAX(.Tag))
                                    .Text = lng_OCTET_MIN(.Tag)
                                    .SelectAll()
                                End With
                        End Select
                    End If
                End If
                Exit Select
            Case Keys.Down, Keys.Right
                ' Leaves only when the caret is at the end. After entry all text is selected with
                ' SelectionStart 0, so Right in a box holding "12" first moves the caret. An empty
                ' box moves on at once, since 0 equals its length 0.
                If txt.SelectionStart = Len(txt.Text) Then
                    If int_INDEX < 4 Then
                        Set_Octet_Focus(int_INDEX + 1, txt)
                    Else
                        ' Same check as at octet 1, but here e.Handled is set before the event so
                        ' the box does not also act on the key.
                        Select Case Validate_OCTET(lng_OCTET_MIN(txt.Tag), lng_OCTET_MAX(txt.Tag), False, txt)
                            Case 0
                                e.Handled = True
                                RaiseEvent GotoNextControl()
                            Case 1
                                With txt
                                    Invalid_Value_Message(Val(.Text), lng_OCTET_MIN(.Tag), lng_OCTET_MAX(.Tag))
                                    .Text = lng_OCTET_MAX(.Tag)
                                    .SelectAll()
                                End With
                            Case -1
                                With txt
                                    Invalid_Value_Message(Val(.Text), lng_OCTET_MIN(.Tag), lng_OCTET_MAX(.Tag))
                                    .Text = lng_OCTET_MIN(.Tag)
                                    .SelectAll()
                                End With
                        End Select
                    End If
                End If
                Exit Select
            ' Enter on octets 1 to 3 checks only the current box and advances; an empty box passes
            ' and stays empty.
            Case Keys.Enter
                Select Case int_INDEX
                    Case 4
                        If Len(txt_OCTET1.Text) = 0 Then
                            txt_OCTET1.Text = lng_OCTET_MIN(1)
                        End If
                        If Len(txt_OCTET2.Text) = 0 Then
                            txt_OCTET2.Text = lng_OCTET_MIN(2)
                        End If
                        If Len(txt_OCTET3.Text) = 0 Then
                            txt_OCTET3.Text = lng_OCTET_MIN(3)
                        End If
                        If Len(txt_OCTET4.Text) = 0 Then
                            txt_OCTET4.Text = lng_OCTET_MIN(4)
                        End If
                End Select
                ' After filling, only the current box is range-checked. On success, octet 4 raises
                ' GotoNextControl and other octets move focus one to the right; e.Handled is set
                ' only on success.
                Select Case Validate_OCTET(lng_OCTET_MIN(txt.Tag), lng_OCTET_MAX(txt.Tag), False, txt)
                    Case 0
                        Select Case int_INDEX
                            Case 4
                                RaiseEvent GotoNextControl()
                            Case Else
                                Set_Octet_Focus(int_INDEX + 1, txt)
                        End Select
                        e.Handled = True
                    Case 1
                        With txt
                            Invalid_Value_Message(Val(.Text), lng_OCTET_MIN(.Tag), lng_OCTET_MAX(.Tag))
                            .Text = lng_OCTET_MAX(.Tag)
                            .SelectAll()
                        End With
                    Case -1
                        With txt
                            Invalid_Value_Message(Val(.Text), lng_OCTET_MIN(.Tag), lng_OCTET_MAX(.Tag))
                            .Text = lng_OCTET_MIN(.Tag)
                            .SelectAll()
                        End With
                End Select
                Exit Select
        End Select
    End Sub
#End Region

#Region "OCTET 1 CONTROL 1 EVENTS"
#Region "OCTET 1 CONTROL 1 KEY DOWN"
    ''' <summary>
    ''' Each octet box forwards its keys with its own octet number, and the shared handlers rely on
    ''' that number, not on sender.
    ''' </summary>
    Private Sub txt_OCTET1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OCTET1.KeyDown
        Handle_KEYDOWN_keys(1, e)
    End Sub
#End Region
#Region "OCTET 1 CONTROL 1 KEY PRESS"
    Private Sub txt_OCTET1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_OCTET1.KeyPress
        Handle_KEYPRESS_Keys(1, e)
    End Sub
#End Region
#End Region

#Region "OCTET 2 CONTROL 2 EVENTS"
#Region "OCTET 2 CONTROL 2 KEY DOWN"
    Private Sub txt_OCTET2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OCTET2.KeyDown
        Handle_KEYDOWN_keys(2, e)
    End Sub
#End Region
#Region "OCTET 2 CONTROL 2 KEY PRESS"
    Private Sub txt_OCTET2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_OCTET2.KeyPress
        Handle_KEYPRESS_Keys(2, e)
    End Sub
#End Region
#End Region

#Region "OCTET 3 CONTROL 3 EVENTS"
#Region "OCTET 3 CONTROL 3 KEY DOWN"
    Private Sub txt_OCTET3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OCTET3.KeyDown
        Handle_KEYDOWN_keys(3, e)
    End Sub
#End Region
#Region "OCTET 3 CONTROL 3 KEY PRESS"
    Private Sub txt_OCTET3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_OCTET3.KeyPress
        Handle_KEYPRESS_Keys(3, e)
    End Sub
#End Region
#End Region

#Region "OCTET 4 CONTROL 4 EVENTS"
#Region "OCTET 4 CONTROL 4 KEY DOWN"
    Private Sub txt_OCTET4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OCTET4.KeyDown
        Handle_KEYDOWN_keys(4, e)
    End Sub
#End Region
#Region "OCTET 4 CONTROL 4 KEY PRESS"
    Private Sub txt_OCTET4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_OCTET4.KeyPress
        Handle_KEYPRESS_Keys(4, e)
    End Sub
#End Region
#End Region

#Region "OCTET 1 CONTROL 1 EVENTS"
#Region "OCTET 1 CONTROL 1 TEXT CHANGED"
    ''' <summary>
    ''' Auto-advances once a third character is in and the caret is at the end, so typing "192"
    ''' moves to octet 2. Editing inside an existing three-digit value does not jump. The move goes
    ''' through Set_Octet_Focus, so "300" is clamped and focus stays.
    ''' </summary>
    Private Sub txt_OCTET1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OCTET1.TextChanged
        If Len(Me.txt_OCTET1.Text) = 3 And Me.txt_OCTET1.SelectionStart = 3 Then
            Set_Octet_Focus(2, Me.txt_OCTET1)
        End If
    End Sub
#End Region
#End Region

#Region "OCTET 2 CONTROL 2 EVENTS"
#Region "OCTET 2 CONTROL 2 TEXT CHANGED"
    Private Sub txt_OCTET2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OCTET2.TextChanged
        If Len(Me.txt_OCTET2.Text) = 3 And Me.txt_OCTET2.SelectionStart = 3 Then
            Set_Octet_Focus(3, Me.txt_OCTET2)
        End If
    End Sub
#End Region
#End Region

#Region "OCTET 3 CONTROL 3 EVENTS"
#Region "OCTET 3 CONTROL 3 TEXT CHANGED"
    Private Sub txt_OCTET3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OCTET3.TextChanged
        If Len(Me.txt_OCTET3.Text) = 3 And Me.txt_OCTET3.SelectionStart = 3 Then
            Set_Octet_Focus(4, Me.txt_OCTET3)
        End If
    End Sub
#End Region
#End Region

#Region "OCTET 4 CONTROL 4 EVENTS"
#Region "OCTET 4 CONTROL 4 TEXT CHANGED"
    ''' <summary>
    ''' Octet 4 has no next octet, so it targets itself: a valid three-digit value keeps focus
    ''' there, and an out-of-range one is clamped to the bound and selected.
    ''' </summary>
    Private Sub txt_OCTET4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OCTET4.TextChanged
        If Len(Me.txt_OCTET4.Text) = 3 And Me.txt_OCTET4.SelectionStart = 3 Then
            Set_Octet_Focus(4, Me.txt_OCTET4)
        End If
    End Sub
#End Region
#End Region

#Region "DECIMAL POINT MOUSE DOWN HANDLERS"
    ''' <summary>
    ''' Clicking a dot box sends focus to the octet on its left, so a click on a separator edits the
    ''' preceding octet.
    ''' </summary>
    Private Sub txt_DECIMAL1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txt_DECIMAL1.MouseDown
        Me.txt_OCTET1.Focus()
    End Sub
    Private Sub txt_DECIMAL2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txt_DECIMAL2.MouseDown
        Me.txt_OCTET2.Focus()
    End Sub
    Private Sub txt_DECIMAL3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txt_DECIMAL3.MouseDown
        Me.txt_OCTET3.Focus()
    End Sub
#End Region

#Region "OCTET ENTER EVENT HANDLERS"
    ''' <summary>
    ''' Selecting all on entry lets a typed digit replace the old value and sets SelectionStart to
    ''' 0, which the arrow-key tests in Handle_KEYDOWN_keys depend on.
    ''' </summary>
    Private Sub txt_OCTET1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OCTET1.Enter
        Me.txt_OCTET1.SelectAll()
    End Sub
    Private Sub txt_OCTET2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OCTET2.Enter
        Me.txt_OCTET2.SelectAll()
    End Sub
    Private Sub txt_OCTET3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OCTET3.Enter
        Me.txt_OCTET3.SelectAll()
    End Sub
    Private Sub txt_OCTET4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OCTET4.Enter
        Me.txt_OCTET4.SelectAll()
    End Sub
#End Region

    ''' <summary>
    ''' Fits the control to its boxes: the height of the first dot box and the sum of all seven box
    ''' widths. For example, four 25-pixel octets and three 8-pixel dots give 124 pixels.
    ''' </summary>
    Private Sub IPBOX_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        With Me
            .Height = .txt_DECIMAL1.Height
        End With
        With Me
            Dim fl_TOTAL_WIDTH As Single = Me.txt_DECIMAL1.Width + Me.txt_DECIMAL2.Width + Me.txt_DECIMAL3.Width + Me.txt_OCTET1.Width + Me.txt_OCTET2.Width + Me.txt_OCTET3.Width + Me.txt_OCTET4.Width
            .Width = fl_TOTAL_WIDTH
        End With
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub
End Class
