<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class sendFiles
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
        Me.lvw_files = New System.Windows.Forms.ListView()
        Me.col_number = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_name = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_sender = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_extension = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btn_save = New System.Windows.Forms.Button()
        Me.btn_send = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Dateien"
        '
        'lvw_files
        '
        Me.lvw_files.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_number, Me.col_name, Me.col_sender, Me.col_extension})
        Me.lvw_files.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvw_files.FullRowSelect = True
        Me.lvw_files.HideSelection = False
        Me.lvw_files.Location = New System.Drawing.Point(17, 44)
        Me.lvw_files.MultiSelect = False
        Me.lvw_files.Name = "lvw_files"
        Me.lvw_files.Size = New System.Drawing.Size(420, 200)
        Me.lvw_files.TabIndex = 1
        Me.lvw_files.UseCompatibleStateImageBehavior = False
        Me.lvw_files.View = System.Windows.Forms.View.Details
        '
        'col_number
        '
        Me.col_number.Text = "Nr."
        Me.col_number.Width = 40
        '
        'col_name
        '
        Me.col_name.Text = "Datei"
        Me.col_name.Width = 200
        '
        'col_sender
        '
        Me.col_sender.Text = "Von"
        Me.col_sender.Width = 100
        '
        'col_extension
        '
        Me.col_extension.Text = "Typ"
        Me.col_extension.Width = 70
        '
        'btn_save
        '
        Me.btn_save.Enabled = False
        Me.btn_save.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_save.Location = New System.Drawing.Point(313, 254)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(124, 25)
        Me.btn_save.TabIndex = 3
        Me.btn_save.Text = "Speichern"
        Me.btn_save.UseVisualStyleBackColor = True
        '
        'btn_send
        '
        Me.btn_send.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_send.Location = New System.Drawing.Point(17, 254)
        Me.btn_send.Name = "btn_send"
        Me.btn_send.Size = New System.Drawing.Size(124, 25)
        Me.btn_send.TabIndex = 2
        Me.btn_send.Text = "Datei senden"
        Me.btn_send.UseVisualStyleBackColor = True
        '
        'sendFiles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(454, 291)
        Me.Controls.Add(Me.btn_send)
        Me.Controls.Add(Me.btn_save)
        Me.Controls.Add(Me.lvw_files)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "sendFiles"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "S!Prisma - Dateien"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lvw_files As System.Windows.Forms.ListView
    Friend WithEvents col_number As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_name As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_sender As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_extension As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_save As System.Windows.Forms.Button
    Friend WithEvents btn_send As System.Windows.Forms.Button
End Class
