<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResolve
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTraceIP = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.numTraceTimeout = New System.Windows.Forms.NumericUpDown()
        Me.chkTraceResolve = New System.Windows.Forms.CheckBox()
        Me.butTrace = New System.Windows.Forms.Button()
        Me.lstTrace = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.bkwTrace = New System.ComponentModel.BackgroundWorker()
        Me.TabControl1.SuspendLayout
        Me.TabPage5.SuspendLayout
        CType(Me.numTraceTimeout,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1000, 760)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.lstTrace)
        Me.TabPage5.Controls.Add(Me.butTrace)
        Me.TabPage5.Controls.Add(Me.chkTraceResolve)
        Me.TabPage5.Controls.Add(Me.numTraceTimeout)
        Me.TabPage5.Controls.Add(Me.Label2)
        Me.TabPage5.Controls.Add(Me.txtTraceIP)
        Me.TabPage5.Controls.Add(Me.Label1)
        Me.TabPage5.Location = New System.Drawing.Point(4, 34)
        Me.TabPage5.Margin = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.TabPage5.Size = New System.Drawing.Size(992, 722)
        Me.TabPage5.TabIndex = 0
        Me.TabPage5.Text = "Trace Route"
        Me.TabPage5.UseVisualStyleBackColor = true
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(12, 24)
        Me.Label1.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(255, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Host name or IP address:"
        '
        'txtTraceIP
        '
        Me.txtTraceIP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTraceIP.Location = New System.Drawing.Point(18, 56)
        Me.txtTraceIP.Margin = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.txtTraceIP.Name = "txtTraceIP"
        Me.txtTraceIP.Size = New System.Drawing.Size(420, 31)
        Me.txtTraceIP.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(456, 24)
        Me.Label2.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(140, 25)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Timeout (ms):"
        '
        'numTraceTimeout
        '
        Me.numTraceTimeout.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.numTraceTimeout.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.numTraceTimeout.Location = New System.Drawing.Point(462, 56)
        Me.numTraceTimeout.Margin = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.numTraceTimeout.Maximum = New Decimal(New Integer() {60000, 0, 0, 0})
        Me.numTraceTimeout.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.numTraceTimeout.Name = "numTraceTimeout"
        Me.numTraceTimeout.Size = New System.Drawing.Size(140, 31)
        Me.numTraceTimeout.TabIndex = 3
        Me.numTraceTimeout.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'chkTraceResolve
        '
        Me.chkTraceResolve.AutoSize = true
        Me.chkTraceResolve.Location = New System.Drawing.Point(18, 104)
        Me.chkTraceResolve.Margin = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.chkTraceResolve.Name = "chkTraceResolve"
        Me.chkTraceResolve.Size = New System.Drawing.Size(210, 29)
        Me.chkTraceResolve.TabIndex = 4
        Me.chkTraceResolve.Text = "Resolve host names"
        Me.chkTraceResolve.UseVisualStyleBackColor = true
        '
        'butTrace
        '
        Me.butTrace.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.butTrace.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.butTrace.Location = New System.Drawing.Point(780, 48)
        Me.butTrace.Margin = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.butTrace.Name = "butTrace"
        Me.butTrace.Size = New System.Drawing.Size(194, 55)
        Me.butTrace.TabIndex = 5
        Me.butTrace.Text = "Trace"
        Me.butTrace.UseVisualStyleBackColor = true
        '
        'lstTrace
        '
        Me.lstTrace.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lstTrace.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstTrace.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lstTrace.FullRowSelect = true
        Me.lstTrace.HideSelection = false
        Me.lstTrace.Location = New System.Drawing.Point(18, 150)
        Me.lstTrace.Margin = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.lstTrace.Name = "lstTrace"
        Me.lstTrace.Size = New System.Drawing.Size(956, 556)
        Me.lstTrace.TabIndex = 6
        Me.lstTrace.UseCompatibleStateImageBehavior = false
        Me.lstTrace.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Hop"
        Me.ColumnHeader1.Width = 50
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Address"
        Me.ColumnHeader2.Width = 120
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Time (ms)"
        Me.ColumnHeader3.Width = 80
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Host name"
        Me.ColumnHeader4.Width = 250
        '
        'bkwTrace
        '
        Me.bkwTrace.WorkerReportsProgress = true
        Me.bkwTrace.WorkerSupportsCancellation = true
        '
        'frmResolve
        '
        Me.AcceptButton = Me.butTrace
        Me.AutoScaleDimensions = New System.Drawing.SizeF(168!, 168!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1000, 760)
        Me.Controls.Add(Me.TabControl1)
        Me.Margin = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.MinimizeBox = false
        Me.Name = "frmResolve"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "IP / DNS Tools"
        Me.TabControl1.ResumeLayout(false)
        Me.TabPage5.ResumeLayout(false)
        Me.TabPage5.PerformLayout
        CType(Me.numTraceTimeout,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTraceIP As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents numTraceTimeout As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkTraceResolve As System.Windows.Forms.CheckBox
    Friend WithEvents butTrace As System.Windows.Forms.Button
    Friend WithEvents lstTrace As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents bkwTrace As System.ComponentModel.BackgroundWorker
End Class
