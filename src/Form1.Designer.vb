<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.cbDifficulty = New System.Windows.Forms.ComboBox()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.lblScore = New System.Windows.Forms.Label()
        Me.lbHighScores = New System.Windows.Forms.ListBox()
        Me.lblAttempts = New System.Windows.Forms.Label()
        Me.panelGrid = New System.Windows.Forms.Panel()
        Me.lblDifficulty = New System.Windows.Forms.Label()
        Me.lblHighScores = New System.Windows.Forms.Label()
        Me.btnRestart = New System.Windows.Forms.Button()
        Me.lblRemainingTreasures = New System.Windows.Forms.Label()
        Me.btnQuit = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cbDifficulty
        '
        Me.cbDifficulty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDifficulty.FormattingEnabled = True
        Me.cbDifficulty.Location = New System.Drawing.Point(115, 8)
        Me.cbDifficulty.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cbDifficulty.Name = "cbDifficulty"
        Me.cbDifficulty.Size = New System.Drawing.Size(136, 28)
        Me.cbDifficulty.TabIndex = 0
        '
        'btnStart
        '
        Me.btnStart.AutoSize = True
        Me.btnStart.Location = New System.Drawing.Point(340, 76)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(109, 30)
        Me.btnStart.TabIndex = 1
        Me.btnStart.Text = "Start Game"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'lblScore
        '
        Me.lblScore.AutoSize = True
        Me.lblScore.Location = New System.Drawing.Point(12, 45)
        Me.lblScore.Name = "lblScore"
        Me.lblScore.Size = New System.Drawing.Size(81, 20)
        Me.lblScore.TabIndex = 3
        Me.lblScore.Text = "Score: 0"
        '
        'lbHighScores
        '
        Me.lbHighScores.FormattingEnabled = True
        Me.lbHighScores.ItemHeight = 20
        Me.lbHighScores.Location = New System.Drawing.Point(336, 220)
        Me.lbHighScores.Name = "lbHighScores"
        Me.lbHighScores.Size = New System.Drawing.Size(113, 144)
        Me.lbHighScores.TabIndex = 5
        '
        'lblAttempts
        '
        Me.lblAttempts.AutoSize = True
        Me.lblAttempts.Location = New System.Drawing.Point(99, 45)
        Me.lblAttempts.Name = "lblAttempts"
        Me.lblAttempts.Size = New System.Drawing.Size(108, 20)
        Me.lblAttempts.TabIndex = 6
        Me.lblAttempts.Text = "Attempts: 0"
        '
        'panelGrid
        '
        Me.panelGrid.Location = New System.Drawing.Point(18, 76)
        Me.panelGrid.Name = "panelGrid"
        Me.panelGrid.Size = New System.Drawing.Size(291, 293)
        Me.panelGrid.TabIndex = 7
        '
        'lblDifficulty
        '
        Me.lblDifficulty.AutoSize = True
        Me.lblDifficulty.Location = New System.Drawing.Point(10, 10)
        Me.lblDifficulty.Name = "lblDifficulty"
        Me.lblDifficulty.Size = New System.Drawing.Size(108, 20)
        Me.lblDifficulty.TabIndex = 8
        Me.lblDifficulty.Text = "Difficulty:"
        '
        'lblHighScores
        '
        Me.lblHighScores.AutoSize = True
        Me.lblHighScores.Location = New System.Drawing.Point(336, 194)
        Me.lblHighScores.Name = "lblHighScores"
        Me.lblHighScores.Size = New System.Drawing.Size(117, 20)
        Me.lblHighScores.TabIndex = 9
        Me.lblHighScores.Text = "High Scores:"
        '
        'btnRestart
        '
        Me.btnRestart.Enabled = False
        Me.btnRestart.Location = New System.Drawing.Point(340, 112)
        Me.btnRestart.Name = "btnRestart"
        Me.btnRestart.Size = New System.Drawing.Size(109, 30)
        Me.btnRestart.TabIndex = 10
        Me.btnRestart.Text = "Restart"
        Me.btnRestart.UseVisualStyleBackColor = True
        '
        'lblRemainingTreasures
        '
        Me.lblRemainingTreasures.AutoSize = True
        Me.lblRemainingTreasures.Location = New System.Drawing.Point(213, 45)
        Me.lblRemainingTreasures.Name = "lblRemainingTreasures"
        Me.lblRemainingTreasures.Size = New System.Drawing.Size(117, 20)
        Me.lblRemainingTreasures.TabIndex = 11
        Me.lblRemainingTreasures.Text = "Treasures: 0"
        '
        'btnQuit
        '
        Me.btnQuit.Location = New System.Drawing.Point(340, 148)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(109, 30)
        Me.btnQuit.TabIndex = 4
        Me.btnQuit.Text = "Quit"
        Me.btnQuit.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(467, 384)
        Me.Controls.Add(Me.lblRemainingTreasures)
        Me.Controls.Add(Me.btnRestart)
        Me.Controls.Add(Me.lblHighScores)
        Me.Controls.Add(Me.lblDifficulty)
        Me.Controls.Add(Me.panelGrid)
        Me.Controls.Add(Me.lblAttempts)
        Me.Controls.Add(Me.lbHighScores)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.lblScore)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.cbDifficulty)
        Me.Font = New System.Drawing.Font("Consolas", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Treasure Hunt"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cbDifficulty As ComboBox
    Friend WithEvents btnStart As Button
    Friend WithEvents lblScore As Label
    Friend WithEvents lbHighScores As ListBox
    Friend WithEvents lblAttempts As Label
    Friend WithEvents panelGrid As Panel
    Friend WithEvents lblDifficulty As Label
    Friend WithEvents lblHighScores As Label
    Friend WithEvents btnRestart As Button
    Friend WithEvents lblRemainingTreasures As Label
    Friend WithEvents btnQuit As Button
End Class
