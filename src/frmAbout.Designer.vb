<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        lblVersion = New Label()
        Label1 = New Label()
        lblWebsite = New LinkLabel()
        butOK = New Button()
        Label2 = New Label()
        GroupBox1 = New GroupBox()
        Label3 = New Label()
        lblProgramArchitectureMode = New Label()
        lblUpdate02 = New LinkLabel()
        lblUpdate01 = New Label()
        bgwVersionCheck = New System.ComponentModel.BackgroundWorker()
        GroupBox1.SuspendLayout()
        SuspendLayout()
        ' 
        ' lblVersion
        ' 
        lblVersion.Location = New Point(24, 82)
        lblVersion.Margin = New Padding(6, 0, 6, 0)
        lblVersion.Name = "lblVersion"
        lblVersion.Size = New Size(580, 42)
        lblVersion.TabIndex = 1
        lblVersion.Text = "Version"
        lblVersion.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label1
        ' 
        Label1.Location = New Point(24, 123)
        Label1.Margin = New Padding(6, 0, 6, 0)
        Label1.Name = "Label1"
        Label1.Size = New Size(580, 35)
        Label1.TabIndex = 4
        Label1.Text = "By Solmedex 2012-2025"
        Label1.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' lblWebsite
        ' 
        lblWebsite.Location = New Point(24, 153)
        lblWebsite.Margin = New Padding(6, 0, 6, 0)
        lblWebsite.Name = "lblWebsite"
        lblWebsite.Size = New Size(580, 48)
        lblWebsite.TabIndex = 7
        lblWebsite.TabStop = True
        lblWebsite.Text = "http://www.solmedex.com"
        lblWebsite.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' butOK
        ' 
        butOK.FlatStyle = FlatStyle.Flat
        butOK.Location = New Point(212, 471)
        butOK.Margin = New Padding(6, 7, 6, 7)
        butOK.Name = "butOK"
        butOK.Size = New Size(208, 58)
        butOK.TabIndex = 8
        butOK.Text = "OK"
        butOK.UseVisualStyleBackColor = True
        ' 
        ' Label2
        ' 
        Label2.Location = New Point(24, 289)
        Label2.Margin = New Padding(6, 0, 6, 0)
        Label2.Name = "Label2"
        Label2.Size = New Size(580, 92)
        Label2.TabIndex = 9
        Label2.Text = "Server Sonar is a device monitoring program to keep an eye on your network uptimes and latency."
        Label2.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(Label3)
        GroupBox1.Controls.Add(lblProgramArchitectureMode)
        GroupBox1.Controls.Add(lblUpdate02)
        GroupBox1.Controls.Add(lblUpdate01)
        GroupBox1.Location = New Point(16, 9)
        GroupBox1.Margin = New Padding(6, 7, 6, 7)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Padding = New Padding(6, 7, 6, 7)
        GroupBox1.Size = New Size(596, 442)
        GroupBox1.TabIndex = 10
        GroupBox1.TabStop = False
        ' 
        ' Label3
        ' 
        Label3.Font = New Font("Segoe UI", 14.142858F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label3.Location = New Point(7, 30)
        Label3.Margin = New Padding(6, 0, 6, 0)
        Label3.Name = "Label3"
        Label3.Size = New Size(580, 42)
        Label3.TabIndex = 11
        Label3.Text = "Server Sonar"
        Label3.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' lblProgramArchitectureMode
        ' 
        lblProgramArchitectureMode.Location = New Point(10, 388)
        lblProgramArchitectureMode.Margin = New Padding(6, 0, 6, 0)
        lblProgramArchitectureMode.Name = "lblProgramArchitectureMode"
        lblProgramArchitectureMode.Size = New Size(574, 35)
        lblProgramArchitectureMode.TabIndex = 15
        lblProgramArchitectureMode.Text = "Program running in "
        lblProgramArchitectureMode.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' lblUpdate02
        ' 
        lblUpdate02.Location = New Point(10, 236)
        lblUpdate02.Margin = New Padding(6, 0, 6, 0)
        lblUpdate02.Name = "lblUpdate02"
        lblUpdate02.Size = New Size(580, 30)
        lblUpdate02.TabIndex = 14
        lblUpdate02.TabStop = True
        lblUpdate02.Text = "Click here to download latest version"
        lblUpdate02.TextAlign = ContentAlignment.MiddleCenter
        lblUpdate02.Visible = False
        ' 
        ' lblUpdate01
        ' 
        lblUpdate01.Location = New Point(10, 207)
        lblUpdate01.Margin = New Padding(6, 0, 6, 0)
        lblUpdate01.Name = "lblUpdate01"
        lblUpdate01.Size = New Size(580, 30)
        lblUpdate01.TabIndex = 13
        lblUpdate01.Text = "Checking for updates..."
        lblUpdate01.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' bgwVersionCheck
        ' 
        bgwVersionCheck.WorkerReportsProgress = True
        bgwVersionCheck.WorkerSupportsCancellation = True
        ' 
        ' frmAbout
        ' 
        AcceptButton = butOK
        AutoScaleDimensions = New SizeF(168F, 168F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(628, 550)
        Controls.Add(Label2)
        Controls.Add(butOK)
        Controls.Add(lblWebsite)
        Controls.Add(Label1)
        Controls.Add(lblVersion)
        Controls.Add(GroupBox1)
        FormBorderStyle = FormBorderStyle.FixedDialog
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Margin = New Padding(6, 7, 6, 7)
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmAbout"
        StartPosition = FormStartPosition.CenterScreen
        Text = "About"
        GroupBox1.ResumeLayout(False)
        ResumeLayout(False)
    End Sub
    Friend WithEvents lblVersion As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lblWebsite As LinkLabel
    Friend WithEvents butOK As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lblUpdate02 As LinkLabel
    Friend WithEvents lblUpdate01 As Label
    Friend WithEvents bgwVersionCheck As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblProgramArchitectureMode As Label
    Friend WithEvents Label3 As Label
End Class
