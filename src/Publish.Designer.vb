<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Publish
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Publish))
        Me.txtWebFtp = New System.Windows.Forms.TextBox()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.chkSaveLogin = New System.Windows.Forms.CheckBox()
        Me.btnPublish = New System.Windows.Forms.Button()
        Me.chkNoLogin = New System.Windows.Forms.CheckBox()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.LnkPublish = New System.Windows.Forms.LinkLabel()
        Me.lblLink = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtWebFtp
        '
        resources.ApplyResources(Me.txtWebFtp, "txtWebFtp")
        Me.txtWebFtp.BackColor = System.Drawing.Color.Black
        Me.txtWebFtp.ForeColor = System.Drawing.Color.DarkOrange
        Me.txtWebFtp.Name = "txtWebFtp"
        '
        'lblAddress
        '
        resources.ApplyResources(Me.lblAddress, "lblAddress")
        Me.lblAddress.ForeColor = System.Drawing.Color.OrangeRed
        Me.lblAddress.Name = "lblAddress"
        '
        'lblUserName
        '
        resources.ApplyResources(Me.lblUserName, "lblUserName")
        Me.lblUserName.ForeColor = System.Drawing.Color.OrangeRed
        Me.lblUserName.Name = "lblUserName"
        '
        'txtUserName
        '
        resources.ApplyResources(Me.txtUserName, "txtUserName")
        Me.txtUserName.BackColor = System.Drawing.Color.Black
        Me.txtUserName.ForeColor = System.Drawing.Color.DarkOrange
        Me.txtUserName.Name = "txtUserName"
        '
        'lblPassword
        '
        resources.ApplyResources(Me.lblPassword, "lblPassword")
        Me.lblPassword.ForeColor = System.Drawing.Color.OrangeRed
        Me.lblPassword.Name = "lblPassword"
        '
        'txtPassword
        '
        resources.ApplyResources(Me.txtPassword, "txtPassword")
        Me.txtPassword.BackColor = System.Drawing.Color.Black
        Me.txtPassword.ForeColor = System.Drawing.Color.DarkOrange
        Me.txtPassword.Name = "txtPassword"
        '
        'chkSaveLogin
        '
        resources.ApplyResources(Me.chkSaveLogin, "chkSaveLogin")
        Me.chkSaveLogin.ForeColor = System.Drawing.Color.OrangeRed
        Me.chkSaveLogin.Name = "chkSaveLogin"
        Me.chkSaveLogin.UseVisualStyleBackColor = True
        '
        'btnPublish
        '
        resources.ApplyResources(Me.btnPublish, "btnPublish")
        Me.btnPublish.Name = "btnPublish"
        Me.btnPublish.UseVisualStyleBackColor = True
        '
        'chkNoLogin
        '
        resources.ApplyResources(Me.chkNoLogin, "chkNoLogin")
        Me.chkNoLogin.ForeColor = System.Drawing.Color.OrangeRed
        Me.chkNoLogin.Name = "chkNoLogin"
        Me.chkNoLogin.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        resources.ApplyResources(Me.btnClear, "btnClear")
        Me.btnClear.Name = "btnClear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'LnkPublish
        '
        resources.ApplyResources(Me.LnkPublish, "LnkPublish")
        Me.LnkPublish.Name = "LnkPublish"
        '
        'lblLink
        '
        resources.ApplyResources(Me.lblLink, "lblLink")
        Me.lblLink.ForeColor = System.Drawing.Color.OrangeRed
        Me.lblLink.Name = "lblLink"
        '
        'Publish
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.lblLink)
        Me.Controls.Add(Me.LnkPublish)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.chkNoLogin)
        Me.Controls.Add(Me.btnPublish)
        Me.Controls.Add(Me.chkSaveLogin)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.lblAddress)
        Me.Controls.Add(Me.txtWebFtp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Publish"
        Me.Opacity = 0.87R
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtWebFtp As System.Windows.Forms.TextBox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents chkSaveLogin As System.Windows.Forms.CheckBox
    Friend WithEvents btnPublish As System.Windows.Forms.Button
    Friend WithEvents chkNoLogin As System.Windows.Forms.CheckBox
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents LnkPublish As System.Windows.Forms.LinkLabel
    Friend WithEvents lblLink As System.Windows.Forms.Label

End Class
