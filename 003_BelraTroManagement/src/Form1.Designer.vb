<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.cbxUser = New System.Windows.Forms.ComboBox()
        Me.btnAddUser = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblId = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lblPrefix = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.lblColor = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.lblState = New System.Windows.Forms.Label()
        Me.btnAddGroup = New System.Windows.Forms.Label()
        Me.cbxGroups = New System.Windows.Forms.ComboBox()
        Me.clbRules = New System.Windows.Forms.CheckedListBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbxUser
        '
        Me.cbxUser.BackColor = System.Drawing.Color.White
        Me.cbxUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxUser.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.cbxUser.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.cbxUser.FormattingEnabled = True
        Me.cbxUser.ItemHeight = 17
        Me.cbxUser.Items.AddRange(New Object() {"Aurel", "root", "Brindle", "Corvin"})
        Me.cbxUser.Location = New System.Drawing.Point(12, 12)
        Me.cbxUser.MaxDropDownItems = 20
        Me.cbxUser.Name = "cbxUser"
        Me.cbxUser.Size = New System.Drawing.Size(337, 25)
        Me.cbxUser.Sorted = True
        Me.cbxUser.TabIndex = 0
        '
        'btnAddUser
        '
        Me.btnAddUser.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btnAddUser.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.btnAddUser.Location = New System.Drawing.Point(355, 13)
        Me.btnAddUser.Name = "btnAddUser"
        Me.btnAddUser.Size = New System.Drawing.Size(67, 24)
        Me.btnAddUser.TabIndex = 1
        Me.btnAddUser.Text = "hinzufügen"
        Me.btnAddUser.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblId)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 43)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(120, 45)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "id"
        '
        'lblId
        '
        Me.lblId.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblId.Font = New System.Drawing.Font("Segoe UI Light", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblId.Location = New System.Drawing.Point(3, 23)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(114, 19)
        Me.lblId.TabIndex = 0
        Me.lblId.Text = "0000"
        Me.lblId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblPassword)
        Me.GroupBox2.Location = New System.Drawing.Point(157, 43)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(120, 45)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "passwort"
        '
        'lblPassword
        '
        Me.lblPassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPassword.Font = New System.Drawing.Font("Segoe UI Light", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassword.Location = New System.Drawing.Point(3, 23)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(114, 19)
        Me.lblPassword.TabIndex = 1
        Me.lblPassword.Text = "alpine"
        Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblGroup)
        Me.GroupBox3.Location = New System.Drawing.Point(302, 43)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(120, 45)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "gruppe"
        '
        'lblGroup
        '
        Me.lblGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblGroup.Font = New System.Drawing.Font("Segoe UI Light", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGroup.Location = New System.Drawing.Point(3, 23)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(114, 19)
        Me.lblGroup.TabIndex = 1
        Me.lblGroup.Text = "admin"
        Me.lblGroup.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblPrefix)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 94)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(120, 45)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "prefix"
        '
        'lblPrefix
        '
        Me.lblPrefix.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPrefix.Font = New System.Drawing.Font("Segoe UI Light", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrefix.Location = New System.Drawing.Point(3, 23)
        Me.lblPrefix.Name = "lblPrefix"
        Me.lblPrefix.Size = New System.Drawing.Size(114, 19)
        Me.lblPrefix.TabIndex = 1
        Me.lblPrefix.Text = "<N> <0>[<T>]:"
        Me.lblPrefix.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lblColor)
        Me.GroupBox5.Location = New System.Drawing.Point(157, 94)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(120, 45)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "farbe"
        '
        'lblColor
        '
        Me.lblColor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblColor.Font = New System.Drawing.Font("Segoe UI Light", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColor.Location = New System.Drawing.Point(3, 23)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(114, 19)
        Me.lblColor.TabIndex = 1
        Me.lblColor.Text = "red"
        Me.lblColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.lblState)
        Me.GroupBox6.Location = New System.Drawing.Point(302, 94)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(120, 45)
        Me.GroupBox6.TabIndex = 4
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "status"
        '
        'lblState
        '
        Me.lblState.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblState.Font = New System.Drawing.Font("Segoe UI Light", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblState.Location = New System.Drawing.Point(3, 23)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(114, 19)
        Me.lblState.TabIndex = 1
        Me.lblState.Text = "nicht gebannt"
        Me.lblState.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAddGroup
        '
        Me.btnAddGroup.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btnAddGroup.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.btnAddGroup.Location = New System.Drawing.Point(355, 155)
        Me.btnAddGroup.Name = "btnAddGroup"
        Me.btnAddGroup.Size = New System.Drawing.Size(67, 24)
        Me.btnAddGroup.TabIndex = 7
        Me.btnAddGroup.Text = "hinzufügen"
        Me.btnAddGroup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxGroups
        '
        Me.cbxGroups.BackColor = System.Drawing.Color.White
        Me.cbxGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxGroups.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.cbxGroups.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.cbxGroups.FormattingEnabled = True
        Me.cbxGroups.ItemHeight = 17
        Me.cbxGroups.Items.AddRange(New Object() {"Aurel", "root", "Brindle", "Corvin"})
        Me.cbxGroups.Location = New System.Drawing.Point(12, 154)
        Me.cbxGroups.MaxDropDownItems = 20
        Me.cbxGroups.Name = "cbxGroups"
        Me.cbxGroups.Size = New System.Drawing.Size(337, 25)
        Me.cbxGroups.Sorted = True
        Me.cbxGroups.TabIndex = 6
        '
        'clbRules
        '
        Me.clbRules.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.clbRules.FormattingEnabled = True
        Me.clbRules.Items.AddRange(New Object() {"*"})
        Me.clbRules.Location = New System.Drawing.Point(12, 185)
        Me.clbRules.Name = "clbRules"
        Me.clbRules.Size = New System.Drawing.Size(410, 264)
        Me.clbRules.TabIndex = 8
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(434, 462)
        Me.Controls.Add(Me.clbRules)
        Me.Controls.Add(Me.btnAddGroup)
        Me.Controls.Add(Me.cbxGroups)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnAddUser)
        Me.Controls.Add(Me.cbxUser)
        Me.Font = New System.Drawing.Font("Segoe UI", 11.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BelraTro Management"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbxUser As System.Windows.Forms.ComboBox
    Friend WithEvents btnAddUser As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblId As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblGroup As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPrefix As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents lblColor As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents btnAddGroup As System.Windows.Forms.Label
    Friend WithEvents cbxGroups As System.Windows.Forms.ComboBox
    Friend WithEvents clbRules As System.Windows.Forms.CheckedListBox
End Class
