<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Download_Form1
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Download_Form1))
        Me.Timer_Kontrol = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_Download = New System.Windows.Forms.Timer(Me.components)
        Me.Download_Form2 = New ZalveTra.FormSkin()
        Me.Picture_Banner1 = New System.Windows.Forms.PictureBox()
        Me.Progress_Status = New System.Windows.Forms.ProgressBar()
        Me.Label_Download = New ZalveTra.FlatLabel()
        Me.Picture_Favicon = New System.Windows.Forms.PictureBox()
        Me.Process_Close = New ZalveTra.FlatClose()
        Me.Timer_Bekle = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_Error = New System.Windows.Forms.Timer(Me.components)
        Me.Download_Form2.SuspendLayout()
        CType(Me.Picture_Banner1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Favicon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer_Kontrol
        '
        Me.Timer_Kontrol.Interval = 600
        '
        'Timer_Download
        '
        Me.Timer_Download.Interval = 600
        '
        'Download_Form2
        '
        Me.Download_Form2.BackColor = System.Drawing.Color.White
        Me.Download_Form2.BaseColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.Download_Form2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Download_Form2.Controls.Add(Me.Picture_Banner1)
        Me.Download_Form2.Controls.Add(Me.Progress_Status)
        Me.Download_Form2.Controls.Add(Me.Label_Download)
        Me.Download_Form2.Controls.Add(Me.Picture_Favicon)
        Me.Download_Form2.Controls.Add(Me.Process_Close)
        Me.Download_Form2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Download_Form2.FlatColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(109, Byte), Integer))
        Me.Download_Form2.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Download_Form2.HeaderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(47, Byte), Integer), CType(CType(49, Byte), Integer))
        Me.Download_Form2.HeaderMaximize = False
        Me.Download_Form2.Location = New System.Drawing.Point(0, 0)
        Me.Download_Form2.Name = "Download_Form2"
        Me.Download_Form2.Size = New System.Drawing.Size(384, 298)
        Me.Download_Form2.TabIndex = 0
        Me.Download_Form2.Text = "   Loader"
        '
        'Picture_Banner1
        '
        Me.Picture_Banner1.BackColor = System.Drawing.Color.Transparent
        Me.Picture_Banner1.Image = My.Resources.Resources.new_banner2
        Me.Picture_Banner1.Location = New System.Drawing.Point(1, 51)
        Me.Picture_Banner1.Name = "Picture_Banner1"
        Me.Picture_Banner1.Size = New System.Drawing.Size(382, 171)
        Me.Picture_Banner1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Picture_Banner1.TabIndex = 29
        Me.Picture_Banner1.TabStop = False
        '
        'Progress_Status
        '
        Me.Progress_Status.Location = New System.Drawing.Point(12, 231)
        Me.Progress_Status.MarqueeAnimationSpeed = 10
        Me.Progress_Status.Name = "Progress_Status"
        Me.Progress_Status.Size = New System.Drawing.Size(360, 29)
        Me.Progress_Status.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.Progress_Status.TabIndex = 11
        '
        'Label_Download
        '
        Me.Label_Download.AutoSize = True
        Me.Label_Download.BackColor = System.Drawing.Color.Transparent
        Me.Label_Download.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label_Download.ForeColor = System.Drawing.Color.White
        Me.Label_Download.Location = New System.Drawing.Point(133, 270)
        Me.Label_Download.Name = "Label_Download"
        Me.Label_Download.Size = New System.Drawing.Size(115, 17)
        Me.Label_Download.TabIndex = 10
        Me.Label_Download.Text = "0,00 MB / 0,00 MB"
        '
        'Picture_Favicon
        '
        Me.Picture_Favicon.BackColor = System.Drawing.Color.Transparent
        Me.Picture_Favicon.Image = My.Resources.Resources.picture_icon2
        Me.Picture_Favicon.Location = New System.Drawing.Point(6, 12)
        Me.Picture_Favicon.Name = "Picture_Favicon"
        Me.Picture_Favicon.Size = New System.Drawing.Size(27, 29)
        Me.Picture_Favicon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Picture_Favicon.TabIndex = 7
        Me.Picture_Favicon.TabStop = False
        '
        'Process_Close
        '
        Me.Process_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Process_Close.BackColor = System.Drawing.Color.White
        Me.Process_Close.BaseColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.Process_Close.Font = New System.Drawing.Font("Marlett", 10.0!)
        Me.Process_Close.Location = New System.Drawing.Point(354, 16)
        Me.Process_Close.Name = "Process_Close"
        Me.Process_Close.Size = New System.Drawing.Size(18, 18)
        Me.Process_Close.TabIndex = 1
        Me.Process_Close.Text = "FlatClose1"
        Me.Process_Close.TextColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer))
        '
        'Timer_Bekle
        '
        Me.Timer_Bekle.Interval = 1000
        '
        'Timer_Error
        '
        Me.Timer_Error.Enabled = True
        Me.Timer_Error.Interval = 8000
        '
        'Download_Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 298)
        Me.Controls.Add(Me.Download_Form2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Download_Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "   Loader"
        Me.TransparencyKey = System.Drawing.Color.Fuchsia
        Me.Download_Form2.ResumeLayout(False)
        Me.Download_Form2.PerformLayout()
        CType(Me.Picture_Banner1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Favicon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Download_Form2 As ZalveTra.FormSkin
    Friend WithEvents Process_Close As ZalveTra.FlatClose
    Friend WithEvents Picture_Favicon As PictureBox
    Friend WithEvents Timer_Kontrol As Timer
    Friend WithEvents Timer_Download As Timer
    Friend WithEvents Progress_Status As ProgressBar
    Friend WithEvents Label_Download As FlatLabel
    Friend WithEvents Picture_Banner1 As PictureBox
    Friend WithEvents Timer_Bekle As Timer
    Friend WithEvents Timer_Error As Timer
End Class
