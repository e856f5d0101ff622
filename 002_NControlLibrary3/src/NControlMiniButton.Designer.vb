<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NControlMiniButton
    Inherits System.Windows.Forms.UserControl

    'Control은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NControlMiniButton))
        Me.imgButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.imgButtonsNo = New System.Windows.Forms.ImageList(Me.components)
        Me.imgButtonsOver = New System.Windows.Forms.ImageList(Me.components)
        Me.imgButtonsClick = New System.Windows.Forms.ImageList(Me.components)
        Me.btnHiddenButton = New System.Windows.Forms.Button()
        Me.btnFocus = New System.Windows.Forms.Label()
        Me.imgButtons_bak = New System.Windows.Forms.ImageList(Me.components)
        Me.imgButtonsNo_bak = New System.Windows.Forms.ImageList(Me.components)
        Me.imgButtonsOver_bak = New System.Windows.Forms.ImageList(Me.components)
        Me.imgButtonsClick_bak = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'imgButtons
        '
        Me.imgButtons.ImageStream = CType(resources.GetObject("imgButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgButtons.TransparentColor = System.Drawing.Color.Transparent
        Me.imgButtons.Images.SetKeyName(0, "0.png")
        Me.imgButtons.Images.SetKeyName(1, "1.png")
        Me.imgButtons.Images.SetKeyName(2, "2.png")
        Me.imgButtons.Images.SetKeyName(3, "3.png")
        Me.imgButtons.Images.SetKeyName(4, "4.png")
        Me.imgButtons.Images.SetKeyName(5, "5.png")
        Me.imgButtons.Images.SetKeyName(6, "6.png")
        Me.imgButtons.Images.SetKeyName(7, "7.png")
        Me.imgButtons.Images.SetKeyName(8, "8.png")
        Me.imgButtons.Images.SetKeyName(9, "9.png")
        Me.imgButtons.Images.SetKeyName(10, "10.png")
        Me.imgButtons.Images.SetKeyName(11, "11.png")
        Me.imgButtons.Images.SetKeyName(12, "12.png")
        Me.imgButtons.Images.SetKeyName(13, "13.png")
        Me.imgButtons.Images.SetKeyName(14, "14.png")
        Me.imgButtons.Images.SetKeyName(15, "15.png")
        Me.imgButtons.Images.SetKeyName(16, "16.png")
        Me.imgButtons.Images.SetKeyName(17, "17.png")
        Me.imgButtons.Images.SetKeyName(18, "18.png")
        Me.imgButtons.Images.SetKeyName(19, "19.png")
        Me.imgButtons.Images.SetKeyName(20, "20.png")
        Me.imgButtons.Images.SetKeyName(21, "21.png")
        Me.imgButtons.Images.SetKeyName(22, "22.png")
        Me.imgButtons.Images.SetKeyName(23, "23.png")
        Me.imgButtons.Images.SetKeyName(24, "24.png")
        Me.imgButtons.Images.SetKeyName(25, "25.png")
        Me.imgButtons.Images.SetKeyName(26, "26.png")
        Me.imgButtons.Images.SetKeyName(27, "27.png")
        '
        'imgButtonsNo
        '
        Me.imgButtonsNo.ImageStream = CType(resources.GetObject("imgButtonsNo.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgButtonsNo.TransparentColor = System.Drawing.Color.Transparent
        Me.imgButtonsNo.Images.SetKeyName(0, "0_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(1, "1_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(2, "2_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(3, "3_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(4, "4_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(5, "5_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(6, "6_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(7, "7_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(8, "8_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(9, "9_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(10, "10_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(11, "11_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(12, "12_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(13, "13_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(14, "14_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(15, "15_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(16, "16_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(17, "17_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(18, "18_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(19, "19_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(20, "20_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(21, "21_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(22, "22_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(23, "23_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(24, "24_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(25, "25_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(26, "26_disable.png")
        Me.imgButtonsNo.Images.SetKeyName(27, "27_disable.png")
        '
        'imgButtonsOver
        '
        Me.imgButtonsOver.ImageStream = CType(resources.GetObject("imgButtonsOver.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgButtonsOver.TransparentColor = System.Drawing.Color.Transparent
        Me.imgButtonsOver.Images.SetKeyName(0, "0_over.png")
        Me.imgButtonsOver.Images.SetKeyName(1, "1_over.png")
        Me.imgButtonsOver.Images.SetKeyName(2, "2_over.png")
        Me.imgButtonsOver.Images.SetKeyName(3, "3_over.png")
        Me.imgButtonsOver.Images.SetKeyName(4, "4_over.png")
        Me.imgButtonsOver.Images.SetKeyName(5, "5_over.png")
        Me.imgButtonsOver.Images.SetKeyName(6, "6_over.png")
        Me.imgButtonsOver.Images.SetKeyName(7, "7_over.png")
        Me.imgButtonsOver.Images.SetKeyName(8, "8_over.png")
        Me.imgButtonsOver.Images.SetKeyName(9, "9_over.png")
        Me.imgButtonsOver.Images.SetKeyName(10, "10_over.png")
        Me.imgButtonsOver.Images.SetKeyName(11, "11_over.png")
        Me.imgButtonsOver.Images.SetKeyName(12, "12_over.png")
        Me.imgButtonsOver.Images.SetKeyName(13, "13_over.png")
        Me.imgButtonsOver.Images.SetKeyName(14, "14_over.png")
        Me.imgButtonsOver.Images.SetKeyName(15, "15_over.png")
        Me.imgButtonsOver.Images.SetKeyName(16, "16_over.png")
        Me.imgButtonsOver.Images.SetKeyName(17, "17_over.png")
        Me.imgButtonsOver.Images.SetKeyName(18, "18_over.png")
        Me.imgButtonsOver.Images.SetKeyName(19, "19_over.png")
        Me.imgButtonsOver.Images.SetKeyName(20, "20_over.png")
        Me.imgButtonsOver.Images.SetKeyName(21, "21_over.png")
        Me.imgButtonsOver.Images.SetKeyName(22, "22_over.png")
        Me.imgButtonsOver.Images.SetKeyName(23, "23_over.png")
        Me.imgButtonsOver.Images.SetKeyName(24, "24_over.png")
        Me.imgButtonsOver.Images.SetKeyName(25, "25_over.png")
        Me.imgButtonsOver.Images.SetKeyName(26, "26_over.png")
        Me.imgButtonsOver.Images.SetKeyName(27, "27_over.png")
        '
        'imgButtonsClick
        '
        Me.imgButtonsClick.ImageStream = CType(resources.GetObject("imgButtonsClick.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgButtonsClick.TransparentColor = System.Drawing.Color.Transparent
        Me.imgButtonsClick.Images.SetKeyName(0, "0_click.png")
        Me.imgButtonsClick.Images.SetKeyName(1, "1_click.png")
        Me.imgButtonsClick.Images.SetKeyName(2, "2_click.png")
        Me.imgButtonsClick.Images.SetKeyName(3, "3_click.png")
        Me.imgButtonsClick.Images.SetKeyName(4, "4_click.png")
        Me.imgButtonsClick.Images.SetKeyName(5, "5_click.png")
        Me.imgButtonsClick.Images.SetKeyName(6, "6_click.png")
        Me.imgButtonsClick.Images.SetKeyName(7, "7_click.png")
        Me.imgButtonsClick.Images.SetKeyName(8, "8_click.png")
        Me.imgButtonsClick.Images.SetKeyName(9, "9_click.png")
        Me.imgButtonsClick.Images.SetKeyName(10, "10_click.png")
        Me.imgButtonsClick.Images.SetKeyName(11, "11_click.png")
        Me.imgButtonsClick.Images.SetKeyName(12, "12_click.png")
        Me.imgButtonsClick.Images.SetKeyName(13, "13_click.png")
        Me.imgButtonsClick.Images.SetKeyName(14, "14_click.png")
        Me.imgButtonsClick.Images.SetKeyName(15, "15_click.png")
        Me.imgButtonsClick.Images.SetKeyName(16, "16_click.png")
        Me.imgButtonsClick.Images.SetKeyName(17, "17_click.png")
        Me.imgButtonsClick.Images.SetKeyName(18, "18_click.png")
        Me.imgButtonsClick.Images.SetKeyName(19, "19_click.png")
        Me.imgButtonsClick.Images.SetKeyName(20, "20_click.png")
        Me.imgButtonsClick.Images.SetKeyName(21, "21_click.png")
        Me.imgButtonsClick.Images.SetKeyName(22, "22_click.png")
        Me.imgButtonsClick.Images.SetKeyName(23, "23_click.png")
        Me.imgButtonsClick.Images.SetKeyName(24, "24_click.png")
        Me.imgButtonsClick.Images.SetKeyName(25, "25_click.png")
        Me.imgButtonsClick.Images.SetKeyName(26, "26_click.png")
        Me.imgButtonsClick.Images.SetKeyName(27, "27_click.png")
        '
        'btnHiddenButton
        '
        Me.btnHiddenButton.Location = New System.Drawing.Point(50, 0)
        Me.btnHiddenButton.Name = "btnHiddenButton"
        Me.btnHiddenButton.Size = New System.Drawing.Size(8, 8)
        Me.btnHiddenButton.TabIndex = 0
        Me.btnHiddenButton.Text = "Button1"
        Me.btnHiddenButton.UseVisualStyleBackColor = True
        '
        'btnFocus
        '
        Me.btnFocus.BackColor = System.Drawing.Color.Transparent
        Me.btnFocus.Image = CType(resources.GetObject("btnFocus.Image"), System.Drawing.Image)
        Me.btnFocus.Location = New System.Drawing.Point(0, 0)
        Me.btnFocus.Name = "btnFocus"
        Me.btnFocus.Size = New System.Drawing.Size(40, 21)
        Me.btnFocus.TabIndex = 1
        Me.btnFocus.Text = " "
        Me.btnFocus.Visible = False
        '
        'imgButtons_bak
        '
        Me.imgButtons_bak.ImageStream = CType(resources.GetObject("imgButtons_bak.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgButtons_bak.TransparentColor = System.Drawing.Color.Transparent
        Me.imgButtons_bak.Images.SetKeyName(0, "")
        Me.imgButtons_bak.Images.SetKeyName(1, "")
        Me.imgButtons_bak.Images.SetKeyName(2, "")
        Me.imgButtons_bak.Images.SetKeyName(3, "")
        Me.imgButtons_bak.Images.SetKeyName(4, "")
        Me.imgButtons_bak.Images.SetKeyName(5, "")
        Me.imgButtons_bak.Images.SetKeyName(6, "")
        Me.imgButtons_bak.Images.SetKeyName(7, "")
        Me.imgButtons_bak.Images.SetKeyName(8, "")
        Me.imgButtons_bak.Images.SetKeyName(9, "")
        Me.imgButtons_bak.Images.SetKeyName(10, "")
        Me.imgButtons_bak.Images.SetKeyName(11, "")
        Me.imgButtons_bak.Images.SetKeyName(12, "")
        Me.imgButtons_bak.Images.SetKeyName(13, "mbt_EWeek.gif")
        Me.imgButtons_bak.Images.SetKeyName(14, "mbt_FMonth.gif")
        Me.imgButtons_bak.Images.SetKeyName(15, "mbt_GOK.gif")
        Me.imgButtons_bak.Images.SetKeyName(16, "mbt_HAdd.gif")
        Me.imgButtons_bak.Images.SetKeyName(17, "mbt_IAll.gif")
        Me.imgButtons_bak.Images.SetKeyName(18, "mbt_JOpen.gif")
        Me.imgButtons_bak.Images.SetKeyName(19, "mbt_KClose.gif")
        Me.imgButtons_bak.Images.SetKeyName(20, "mbt_LTerm.gif")
        Me.imgButtons_bak.Images.SetKeyName(21, "mbt_MOneMonth.gif")
        Me.imgButtons_bak.Images.SetKeyName(22, "mbt_NOption.gif")
        Me.imgButtons_bak.Images.SetKeyName(23, "mbt_Call.png")
        Me.imgButtons_bak.Images.SetKeyName(24, "mbt_List_All.png")
        Me.imgButtons_bak.Images.SetKeyName(25, "mbt_List_Dial.png")
        Me.imgButtons_bak.Images.SetKeyName(26, "mbt_List_Receive_normal.png")
        Me.imgButtons_bak.Images.SetKeyName(27, "mbt_List_Absent.png")
        '
        'imgButtonsNo_bak
        '
        Me.imgButtonsNo_bak.ImageStream = CType(resources.GetObject("imgButtonsNo_bak.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgButtonsNo_bak.TransparentColor = System.Drawing.Color.Transparent
        Me.imgButtonsNo_bak.Images.SetKeyName(0, "")
        Me.imgButtonsNo_bak.Images.SetKeyName(1, "")
        Me.imgButtonsNo_bak.Images.SetKeyName(2, "")
        Me.imgButtonsNo_bak.Images.SetKeyName(3, "")
        Me.imgButtonsNo_bak.Images.SetKeyName(4, "")
        Me.imgButtonsNo_bak.Images.SetKeyName(5, "")
        Me.imgButtonsNo_bak.Images.SetKeyName(6, "")
        Me.imgButtonsNo_bak.Images.SetKeyName(7, "")
        Me.imgButtonsNo_bak.Images.SetKeyName(8, "")
        Me.imgButtonsNo_bak.Images.SetKeyName(9, "")
        Me.imgButtonsNo_bak.Images.SetKeyName(10, "")
        Me.imgButtonsNo_bak.Images.SetKeyName(11, "")
        Me.imgButtonsNo_bak.Images.SetKeyName(12, "")
        Me.imgButtonsNo_bak.Images.SetKeyName(13, "mbt_EWeek_no.gif")
        Me.imgButtonsNo_bak.Images.SetKeyName(14, "mbt_FMonth_no.gif")
        Me.imgButtonsNo_bak.Images.SetKeyName(15, "mbt_GOK_no.gif")
        Me.imgButtonsNo_bak.Images.SetKeyName(16, "mbt_HAdd_no.gif")
        Me.imgButtonsNo_bak.Images.SetKeyName(17, "mbt_IAll_no.gif")
        Me.imgButtonsNo_bak.Images.SetKeyName(18, "mbt_JOpen_no.gif")
        Me.imgButtonsNo_bak.Images.SetKeyName(19, "mbt_KClose_no.gif")
        Me.imgButtonsNo_bak.Images.SetKeyName(20, "mbt_LTerm_no.gif")
        Me.imgButtonsNo_bak.Images.SetKeyName(21, "mbt_MOneMonth_no.gif")
        Me.imgButtonsNo_bak.Images.SetKeyName(22, "mbt_NOption_no.gif")
        Me.imgButtonsNo_bak.Images.SetKeyName(23, "mbt_Call_no.png")
        Me.imgButtonsNo_bak.Images.SetKeyName(24, "mbt_List_All.png")
        Me.imgButtonsNo_bak.Images.SetKeyName(25, "mbt_List_Dial.png")
        Me.imgButtonsNo_bak.Images.SetKeyName(26, "mbt_List_Receive_normal.png")
        Me.imgButtonsNo_bak.Images.SetKeyName(27, "mbt_List_Absent.png")
        '
        'imgButtonsOver_bak
        '
        Me.imgButtonsOver_bak.ImageStream = CType(resources.GetObject("imgButtonsOver_bak.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgButtonsOver_bak.TransparentColor = System.Drawing.Color.Transparent
        Me.imgButtonsOver_bak.Images.SetKeyName(0, "")
        Me.imgButtonsOver_bak.Images.SetKeyName(1, "")
        Me.imgButtonsOver_bak.Images.SetKeyName(2, "")
        Me.imgButtonsOver_bak.Images.SetKeyName(3, "")
        Me.imgButtonsOver_bak.Images.SetKeyName(4, "")
        Me.imgButtonsOver_bak.Images.SetKeyName(5, "")
        Me.imgButtonsOver_bak.Images.SetKeyName(6, "")
        Me.imgButtonsOver_bak.Images.SetKeyName(7, "")
        Me.imgButtonsOver_bak.Images.SetKeyName(8, "")
        Me.imgButtonsOver_bak.Images.SetKeyName(9, "")
        Me.imgButtonsOver_bak.Images.SetKeyName(10, "")
        Me.imgButtonsOver_bak.Images.SetKeyName(11, "")
        Me.imgButtonsOver_bak.Images.SetKeyName(12, "")
        Me.imgButtonsOver_bak.Images.SetKeyName(13, "mbt_EWeek_over.gif")
        Me.imgButtonsOver_bak.Images.SetKeyName(14, "mbt_FMonth_over.gif")
        Me.imgButtonsOver_bak.Images.SetKeyName(15, "mbt_GOK_over.gif")
        Me.imgButtonsOver_bak.Images.SetKeyName(16, "mbt_HAdd_over.gif")
        Me.imgButtonsOver_bak.Images.SetKeyName(17, "mbt_IAll_over.gif")
        Me.imgButtonsOver_bak.Images.SetKeyName(18, "mbt_JOpen_over.gif")
        Me.imgButtonsOver_bak.Images.SetKeyName(19, "mbt_KClose_over.gif")
        Me.imgButtonsOver_bak.Images.SetKeyName(20, "mbt_LTerm_over.gif")
        Me.imgButtonsOver_bak.Images.SetKeyName(21, "mbt_MOneMonth_over.gif")
        Me.imgButtonsOver_bak.Images.SetKeyName(22, "mbt_NOption_over.gif")
        Me.imgButtonsOver_bak.Images.SetKeyName(23, "mbt_Call_over.png")
        Me.imgButtonsOver_bak.Images.SetKeyName(24, "mbt_List_All_over.png")
        Me.imgButtonsOver_bak.Images.SetKeyName(25, "mbt_List_Dial_over.png")
        Me.imgButtonsOver_bak.Images.SetKeyName(26, "mbt_List_Receive_over.png")
        Me.imgButtonsOver_bak.Images.SetKeyName(27, "mbt_List_Absent_over.png")
        '
        'imgButtonsClick_bak
        '
        Me.imgButtonsClick_bak.ImageStream = CType(resources.GetObject("imgButtonsClick_bak.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgButtonsClick_bak.TransparentColor = System.Drawing.Color.Transparent
        Me.imgButtonsClick_bak.Images.SetKeyName(0, "")
        Me.imgButtonsClick_bak.Images.SetKeyName(1, "")
        Me.imgButtonsClick_bak.Images.SetKeyName(2, "")
        Me.imgButtonsClick_bak.Images.SetKeyName(3, "")
        Me.imgButtonsClick_bak.Images.SetKeyName(4, "")
        Me.imgButtonsClick_bak.Images.SetKeyName(5, "")
        Me.imgButtonsClick_bak.Images.SetKeyName(6, "")
        Me.imgButtonsClick_bak.Images.SetKeyName(7, "")
        Me.imgButtonsClick_bak.Images.SetKeyName(8, "")
        Me.imgButtonsClick_bak.Images.SetKeyName(9, "")
        Me.imgButtonsClick_bak.Images.SetKeyName(10, "")
        Me.imgButtonsClick_bak.Images.SetKeyName(11, "")
        Me.imgButtonsClick_bak.Images.SetKeyName(12, "")
        Me.imgButtonsClick_bak.Images.SetKeyName(13, "mbt_EWeek_click.gif")
        Me.imgButtonsClick_bak.Images.SetKeyName(14, "mbt_FMonth_click.gif")
        Me.imgButtonsClick_bak.Images.SetKeyName(15, "mbt_GOK_click.gif")
        Me.imgButtonsClick_bak.Images.SetKeyName(16, "mbt_HAdd_click.gif")
        Me.imgButtonsClick_bak.Images.SetKeyName(17, "mbt_IAll_click.gif")
        Me.imgButtonsClick_bak.Images.SetKeyName(18, "mbt_JOpen_click.gif")
        Me.imgButtonsClick_bak.Images.SetKeyName(19, "mbt_KClose_click.gif")
        Me.imgButtonsClick_bak.Images.SetKeyName(20, "mbt_LTerm_click.gif")
        Me.imgButtonsClick_bak.Images.SetKeyName(21, "mbt_MOneMonth_click.gif")
        Me.imgButtonsClick_bak.Images.SetKeyName(22, "mbt_NOption_click.gif")
        Me.imgButtonsClick_bak.Images.SetKeyName(23, "mbt_Call_click.png")
        Me.imgButtonsClick_bak.Images.SetKeyName(24, "mbt_List_All_click.png")
        Me.imgButtonsClick_bak.Images.SetKeyName(25, "mbt_List_Dial_click.png")
        Me.imgButtonsClick_bak.Images.SetKeyName(26, "mbt_List_Receive_click.png")
        Me.imgButtonsClick_bak.Images.SetKeyName(27, "mbt_List_Absent_click.png")
        '
        'NControlMiniButton
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.btnFocus)
        Me.Controls.Add(Me.btnHiddenButton)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Name = "NControlMiniButton"
        Me.Size = New System.Drawing.Size(40, 21)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents imgButtons As System.Windows.Forms.ImageList
    Friend WithEvents imgButtonsNo As System.Windows.Forms.ImageList
    Friend WithEvents imgButtonsOver As System.Windows.Forms.ImageList
    Friend WithEvents btnHiddenButton As System.Windows.Forms.Button
    Friend WithEvents btnFocus As System.Windows.Forms.Label
    Friend WithEvents imgButtons_bak As System.Windows.Forms.ImageList
    Friend WithEvents imgButtonsNo_bak As System.Windows.Forms.ImageList
    Friend WithEvents imgButtonsOver_bak As System.Windows.Forms.ImageList
    Friend WithEvents imgButtonsClick_bak As System.Windows.Forms.ImageList
    Friend WithEvents imgButtonsClick As System.Windows.Forms.ImageList
End Class
