<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class games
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_tetris = New System.Windows.Forms.Button()
        Me.btn_zahlenraten = New System.Windows.Forms.Button()
        Me.btn_slf = New System.Windows.Forms.Button()
        Me.btn_lbalken = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Spiele"
        '
        'btn_tetris
        '
        Me.btn_tetris.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_tetris.Location = New System.Drawing.Point(21, 45)
        Me.btn_tetris.Name = "btn_tetris"
        Me.btn_tetris.Size = New System.Drawing.Size(180, 25)
        Me.btn_tetris.TabIndex = 1
        Me.btn_tetris.Text = "Tetris"
        Me.btn_tetris.UseVisualStyleBackColor = True
        '
        'btn_zahlenraten
        '
        Me.btn_zahlenraten.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_zahlenraten.Location = New System.Drawing.Point(21, 76)
        Me.btn_zahlenraten.Name = "btn_zahlenraten"
        Me.btn_zahlenraten.Size = New System.Drawing.Size(180, 25)
        Me.btn_zahlenraten.TabIndex = 2
        Me.btn_zahlenraten.Text = "Zahlenraten"
        Me.btn_zahlenraten.UseVisualStyleBackColor = True
        '
        'btn_slf
        '
        Me.btn_slf.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_slf.Location = New System.Drawing.Point(21, 107)
        Me.btn_slf.Name = "btn_slf"
        Me.btn_slf.Size = New System.Drawing.Size(180, 25)
        Me.btn_slf.TabIndex = 3
        Me.btn_slf.Text = "Stadt-Land-Fluss"
        Me.btn_slf.UseVisualStyleBackColor = True
        '
        'btn_lbalken
        '
        Me.btn_lbalken.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_lbalken.Location = New System.Drawing.Point(21, 138)
        Me.btn_lbalken.Name = "btn_lbalken"
        Me.btn_lbalken.Size = New System.Drawing.Size(180, 25)
        Me.btn_lbalken.TabIndex = 4
        Me.btn_lbalken.Text = "Ladebalkenrennen"
        Me.btn_lbalken.UseVisualStyleBackColor = True
        '
        'games
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(222, 178)
        Me.Controls.Add(Me.btn_lbalken)
        Me.Controls.Add(Me.btn_slf)
        Me.Controls.Add(Me.btn_zahlenraten)
        Me.Controls.Add(Me.btn_tetris)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "games"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "S!Prisma - Spiele"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_tetris As System.Windows.Forms.Button
    Friend WithEvents btn_zahlenraten As System.Windows.Forms.Button
    Friend WithEvents btn_slf As System.Windows.Forms.Button
    Friend WithEvents btn_lbalken As System.Windows.Forms.Button
End Class
