<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmAP101
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmAP101))
        Me.cmdSeatSetting = New System.Windows.Forms.Button()
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblProgID = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.tabPage = New C1.Win.C1Command.C1DockingTab()
        Me.pag1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.lbl01 = New System.Windows.Forms.Label()
        Me.cmdSeat = New System.Windows.Forms.Button()
        Me.cmdAddArea = New System.Windows.Forms.Button()
        Me.cmdDelArea = New System.Windows.Forms.Button()
        Me.fgArea = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.pag2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.lbl02 = New System.Windows.Forms.Label()
        Me.cmdResetSeqNo = New System.Windows.Forms.Button()
        Me.cmdQRCode = New System.Windows.Forms.Button()
        Me.cmdAdd1 = New System.Windows.Forms.Button()
        Me.cmdDel1 = New System.Windows.Forms.Button()
        Me.cmdCopyAll = New System.Windows.Forms.Button()
        Me.cmdABTbl = New System.Windows.Forms.Button()
        Me.cmdHideTbl = New System.Windows.Forms.Button()
        Me.fgTbl = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.tabPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPage.SuspendLayout()
        Me.pag1.SuspendLayout()
        CType(Me.fgArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pag2.SuspendLayout()
        CType(Me.fgTbl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdSeatSetting
        '
        Me.cmdSeatSetting.Location = New System.Drawing.Point(625, 602)
        Me.cmdSeatSetting.Name = "cmdSeatSetting"
        Me.cmdSeatSetting.Size = New System.Drawing.Size(138, 38)
        Me.cmdSeatSetting.TabIndex = 0
        Me.cmdSeatSetting.Text = "座位表設定"
        Me.cmdSeatSetting.UseVisualStyleBackColor = True
        '
        'C1SizerLight1
        '
        Me.C1SizerLight1.ResizeFonts = False
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.pnlTop.Controls.Add(Me.lblDate)
        Me.pnlTop.Controls.Add(Me.lblProgID)
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1010, 40)
        Me.pnlTop.TabIndex = 3
        '
        'lblDate
        '
        Me.lblDate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblDate.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.Location = New System.Drawing.Point(850, 6)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(146, 26)
        Me.lblDate.TabIndex = 2
        Me.lblDate.Text = "2014-09-11"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblProgID
        '
        Me.lblProgID.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblProgID.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgID.Location = New System.Drawing.Point(12, 9)
        Me.lblProgID.Name = "lblProgID"
        Me.lblProgID.Size = New System.Drawing.Size(110, 26)
        Me.lblProgID.TabIndex = 1
        Me.lblProgID.Text = "AP101"
        Me.lblProgID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitle
        '
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(271, 1)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(482, 35)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "桌號區別設定"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblMsg)
        Me.Panel1.Controls.Add(Me.lblMode)
        Me.Panel1.Controls.Add(Me.cmdExit)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 661)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1010, 41)
        Me.Panel1.TabIndex = 6
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(200, 3)
        Me.lblMsg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(688, 35)
        Me.lblMsg.TabIndex = 12
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblMode.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMode.Location = New System.Drawing.Point(9, 9)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(146, 26)
        Me.lblMode.TabIndex = 11
        Me.lblMode.Text = "lblMode"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(895, 3)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(108, 35)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.Text = "離開"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'tabPage
        '
        Me.tabPage.Controls.Add(Me.pag1)
        Me.tabPage.Controls.Add(Me.pag2)
        Me.tabPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabPage.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.tabPage.ItemSize = New System.Drawing.Size(0, 45)
        Me.tabPage.Location = New System.Drawing.Point(0, 40)
        Me.tabPage.Name = "tabPage"
        Me.tabPage.SelectedIndex = 1
        Me.tabPage.Size = New System.Drawing.Size(1010, 621)
        Me.tabPage.TabIndex = 7
        Me.tabPage.TabStyle = CType(1, C1.Win.C1Command.TabStyleEnum)
        Me.tabPage.VisualStyle = CType(13, C1.Win.C1Command.VisualStyle)
        Me.tabPage.VisualStyleBase = CType(13, C1.Win.C1Command.VisualStyle)
        '
        'pag1
        '
        Me.pag1.Controls.Add(Me.lbl01)
        Me.pag1.Controls.Add(Me.cmdSeat)
        Me.pag1.Controls.Add(Me.cmdAddArea)
        Me.pag1.Controls.Add(Me.cmdDelArea)
        Me.pag1.Controls.Add(Me.fgArea)
        Me.pag1.Location = New System.Drawing.Point(2, 49)
        Me.pag1.Name = "pag1"
        Me.pag1.Size = New System.Drawing.Size(1004, 568)
        Me.pag1.TabIndex = 0
        Me.pag1.Text = "樓層區別設定"
        '
        'lbl01
        '
        Me.lbl01.AutoSize = True
        Me.lbl01.BackColor = System.Drawing.Color.Transparent
        Me.lbl01.ForeColor = System.Drawing.Color.Red
        Me.lbl01.Location = New System.Drawing.Point(33, 527)
        Me.lbl01.Name = "lbl01"
        Me.lbl01.Size = New System.Drawing.Size(210, 19)
        Me.lbl01.TabIndex = 5
        Me.lbl01.Text = "區號大於90表示外賣區!!"
        '
        'cmdSeat
        '
        Me.cmdSeat.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.cmdSeat.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdSeat.Location = New System.Drawing.Point(426, 516)
        Me.cmdSeat.Name = "cmdSeat"
        Me.cmdSeat.Size = New System.Drawing.Size(140, 46)
        Me.cmdSeat.TabIndex = 4
        Me.cmdSeat.Text = "設定座位表"
        Me.cmdSeat.UseVisualStyleBackColor = True
        '
        'cmdAddArea
        '
        Me.cmdAddArea.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdAddArea.Location = New System.Drawing.Point(642, 518)
        Me.cmdAddArea.Name = "cmdAddArea"
        Me.cmdAddArea.Size = New System.Drawing.Size(140, 46)
        Me.cmdAddArea.TabIndex = 3
        Me.cmdAddArea.Text = "&A 新增區別"
        Me.cmdAddArea.UseVisualStyleBackColor = True
        '
        'cmdDelArea
        '
        Me.cmdDelArea.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdDelArea.Location = New System.Drawing.Point(790, 518)
        Me.cmdDelArea.Name = "cmdDelArea"
        Me.cmdDelArea.Size = New System.Drawing.Size(140, 46)
        Me.cmdDelArea.TabIndex = 2
        Me.cmdDelArea.Text = "&D 刪除區別"
        Me.cmdDelArea.UseVisualStyleBackColor = True
        '
        'fgArea
        '
        Me.fgArea.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.fgArea.ColumnInfo = "10,0,0,0,0,145,Columns:"
        Me.fgArea.FixedCols = 0
        Me.fgArea.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.fgArea.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgArea.Location = New System.Drawing.Point(14, 15)
        Me.fgArea.Name = "fgArea"
        Me.fgArea.NodeClosedPicture = Nothing
        Me.fgArea.NodeOpenPicture = Nothing
        Me.fgArea.OutlineCol = -1
        Me.fgArea.RowHeightMin = 36
        Me.fgArea.Size = New System.Drawing.Size(989, 492)
        Me.fgArea.StyleInfo = resources.GetString("fgArea.StyleInfo")
        Me.fgArea.TabIndex = 1
        Me.fgArea.TreeColor = System.Drawing.Color.DarkGray
        Me.fgArea.VisualStyle = CType(5, C1.Win.C1FlexGrid.VisualStyle)
        '
        'pag2
        '
        Me.pag2.Controls.Add(Me.lbl02)
        Me.pag2.Controls.Add(Me.cmdResetSeqNo)
        Me.pag2.Controls.Add(Me.cmdQRCode)
        Me.pag2.Controls.Add(Me.cmdAdd1)
        Me.pag2.Controls.Add(Me.cmdDel1)
        Me.pag2.Controls.Add(Me.cmdCopyAll)
        Me.pag2.Controls.Add(Me.cmdABTbl)
        Me.pag2.Controls.Add(Me.cmdHideTbl)
        Me.pag2.Controls.Add(Me.fgTbl)
        Me.pag2.Location = New System.Drawing.Point(2, 49)
        Me.pag2.Name = "pag2"
        Me.pag2.Size = New System.Drawing.Size(1004, 568)
        Me.pag2.TabIndex = 1
        Me.pag2.Text = "桌號設定"
        '
        'lbl02
        '
        Me.lbl02.AutoSize = True
        Me.lbl02.BackColor = System.Drawing.Color.Transparent
        Me.lbl02.ForeColor = System.Drawing.Color.Red
        Me.lbl02.Location = New System.Drawing.Point(10, 507)
        Me.lbl02.Name = "lbl02"
        Me.lbl02.Size = New System.Drawing.Size(211, 19)
        Me.lbl02.TabIndex = 9
        Me.lbl02.Text = "注意! 桌號必須小於100!!"
        '
        'cmdResetSeqNo
        '
        Me.cmdResetSeqNo.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdResetSeqNo.Location = New System.Drawing.Point(3, 534)
        Me.cmdResetSeqNo.Name = "cmdResetSeqNo"
        Me.cmdResetSeqNo.Size = New System.Drawing.Size(110, 34)
        Me.cmdResetSeqNo.TabIndex = 8
        Me.cmdResetSeqNo.Text = "重設番數"
        Me.cmdResetSeqNo.UseVisualStyleBackColor = True
        '
        'cmdQRCode
        '
        Me.cmdQRCode.BackColor = System.Drawing.Color.White
        Me.cmdQRCode.Location = New System.Drawing.Point(266, 507)
        Me.cmdQRCode.Name = "cmdQRCode"
        Me.cmdQRCode.Size = New System.Drawing.Size(145, 51)
        Me.cmdQRCode.TabIndex = 7
        Me.cmdQRCode.Text = "點餐QRCode"
        Me.cmdQRCode.UseVisualStyleBackColor = False
        '
        'cmdAdd1
        '
        Me.cmdAdd1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdAdd1.Location = New System.Drawing.Point(420, 507)
        Me.cmdAdd1.Name = "cmdAdd1"
        Me.cmdAdd1.Size = New System.Drawing.Size(110, 51)
        Me.cmdAdd1.TabIndex = 6
        Me.cmdAdd1.Text = "&A新增桌號"
        Me.cmdAdd1.UseVisualStyleBackColor = True
        '
        'cmdDel1
        '
        Me.cmdDel1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdDel1.Location = New System.Drawing.Point(536, 507)
        Me.cmdDel1.Name = "cmdDel1"
        Me.cmdDel1.Size = New System.Drawing.Size(110, 51)
        Me.cmdDel1.TabIndex = 5
        Me.cmdDel1.Text = "&D刪除桌號"
        Me.cmdDel1.UseVisualStyleBackColor = True
        '
        'cmdCopyAll
        '
        Me.cmdCopyAll.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdCopyAll.Location = New System.Drawing.Point(652, 507)
        Me.cmdCopyAll.Name = "cmdCopyAll"
        Me.cmdCopyAll.Size = New System.Drawing.Size(110, 51)
        Me.cmdCopyAll.TabIndex = 4
        Me.cmdCopyAll.Text = "往下複製"
        Me.cmdCopyAll.UseVisualStyleBackColor = True
        '
        'cmdABTbl
        '
        Me.cmdABTbl.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdABTbl.Location = New System.Drawing.Point(768, 507)
        Me.cmdABTbl.Name = "cmdABTbl"
        Me.cmdABTbl.Size = New System.Drawing.Size(110, 51)
        Me.cmdABTbl.TabIndex = 3
        Me.cmdABTbl.Text = "設定AB桌"
        Me.cmdABTbl.UseVisualStyleBackColor = True
        '
        'cmdHideTbl
        '
        Me.cmdHideTbl.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdHideTbl.Location = New System.Drawing.Point(884, 507)
        Me.cmdHideTbl.Name = "cmdHideTbl"
        Me.cmdHideTbl.Size = New System.Drawing.Size(110, 51)
        Me.cmdHideTbl.TabIndex = 2
        Me.cmdHideTbl.Text = "設定隱藏"
        Me.cmdHideTbl.UseVisualStyleBackColor = True
        '
        'fgTbl
        '
        Me.fgTbl.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.fgTbl.ColumnInfo = "10,0,0,0,0,145,Columns:"
        Me.fgTbl.FixedCols = 0
        Me.fgTbl.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.fgTbl.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgTbl.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.fgTbl.Location = New System.Drawing.Point(10, 14)
        Me.fgTbl.Name = "fgTbl"
        Me.fgTbl.NodeClosedPicture = Nothing
        Me.fgTbl.NodeOpenPicture = Nothing
        Me.fgTbl.OutlineCol = -1
        Me.fgTbl.RowHeightMin = 35
        Me.fgTbl.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionListBox
        Me.fgTbl.Size = New System.Drawing.Size(985, 477)
        Me.fgTbl.StyleInfo = resources.GetString("fgTbl.StyleInfo")
        Me.fgTbl.TabIndex = 1
        Me.fgTbl.TreeColor = System.Drawing.Color.DarkGray
        Me.fgTbl.VisualStyle = CType(5, C1.Win.C1FlexGrid.VisualStyle)
        '
        'fmAP101
        '
        Me.C1SizerLight1.SetAutoResize(Me, True)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1010, 702)
        Me.Controls.Add(Me.tabPage)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.cmdSeatSetting)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "fmAP101"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "桌號區別設定"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.tabPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPage.ResumeLayout(False)
        Me.pag1.ResumeLayout(False)
        Me.pag1.PerformLayout()
        CType(Me.fgArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pag2.ResumeLayout(False)
        Me.pag2.PerformLayout()
        CType(Me.fgTbl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdSeatSetting As System.Windows.Forms.Button
    Friend WithEvents C1SizerLight1 As C1.Win.C1Sizer.C1SizerLight
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblProgID As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents tabPage As C1.Win.C1Command.C1DockingTab
    Friend WithEvents pag1 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents pag2 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents fgArea As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents fgTbl As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdSeat As System.Windows.Forms.Button
    Friend WithEvents cmdAddArea As System.Windows.Forms.Button
    Friend WithEvents cmdDelArea As System.Windows.Forms.Button
    Friend WithEvents lbl01 As System.Windows.Forms.Label
    Friend WithEvents lbl02 As System.Windows.Forms.Label
    Friend WithEvents cmdResetSeqNo As System.Windows.Forms.Button
    Friend WithEvents cmdQRCode As System.Windows.Forms.Button
    Friend WithEvents cmdAdd1 As System.Windows.Forms.Button
    Friend WithEvents cmdDel1 As System.Windows.Forms.Button
    Friend WithEvents cmdCopyAll As System.Windows.Forms.Button
    Friend WithEvents cmdABTbl As System.Windows.Forms.Button
    Friend WithEvents cmdHideTbl As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
