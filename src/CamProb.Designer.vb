<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CamProb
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CamProb))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtWbcm = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtProblem = New System.Windows.Forms.RichTextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.InfoBox = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Webcam"
        '
        'TxtWbcm
        '
        Me.TxtWbcm.Location = New System.Drawing.Point(15, 25)
        Me.TxtWbcm.Name = "TxtWbcm"
        Me.TxtWbcm.ReadOnly = True
        Me.TxtWbcm.Size = New System.Drawing.Size(419, 20)
        Me.TxtWbcm.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(151, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Beschreibung des Problems"
        '
        'TxtProblem
        '
        Me.TxtProblem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProblem.Location = New System.Drawing.Point(15, 64)
        Me.TxtProblem.Name = "TxtProblem"
        Me.TxtProblem.Size = New System.Drawing.Size(419, 145)
        Me.TxtProblem.TabIndex = 3
        Me.TxtProblem.Text = ""
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(359, 215)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Abschicken"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'InfoBox
        '
        Me.InfoBox.AutoSize = True
        Me.InfoBox.BackColor = System.Drawing.Color.Transparent
        Me.InfoBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoBox.Location = New System.Drawing.Point(12, 220)
        Me.InfoBox.Name = "InfoBox"
        Me.InfoBox.Size = New System.Drawing.Size(218, 13)
        Me.InfoBox.TabIndex = 5
        Me.InfoBox.Text = "Hinweis: Bitte das Problem beschreiben"
        '
        'CamProb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(446, 250)
        Me.Controls.Add(Me.InfoBox)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TxtProblem)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtWbcm)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CamProb"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "W2B - Problem mit Webcam melden"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents TxtWbcm As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TxtProblem As RichTextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents InfoBox As Label
End Class
