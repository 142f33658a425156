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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtServerName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDatabase = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ListView2 = New System.Windows.Forms.ListView()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtUserAccess = New System.Windows.Forms.TextBox()
        Me.DGV_useraccess = New System.Windows.Forms.DataGridView()
        Me.grpTxt = New System.Windows.Forms.Panel()
        Me.grid_panel = New System.Windows.Forms.Panel()
        Me.DGV_list = New System.Windows.Forms.DataGridView()
        Me.btnDialect = New System.Windows.Forms.Button()
        Me.tipMessage = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.DGV_useraccess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTxt.SuspendLayout()
        Me.grid_panel.SuspendLayout()
        CType(Me.DGV_list, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(93, 165)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(171, 23)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Update Database"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtServerName
        '
        Me.txtServerName.Location = New System.Drawing.Point(6, 12)
        Me.txtServerName.Name = "txtServerName"
        Me.txtServerName.Size = New System.Drawing.Size(171, 20)
        Me.txtServerName.TabIndex = 0
        Me.txtServerName.Text = "localhost"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Server Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Database"
        '
        'txtDatabase
        '
        Me.txtDatabase.Location = New System.Drawing.Point(6, 38)
        Me.txtDatabase.Name = "txtDatabase"
        Me.txtDatabase.Size = New System.Drawing.Size(171, 20)
        Me.txtDatabase.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Username"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(6, 64)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(171, 20)
        Me.txtUserName.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 102)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Password"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(6, 90)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(171, 20)
        Me.txtPassword.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.Control
        Me.Label5.Location = New System.Drawing.Point(0, 231)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(14, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "S"
        '
        'ListView1
        '
        Me.ListView1.AllowColumnReorder = True
        Me.ListView1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(551, 21)
        Me.ListView1.Margin = New System.Windows.Forms.Padding(0)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(243, 214)
        Me.ListView1.TabIndex = 96
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ListView2
        '
        Me.ListView2.AllowColumnReorder = True
        Me.ListView2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView2.FullRowSelect = True
        Me.ListView2.GridLines = True
        Me.ListView2.Location = New System.Drawing.Point(273, 21)
        Me.ListView2.Margin = New System.Windows.Forms.Padding(0)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(614, 223)
        Me.ListView2.TabIndex = 97
        Me.ListView2.UseCompatibleStateImageBehavior = False
        Me.ListView2.View = System.Windows.Forms.View.Details
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(27, 343)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox5.Size = New System.Drawing.Size(230, 20)
        Me.TextBox5.TabIndex = 104
        Me.TextBox5.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(14, 128)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 13)
        Me.Label6.TabIndex = 106
        Me.Label6.Text = "User Access"
        '
        'txtUserAccess
        '
        Me.txtUserAccess.Location = New System.Drawing.Point(6, 116)
        Me.txtUserAccess.Name = "txtUserAccess"
        Me.txtUserAccess.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserAccess.ReadOnly = True
        Me.txtUserAccess.Size = New System.Drawing.Size(171, 20)
        Me.txtUserAccess.TabIndex = 4
        Me.txtUserAccess.Text = "localhost"
        '
        'DGV_useraccess
        '
        Me.DGV_useraccess.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_useraccess.Location = New System.Drawing.Point(27, 253)
        Me.DGV_useraccess.Name = "DGV_useraccess"
        Me.DGV_useraccess.Size = New System.Drawing.Size(230, 84)
        Me.DGV_useraccess.TabIndex = 107
        Me.DGV_useraccess.Visible = False
        '
        'grpTxt
        '
        Me.grpTxt.Controls.Add(Me.txtServerName)
        Me.grpTxt.Controls.Add(Me.txtDatabase)
        Me.grpTxt.Controls.Add(Me.txtUserName)
        Me.grpTxt.Controls.Add(Me.txtUserAccess)
        Me.grpTxt.Controls.Add(Me.txtPassword)
        Me.grpTxt.Location = New System.Drawing.Point(87, 12)
        Me.grpTxt.Name = "grpTxt"
        Me.grpTxt.Size = New System.Drawing.Size(183, 147)
        Me.grpTxt.TabIndex = 108
        '
        'grid_panel
        '
        Me.grid_panel.Controls.Add(Me.DGV_list)
        Me.grid_panel.Location = New System.Drawing.Point(259, 247)
        Me.grid_panel.Name = "grid_panel"
        Me.grid_panel.Size = New System.Drawing.Size(641, 128)
        Me.grid_panel.TabIndex = 6
        '
        'DGV_list
        '
        Me.DGV_list.AllowUserToAddRows = False
        Me.DGV_list.BackgroundColor = System.Drawing.SystemColors.ActiveBorder
        Me.DGV_list.Location = New System.Drawing.Point(13, 6)
        Me.DGV_list.Name = "DGV_list"
        Me.DGV_list.Size = New System.Drawing.Size(614, 110)
        Me.DGV_list.TabIndex = 99
        '
        'btnDialect
        '
        Me.btnDialect.Location = New System.Drawing.Point(93, 201)
        Me.btnDialect.Name = "btnDialect"
        Me.btnDialect.Size = New System.Drawing.Size(75, 23)
        Me.btnDialect.TabIndex = 109
        Me.btnDialect.Text = "Dialect 3"
        Me.btnDialect.UseVisualStyleBackColor = True
        '
        'tipMessage
        '
        Me.tipMessage.AutomaticDelay = 1000
        Me.tipMessage.AutoPopDelay = 10000
        Me.tipMessage.InitialDelay = 10
        Me.tipMessage.IsBalloon = True
        Me.tipMessage.ReshowDelay = 200
        Me.tipMessage.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.tipMessage.ToolTipTitle = "Message:"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(907, 384)
        Me.Controls.Add(Me.btnDialect)
        Me.Controls.Add(Me.grid_panel)
        Me.Controls.Add(Me.grpTxt)
        Me.Controls.Add(Me.DGV_useraccess)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.ListView2)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Database Updater v1.1.0"
        CType(Me.DGV_useraccess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTxt.ResumeLayout(False)
        Me.grpTxt.PerformLayout()
        Me.grid_panel.ResumeLayout(False)
        CType(Me.DGV_list, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtServerName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDatabase As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtUserAccess As System.Windows.Forms.TextBox
    Friend WithEvents DGV_useraccess As System.Windows.Forms.DataGridView
    Friend WithEvents grpTxt As System.Windows.Forms.Panel
    Friend WithEvents grid_panel As System.Windows.Forms.Panel
    Friend WithEvents DGV_list As System.Windows.Forms.DataGridView
    Friend WithEvents btnDialect As System.Windows.Forms.Button
    Friend WithEvents tipMessage As System.Windows.Forms.ToolTip

End Class
