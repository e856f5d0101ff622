Imports System.Reflection

Public Class MiniButtonTests
    ''' <summary>
    ''' Non-public ImageList properties of the button. The tests show index 0 as the normal list, 1
    ''' as disabled, 2 as hover and 3 as pressed.
    ''' </summary>
    Private ReadOnly Lists() As String = {"imgButtons", "imgButtonsNo", "imgButtonsOver", "imgButtonsClick"}
    Private clicks As Integer = 0

    ' Gives image i of list k a colour of its own, so the shown image tells its list and index.
    Private Shared Function ColorOf(ByVal k As Integer, ByVal i As Integer) As Color
        ' Red encodes the list and green and blue encode the index, so each pair maps to its own
        ' colour. For example, list 2 and image 9 give (153, 153, 51).
        Return Color.FromArgb(255, 51 * (k + 1), 51 * (i Mod 6), 51 * (i \ 6))
    End Function

    Private Function NewButton(ByVal form As Form) As NControlMiniButton
        Dim btn As New NControlMiniButton
        For k As Integer = 0 To Lists.Length - 1
            Dim list As ImageList = Member(Of ImageList)(btn, Lists(k))
            list.Images.Clear()
            ' There are 28 images, with indexes 0 to 27, so 27 is the last index the clamp test
            ' expects.
            For i As Integer = 0 To 27
                Dim bmp As New Bitmap(40, 21)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(ColorOf(k, i))
                End Using
                list.Images.Add(bmp)
            Next
        Next
        AddHandler btn.Click, Sub(s, e) clicks += 1
        form.Controls.Add(btn)
        Return btn
    End Function

    Private Shared Function Member(Of T)(ByVal btn As NControlMiniButton, ByVal name As String) As T
        ' Reads a non-public instance property by reflection and casts it to T.
        Return CType(GetType(NControlMiniButton).GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(btn), T)
    End Function

    Private Shared Sub Raise(ByVal ctl As Control, ByVal name As String, ByVal e As EventArgs)
        ' Calls Control's protected On* method directly, which raises the event without real mouse
        ' input.
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {e})
    End Sub

    Private Shared Function Shown(ByVal btn As NControlMiniButton) As Color
        ' Every image is a single solid colour, so the top-left pixel identifies which image is
        ' shown.
        Return CType(btn.BackgroundImage, Bitmap).GetPixel(0, 0)
    End Function

    Private Shared ReadOnly Press As New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)

    <Fact>
    Public Sub ShowsTheSelectedImagesAndRaisesClick()
        Using form As New Form
            Dim btn As NControlMiniButton = NewButton(form)
            btn.ButtonType2 = NControlMiniButton.ButonTypeText.TypeModify
            Raise(btn, "OnClick", EventArgs.Empty)
            ' Before the form loads, OnClick does not raise the button's Click.
            Assert.Equal(0, clicks)                       ' nothing before Load
            form.Show()
            Application.DoEvents()

            ' TypeModify selects image 4 of the normal list.
            Assert.Equal(ColorOf(0, 4), Shown(btn))
            btn.ButtonType = 9
            Assert.Equal(ColorOf(0, 9), Shown(btn))
            Raise(btn, "OnMouseEnter", EventArgs.Empty)
            Assert.Equal(ColorOf(2, 9), Shown(btn))
            Raise(btn, "OnMouseDown", Press)            ' a mouse click: down, click, up
            Assert.Equal(ColorOf(3, 9), Shown(btn))
            Raise(btn, "OnClick", EventArgs.Empty)
            Raise(btn, "OnMouseUp", Press)
            Assert.Equal(ColorOf(0, 9), Shown(btn))
            Assert.Equal(1, clicks)

            ' The hidden button and the focus label each raise the button's Click too, bringing
            ' the count from 1 to 3.
            Member(Of Button)(btn, "btnHiddenButton").PerformClick()
            Raise(Member(Of Label)(btn, "btnFocus"), "OnClick", EventArgs.Empty)
            Assert.Equal(3, clicks)

            ' When the hidden button gets focus, the focus label is shown.
            Member(Of Button)(btn, "btnHiddenButton").Focus()
            Application.DoEvents()
            Assert.True(Member(Of Label)(btn, "btnFocus").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub DisabledButtonShowsItsImageAndRaisesNoClick()
        Using form As New Form
            Dim btn As NControlMiniButton = NewButton(form)
            btn.ButtonType = 3
            form.Show()
            ' Setting ButtonEnabled after the form is shown disables the control and switches to
            ' the disabled list at the same index. Hover, press and click then neither change the
            ' image nor raise Click.
            btn.ButtonEnabled = False

            Assert.False(btn.Enabled)
            Assert.Equal(ColorOf(1, 3), Shown(btn))
            Raise(btn, "OnMouseEnter", EventArgs.Empty)
            Raise(btn, "OnMouseDown", Press)
            Raise(btn, "OnClick", EventArgs.Empty)
            Raise(Member(Of Label)(btn, "btnFocus"), "OnClick", EventArgs.Empty)
            Assert.Equal(ColorOf(1, 3), Shown(btn))
            Assert.Equal(0, clicks)
        End Using
    End Sub

    <Fact>
    Public Sub TypeAboveTheLastImageIsClampedAtLoad()
        Using form As New Form
            Dim btn As NControlMiniButton = NewButton(form)
            ' Types above the last index are clamped when the form loads: 40 becomes 27.
            btn.ButtonType = 40
            form.Show()

            Assert.Equal(27, btn.ButtonType)
            Assert.Equal(ColorOf(0, 27), Shown(btn))
        End Using
    End Sub
End Class
