<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class NewCam
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NewCam))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtName = New System.Windows.Forms.TextBox()
        Me.TxtEmail = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtWbcmName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtWbcmAddr = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtWbcmHp = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtWbcmInfos = New System.Windows.Forms.RichTextBox()
        Me.PreviewBox = New System.Windows.Forms.PictureBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.InfoBox = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        CType(Me.PreviewBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Dein Name"
        '
        'TxtName
        '
        Me.TxtName.Location = New System.Drawing.Point(15, 25)
        Me.TxtName.Name = "TxtName"
        Me.TxtName.Size = New System.Drawing.Size(209, 20)
        Me.TxtName.TabIndex = 1
        '
        'TxtEmail
        '
        Me.TxtEmail.Location = New System.Drawing.Point(15, 64)
        Me.TxtEmail.Name = "TxtEmail"
        Me.TxtEmail.Size = New System.Drawing.Size(209, 20)
        Me.TxtEmail.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Deine E-Mail Adresse"
        '
        'TxtWbcmName
        '
        Me.TxtWbcmName.Location = New System.Drawing.Point(15, 123)
        Me.TxtWbcmName.Name = "TxtWbcmName"
        Me.TxtWbcmName.Size = New System.Drawing.Size(419, 20)
        Me.TxtWbcmName.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 107)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(212, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Land, Stadt und Bezeichnung der Webcam"
        '
        'TxtWbcmAddr
        '
        Me.TxtWbcmAddr.Location = New System.Drawing.Point(15, 162)
        Me.TxtWbcmAddr.Name = "TxtWbcmAddr"
        Me.TxtWbcmAddr.Size = New System.Drawing.Size(419, 20)
        Me.TxtWbcmAddr.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 146)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Webcam Adresse (jpg, bmp)"
        '
        'TxtWbcmHp
        '
        Me.TxtWbcmHp.Location = New System.Drawing.Point(15, 201)
        Me.TxtWbcmHp.Name = "TxtWbcmHp"
        Me.TxtWbcmHp.Size = New System.Drawing.Size(419, 20)
        Me.TxtWbcmHp.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 185)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(182, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Adresse der Homepage der Webcam"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 224)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(143, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Beschreibung / weitere Infos"
        '
        'TxtWbcmInfos
        '
        Me.TxtWbcmInfos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWbcmInfos.Location = New System.Drawing.Point(15, 240)
        Me.TxtWbcmInfos.Name = "TxtWbcmInfos"
        Me.TxtWbcmInfos.Size = New System.Drawing.Size(419, 145)
        Me.TxtWbcmInfos.TabIndex = 11
        Me.TxtWbcmInfos.Text = ""
        '
        'PreviewBox
        '
        Me.PreviewBox.Location = New System.Drawing.Point(230, 12)
        Me.PreviewBox.Name = "PreviewBox"
        Me.PreviewBox.Size = New System.Drawing.Size(204, 105)
        Me.PreviewBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PreviewBox.TabIndex = 12
        Me.PreviewBox.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(359, 391)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = "Abschicken"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'InfoBox
        '
        Me.InfoBox.AutoSize = True
        Me.InfoBox.BackColor = System.Drawing.Color.Transparent
        Me.InfoBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoBox.Location = New System.Drawing.Point(12, 396)
        Me.InfoBox.Name = "InfoBox"
        Me.InfoBox.Size = New System.Drawing.Size(218, 13)
        Me.InfoBox.TabIndex = 14
        Me.InfoBox.Text = "Hinweis: Alle Felder sind Pflichtfelder"
        '
        'Label7
        '
        Me.Label7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(12, 424)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 17)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Hinweis:"
        '
        'Label8
        '
        Me.Label8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 441)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(422, 58)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = resources.GetString("Label8.Text")
        '
        'NewCam
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(446, 508)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.InfoBox)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.PreviewBox)
        Me.Controls.Add(Me.TxtWbcmInfos)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtWbcmHp)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TxtWbcmAddr)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtWbcmName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtEmail)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtName)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(462, 464)
        Me.Name = "NewCam"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "W2B - Neue Webcam"
        CType(Me.PreviewBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents TxtName As TextBox
    Friend WithEvents TxtEmail As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TxtWbcmName As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TxtWbcmAddr As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TxtWbcmHp As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents TxtWbcmInfos As RichTextBox
    Friend WithEvents PreviewBox As PictureBox
    Friend WithEvents Button1 As Button
    Friend WithEvents InfoBox As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
End Class
