<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutoUpdater
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAutoUpdater))
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_Display = New System.Windows.Forms.Timer(Me.components)
        Me.imgIcon = New System.Windows.Forms.ImageList(Me.components)
        Me.pgbAll = New System.Windows.Forms.ProgressBar()
        Me.pgbFile = New System.Windows.Forms.ProgressBar()
        Me.lvUpdateFiles = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblAllUnit = New System.Windows.Forms.Label()
        Me.lblMent = New System.Windows.Forms.Label()
        Me.lblFileUnit = New System.Windows.Forms.Label()
        Me.lblAllSize = New System.Windows.Forms.Label()
        Me.lblAll = New System.Windows.Forms.Label()
        Me.lblFileSize = New System.Windows.Forms.Label()
        Me.lblAutoStartMent = New System.Windows.Forms.Label()
        Me.lblFile = New System.Windows.Forms.Label()
        Me.btnExit = New VistaControls.VistaButton()
        Me.btnUpdaterStart = New VistaControls.VistaButton()
        Me.SuspendLayout()
        '
        'Timer
        '
        Me.Timer.Interval = 1000
        '
        'imgIcon
        '
        Me.imgIcon.ImageStream = CType(resources.GetObject("imgIcon.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgIcon.TransparentColor = System.Drawing.Color.Transparent
        Me.imgIcon.Images.SetKeyName(0, "update1.gif")
        Me.imgIcon.Images.SetKeyName(1, "update2.gif")
        Me.imgIcon.Images.SetKeyName(2, "update3.gif")
        '
        'pgbAll
        '
        Me.pgbAll.Location = New System.Drawing.Point(96, 331)
        Me.pgbAll.Name = "pgbAll"
        Me.pgbAll.Size = New System.Drawing.Size(376, 16)
        Me.pgbAll.TabIndex = 7
        '
        'pgbFile
        '
        Me.pgbFile.Location = New System.Drawing.Point(96, 307)
        Me.pgbFile.Name = "pgbFile"
        Me.pgbFile.Size = New System.Drawing.Size(376, 16)
        Me.pgbFile.TabIndex = 3
        '
        'lvUpdateFiles
        '
        Me.lvUpdateFiles.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvUpdateFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lvUpdateFiles.FullRowSelect = True
        Me.lvUpdateFiles.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvUpdateFiles.Location = New System.Drawing.Point(16, 184)
        Me.lvUpdateFiles.MultiSelect = False
        Me.lvUpdateFiles.Name = "lvUpdateFiles"
        Me.lvUpdateFiles.Size = New System.Drawing.Size(568, 64)
        Me.lvUpdateFiles.SmallImageList = Me.imgIcon
        Me.lvUpdateFiles.TabIndex = 0
        Me.lvUpdateFiles.TabStop = False
        Me.lvUpdateFiles.UseCompatibleStateImageBehavior = False
        Me.lvUpdateFiles.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "파일이름"
        Me.ColumnHeader1.Width = 200
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "버전"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 100
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "경로"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 100
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "사이즈"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 100
        '
        'lblAllUnit
        '
        Me.lblAllUnit.BackColor = System.Drawing.Color.Transparent
        Me.lblAllUnit.Location = New System.Drawing.Point(552, 328)
        Me.lblAllUnit.Name = "lblAllUnit"
        Me.lblAllUnit.Size = New System.Drawing.Size(24, 23)
        Me.lblAllUnit.TabIndex = 9
        Me.lblAllUnit.Text = "KB"
        Me.lblAllUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMent
        '
        Me.lblMent.BackColor = System.Drawing.Color.Transparent
        Me.lblMent.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.lblMent.Location = New System.Drawing.Point(24, 272)
        Me.lblMent.Name = "lblMent"
        Me.lblMent.Size = New System.Drawing.Size(344, 23)
        Me.lblMent.TabIndex = 1
        Me.lblMent.Text = "자동업데이터"
        Me.lblMent.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblFileUnit
        '
        Me.lblFileUnit.BackColor = System.Drawing.Color.Transparent
        Me.lblFileUnit.Location = New System.Drawing.Point(552, 304)
        Me.lblFileUnit.Name = "lblFileUnit"
        Me.lblFileUnit.Size = New System.Drawing.Size(24, 23)
        Me.lblFileUnit.TabIndex = 5
        Me.lblFileUnit.Text = "KB"
        Me.lblFileUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAllSize
        '
        Me.lblAllSize.BackColor = System.Drawing.Color.Transparent
        Me.lblAllSize.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.lblAllSize.ForeColor = System.Drawing.Color.Blue
        Me.lblAllSize.Location = New System.Drawing.Point(464, 328)
        Me.lblAllSize.Name = "lblAllSize"
        Me.lblAllSize.Size = New System.Drawing.Size(88, 23)
        Me.lblAllSize.TabIndex = 8
        Me.lblAllSize.Text = "0"
        Me.lblAllSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAll
        '
        Me.lblAll.BackColor = System.Drawing.Color.Transparent
        Me.lblAll.ForeColor = System.Drawing.Color.Blue
        Me.lblAll.Location = New System.Drawing.Point(24, 328)
        Me.lblAll.Name = "lblAll"
        Me.lblAll.Size = New System.Drawing.Size(56, 23)
        Me.lblAll.TabIndex = 6
        Me.lblAll.Text = "전체:"
        Me.lblAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFileSize
        '
        Me.lblFileSize.BackColor = System.Drawing.Color.Transparent
        Me.lblFileSize.Font = New System.Drawing.Font("굴림", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.lblFileSize.ForeColor = System.Drawing.Color.Red
        Me.lblFileSize.Location = New System.Drawing.Point(464, 304)
        Me.lblFileSize.Name = "lblFileSize"
        Me.lblFileSize.Size = New System.Drawing.Size(88, 23)
        Me.lblFileSize.TabIndex = 4
        Me.lblFileSize.Text = "0"
        Me.lblFileSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAutoStartMent
        '
        Me.lblAutoStartMent.BackColor = System.Drawing.Color.Transparent
        Me.lblAutoStartMent.ForeColor = System.Drawing.Color.Red
        Me.lblAutoStartMent.Location = New System.Drawing.Point(8, 369)
        Me.lblAutoStartMent.Name = "lblAutoStartMent"
        Me.lblAutoStartMent.Size = New System.Drawing.Size(248, 23)
        Me.lblAutoStartMent.TabIndex = 10
        Me.lblAutoStartMent.Text = "*10초 후 자동으로 업데이트가 시작됩니다."
        Me.lblAutoStartMent.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFile
        '
        Me.lblFile.BackColor = System.Drawing.Color.Transparent
        Me.lblFile.ForeColor = System.Drawing.Color.Red
        Me.lblFile.Location = New System.Drawing.Point(24, 304)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(56, 23)
        Me.lblFile.TabIndex = 2
        Me.lblFile.Text = "파일:"
        Me.lblFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnExit
        '
        Me.btnExit.ButtonColorType = VistaControls.VistaButton.ColorType.Blue
        Me.btnExit.Location = New System.Drawing.Point(256, 368)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(88, 24)
        Me.btnExit.TabIndex = 12
        Me.btnExit.Text = "종료"
        Me.btnExit.UseVisualStyleBackColor = True
        Me.btnExit.Visible = False
        '
        'btnUpdaterStart
        '
        Me.btnUpdaterStart.ButtonColorType = VistaControls.VistaButton.ColorType.Blue
        Me.btnUpdaterStart.Location = New System.Drawing.Point(448, 368)
        Me.btnUpdaterStart.Name = "btnUpdaterStart"
        Me.btnUpdaterStart.Size = New System.Drawing.Size(144, 24)
        Me.btnUpdaterStart.TabIndex = 11
        Me.btnUpdaterStart.Text = "업데이트 시작"
        Me.btnUpdaterStart.UseVisualStyleBackColor = True
        '
        'frmAutoUpdater
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(600, 400)
        Me.Controls.Add(Me.btnUpdaterStart)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.pgbAll)
        Me.Controls.Add(Me.pgbFile)
        Me.Controls.Add(Me.lvUpdateFiles)
        Me.Controls.Add(Me.lblAllUnit)
        Me.Controls.Add(Me.lblMent)
        Me.Controls.Add(Me.lblFileUnit)
        Me.Controls.Add(Me.lblAllSize)
        Me.Controls.Add(Me.lblAll)
        Me.Controls.Add(Me.lblFileSize)
        Me.Controls.Add(Me.lblAutoStartMent)
        Me.Controls.Add(Me.lblFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAutoUpdater"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "자동 업데이터"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents Timer_Display As System.Windows.Forms.Timer
    Friend WithEvents imgIcon As System.Windows.Forms.ImageList
    Friend WithEvents pgbAll As System.Windows.Forms.ProgressBar
    Friend WithEvents pgbFile As System.Windows.Forms.ProgressBar
    Friend WithEvents lvUpdateFiles As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblAllUnit As System.Windows.Forms.Label
    Friend WithEvents lblMent As System.Windows.Forms.Label
    Friend WithEvents lblFileUnit As System.Windows.Forms.Label
    Friend WithEvents lblAllSize As System.Windows.Forms.Label
    Friend WithEvents lblAll As System.Windows.Forms.Label
    Friend WithEvents lblFileSize As System.Windows.Forms.Label
    Friend WithEvents lblAutoStartMent As System.Windows.Forms.Label
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents btnExit As VistaControls.VistaButton
    Friend WithEvents btnUpdaterStart As VistaControls.VistaButton
End Class
