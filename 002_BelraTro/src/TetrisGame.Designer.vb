<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TetrisGame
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
        Me.components = New System.ComponentModel.Container()
        Me.Spielfeld = New System.Windows.Forms.PictureBox()
        Me.lbl_punkte = New System.Windows.Forms.Label()
        Me.lbl_status = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.Spielfeld, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Spielfeld
        '
        Me.Spielfeld.BackColor = System.Drawing.Color.Black
        Me.Spielfeld.Location = New System.Drawing.Point(12, 12)
        Me.Spielfeld.Name = "Spielfeld"
        Me.Spielfeld.Size = New System.Drawing.Size(200, 400)
        Me.Spielfeld.TabIndex = 0
        Me.Spielfeld.TabStop = False
        '
        'lbl_punkte
        '
        Me.lbl_punkte.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_punkte.Location = New System.Drawing.Point(224, 12)
        Me.lbl_punkte.Name = "lbl_punkte"
        Me.lbl_punkte.Size = New System.Drawing.Size(150, 25)
        Me.lbl_punkte.TabIndex = 1
        Me.lbl_punkte.Text = "Punkte: 0"
        '
        'lbl_status
        '
        Me.lbl_status.Font = New System.Drawing.Font("Segoe UI Light", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_status.Location = New System.Drawing.Point(224, 50)
        Me.lbl_status.Name = "lbl_status"
        Me.lbl_status.Size = New System.Drawing.Size(150, 160)
        Me.lbl_status.TabIndex = 2
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'TetrisGame
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(386, 424)
        Me.Controls.Add(Me.lbl_status)
        Me.Controls.Add(Me.lbl_punkte)
        Me.Controls.Add(Me.Spielfeld)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "TetrisGame"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tetris"
        CType(Me.Spielfeld, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Spielfeld As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_punkte As System.Windows.Forms.Label
    Friend WithEvents lbl_status As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
