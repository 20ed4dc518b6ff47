<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Importar
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Importar))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBaraja = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnCards = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnBackCard = New System.Windows.Forms.Button()
        Me.pbCard = New System.Windows.Forms.PictureBox()
        Me.pbBackCard = New System.Windows.Forms.PictureBox()
        Me.cmbCartas = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSave = New System.Windows.Forms.Button()
        Me.chkDefaulDefinition = New System.Windows.Forms.CheckBox()
        CType(Me.pbCard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbBackCard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.OrangeRed
        Me.Label1.Name = "Label1"
        '
        'txtBaraja
        '
        resources.ApplyResources(Me.txtBaraja, "txtBaraja")
        Me.txtBaraja.ForeColor = System.Drawing.Color.OrangeRed
        Me.txtBaraja.Name = "txtBaraja"
        Me.ToolTip1.SetToolTip(Me.txtBaraja, resources.GetString("txtBaraja.ToolTip"))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.OrangeRed
        Me.Label2.Name = "Label2"
        '
        'btnCards
        '
        resources.ApplyResources(Me.btnCards, "btnCards")
        Me.btnCards.BackColor = System.Drawing.SystemColors.Control
        Me.btnCards.ForeColor = System.Drawing.Color.OrangeRed
        Me.btnCards.Name = "btnCards"
        Me.ToolTip1.SetToolTip(Me.btnCards, resources.GetString("btnCards.ToolTip"))
        Me.btnCards.UseVisualStyleBackColor = False
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.OrangeRed
        Me.Label3.Name = "Label3"
        '
        'btnBackCard
        '
        resources.ApplyResources(Me.btnBackCard, "btnBackCard")
        Me.btnBackCard.ForeColor = System.Drawing.Color.OrangeRed
        Me.btnBackCard.Name = "btnBackCard"
        Me.ToolTip1.SetToolTip(Me.btnBackCard, resources.GetString("btnBackCard.ToolTip"))
        Me.btnBackCard.UseVisualStyleBackColor = True
        '
        'pbCard
        '
        resources.ApplyResources(Me.pbCard, "pbCard")
        Me.pbCard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbCard.Image = Global.Tarot_2.My.Resources.Resources.DEFAULT_
        Me.pbCard.Name = "pbCard"
        Me.pbCard.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbCard, resources.GetString("pbCard.ToolTip"))
        '
        'pbBackCard
        '
        resources.ApplyResources(Me.pbBackCard, "pbBackCard")
        Me.pbBackCard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbBackCard.Image = Global.Tarot_2.My.Resources.Resources.DEFAULT_
        Me.pbBackCard.Name = "pbBackCard"
        Me.pbBackCard.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbBackCard, resources.GetString("pbBackCard.ToolTip"))
        '
        'cmbCartas
        '
        resources.ApplyResources(Me.cmbCartas, "cmbCartas")
        Me.cmbCartas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCartas.ForeColor = System.Drawing.Color.OrangeRed
        Me.cmbCartas.FormattingEnabled = True
        Me.cmbCartas.Name = "cmbCartas"
        Me.cmbCartas.Sorted = True
        Me.ToolTip1.SetToolTip(Me.cmbCartas, resources.GetString("cmbCartas.ToolTip"))
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.ForeColor = System.Drawing.Color.OrangeRed
        Me.btnSave.Name = "btnSave"
        Me.ToolTip1.SetToolTip(Me.btnSave, resources.GetString("btnSave.ToolTip"))
        Me.btnSave.UseCompatibleTextRendering = True
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'chkDefaulDefinition
        '
        resources.ApplyResources(Me.chkDefaulDefinition, "chkDefaulDefinition")
        Me.chkDefaulDefinition.BackColor = System.Drawing.Color.Transparent
        Me.chkDefaulDefinition.Checked = True
        Me.chkDefaulDefinition.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDefaulDefinition.ForeColor = System.Drawing.Color.OrangeRed
        Me.chkDefaulDefinition.Name = "chkDefaulDefinition"
        Me.ToolTip1.SetToolTip(Me.chkDefaulDefinition, resources.GetString("chkDefaulDefinition.ToolTip"))
        Me.chkDefaulDefinition.UseVisualStyleBackColor = False
        '
        'Importar
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.Tarot_2.My.Resources.Resources.fondo
        Me.Controls.Add(Me.chkDefaulDefinition)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.cmbCartas)
        Me.Controls.Add(Me.pbBackCard)
        Me.Controls.Add(Me.pbCard)
        Me.Controls.Add(Me.btnBackCard)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnCards)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtBaraja)
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Importar"
        Me.Opacity = 0.9R
        CType(Me.pbCard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbBackCard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBaraja As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnCards As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnBackCard As System.Windows.Forms.Button
    Friend WithEvents pbCard As System.Windows.Forms.PictureBox
    Friend WithEvents pbBackCard As System.Windows.Forms.PictureBox
    Friend WithEvents cmbCartas As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents chkDefaulDefinition As System.Windows.Forms.CheckBox
End Class
