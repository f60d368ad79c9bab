<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPingSweep
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPingSweep))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.butSaveToFile = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.butSave = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkResolve = New System.Windows.Forms.CheckBox()
        Me.numIP03 = New System.Windows.Forms.NumericUpDown()
        Me.numIP02 = New System.Windows.Forms.NumericUpDown()
        Me.numIP01 = New System.Windows.Forms.NumericUpDown()
        Me.txtIP04 = New System.Windows.Forms.TextBox()
        Me.lblFound = New System.Windows.Forms.Label()
        Me.pgrBar = New System.Windows.Forms.ProgressBar()
        Me.butScan = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lstIPAddresses = New ListViewFlickerFree()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.butClose = New System.Windows.Forms.Button()
        Me.bkwIPScan = New System.ComponentModel.BackgroundWorker()
        Me.TableLayoutPanel1.SuspendLayout
        Me.FlowLayoutPanel1.SuspendLayout
        Me.Panel1.SuspendLayout
        CType(Me.numIP03,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.numIP02,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.numIP01,System.ComponentModel.ISupportInitialize).BeginInit
        Me.Panel2.SuspendLayout
        Me.SuspendLayout
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel1.Controls.Add(Me.butSaveToFile, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.butSave, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(886, 1014)
        Me.TableLayoutPanel1.TabIndex = 8
        '
        'butSaveToFile
        '
        Me.butSaveToFile.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.butSaveToFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.butSaveToFile.Location = New System.Drawing.Point(503, 871)
        Me.butSaveToFile.Margin = New System.Windows.Forms.Padding(60, 7, 6, 7)
        Me.butSaveToFile.Name = "butSaveToFile"
        Me.butSaveToFile.Size = New System.Drawing.Size(300, 56)
        Me.butSaveToFile.TabIndex = 3
        Me.butSaveToFile.Text = "Save results to file"
        Me.butSaveToFile.UseVisualStyleBackColor = true
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TableLayoutPanel1.SetColumnSpan(Me.FlowLayoutPanel1, 2)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblTitle)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(886, 60)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = true
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI", 14.142858!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblTitle.Location = New System.Drawing.Point(6, 7)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(6, 7, 6, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(199, 45)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Ping Sweep"
        '
        'butSave
        '
        Me.butSave.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.butSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.butSave.Location = New System.Drawing.Point(83, 871)
        Me.butSave.Margin = New System.Windows.Forms.Padding(6, 7, 60, 7)
        Me.butSave.Name = "butSave"
        Me.butSave.Size = New System.Drawing.Size(300, 56)
        Me.butSave.TabIndex = 2
        Me.butSave.Text = "Add results to database"
        Me.butSave.UseVisualStyleBackColor = true
        '
        'Panel1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel1, 2)
        Me.Panel1.Controls.Add(Me.chkResolve)
        Me.Panel1.Controls.Add(Me.numIP03)
        Me.Panel1.Controls.Add(Me.numIP02)
        Me.Panel1.Controls.Add(Me.numIP01)
        Me.Panel1.Controls.Add(Me.txtIP04)
        Me.Panel1.Controls.Add(Me.lblFound)
        Me.Panel1.Controls.Add(Me.pgrBar)
        Me.Panel1.Controls.Add(Me.butScan)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.lstIPAddresses)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(40, 106)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(40, 46, 40, 20)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(806, 738)
        Me.Panel1.TabIndex = 1
        '
        'chkResolve
        '
        Me.chkResolve.AutoSize = true
        Me.chkResolve.Checked = true
        Me.chkResolve.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkResolve.Location = New System.Drawing.Point(12, 177)
        Me.chkResolve.Name = "chkResolve"
        Me.chkResolve.Size = New System.Drawing.Size(219, 34)
        Me.chkResolve.TabIndex = 15
        Me.chkResolve.Text = "Resolve Hostnames"
        Me.chkResolve.UseVisualStyleBackColor = true
        '
        'numIP03
        '
        Me.numIP03.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.numIP03.Location = New System.Drawing.Point(244, 132)
        Me.numIP03.Margin = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.numIP03.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numIP03.Name = "numIP03"
        Me.numIP03.Size = New System.Drawing.Size(94, 35)
        Me.numIP03.TabIndex = 6
        '
        'numIP02
        '
        Me.numIP02.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.numIP02.Location = New System.Drawing.Point(128, 132)
        Me.numIP02.Margin = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.numIP02.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numIP02.Name = "numIP02"
        Me.numIP02.Size = New System.Drawing.Size(94, 35)
        Me.numIP02.TabIndex = 4
        Me.numIP02.Value = New Decimal(New Integer() {168, 0, 0, 0})
        '
        'numIP01
        '
        Me.numIP01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.numIP01.Location = New System.Drawing.Point(12, 132)
        Me.numIP01.Margin = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.numIP01.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numIP01.Name = "numIP01"
        Me.numIP01.Size = New System.Drawing.Size(94, 35)
        Me.numIP01.TabIndex = 2
        Me.numIP01.Value = New Decimal(New Integer() {192, 0, 0, 0})
        '
        'txtIP04
        '
        Me.txtIP04.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIP04.Enabled = false
        Me.txtIP04.Location = New System.Drawing.Point(360, 132)
        Me.txtIP04.Margin = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.txtIP04.Name = "txtIP04"
        Me.txtIP04.Size = New System.Drawing.Size(72, 35)
        Me.txtIP04.TabIndex = 8
        Me.txtIP04.Text = "0-255"
        '
        'lblFound
        '
        Me.lblFound.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lblFound.AutoSize = true
        Me.lblFound.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblFound.Location = New System.Drawing.Point(592, 693)
        Me.lblFound.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblFound.Name = "lblFound"
        Me.lblFound.Size = New System.Drawing.Size(20, 25)
        Me.lblFound.TabIndex = 13
        Me.lblFound.Text = "-"
        '
        'pgrBar
        '
        Me.pgrBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.pgrBar.Location = New System.Drawing.Point(12, 693)
        Me.pgrBar.Margin = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.pgrBar.Name = "pgrBar"
        Me.pgrBar.Size = New System.Drawing.Size(568, 32)
        Me.pgrBar.TabIndex = 12
        '
        'butScan
        '
        Me.butScan.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.butScan.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.butScan.Location = New System.Drawing.Point(522, 125)
        Me.butScan.Margin = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.butScan.Name = "butScan"
        Me.butScan.Size = New System.Drawing.Size(266, 55)
        Me.butScan.TabIndex = 9
        Me.butScan.Text = "Scan"
        Me.butScan.UseVisualStyleBackColor = true
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 224)
        Me.Label6.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(182, 25)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Addresses found:"
        '
        'lstIPAddresses
        '
        Me.lstIPAddresses.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lstIPAddresses.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstIPAddresses.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lstIPAddresses.FullRowSelect = true
        Me.lstIPAddresses.Location = New System.Drawing.Point(12, 256)
        Me.lstIPAddresses.Margin = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.lstIPAddresses.Name = "lstIPAddresses"
        Me.lstIPAddresses.Size = New System.Drawing.Size(780, 418)
        Me.lstIPAddresses.TabIndex = 11
        Me.lstIPAddresses.UseCompatibleStateImageBehavior = false
        Me.lstIPAddresses.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "IP Address"
        Me.ColumnHeader1.Width = 90
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Hostname"
        Me.ColumnHeader2.Width = 160
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 92)
        Me.Label5.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 25)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "IP range:"
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label3.Location = New System.Drawing.Point(336, 132)
        Me.Label3.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 39)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "."
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label2.Location = New System.Drawing.Point(218, 129)
        Me.Label2.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 39)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "."
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label4.Location = New System.Drawing.Point(102, 132)
        Me.Label4.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 39)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "."
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 0)
        Me.Label1.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(790, 72)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "This tool allows you to ping a range of IP addresses. Any addresses that respond " & _
            "will be resolved. You can also add the results to the database."
        '
        'Panel2
        '
        Me.Panel2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel2, 2)
        Me.Panel2.Controls.Add(Me.butClose)
        Me.Panel2.Location = New System.Drawing.Point(320, 941)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(246, 66)
        Me.Panel2.TabIndex = 7
        '
        'butClose
        '
        Me.butClose.Dock = System.Windows.Forms.DockStyle.Fill
        Me.butClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.butClose.Location = New System.Drawing.Point(0, 0)
        Me.butClose.Margin = New System.Windows.Forms.Padding(60, 7, 6, 15)
        Me.butClose.Name = "butClose"
        Me.butClose.Size = New System.Drawing.Size(246, 66)
        Me.butClose.TabIndex = 0
        Me.butClose.Text = "Close"
        Me.butClose.UseVisualStyleBackColor = true
        '
        'bkwIPScan
        '
        Me.bkwIPScan.WorkerReportsProgress = true
        '
        'frmPingSweep
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(168!, 168!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(886, 1014)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmPingSweep"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ping Sweep"
        Me.TableLayoutPanel1.ResumeLayout(false)
        Me.FlowLayoutPanel1.ResumeLayout(false)
        Me.FlowLayoutPanel1.PerformLayout
        Me.Panel1.ResumeLayout(false)
        Me.Panel1.PerformLayout
        CType(Me.numIP03,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.numIP02,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.numIP01,System.ComponentModel.ISupportInitialize).EndInit
        Me.Panel2.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents butClose As System.Windows.Forms.Button
    Friend WithEvents butSave As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtIP04 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lstIPAddresses As ListViewFlickerFree
    Friend WithEvents bkwIPScan As System.ComponentModel.BackgroundWorker
    Friend WithEvents butScan As System.Windows.Forms.Button
    Friend WithEvents pgrBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblFound As System.Windows.Forms.Label
    Friend WithEvents numIP03 As System.Windows.Forms.NumericUpDown
    Friend WithEvents numIP02 As System.Windows.Forms.NumericUpDown
    Friend WithEvents numIP01 As System.Windows.Forms.NumericUpDown
    Friend WithEvents butSaveToFile As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkResolve As System.Windows.Forms.CheckBox
End Class
