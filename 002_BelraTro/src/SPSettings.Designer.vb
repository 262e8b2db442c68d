<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SPSettings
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
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rb_hell = New System.Windows.Forms.RadioButton()
        Me.rb_dunkel = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbx_akzent = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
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
        Me.Label1.Size = New System.Drawing.Size(116, 25)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Einstellungen"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI Light", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(18, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 17)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Hintergrund"
        '
        'rb_hell
        '
        Me.rb_hell.AutoSize = True
        Me.rb_hell.Checked = True
        Me.rb_hell.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.rb_hell.Location = New System.Drawing.Point(21, 79)
        Me.rb_hell.Name = "rb_hell"
        Me.rb_hell.Size = New System.Drawing.Size(50, 21)
        Me.rb_hell.TabIndex = 0
        Me.rb_hell.TabStop = True
        Me.rb_hell.Text = "Hell"
        Me.rb_hell.UseVisualStyleBackColor = True
        '
        'rb_dunkel
        '
        Me.rb_dunkel.AutoSize = True
        Me.rb_dunkel.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.rb_dunkel.Location = New System.Drawing.Point(111, 79)
        Me.rb_dunkel.Name = "rb_dunkel"
        Me.rb_dunkel.Size = New System.Drawing.Size(64, 21)
        Me.rb_dunkel.TabIndex = 1
        Me.rb_dunkel.Text = "Dunkel"
        Me.rb_dunkel.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI Light", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(18, 109)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 17)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Akzentfarbe"
        '
        'cbx_akzent
        '
        Me.cbx_akzent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbx_akzent.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.cbx_akzent.Items.AddRange(New Object() {"Orange", "SP_JTurn", "WP_Cobalt", "WP_Green", "WP_Red", "iP5n_Graphite"})
        Me.cbx_akzent.Location = New System.Drawing.Point(21, 128)
        Me.cbx_akzent.Name = "cbx_akzent"
        Me.cbx_akzent.Size = New System.Drawing.Size(248, 25)
        Me.cbx_akzent.TabIndex = 2
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(145, 166)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(124, 25)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Übernehmen"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(21, 203)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(248, 8)
        Me.ProgressBar1.TabIndex = 14
        '
        'SPSettings
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(284, 223)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cbx_akzent)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.rb_dunkel)
        Me.Controls.Add(Me.rb_hell)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "SPSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "S!Prisma - Einstellungen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rb_hell As System.Windows.Forms.RadioButton
    Friend WithEvents rb_dunkel As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbx_akzent As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
End Class
