<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CamInfoForm
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CamInfoForm))
        Me.PreviewInfoTxt = New System.Windows.Forms.RichTextBox()
        Me.PreviewInfoBox = New System.Windows.Forms.PictureBox()
        Me.WebCamHP = New System.Windows.Forms.LinkLabel()
        Me.PreViewTitle = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.BetrLogo = New System.Windows.Forms.PictureBox()
        Me.LiveView = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MinIntDisp = New System.Windows.Forms.Label()
        Me.WbCmProb = New System.Windows.Forms.LinkLabel()
        CType(Me.PreviewInfoBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BetrLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PreviewInfoTxt
        '
        Me.PreviewInfoTxt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PreviewInfoTxt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PreviewInfoTxt.Location = New System.Drawing.Point(12, 56)
        Me.PreviewInfoTxt.Name = "PreviewInfoTxt"
        Me.PreviewInfoTxt.ReadOnly = True
        Me.PreviewInfoTxt.Size = New System.Drawing.Size(263, 109)
        Me.PreviewInfoTxt.TabIndex = 0
        Me.PreviewInfoTxt.Text = ""
        '
        'PreviewInfoBox
        '
        Me.PreviewInfoBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PreviewInfoBox.BackColor = System.Drawing.Color.Black
        Me.PreviewInfoBox.Location = New System.Drawing.Point(281, 12)
        Me.PreviewInfoBox.Name = "PreviewInfoBox"
        Me.PreviewInfoBox.Size = New System.Drawing.Size(311, 232)
        Me.PreviewInfoBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PreviewInfoBox.TabIndex = 1
        Me.PreviewInfoBox.TabStop = False
        '
        'WebCamHP
        '
        Me.WebCamHP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.WebCamHP.AutoSize = True
        Me.WebCamHP.Location = New System.Drawing.Point(9, 226)
        Me.WebCamHP.Name = "WebCamHP"
        Me.WebCamHP.Size = New System.Drawing.Size(123, 13)
        Me.WebCamHP.TabIndex = 2
        Me.WebCamHP.TabStop = True
        Me.WebCamHP.Text = "Homepage der Webcam"
        '
        'PreViewTitle
        '
        Me.PreViewTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PreViewTitle.Location = New System.Drawing.Point(12, 12)
        Me.PreViewTitle.Name = "PreViewTitle"
        Me.PreViewTitle.Size = New System.Drawing.Size(263, 41)
        Me.PreViewTitle.TabIndex = 3
        Me.PreViewTitle.Text = "Webcam Titel"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(158, 221)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(117, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Übernehmen"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'BetrLogo
        '
        Me.BetrLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BetrLogo.Location = New System.Drawing.Point(12, 171)
        Me.BetrLogo.Name = "BetrLogo"
        Me.BetrLogo.Size = New System.Drawing.Size(263, 39)
        Me.BetrLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.BetrLogo.TabIndex = 5
        Me.BetrLogo.TabStop = False
        '
        'LiveView
        '
        Me.LiveView.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LiveView.AutoSize = True
        Me.LiveView.Location = New System.Drawing.Point(527, 231)
        Me.LiveView.Name = "LiveView"
        Me.LiveView.Size = New System.Drawing.Size(65, 13)
        Me.LiveView.TabIndex = 6
        Me.LiveView.TabStop = True
        Me.LiveView.Text = "Live Ansicht"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(281, 234)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Intervall (Sekunden):"
        '
        'MinIntDisp
        '
        Me.MinIntDisp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.MinIntDisp.BackColor = System.Drawing.Color.Transparent
        Me.MinIntDisp.Location = New System.Drawing.Point(383, 234)
        Me.MinIntDisp.Name = "MinIntDisp"
        Me.MinIntDisp.Size = New System.Drawing.Size(33, 13)
        Me.MinIntDisp.TabIndex = 8
        Me.MinIntDisp.Text = "0"
        '
        'WbCmProb
        '
        Me.WbCmProb.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WbCmProb.AutoSize = True
        Me.WbCmProb.Location = New System.Drawing.Point(510, 12)
        Me.WbCmProb.Name = "WbCmProb"
        Me.WbCmProb.Size = New System.Drawing.Size(82, 13)
        Me.WbCmProb.TabIndex = 9
        Me.WbCmProb.TabStop = True
        Me.WbCmProb.Text = "Problem melden"
        '
        'CamInfoForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(604, 256)
        Me.Controls.Add(Me.WbCmProb)
        Me.Controls.Add(Me.MinIntDisp)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LiveView)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.PreViewTitle)
        Me.Controls.Add(Me.WebCamHP)
        Me.Controls.Add(Me.PreviewInfoBox)
        Me.Controls.Add(Me.PreviewInfoTxt)
        Me.Controls.Add(Me.BetrLogo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(620, 295)
        Me.Name = "CamInfoForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "W2B - Webcam Info"
        CType(Me.PreviewInfoBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BetrLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PreviewInfoTxt As System.Windows.Forms.RichTextBox
    Friend WithEvents PreviewInfoBox As System.Windows.Forms.PictureBox
    Friend WithEvents WebCamHP As LinkLabel
    Friend WithEvents PreViewTitle As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents BetrLogo As PictureBox
    Friend WithEvents LiveView As LinkLabel
    Friend WithEvents Label1 As Label
    Friend WithEvents MinIntDisp As Label
    Friend WithEvents WbCmProb As LinkLabel
End Class
