' Shows a dialog for entering or editing a game-server entry and hands the result to its owner
' through events instead of closing itself. The constructor optionally fills the fields from an
' existing cls_SERVER. Picture clicks and radio buttons stay in step through SelectGame and the
' CheckedChanged handlers, which also put a default port for the chosen game in the port box. The
' save handler checks the name, then the IP, then the port, and raises Accepted only when all
' three pass. Either event passes the form itself so the listener can close or reuse it.
Partial Public Class AddServer
#Region "> ENUMERATIONS > "
    '**************************************************************
    '* ENUMERATIONS
    '**************************************************************
#End Region

#Region "> CONSTANTS > "
    '**************************************************************
    '* CONSTANTS
    '* Public
    '* Private
    '**************************************************************

#End Region

#Region "> EVENTS > "
    '**************************************************************
    '* EVENTS
    '**************************************************************
    Public Event Canceled(ByRef obj_FORM As Form)
    Public Event Accepted(ByRef obj_FORM As Form, ByVal str_SERVER_NAME As String, ByVal str_IP As String, ByVal str_GAME_PORT As String, ByVal str_GAME As String, ByVal str_PASSWORD As String, ByVal MoonServer As Boolean)

#End Region

#Region "> VARIABLES > "
    '**************************************************************
    '* VARIABLES
    '* Public
    '* Private
    '**************************************************************
    Public bln_EDITMODE As Boolean
    Private mbln_MOON_SERVER As Boolean
#End Region

#Region "> OBJECTS > "
    '**************************************************************
    '* OBJECTS
    '* Public
    '* Private
    '**************************************************************
#End Region

#Region "> CONSTRUCTORS > "
    '**************************************************************
    '* CONSTRUCTORS
    '* Class_Initialize
    '* Class_Terminate
    '* General
    '**************************************************************
    Public Sub New(Optional ByRef obj_SERVER As cls_SERVER = Nothing)
        ' The game is chosen before the port is copied. Checking a radio button runs its
        ' CheckedChanged handler, which writes a default port, so copying .Port afterwards keeps
        ' the stored port.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call

        If Not obj_SERVER Is Nothing Then
            With obj_SERVER
                ' The match is case-insensitive against the same upper-case names that
                ' btn_SAVE_Click writes. If the game name matches no case, no radio button is set
                ' here.
                Select Case UCase$(.Game)
                    Case "BF1942"
                        radio_BF1942.Checked = True
                        SelectGame(pic_BF1942)
                    Case "DESERTCOMBAT"
                        radio_DC.Checked = True
                        SelectGame(pic_DC)
                    Case "CS:SOURCE"
                        radio_CS.Checked = True
                        SelectGame(pic_CS)
                    Case "HL2DM"
                        radio_HL2.Checked = True
                        SelectGame(pic_HL2)
                    Case "BF2"
                        radio_BF2.Checked = True
                        SelectGame(pic_BF2)
                    Case "DOD:SOURCE"
                        radio_DODS.Checked = True
                        SelectGame(pic_DODS)
                    Case "COD2"
                        radio_COD2.Checked = True
                        SelectGame(pic_COD2)
                End Select

                ' This flag is only read back in the Accepted event, so an edited entry keeps its
                ' value. A new entry passes the Boolean default, False.
                mbln_MOON_SERVER = .MoonServer

                txt_GAME_PORT.Text = .Port
                Ipbox1.SetEditIp(.IPAddress)
                txt_PASSWORD.Text = .Password
                txt_SERVER_NAME.Text = .ServerName
            End With

            ' A new entry defaults to BF1942, whose CheckedChanged handler puts 14567 in the port
            ' box.
            Me.Refresh()
        Else
            radio_BF1942.Checked = True
            SelectGame(pic_BF1942)
        End If

        ' The handler is wired by hand because AddServer_Load has no Handles clause.
        AddHandler MyBase.Load, AddressOf AddServer_Load
    End Sub

#End Region

#Region "> FUNCTIONS > "
    '**************************************************************
    '* FUNCTIONS
    '* Public
    '* Private
    '**************************************************************
    Private Function Validate_PORTS(ByVal lng_VALUE As Long) As Integer
        ' Returns 0 inside 0..65535, 1 above and -1 below, so the caller can clamp to the nearest
        ' limit. For example, 70000 gives 1 and -5 gives -1.
        If lng_VALUE >= 0 And lng_VALUE <= 65535 Then
            Return 0
        ElseIf lng_VALUE > 65535 Then
            Return 1
        Else
            Return -1
        End If
    End Function

#End Region

#Region "> SUBROUTINES > "
    '**************************************************************
    '* SUBROUTINES
    '* Public
    '* Private
    '**************************************************************
    Private Sub Invalid_Value_Message(ByVal lng_CURRENT_VALUE As Long)
        ' Only used for port values. The text quotes the parsed number, not the raw text the user
        ' typed.
        MessageBox.Show(lng_CURRENT_VALUE & " is not a valid value. Please enter a value between 0 and 65535.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub
#End Region

#Region "> EVENT PROCEDURES > "
    '**************************************************************
    '* EVENT PROCEDURES
    '**************************************************************
    Private Sub btn_SAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SAVE.Click
        ' The game names here must match the Select Case strings in the constructor, so a saved
        ' entry can be loaded again.
        Dim GAME As String
        If radio_BF1942.Checked Then GAME = "BF1942"
        If radio_CS.Checked Then GAME = "CS:SOURCE"
        If radio_DC.Checked Then GAME = "DESERTCOMBAT"
        If radio_HL2.Checked Then GAME = "HL2DM"
        If radio_BF2.Checked Then GAME = "BF2"
        If radio_DODS.Checked Then GAME = "DOD:SOURCE"
        If radio_COD2.Checked Then GAME = "COD2"

        ' The name is rejected if, after trimming, it is blank or equals the placeholder text in
        ' any letter case.
        If Not Trim$(UCase$(txt_SERVER_NAME.Text)) = "<ENTER SERVER NAME>" And Not Trim$(txt_SERVER_NAME.Text) = "" Then
            If Not Ipbox1.IPText = "" And Ipbox1.IPText Like "*#.*#.*#.*#" Then
                With txt_GAME_PORT
                    ' Val reads the leading number and stops at the first non-numeric character,
                    ' so "80x" is checked as 80.
                    Select Case Validate_PORTS(Val(txt_GAME_PORT.Text))
                        Case 0 ' STAY
                            ' The raw port text is passed on, not the parsed number. Closing the
                            ' form is left to whoever handles Accepted.
                            RaiseEvent Accepted(Me, txt_SERVER_NAME.Text, Ipbox1.IPText, txt_GAME_PORT.Text, GAME, txt_PASSWORD.Text, mbln_MOON_SERVER)
                        Case 1 ' TO HIGH
                            ' An out-of-range port is clamped to the nearest limit and selected,
                            ' but no event is raised, so the user has to press Save again. For
                            ' example, 70000 becomes "65535".
                            Invalid_Value_Message(Val(.Text))
                            .Text = "65535"
                            .Focus()
                            .SelectAll()
                        Case -1 ' TO LOW
                            Invalid_Value_Message(Val(.Text))
                            .Text = "0"
                            .Focus()
                            .SelectAll()
                    End Select
                End With
            Else
                MessageBox.Show("Please enter an IP Address.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        Else
            MessageBox.Show("Please enter a unique server name.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            With txt_SERVER_NAME
                .Focus()
                .SelectionStart = 0
                .SelectAll()
            End With
        End If
    End Sub

    Private Sub AddServer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub btn_CANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CANCEL.Click
        RaiseEvent Canceled(Me)
    End Sub
    ''' <summary>
    ''' Moves focus on from the IP control in tab order: forward to the port box here, and back to
    ''' the name box in the next handler.
    ''' </summary>
    Private Sub Ipbox1_GotoNextControl() Handles Ipbox1.GotoNextControl
        With txt_GAME_PORT
            .Focus()
            .SelectAll()
        End With
    End Sub
    Private Sub Ipbox1_GotoPreviousControl() Handles Ipbox1.GotoPreviousControl
        With txt_SERVER_NAME
            .Focus()
            .SelectAll()
        End With
    End Sub

    ''' <summary>
    ''' Marks the given picture with a sunken border, clears the border on every other PictureBox in
    ''' grp_GAME_SELECTION, and checks the matching radio button. Pictures are matched by Name, so
    ''' the Case strings must match the designer names. Checking a radio button that was unchecked
    ''' fires its CheckedChanged handler, which calls back here. That second call ends because the
    ''' radio button is already checked, so no further event fires.
    ''' </summary>
    Private Sub SelectGame(ByRef obj_PICTURE As PictureBox)
        Dim obj_CONTROL As Control
        Dim obj_PICTURE_CONTROL As PictureBox

        For Each obj_CONTROL In grp_GAME_SELECTION.Controls
            If TypeOf obj_CONTROL Is PictureBox Then
                obj_PICTURE_CONTROL = CType(obj_CONTROL, PictureBox)
                If Not obj_PICTURE_CONTROL.Name = obj_PICTURE.Name Then
                    obj_PICTURE_CONTROL.BorderStyle = BorderStyle.None
                Else
                    obj_PICTURE_CONTROL.BorderStyle = BorderStyle.Fixed3D
                    Select Case obj_PICTURE.Name
                        Case "pic_BF1942"
                            radio_BF1942.Checked = True
                        Case "pic_CS"
                            radio_CS.Checked = True
                        Case "pic_DC"
                            radio_DC.Checked = True
                        Case "pic_HL2"
                            radio_HL2.Checked = True
                        Case "pic_BF2"
                            radio_BF2.Checked = True
                        Case "pic_DODS"
                            radio_DODS.Checked = True
                        Case "pic_COD2"
                            radio_COD2.Checked = True
                    End Select
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the button being cleared and the one being set. The Checked
    ''' test makes only the newly selected game reset the port and the picture. Because picture
    ''' clicks go through these handlers, clicking a picture also resets the port to that game's
    ''' default.
    ''' </summary>
    Private Sub radio_BF1942_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radio_BF1942.CheckedChanged
        If radio_BF1942.Checked Then
            txt_GAME_PORT.Text = "14567"
            SelectGame(pic_BF1942)
        End If
    End Sub
    ''' <summary>
    ''' The Source-engine games (HL2DM, CS:SOURCE and DOD:SOURCE) share the default 27015.
    ''' </summary>
    Private Sub radio_HL2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radio_HL2.CheckedChanged
        If radio_HL2.Checked Then
            txt_GAME_PORT.Text = "27015"
            SelectGame(pic_HL2)
        End If
    End Sub
    Private Sub radio_CS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radio_CS.CheckedChanged
        If radio_CS.Checked Then
            txt_GAME_PORT.Text = "27015"
            SelectGame(pic_CS)
        End If
    End Sub
    ''' <summary>
    ''' DESERTCOMBAT uses the same default port as BF1942, 14567.
    ''' </summary>
    Private Sub radio_DC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radio_DC.CheckedChanged
        If radio_DC.Checked Then
            txt_GAME_PORT.Text = "14567"
            SelectGame(pic_DC)
        End If
    End Sub
    Private Sub radio_DODS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radio_DODS.CheckedChanged
        If radio_DODS.Checked Then
            txt_GAME_PORT.Text = "27015"
            SelectGame(pic_DODS)
        End If
    End Sub
    Private Sub radio_BF2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radio_BF2.CheckedChanged
        If radio_BF2.Checked Then
            txt_GAME_PORT.Text = "16567"
            SelectGame(pic_BF2)
        End If
    End Sub
    Private Sub radio_COD2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radio_COD2.CheckedChanged
        If radio_COD2.Checked Then
            txt_GAME_PORT.Text = "28960"
            SelectGame(pic_COD2)
        End If
    End Sub


    ''' <summary>
    ''' Picture clicks go through SelectGame, which checks the radio button and so also sets the
    ''' default port.
    ''' </summary>
    Private Sub pic_BF1942_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_BF1942.Click
        SelectGame(pic_BF1942)
    End Sub
    Private Sub pic_CS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_CS.Click
        SelectGame(pic_CS)
    End Sub
    Private Sub pic_DC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_DC.Click
        SelectGame(pic_DC)
    End Sub
    Private Sub pic_HL2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_HL2.Click
        SelectGame(pic_HL2)
    End Sub
    Private Sub pic_DODS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_DODS.Click
        SelectGame(pic_DODS)
    End Sub
    Private Sub pic_BF2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_BF2.Click
        SelectGame(pic_BF2)
    End Sub
    Private Sub pic_COD2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_COD2.Click
        SelectGame(pic_COD2)
    End Sub
#End Region

End Class
