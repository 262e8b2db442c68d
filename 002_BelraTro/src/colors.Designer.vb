<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class colors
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_Orange = New System.Windows.Forms.Button()
        Me.btn_SP_JTurn = New System.Windows.Forms.Button()
        Me.btn_WP_Cobalt = New System.Windows.Forms.Button()
        Me.btn_WP_Green = New System.Windows.Forms.Button()
        Me.btn_WP_Red = New System.Windows.Forms.Button()
        Me.btn_iP5n_Graphite = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(18, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 17)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "S!Prisma"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label1.Location = New System.Drawing.Point(16, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 25)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Akzentfarbe"
        '
        'btn_Orange
        '
        Me.btn_Orange.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Orange.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Orange.ForeColor = System.Drawing.Color.White
        Me.btn_Orange.Location = New System.Drawing.Point(21, 62)
        Me.btn_Orange.Name = "btn_Orange"
        Me.btn_Orange.Size = New System.Drawing.Size(78, 38)
        Me.btn_Orange.TabIndex = 0
        Me.btn_Orange.Tag = "Orange"
        Me.btn_Orange.Text = "Orange"
        Me.btn_Orange.UseVisualStyleBackColor = False
        '
        'btn_SP_JTurn
        '
        Me.btn_SP_JTurn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_SP_JTurn.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SP_JTurn.ForeColor = System.Drawing.Color.White
        Me.btn_SP_JTurn.Location = New System.Drawing.Point(105, 62)
        Me.btn_SP_JTurn.Name = "btn_SP_JTurn"
        Me.btn_SP_JTurn.Size = New System.Drawing.Size(78, 38)
        Me.btn_SP_JTurn.TabIndex = 1
        Me.btn_SP_JTurn.Tag = "SP_JTurn"
        Me.btn_SP_JTurn.Text = "SP_JTurn"
        Me.btn_SP_JTurn.UseVisualStyleBackColor = False
        '
        'btn_WP_Cobalt
        '
        Me.btn_WP_Cobalt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_WP_Cobalt.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_WP_Cobalt.ForeColor = System.Drawing.Color.White
        Me.btn_WP_Cobalt.Location = New System.Drawing.Point(189, 62)
        Me.btn_WP_Cobalt.Name = "btn_WP_Cobalt"
        Me.btn_WP_Cobalt.Size = New System.Drawing.Size(78, 38)
        Me.btn_WP_Cobalt.TabIndex = 2
        Me.btn_WP_Cobalt.Tag = "WP_Cobalt"
        Me.btn_WP_Cobalt.Text = "WP_Cobalt"
        Me.btn_WP_Cobalt.UseVisualStyleBackColor = False
        '
        'btn_WP_Green
        '
        Me.btn_WP_Green.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_WP_Green.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_WP_Green.ForeColor = System.Drawing.Color.White
        Me.btn_WP_Green.Location = New System.Drawing.Point(21, 106)
        Me.btn_WP_Green.Name = "btn_WP_Green"
        Me.btn_WP_Green.Size = New System.Drawing.Size(78, 38)
        Me.btn_WP_Green.TabIndex = 3
        Me.btn_WP_Green.Tag = "WP_Green"
        Me.btn_WP_Green.Text = "WP_Green"
        Me.btn_WP_Green.UseVisualStyleBackColor = False
        '
        'btn_WP_Red
        '
        Me.btn_WP_Red.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_WP_Red.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_WP_Red.ForeColor = System.Drawing.Color.White
        Me.btn_WP_Red.Location = New System.Drawing.Point(105, 106)
        Me.btn_WP_Red.Name = "btn_WP_Red"
        Me.btn_WP_Red.Size = New System.Drawing.Size(78, 38)
        Me.btn_WP_Red.TabIndex = 4
        Me.btn_WP_Red.Tag = "WP_Red"
        Me.btn_WP_Red.Text = "WP_Red"
        Me.btn_WP_Red.UseVisualStyleBackColor = False
        '
        'btn_iP5n_Graphite
        '
        Me.btn_iP5n_Graphite.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_iP5n_Graphite.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_iP5n_Graphite.ForeColor = System.Drawing.Color.White
        Me.btn_iP5n_Graphite.Location = New System.Drawing.Point(189, 106)
        Me.btn_iP5n_Graphite.Name = "btn_iP5n_Graphite"
        Me.btn_iP5n_Graphite.Size = New System.Drawing.Size(78, 38)
        Me.btn_iP5n_Graphite.TabIndex = 5
        Me.btn_iP5n_Graphite.Tag = "iP5n_Graphite"
        Me.btn_iP5n_Graphite.Text = "iP5n_Graphite"
        Me.btn_iP5n_Graphite.UseVisualStyleBackColor = False
        '
        'colors
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(284, 166)
        Me.Controls.Add(Me.btn_Orange)
        Me.Controls.Add(Me.btn_SP_JTurn)
        Me.Controls.Add(Me.btn_WP_Cobalt)
        Me.Controls.Add(Me.btn_WP_Green)
        Me.Controls.Add(Me.btn_WP_Red)
        Me.Controls.Add(Me.btn_iP5n_Graphite)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "colors"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "S!Prisma - Farben"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_Orange As System.Windows.Forms.Button
    Friend WithEvents btn_SP_JTurn As System.Windows.Forms.Button
    Friend WithEvents btn_WP_Cobalt As System.Windows.Forms.Button
    Friend WithEvents btn_WP_Green As System.Windows.Forms.Button
    Friend WithEvents btn_WP_Red As System.Windows.Forms.Button
    Friend WithEvents btn_iP5n_Graphite As System.Windows.Forms.Button
End Class
