' A small WinForms user control that shows one of 28 button images and passes clicks on to its own
' Click event. ButtonType and ButtonType2 both write the same index into Buttons, and
' ButtonEnabled sets SetEnabled; each setter calls SetButtonImage, which does nothing until Load
' sets FormLoadComplete. After Load, the mouse handlers switch the background between the normal,
' hover and pressed image lists at that same index, and the disabled state uses its own list.
' Clicks on the control itself, on btnHiddenButton or on btnFocus all go through ButtonClick,
' which drops them before Load or while disabled.
Imports System.ComponentModel

''' <summary>
''' 작은 사이즈의 버튼 컨트롤
''' </summary>
<DefaultEvent("Click")> _
Public Class NControlMiniButton

    ' 버튼의 종류
    Public Enum ButonTypeText
        ''' <summary>
        ''' Values run from 0 (TypeSearch) to 27 (TypeListAbsent), and each value is used directly
        ''' as the image index in every image list.
        ''' </summary>
        TypeSearch
        TypePrev
        TypeNext
        TypeToday
        TypeModify
        TypeRemove
        TypeMap
        Type10Milion
        Type1Milion
        Type1Thousand
        TypeReset
        TypePhoto
        TypeDiscount
        TypeWeek
        TypeMonth
        TypeOK
        TypeAdd
        TypeAll
        TypeOpen
        TypeClose
        TypeTerm
        TypeTermMonth
        TypeOption
        TypeCall
        TypeListAll
        TypeListDial
        TypeListReceive
        TypeListAbsent
    End Enum

    ' 버튼의 타입
    Private Buttons As Integer = 0

    ' 버튼의 활성화 상태 
    Private SetEnabled As Boolean = True

    ''' <summary>
    ''' Properties set before Load are only stored while this is False, and Load then applies them
    ''' in one step.
    ''' </summary>
    Private FormLoadComplete As Boolean = False

    ''' <summary>
    ''' Raised only from ButtonClick, always with this control as the sender.
    ''' </summary>
    Public Event Click(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' This is the integer view of Buttons and has no range check; for example, setting 3 selects
    ''' the TypeToday images.
    ''' </summary>
    Public Property ButtonType As Integer
        Set(ByVal value As Integer)
            Buttons = value
            SetButtonImage()
        End Set
        Get
            Return Buttons
        End Get
    End Property

    ''' <summary>
    ''' This is the enum view of the same field; for example, assigning TypeMap stores 6.
    ''' </summary>
    Public Property ButtonType2 As ButonTypeText
        Set(ByVal value As ButonTypeText)
            Buttons = value
            SetButtonImage()
        End Set
        Get
            Return Buttons
        End Get
    End Property

    ''' <summary>
    ''' Setting False also sets Me.Enabled to False and switches the background to the imgButtonsNo
    ''' image.
    ''' </summary>
    Public Property ButtonEnabled As Boolean
        Set(ByVal value As Boolean)
            SetEnabled = value
            SetButtonImage()
        End Set
        Get
            Return SetEnabled
        End Get
    End Property

    Private Sub NControlMiniButton_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Only values above TypeListAbsent (27), the last image index, are clamped here. Values set
        ' after Load are used as given, so they must stay within 0 to 27.
        If Buttons > ButonTypeText.TypeListAbsent Then
            Buttons = ButonTypeText.TypeListAbsent
        End If

        ' The flag must be set before the call, otherwise SetButtonImage would exit without
        ' drawing the first image.
        FormLoadComplete = True
        SetButtonImage()
    End Sub

    ''' <summary>
    ''' 버튼의 타입에 따라 이미지를 변경한다.
    ''' </summary>
    Private Sub SetButtonImage()
        If Not FormLoadComplete Then
            Exit Sub
        End If

        ' 버튼의 활성화 여부에 따라 컨트롤의 활성화 및 버튼 이미지를 변경함
        Me.Enabled = SetEnabled

        If SetEnabled Then
            Me.BackgroundImage = Me.imgButtons.Images(Buttons)
        Else
            Me.BackgroundImage = Me.imgButtonsNo.Images(Buttons)
        End If
    End Sub

    ' 버튼의 클릭 이벤트가 발생한 경우 
    Private Sub btnHiddenButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHiddenButton.Click
        ButtonClick(Me, e)
    End Sub

    Private Sub btnMiniButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click
        ButtonClick(Me, e)
    End Sub

    Private Sub btnFocus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFocus.Click
        ButtonClick(Me, e)
    End Sub

    ''' <summary>
    ''' Sender is replaced with Me, so subscribers see this control whichever inner control was
    ''' clicked.
    ''' </summary>
    Private Sub ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not FormLoadComplete Then
            Exit Sub
        End If
        If Not SetEnabled Then
            Exit Sub
        End If
        RaiseEvent Click(sender, e)
    End Sub

    Private Sub NControlMiniButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter

        If Not FormLoadComplete Then
            Exit Sub
        End If
        If Not SetEnabled Then
            Exit Sub
        End If
        ' Shows the hover image while the pointer is over the control.
        Me.BackgroundImage = Me.imgButtonsOver.Images(Buttons)
    End Sub

    Private Sub NControlMiniButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        If Not FormLoadComplete Then
            Exit Sub
        End If
        If Not SetEnabled Then
            Exit Sub
        End If
        ' Restores the normal image when the pointer leaves.
        Me.BackgroundImage = Me.imgButtons.Images(Buttons)
    End Sub

    Private Sub NControlMiniButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

        If Not FormLoadComplete Then
            Exit Sub
        End If
        If Not SetEnabled Then
            Exit Sub
        End If
        ' Shows the pressed image while the mouse button is held down.
        Me.BackgroundImage = Me.imgButtonsClick.Images(Buttons)
    End Sub

    Private Sub NControlMiniButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If Not FormLoadComplete Then
            Exit Sub
        End If
        If Not SetEnabled Then
            Exit Sub
        End If
        ' Goes back to the normal image, not the hover image, even if the pointer is still over
        ' the control.
        Me.BackgroundImage = Me.imgButtons.Images(Buttons)
    End Sub

    Private Sub btnHiddenButton_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHiddenButton.GotFocus
        ' btnFocus stays visible only while btnHiddenButton holds the keyboard focus; clicks on
        ' btnFocus are also passed on to Click.
        btnFocus.Visible = True
    End Sub

    Private Sub btnHiddenButton_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHiddenButton.Leave
        btnFocus.Visible = False
    End Sub
End Class
