<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIndicator
    Inherits System.Windows.Forms.Form

    'Form は dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.pnlIndicator = New System.Windows.Forms.Panel
        Me.chkFree = New System.Windows.Forms.CheckBox
        Me.chkTimer = New System.Windows.Forms.CheckBox
        Me.lblInternalChange = New System.Windows.Forms.Label
        Me.lblCKey = New System.Windows.Forms.Label
        Me.btnMore = New System.Windows.Forms.Button
        Me.pnlInfo = New System.Windows.Forms.Panel
        Me.txtComposer = New System.Windows.Forms.TextBox
        Me.lblFilePath = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.btnOpen = New System.Windows.Forms.Button
        Me.lblSample = New System.Windows.Forms.Label
        Me.fpnHide = New System.Windows.Forms.FlowLayoutPanel
        Me.LPitchNumber = New System.Windows.Forms.Label
        Me.LPosition = New System.Windows.Forms.Label
        Me.LVoice = New System.Windows.Forms.Label
        Me.LLinkItem = New System.Windows.Forms.Label
        Me.lblLinkOther = New System.Windows.Forms.Label
        Me.LTieIndex = New System.Windows.Forms.Label
        Me.LTieIndexPre = New System.Windows.Forms.Label
        Me.LLocationX = New System.Windows.Forms.Label
        Me.LLocationY = New System.Windows.Forms.Label
        Me.LLayer = New System.Windows.Forms.Label
        Me.LSlide = New System.Windows.Forms.Label
        Me.LDuration = New System.Windows.Forms.Label
        Me.LDot = New System.Windows.Forms.Label
        Me.LLoched = New System.Windows.Forms.Label
        Me.LFixedVoice = New System.Windows.Forms.Label
        Me.LArea = New System.Windows.Forms.Label
        Me.LBar = New System.Windows.Forms.Label
        Me.LSteps = New System.Windows.Forms.Label
        Me.LNotesName = New System.Windows.Forms.Label
        Me.LTag = New System.Windows.Forms.Label
        Me.LNotesCount = New System.Windows.Forms.Label
        Me.LIndex = New System.Windows.Forms.Label
        Me.LFName = New System.Windows.Forms.Label
        Me.LFPath = New System.Windows.Forms.Label
        Me.LFParent = New System.Windows.Forms.Label
        Me.btnReset = New System.Windows.Forms.Button
        Me.txtLicense = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtCopyright = New System.Windows.Forms.TextBox
        Me.UserCopyright = New System.Windows.Forms.TextBox
        Me.txtLocalLisence = New System.Windows.Forms.TextBox
        Me.LLinkValue = New System.Windows.Forms.Label
        Me.lblSolo = New System.Windows.Forms.Label
        Me.lblPlay = New System.Windows.Forms.Label
        Me.lblKeySignature = New System.Windows.Forms.Label
        Me.lblVoice = New System.Windows.Forms.Label
        Me.nudLanguage = New System.Windows.Forms.NumericUpDown
        Me.DirectorySearcher1 = New System.DirectoryServices.DirectorySearcher
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlIndicator.SuspendLayout()
        Me.pnlInfo.SuspendLayout()
        Me.fpnHide.SuspendLayout()
        CType(Me.nudLanguage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlIndicator
        '
        Me.pnlIndicator.BackColor = System.Drawing.SystemColors.Control
        Me.pnlIndicator.Controls.Add(Me.chkFree)
        Me.pnlIndicator.Controls.Add(Me.chkTimer)
        Me.pnlIndicator.Controls.Add(Me.lblInternalChange)
        Me.pnlIndicator.Controls.Add(Me.lblCKey)
        Me.pnlIndicator.Controls.Add(Me.btnMore)
        Me.pnlIndicator.Controls.Add(Me.pnlInfo)
        Me.pnlIndicator.Controls.Add(Me.btnOpen)
        Me.pnlIndicator.Controls.Add(Me.lblSample)
        Me.pnlIndicator.Controls.Add(Me.fpnHide)
        Me.pnlIndicator.Controls.Add(Me.lblSolo)
        Me.pnlIndicator.Controls.Add(Me.lblPlay)
        Me.pnlIndicator.Controls.Add(Me.lblKeySignature)
        Me.pnlIndicator.Controls.Add(Me.lblVoice)
        Me.pnlIndicator.Controls.Add(Me.nudLanguage)
        Me.pnlIndicator.Location = New System.Drawing.Point(0, 0)
        Me.pnlIndicator.Name = "pnlIndicator"
        Me.pnlIndicator.Size = New System.Drawing.Size(182, 641)
        Me.pnlIndicator.TabIndex = 38
        '
        'chkFree
        '
        Me.chkFree.AutoSize = True
        Me.chkFree.Location = New System.Drawing.Point(74, 207)
        Me.chkFree.Name = "chkFree"
        Me.chkFree.Size = New System.Drawing.Size(47, 16)
        Me.chkFree.TabIndex = 97
        Me.chkFree.Text = "Free"
        Me.chkFree.UseVisualStyleBackColor = True
        '
        'chkTimer
        '
        Me.chkTimer.AutoSize = True
        Me.chkTimer.Location = New System.Drawing.Point(12, 207)
        Me.chkTimer.Name = "chkTimer"
        Me.chkTimer.Size = New System.Drawing.Size(59, 16)
        Me.chkTimer.TabIndex = 96
        Me.chkTimer.Text = "Thread"
        Me.chkTimer.UseVisualStyleBackColor = True
        '
        'lblInternalChange
        '
        Me.lblInternalChange.BackColor = System.Drawing.Color.DimGray
        Me.lblInternalChange.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInternalChange.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInternalChange.Font = New System.Drawing.Font("MS UI Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInternalChange.ForeColor = System.Drawing.Color.Orange
        Me.lblInternalChange.Location = New System.Drawing.Point(69, 24)
        Me.lblInternalChange.Name = "lblInternalChange"
        Me.lblInternalChange.Size = New System.Drawing.Size(13, 15)
        Me.lblInternalChange.TabIndex = 95
        Me.lblInternalChange.Text = "I"
        Me.lblInternalChange.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblInternalChange.Visible = False
        '
        'lblCKey
        '
        Me.lblCKey.BackColor = System.Drawing.Color.DimGray
        Me.lblCKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCKey.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCKey.Font = New System.Drawing.Font("MS UI Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCKey.ForeColor = System.Drawing.Color.Orange
        Me.lblCKey.Location = New System.Drawing.Point(50, 24)
        Me.lblCKey.Name = "lblCKey"
        Me.lblCKey.Size = New System.Drawing.Size(13, 15)
        Me.lblCKey.TabIndex = 93
        Me.lblCKey.Text = "M"
        Me.lblCKey.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblCKey.Visible = False
        '
        'btnMore
        '
        Me.btnMore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMore.Location = New System.Drawing.Point(126, 188)
        Me.btnMore.Name = "btnMore"
        Me.btnMore.Size = New System.Drawing.Size(37, 10)
        Me.btnMore.TabIndex = 92
        Me.btnMore.UseVisualStyleBackColor = True
        Me.btnMore.Visible = False
        '
        'pnlInfo
        '
        Me.pnlInfo.BackColor = System.Drawing.Color.DimGray
        Me.pnlInfo.Controls.Add(Me.txtComposer)
        Me.pnlInfo.Controls.Add(Me.lblFilePath)
        Me.pnlInfo.Controls.Add(Me.Label7)
        Me.pnlInfo.Controls.Add(Me.lblCopyright)
        Me.pnlInfo.Controls.Add(Me.Label3)
        Me.pnlInfo.Controls.Add(Me.Label2)
        Me.pnlInfo.Controls.Add(Me.Label1)
        Me.pnlInfo.Controls.Add(Me.lblTitle)
        Me.pnlInfo.Location = New System.Drawing.Point(3, 48)
        Me.pnlInfo.Name = "pnlInfo"
        Me.pnlInfo.Size = New System.Drawing.Size(164, 138)
        Me.pnlInfo.TabIndex = 91
        '
        'txtComposer
        '
        Me.txtComposer.Location = New System.Drawing.Point(3, 32)
        Me.txtComposer.MaxLength = 32
        Me.txtComposer.Name = "txtComposer"
        Me.txtComposer.Size = New System.Drawing.Size(156, 19)
        Me.txtComposer.TabIndex = 100
        '
        'lblFilePath
        '
        Me.lblFilePath.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblFilePath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFilePath.Location = New System.Drawing.Point(3, 92)
        Me.lblFilePath.Name = "lblFilePath"
        Me.lblFilePath.Size = New System.Drawing.Size(157, 41)
        Me.lblFilePath.TabIndex = 99
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.Color.Orange
        Me.Label7.Location = New System.Drawing.Point(3, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 12)
        Me.Label7.TabIndex = 98
        Me.Label7.Text = "FilePath"
        '
        'lblCopyright
        '
        Me.lblCopyright.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblCopyright.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCopyright.Location = New System.Drawing.Point(3, 63)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(156, 17)
        Me.lblCopyright.TabIndex = 96
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.Orange
        Me.Label3.Location = New System.Drawing.Point(1, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 12)
        Me.Label3.TabIndex = 93
        Me.Label3.Text = "Copyright"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.Orange
        Me.Label2.Location = New System.Drawing.Point(3, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 12)
        Me.Label2.TabIndex = 92
        Me.Label2.Text = "Composer"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Orange
        Me.Label1.Location = New System.Drawing.Point(3, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 12)
        Me.Label1.TabIndex = 91
        Me.Label1.Text = "Title"
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Location = New System.Drawing.Point(51, 5)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(108, 14)
        Me.lblTitle.TabIndex = 90
        '
        'btnOpen
        '
        Me.btnOpen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOpen.Location = New System.Drawing.Point(131, 29)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(37, 10)
        Me.btnOpen.TabIndex = 90
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'lblSample
        '
        Me.lblSample.BackColor = System.Drawing.Color.DimGray
        Me.lblSample.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSample.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSample.Font = New System.Drawing.Font("MS UI Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSample.ForeColor = System.Drawing.Color.Orange
        Me.lblSample.Location = New System.Drawing.Point(6, 24)
        Me.lblSample.Name = "lblSample"
        Me.lblSample.Size = New System.Drawing.Size(41, 15)
        Me.lblSample.TabIndex = 84
        Me.lblSample.Text = "Sample"
        Me.lblSample.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSample.Visible = False
        '
        'fpnHide
        '
        Me.fpnHide.BackColor = System.Drawing.Color.DimGray
        Me.fpnHide.Controls.Add(Me.LPitchNumber)
        Me.fpnHide.Controls.Add(Me.LPosition)
        Me.fpnHide.Controls.Add(Me.LVoice)
        Me.fpnHide.Controls.Add(Me.LLinkItem)
        Me.fpnHide.Controls.Add(Me.lblLinkOther)
        Me.fpnHide.Controls.Add(Me.LTieIndex)
        Me.fpnHide.Controls.Add(Me.LTieIndexPre)
        Me.fpnHide.Controls.Add(Me.LLocationX)
        Me.fpnHide.Controls.Add(Me.LLocationY)
        Me.fpnHide.Controls.Add(Me.LLayer)
        Me.fpnHide.Controls.Add(Me.LSlide)
        Me.fpnHide.Controls.Add(Me.LDuration)
        Me.fpnHide.Controls.Add(Me.LDot)
        Me.fpnHide.Controls.Add(Me.LLoched)
        Me.fpnHide.Controls.Add(Me.LFixedVoice)
        Me.fpnHide.Controls.Add(Me.LArea)
        Me.fpnHide.Controls.Add(Me.LBar)
        Me.fpnHide.Controls.Add(Me.LSteps)
        Me.fpnHide.Controls.Add(Me.LNotesName)
        Me.fpnHide.Controls.Add(Me.LTag)
        Me.fpnHide.Controls.Add(Me.LNotesCount)
        Me.fpnHide.Controls.Add(Me.LIndex)
        Me.fpnHide.Controls.Add(Me.LFName)
        Me.fpnHide.Controls.Add(Me.LFPath)
        Me.fpnHide.Controls.Add(Me.LFParent)
        Me.fpnHide.Controls.Add(Me.btnReset)
        Me.fpnHide.Controls.Add(Me.txtLicense)
        Me.fpnHide.Controls.Add(Me.Label4)
        Me.fpnHide.Controls.Add(Me.txtCopyright)
        Me.fpnHide.Controls.Add(Me.UserCopyright)
        Me.fpnHide.Controls.Add(Me.txtLocalLisence)
        Me.fpnHide.Controls.Add(Me.LLinkValue)
        Me.fpnHide.Location = New System.Drawing.Point(3, 226)
        Me.fpnHide.Name = "fpnHide"
        Me.fpnHide.Size = New System.Drawing.Size(165, 368)
        Me.fpnHide.TabIndex = 79
        '
        'LPitchNumber
        '
        Me.LPitchNumber.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LPitchNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LPitchNumber.Location = New System.Drawing.Point(3, 0)
        Me.LPitchNumber.Name = "LPitchNumber"
        Me.LPitchNumber.Size = New System.Drawing.Size(75, 13)
        Me.LPitchNumber.TabIndex = 45
        '
        'LPosition
        '
        Me.LPosition.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LPosition.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LPosition.Location = New System.Drawing.Point(84, 0)
        Me.LPosition.Name = "LPosition"
        Me.LPosition.Size = New System.Drawing.Size(75, 13)
        Me.LPosition.TabIndex = 46
        '
        'LVoice
        '
        Me.LVoice.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LVoice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LVoice.Location = New System.Drawing.Point(3, 13)
        Me.LVoice.Name = "LVoice"
        Me.LVoice.Size = New System.Drawing.Size(75, 13)
        Me.LVoice.TabIndex = 52
        '
        'LLinkItem
        '
        Me.LLinkItem.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LLinkItem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LLinkItem.Location = New System.Drawing.Point(84, 13)
        Me.LLinkItem.Name = "LLinkItem"
        Me.LLinkItem.Size = New System.Drawing.Size(75, 13)
        Me.LLinkItem.TabIndex = 55
        '
        'lblLinkOther
        '
        Me.lblLinkOther.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblLinkOther.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLinkOther.Location = New System.Drawing.Point(3, 26)
        Me.lblLinkOther.Name = "lblLinkOther"
        Me.lblLinkOther.Size = New System.Drawing.Size(75, 13)
        Me.lblLinkOther.TabIndex = 57
        '
        'LTieIndex
        '
        Me.LTieIndex.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LTieIndex.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LTieIndex.Location = New System.Drawing.Point(84, 26)
        Me.LTieIndex.Name = "LTieIndex"
        Me.LTieIndex.Size = New System.Drawing.Size(75, 13)
        Me.LTieIndex.TabIndex = 49
        '
        'LTieIndexPre
        '
        Me.LTieIndexPre.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LTieIndexPre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LTieIndexPre.Location = New System.Drawing.Point(3, 39)
        Me.LTieIndexPre.Name = "LTieIndexPre"
        Me.LTieIndexPre.Size = New System.Drawing.Size(75, 13)
        Me.LTieIndexPre.TabIndex = 50
        '
        'LLocationX
        '
        Me.LLocationX.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LLocationX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LLocationX.Location = New System.Drawing.Point(84, 39)
        Me.LLocationX.Name = "LLocationX"
        Me.LLocationX.Size = New System.Drawing.Size(75, 13)
        Me.LLocationX.TabIndex = 40
        '
        'LLocationY
        '
        Me.LLocationY.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LLocationY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LLocationY.Location = New System.Drawing.Point(3, 52)
        Me.LLocationY.Name = "LLocationY"
        Me.LLocationY.Size = New System.Drawing.Size(75, 13)
        Me.LLocationY.TabIndex = 41
        '
        'LLayer
        '
        Me.LLayer.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LLayer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LLayer.Location = New System.Drawing.Point(84, 52)
        Me.LLayer.Name = "LLayer"
        Me.LLayer.Size = New System.Drawing.Size(75, 13)
        Me.LLayer.TabIndex = 38
        '
        'LSlide
        '
        Me.LSlide.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LSlide.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LSlide.Location = New System.Drawing.Point(3, 65)
        Me.LSlide.Name = "LSlide"
        Me.LSlide.Size = New System.Drawing.Size(75, 13)
        Me.LSlide.TabIndex = 47
        '
        'LDuration
        '
        Me.LDuration.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LDuration.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LDuration.Location = New System.Drawing.Point(84, 65)
        Me.LDuration.Name = "LDuration"
        Me.LDuration.Size = New System.Drawing.Size(75, 13)
        Me.LDuration.TabIndex = 53
        '
        'LDot
        '
        Me.LDot.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LDot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LDot.Location = New System.Drawing.Point(3, 78)
        Me.LDot.Name = "LDot"
        Me.LDot.Size = New System.Drawing.Size(75, 13)
        Me.LDot.TabIndex = 35
        '
        'LLoched
        '
        Me.LLoched.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LLoched.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LLoched.Location = New System.Drawing.Point(84, 78)
        Me.LLoched.Name = "LLoched"
        Me.LLoched.Size = New System.Drawing.Size(75, 13)
        Me.LLoched.TabIndex = 42
        '
        'LFixedVoice
        '
        Me.LFixedVoice.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LFixedVoice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LFixedVoice.Location = New System.Drawing.Point(3, 91)
        Me.LFixedVoice.Name = "LFixedVoice"
        Me.LFixedVoice.Size = New System.Drawing.Size(75, 13)
        Me.LFixedVoice.TabIndex = 37
        '
        'LArea
        '
        Me.LArea.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LArea.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LArea.Location = New System.Drawing.Point(84, 91)
        Me.LArea.Name = "LArea"
        Me.LArea.Size = New System.Drawing.Size(75, 13)
        Me.LArea.TabIndex = 34
        '
        'LBar
        '
        Me.LBar.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LBar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBar.Location = New System.Drawing.Point(3, 104)
        Me.LBar.Name = "LBar"
        Me.LBar.Size = New System.Drawing.Size(75, 13)
        Me.LBar.TabIndex = 64
        '
        'LSteps
        '
        Me.LSteps.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LSteps.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LSteps.Location = New System.Drawing.Point(84, 104)
        Me.LSteps.Name = "LSteps"
        Me.LSteps.Size = New System.Drawing.Size(75, 13)
        Me.LSteps.TabIndex = 48
        '
        'LNotesName
        '
        Me.LNotesName.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LNotesName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LNotesName.Location = New System.Drawing.Point(3, 117)
        Me.LNotesName.Name = "LNotesName"
        Me.LNotesName.Size = New System.Drawing.Size(75, 13)
        Me.LNotesName.TabIndex = 44
        '
        'LTag
        '
        Me.LTag.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LTag.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LTag.Location = New System.Drawing.Point(84, 117)
        Me.LTag.Name = "LTag"
        Me.LTag.Size = New System.Drawing.Size(75, 13)
        Me.LTag.TabIndex = 54
        '
        'LNotesCount
        '
        Me.LNotesCount.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LNotesCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LNotesCount.Location = New System.Drawing.Point(3, 130)
        Me.LNotesCount.Name = "LNotesCount"
        Me.LNotesCount.Size = New System.Drawing.Size(75, 13)
        Me.LNotesCount.TabIndex = 65
        '
        'LIndex
        '
        Me.LIndex.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LIndex.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LIndex.Location = New System.Drawing.Point(84, 130)
        Me.LIndex.Name = "LIndex"
        Me.LIndex.Size = New System.Drawing.Size(75, 13)
        Me.LIndex.TabIndex = 99
        '
        'LFName
        '
        Me.LFName.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LFName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LFName.Location = New System.Drawing.Point(3, 143)
        Me.LFName.Name = "LFName"
        Me.LFName.Size = New System.Drawing.Size(156, 12)
        Me.LFName.TabIndex = 66
        '
        'LFPath
        '
        Me.LFPath.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LFPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LFPath.Location = New System.Drawing.Point(3, 155)
        Me.LFPath.Name = "LFPath"
        Me.LFPath.Size = New System.Drawing.Size(156, 12)
        Me.LFPath.TabIndex = 67
        '
        'LFParent
        '
        Me.LFParent.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LFParent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LFParent.Location = New System.Drawing.Point(3, 167)
        Me.LFParent.Name = "LFParent"
        Me.LFParent.Size = New System.Drawing.Size(156, 34)
        Me.LFParent.TabIndex = 68
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(3, 204)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(56, 19)
        Me.btnReset.TabIndex = 94
        Me.btnReset.Text = "Reset"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'txtLicense
        '
        Me.txtLicense.Location = New System.Drawing.Point(3, 229)
        Me.txtLicense.Name = "txtLicense"
        Me.txtLicense.Size = New System.Drawing.Size(156, 19)
        Me.txtLicense.TabIndex = 95
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.Orange
        Me.Label4.Location = New System.Drawing.Point(3, 251)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 12)
        Me.Label4.TabIndex = 96
        Me.Label4.Text = "Copyright"
        '
        'txtCopyright
        '
        Me.txtCopyright.Location = New System.Drawing.Point(3, 266)
        Me.txtCopyright.Name = "txtCopyright"
        Me.txtCopyright.Size = New System.Drawing.Size(157, 19)
        Me.txtCopyright.TabIndex = 97
        '
        'UserCopyright
        '
        Me.UserCopyright.Location = New System.Drawing.Point(3, 291)
        Me.UserCopyright.Name = "UserCopyright"
        Me.UserCopyright.Size = New System.Drawing.Size(156, 19)
        Me.UserCopyright.TabIndex = 98
        '
        'txtLocalLisence
        '
        Me.txtLocalLisence.Location = New System.Drawing.Point(3, 316)
        Me.txtLocalLisence.Name = "txtLocalLisence"
        Me.txtLocalLisence.Size = New System.Drawing.Size(105, 19)
        Me.txtLocalLisence.TabIndex = 94
        '
        'LLinkValue
        '
        Me.LLinkValue.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LLinkValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LLinkValue.Location = New System.Drawing.Point(3, 338)
        Me.LLinkValue.Name = "LLinkValue"
        Me.LLinkValue.Size = New System.Drawing.Size(75, 13)
        Me.LLinkValue.TabIndex = 100
        '
        'lblSolo
        '
        Me.lblSolo.BackColor = System.Drawing.Color.DimGray
        Me.lblSolo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSolo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSolo.Font = New System.Drawing.Font("MS UI Gothic", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSolo.ForeColor = System.Drawing.Color.Orange
        Me.lblSolo.Location = New System.Drawing.Point(111, 23)
        Me.lblSolo.Name = "lblSolo"
        Me.lblSolo.Size = New System.Drawing.Size(14, 16)
        Me.lblSolo.TabIndex = 76
        Me.lblSolo.Text = "Solo"
        Me.lblSolo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSolo.Visible = False
        '
        'lblPlay
        '
        Me.lblPlay.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblPlay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPlay.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPlay.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblPlay.Location = New System.Drawing.Point(97, 5)
        Me.lblPlay.Name = "lblPlay"
        Me.lblPlay.Size = New System.Drawing.Size(32, 14)
        Me.lblPlay.TabIndex = 75
        Me.lblPlay.Text = "Play"
        Me.lblPlay.Visible = False
        '
        'lblKeySignature
        '
        Me.lblKeySignature.BackColor = System.Drawing.Color.DimGray
        Me.lblKeySignature.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKeySignature.ForeColor = System.Drawing.Color.Orange
        Me.lblKeySignature.Location = New System.Drawing.Point(7, 3)
        Me.lblKeySignature.Name = "lblKeySignature"
        Me.lblKeySignature.Size = New System.Drawing.Size(84, 20)
        Me.lblKeySignature.TabIndex = 73
        Me.lblKeySignature.Text = "Key"
        Me.lblKeySignature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblKeySignature.Visible = False
        '
        'lblVoice
        '
        Me.lblVoice.AutoSize = True
        Me.lblVoice.BackColor = System.Drawing.Color.DimGray
        Me.lblVoice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVoice.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblVoice.ForeColor = System.Drawing.Color.Orange
        Me.lblVoice.Location = New System.Drawing.Point(135, 5)
        Me.lblVoice.Name = "lblVoice"
        Me.lblVoice.Size = New System.Drawing.Size(33, 14)
        Me.lblVoice.TabIndex = 72
        Me.lblVoice.Text = "Bass"
        Me.lblVoice.Visible = False
        '
        'nudLanguage
        '
        Me.nudLanguage.Location = New System.Drawing.Point(127, 204)
        Me.nudLanguage.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudLanguage.Name = "nudLanguage"
        Me.nudLanguage.Size = New System.Drawing.Size(36, 19)
        Me.nudLanguage.TabIndex = 74
        '
        'DirectorySearcher1
        '
        Me.DirectorySearcher1.ClientTimeout = System.TimeSpan.Parse("-00:00:01")
        Me.DirectorySearcher1.ServerPageTimeLimit = System.TimeSpan.Parse("-00:00:01")
        Me.DirectorySearcher1.ServerTimeLimit = System.TimeSpan.Parse("-00:00:01")
        '
        'frmIndicator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(182, 624)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlIndicator)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIndicator"
        Me.pnlIndicator.ResumeLayout(False)
        Me.pnlIndicator.PerformLayout()
        Me.pnlInfo.ResumeLayout(False)
        Me.pnlInfo.PerformLayout()
        Me.fpnHide.ResumeLayout(False)
        Me.fpnHide.PerformLayout()
        CType(Me.nudLanguage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlIndicator As System.Windows.Forms.Panel
    Friend WithEvents LBar As System.Windows.Forms.Label
    Friend WithEvents lblLinkOther As System.Windows.Forms.Label
    Friend WithEvents LLinkItem As System.Windows.Forms.Label
    Friend WithEvents LTag As System.Windows.Forms.Label
    Friend WithEvents LDuration As System.Windows.Forms.Label
    Friend WithEvents LVoice As System.Windows.Forms.Label
    Friend WithEvents LTieIndexPre As System.Windows.Forms.Label
    Friend WithEvents LTieIndex As System.Windows.Forms.Label
    Friend WithEvents LSteps As System.Windows.Forms.Label
    Friend WithEvents LSlide As System.Windows.Forms.Label
    Friend WithEvents LPosition As System.Windows.Forms.Label
    Friend WithEvents LPitchNumber As System.Windows.Forms.Label
    Friend WithEvents LNotesName As System.Windows.Forms.Label
    Friend WithEvents LLoched As System.Windows.Forms.Label
    Friend WithEvents LLocationY As System.Windows.Forms.Label
    Friend WithEvents LLocationX As System.Windows.Forms.Label
    Friend WithEvents LLayer As System.Windows.Forms.Label
    Friend WithEvents LFixedVoice As System.Windows.Forms.Label
    Friend WithEvents LDot As System.Windows.Forms.Label
    Friend WithEvents LArea As System.Windows.Forms.Label
    Friend WithEvents DirectorySearcher1 As System.DirectoryServices.DirectorySearcher
    Friend WithEvents lblVoice As System.Windows.Forms.Label
    Friend WithEvents lblKeySignature As System.Windows.Forms.Label
    Friend WithEvents nudLanguage As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPlay As System.Windows.Forms.Label
    Friend WithEvents lblSolo As System.Windows.Forms.Label
    Friend WithEvents fpnHide As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents LNotesCount As System.Windows.Forms.Label
    Friend WithEvents LFParent As System.Windows.Forms.Label
    Friend WithEvents lblSample As System.Windows.Forms.Label
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents pnlInfo As System.Windows.Forms.Panel
    Friend WithEvents lblFilePath As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnMore As System.Windows.Forms.Button
    Friend WithEvents LFPath As System.Windows.Forms.Label
    Friend WithEvents LFName As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents lblCKey As System.Windows.Forms.Label
    Friend WithEvents txtLicense As System.Windows.Forms.TextBox
    Friend WithEvents txtLocalLisence As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCopyright As System.Windows.Forms.TextBox
    Friend WithEvents UserCopyright As System.Windows.Forms.TextBox
    Friend WithEvents LIndex As System.Windows.Forms.Label
    Friend WithEvents lblInternalChange As System.Windows.Forms.Label
    Friend WithEvents chkTimer As System.Windows.Forms.CheckBox
    Friend WithEvents LLinkValue As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents txtComposer As System.Windows.Forms.TextBox
    Friend WithEvents chkFree As System.Windows.Forms.CheckBox
End Class
