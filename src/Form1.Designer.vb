Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents grdPrinters As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSpoolFolder As System.Windows.Forms.Label
    Friend WithEvents tpgWindowsXP As System.Windows.Forms.TabPage
    Friend WithEvents tpgWindows2003Server As System.Windows.Forms.TabPage
    Friend WithEvents tpgWindowsNT2000 As System.Windows.Forms.TabPage
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnTurnOffPoolingXP As System.Windows.Forms.Button
    Friend WithEvents btnRestartPrintSpoolerXP As System.Windows.Forms.Button
    Friend WithEvents txtResultsXP As System.Windows.Forms.TextBox
    Friend WithEvents btnRestartPrintSpooler2003 As System.Windows.Forms.Button
    Friend WithEvents btnTurnOffPooling2003 As System.Windows.Forms.Button
    Friend WithEvents txtResults2003 As System.Windows.Forms.TextBox
    Friend WithEvents lblWinVerNT2000 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents picHidden As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.grdPrinters = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.btnTurnOffPoolingXP = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblSpoolFolder = New System.Windows.Forms.Label
        Me.tabMain = New System.Windows.Forms.TabControl
        Me.tpgWindowsXP = New System.Windows.Forms.TabPage
        Me.txtResultsXP = New System.Windows.Forms.TextBox
        Me.btnRestartPrintSpoolerXP = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.tpgWindows2003Server = New System.Windows.Forms.TabPage
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtResults2003 = New System.Windows.Forms.TextBox
        Me.btnRestartPrintSpooler2003 = New System.Windows.Forms.Button
        Me.btnTurnOffPooling2003 = New System.Windows.Forms.Button
        Me.tpgWindowsNT2000 = New System.Windows.Forms.TabPage
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblWinVerNT2000 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.picHidden = New System.Windows.Forms.PictureBox
        CType(Me.grdPrinters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.tpgWindowsXP.SuspendLayout()
        Me.tpgWindows2003Server.SuspendLayout()
        Me.tpgWindowsNT2000.SuspendLayout()
        CType(Me.picHidden, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdPrinters
        '
        Me.grdPrinters.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.grdPrinters.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdPrinters.ColumnInfo = resources.GetString("grdPrinters.ColumnInfo")
        Me.grdPrinters.ExtendLastCol = True
        Me.grdPrinters.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.grdPrinters.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.grdPrinters.Location = New System.Drawing.Point(20, 22)
        Me.grdPrinters.Name = "grdPrinters"
        Me.grdPrinters.Rows.DefaultSize = 17
        Me.grdPrinters.Size = New System.Drawing.Size(632, 274)
        Me.grdPrinters.Styles = New C1.Win.C1FlexGrid.CellStyleCollection(resources.GetString("grdPrinters.Styles"))
        Me.grdPrinters.TabIndex = 0
        '
        'btnTurnOffPoolingXP
        '
        Me.btnTurnOffPoolingXP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTurnOffPoolingXP.Location = New System.Drawing.Point(40, 319)
        Me.btnTurnOffPoolingXP.Name = "btnTurnOffPoolingXP"
        Me.btnTurnOffPoolingXP.Size = New System.Drawing.Size(160, 40)
        Me.btnTurnOffPoolingXP.TabIndex = 1
        Me.btnTurnOffPoolingXP.Text = "Step 1 - Turn Off Pooling"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(40, 373)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(175, 28)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "For the printers checked above, this sets the spool directory to"
        '
        'lblSpoolFolder
        '
        Me.lblSpoolFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSpoolFolder.AutoSize = True
        Me.lblSpoolFolder.Location = New System.Drawing.Point(40, 403)
        Me.lblSpoolFolder.Name = "lblSpoolFolder"
        Me.lblSpoolFolder.Size = New System.Drawing.Size(73, 13)
        Me.lblSpoolFolder.TabIndex = 4
        Me.lblSpoolFolder.Text = "lblSpoolFolder"
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabMain.Controls.Add(Me.tpgWindowsXP)
        Me.tabMain.Controls.Add(Me.tpgWindows2003Server)
        Me.tabMain.Controls.Add(Me.tpgWindowsNT2000)
        Me.tabMain.Location = New System.Drawing.Point(7, 8)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.Padding = New System.Drawing.Point(20, 3)
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(685, 508)
        Me.tabMain.TabIndex = 5
        '
        'tpgWindowsXP
        '
        Me.tpgWindowsXP.Controls.Add(Me.txtResultsXP)
        Me.tpgWindowsXP.Controls.Add(Me.btnRestartPrintSpoolerXP)
        Me.tpgWindowsXP.Controls.Add(Me.grdPrinters)
        Me.tpgWindowsXP.Controls.Add(Me.btnTurnOffPoolingXP)
        Me.tpgWindowsXP.Controls.Add(Me.Label1)
        Me.tpgWindowsXP.Controls.Add(Me.lblSpoolFolder)
        Me.tpgWindowsXP.Controls.Add(Me.Label4)
        Me.tpgWindowsXP.Controls.Add(Me.Label2)
        Me.tpgWindowsXP.Location = New System.Drawing.Point(4, 22)
        Me.tpgWindowsXP.Name = "tpgWindowsXP"
        Me.tpgWindowsXP.Size = New System.Drawing.Size(677, 482)
        Me.tpgWindowsXP.TabIndex = 0
        Me.tpgWindowsXP.Text = "Windows XP"
        '
        'txtResultsXP
        '
        Me.txtResultsXP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtResultsXP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtResultsXP.Location = New System.Drawing.Point(432, 319)
        Me.txtResultsXP.Multiline = True
        Me.txtResultsXP.Name = "txtResultsXP"
        Me.txtResultsXP.ReadOnly = True
        Me.txtResultsXP.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtResultsXP.Size = New System.Drawing.Size(212, 100)
        Me.txtResultsXP.TabIndex = 6
        Me.txtResultsXP.Visible = False
        '
        'btnRestartPrintSpoolerXP
        '
        Me.btnRestartPrintSpoolerXP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRestartPrintSpoolerXP.Location = New System.Drawing.Point(252, 319)
        Me.btnRestartPrintSpoolerXP.Name = "btnRestartPrintSpoolerXP"
        Me.btnRestartPrintSpoolerXP.Size = New System.Drawing.Size(160, 40)
        Me.btnRestartPrintSpoolerXP.TabIndex = 5
        Me.btnRestartPrintSpoolerXP.Text = "Step 2 - Restart Print Spooler"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(40, 456)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(510, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Use of this utility without the written permission of Example Systems LLC " & _
            "is strictly prohibited."
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(40, 443)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(354, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Copyright Example Systems (Sampleco) 2005.  All Rights Reserved."
        '
        'tpgWindows2003Server
        '
        Me.tpgWindows2003Server.Controls.Add(Me.Label5)
        Me.tpgWindows2003Server.Controls.Add(Me.Label6)
        Me.tpgWindows2003Server.Controls.Add(Me.txtResults2003)
        Me.tpgWindows2003Server.Controls.Add(Me.btnRestartPrintSpooler2003)
        Me.tpgWindows2003Server.Controls.Add(Me.btnTurnOffPooling2003)
        Me.tpgWindows2003Server.Location = New System.Drawing.Point(4, 22)
        Me.tpgWindows2003Server.Name = "tpgWindows2003Server"
        Me.tpgWindows2003Server.Size = New System.Drawing.Size(677, 482)
        Me.tpgWindows2003Server.TabIndex = 1
        Me.tpgWindows2003Server.Text = "Windows 2003 Server"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(84, 448)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(510, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Use of this utility without the written permission of Example Systems LLC " & _
            "is strictly prohibited."
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(84, 432)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(354, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Copyright Example Systems (Sampleco) 2005.  All Rights Reserved."
        '
        'txtResults2003
        '
        Me.txtResults2003.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtResults2003.Location = New System.Drawing.Point(247, 168)
        Me.txtResults2003.Multiline = True
        Me.txtResults2003.Name = "txtResults2003"
        Me.txtResults2003.ReadOnly = True
        Me.txtResults2003.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtResults2003.Size = New System.Drawing.Size(280, 156)
        Me.txtResults2003.TabIndex = 9
        Me.txtResults2003.Visible = False
        '
        'btnRestartPrintSpooler2003
        '
        Me.btnRestartPrintSpooler2003.Location = New System.Drawing.Point(295, 84)
        Me.btnRestartPrintSpooler2003.Name = "btnRestartPrintSpooler2003"
        Me.btnRestartPrintSpooler2003.Size = New System.Drawing.Size(160, 40)
        Me.btnRestartPrintSpooler2003.TabIndex = 8
        Me.btnRestartPrintSpooler2003.Text = "Step 2 - Restart Print Spooler"
        '
        'btnTurnOffPooling2003
        '
        Me.btnTurnOffPooling2003.Location = New System.Drawing.Point(91, 80)
        Me.btnTurnOffPooling2003.Name = "btnTurnOffPooling2003"
        Me.btnTurnOffPooling2003.Size = New System.Drawing.Size(160, 40)
        Me.btnTurnOffPooling2003.TabIndex = 7
        Me.btnTurnOffPooling2003.Text = "Step 1 - Turn Off Pooling"
        '
        'tpgWindowsNT2000
        '
        Me.tpgWindowsNT2000.Controls.Add(Me.Label7)
        Me.tpgWindowsNT2000.Controls.Add(Me.Label8)
        Me.tpgWindowsNT2000.Controls.Add(Me.lblWinVerNT2000)
        Me.tpgWindowsNT2000.Controls.Add(Me.Label3)
        Me.tpgWindowsNT2000.Location = New System.Drawing.Point(4, 22)
        Me.tpgWindowsNT2000.Name = "tpgWindowsNT2000"
        Me.tpgWindowsNT2000.Size = New System.Drawing.Size(677, 482)
        Me.tpgWindowsNT2000.TabIndex = 2
        Me.tpgWindowsNT2000.Text = "Windows NT/2000"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(56, 444)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(510, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Use of this utility without the written permission of Example Systems LLC " & _
            "is strictly prohibited."
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(56, 428)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(354, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Copyright Example Systems (Sampleco) 2005.  All Rights Reserved."
        '
        'lblWinVerNT2000
        '
        Me.lblWinVerNT2000.AutoSize = True
        Me.lblWinVerNT2000.Location = New System.Drawing.Point(400, 236)
        Me.lblWinVerNT2000.Name = "lblWinVerNT2000"
        Me.lblWinVerNT2000.Size = New System.Drawing.Size(91, 13)
        Me.lblWinVerNT2000.TabIndex = 1
        Me.lblWinVerNT2000.Text = "lblWinVerNT2000"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(156, 236)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(240, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Turning off Spool File Pooling is unnecessary with"
        '
        'picHidden
        '
        Me.picHidden.Location = New System.Drawing.Point(-2, 514)
        Me.picHidden.Name = "picHidden"
        Me.picHidden.Size = New System.Drawing.Size(11, 12)
        Me.picHidden.TabIndex = 6
        Me.picHidden.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(696, 522)
        Me.Controls.Add(Me.picHidden)
        Me.Controls.Add(Me.tabMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print-Track Printer Utility"
        CType(Me.grdPrinters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.tpgWindowsXP.ResumeLayout(False)
        Me.tpgWindowsXP.PerformLayout()
        Me.tpgWindows2003Server.ResumeLayout(False)
        Me.tpgWindows2003Server.PerformLayout()
        Me.tpgWindowsNT2000.ResumeLayout(False)
        Me.tpgWindowsNT2000.PerformLayout()
        CType(Me.picHidden, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
