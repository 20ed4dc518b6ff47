<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTirada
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
        Dim lblRepresenta As System.Windows.Forms.Label
        Dim lblExplicacion As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTirada))
        Me.CartaBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TAROTDataSet = New Tarot_2.TAROTDataSet()
        Me.pbMonton = New System.Windows.Forms.PictureBox()
        Me.lblPosicion = New System.Windows.Forms.Label()
        Me.TiradaBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.txtRepresenta = New System.Windows.Forms.TextBox()
        Me.txtExplicacion = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.txtSignificado = New System.Windows.Forms.TextBox()
        Me.lblTecla = New System.Windows.Forms.Label()
        Me.TCELESTETableAdapter = New Tarot_2.TAROTDataSetTableAdapters.TCELESTETableAdapter()
        Me.CLUDUSTRIUMPHORUMTableAdapter = New Tarot_2.TAROTDataSetTableAdapters.CLUDUS_TRIUMPHORUMTableAdapter()
        Me.TiradaBindingNavigator = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSaveTirada = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.AyudaToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.lblArcano = New System.Windows.Forms.Label()
        Me.lblSignificado = New System.Windows.Forms.Label()
        Me.TableAdapterManager1 = New Tarot_2.TAROTDataSetTableAdapters.TableAdapterManager()
        Me.CartaBindingNavigator = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSaveCarta = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        lblRepresenta = New System.Windows.Forms.Label()
        lblExplicacion = New System.Windows.Forms.Label()
        CType(Me.CartaBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAROTDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbMonton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TiradaBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TiradaBindingNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TiradaBindingNavigator.SuspendLayout()
        CType(Me.CartaBindingNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CartaBindingNavigator.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblRepresenta
        '
        lblRepresenta.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(lblRepresenta, "lblRepresenta")
        lblRepresenta.Name = "lblRepresenta"
        '
        'lblExplicacion
        '
        lblExplicacion.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(lblExplicacion, "lblExplicacion")
        lblExplicacion.Name = "lblExplicacion"
        '
        'CartaBindingSource
        '
        Me.CartaBindingSource.DataMember = "CLUDUS TRIUMPHORUM"
        Me.CartaBindingSource.DataSource = Me.TAROTDataSet
        '
        'TAROTDataSet
        '
        Me.TAROTDataSet.DataSetName = "TAROTDataSet"
        Me.TAROTDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'pbMonton
        '
        Me.pbMonton.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.pbMonton, "pbMonton")
        Me.pbMonton.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbMonton.DataBindings.Add(New System.Windows.Forms.Binding("Image", Me.CartaBindingSource, "IMAGEN", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, My.Resources.Resources.FrontCard))
        Me.pbMonton.ErrorImage = My.Resources.Resources.FrontCard
        Me.pbMonton.Image = My.Resources.Resources.LUDUSTRIUMPHORUMMONTON
        Me.pbMonton.InitialImage = My.Resources.Resources.FrontCard
        Me.pbMonton.Name = "pbMonton"
        Me.pbMonton.TabStop = False
        Me.pbMonton.Tag = "PictureBox1"
        '
        'lblPosicion
        '
        resources.ApplyResources(Me.lblPosicion, "lblPosicion")
        Me.lblPosicion.BackColor = System.Drawing.Color.Transparent
        Me.lblPosicion.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.TiradaBindingSource, "POSICION", True))
        Me.lblPosicion.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblPosicion.Name = "lblPosicion"
        Me.lblPosicion.UseCompatibleTextRendering = True
        '
        'TiradaBindingSource
        '
        Me.TiradaBindingSource.AllowNew = False
        Me.TiradaBindingSource.DataMember = "TCELESTE"
        Me.TiradaBindingSource.DataSource = Me.TAROTDataSet
        '
        'txtRepresenta
        '
        Me.txtRepresenta.AllowDrop = True
        resources.ApplyResources(Me.txtRepresenta, "txtRepresenta")
        Me.txtRepresenta.BackColor = System.Drawing.SystemColors.WindowText
        Me.txtRepresenta.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtRepresenta.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.TiradaBindingSource, "REPRESENTA", True))
        Me.txtRepresenta.ForeColor = System.Drawing.Color.SkyBlue
        Me.txtRepresenta.Name = "txtRepresenta"
        Me.txtRepresenta.ReadOnly = True
        Me.txtRepresenta.TabStop = False
        '
        'txtExplicacion
        '
        resources.ApplyResources(Me.txtExplicacion, "txtExplicacion")
        Me.txtExplicacion.BackColor = System.Drawing.SystemColors.WindowText
        Me.txtExplicacion.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtExplicacion.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.TiradaBindingSource, "EXPLICACION", True))
        Me.txtExplicacion.ForeColor = System.Drawing.Color.Yellow
        Me.txtExplicacion.Name = "txtExplicacion"
        Me.txtExplicacion.ReadOnly = True
        Me.txtExplicacion.TabStop = False
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Image = My.Resources.Resources.CRUZCELTA
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'txtSignificado
        '
        resources.ApplyResources(Me.txtSignificado, "txtSignificado")
        Me.txtSignificado.BackColor = System.Drawing.SystemColors.WindowText
        Me.txtSignificado.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSignificado.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CartaBindingSource, "SIGNIFICADO", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, Nothing, "N2"))
        Me.txtSignificado.ForeColor = System.Drawing.Color.SkyBlue
        Me.txtSignificado.Name = "txtSignificado"
        Me.txtSignificado.ReadOnly = True
        Me.txtSignificado.TabStop = False
        '
        'lblTecla
        '
        resources.ApplyResources(Me.lblTecla, "lblTecla")
        Me.lblTecla.ForeColor = System.Drawing.Color.OrangeRed
        Me.lblTecla.Name = "lblTecla"
        '
        'TCELESTETableAdapter
        '
        Me.TCELESTETableAdapter.ClearBeforeFill = True
        '
        'CLUDUSTRIUMPHORUMTableAdapter
        '
        Me.CLUDUSTRIUMPHORUMTableAdapter.ClearBeforeFill = True
        '
        'TiradaBindingNavigator
        '
        Me.TiradaBindingNavigator.AddNewItem = Nothing
        Me.TiradaBindingNavigator.AllowDrop = True
        resources.ApplyResources(Me.TiradaBindingNavigator, "TiradaBindingNavigator")
        Me.TiradaBindingNavigator.BindingSource = Me.TiradaBindingSource
        Me.TiradaBindingNavigator.CountItem = Me.BindingNavigatorCountItem
        Me.TiradaBindingNavigator.DeleteItem = Nothing
        Me.TiradaBindingNavigator.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TiradaBindingNavigator.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.btnSaveTirada, Me.toolStripSeparator, Me.AyudaToolStripButton})
        Me.TiradaBindingNavigator.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.TiradaBindingNavigator.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.TiradaBindingNavigator.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.TiradaBindingNavigator.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.TiradaBindingNavigator.Name = "TiradaBindingNavigator"
        Me.TiradaBindingNavigator.PositionItem = Me.BindingNavigatorPositionItem
        Me.TiradaBindingNavigator.Stretch = True
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        resources.ApplyResources(Me.BindingNavigatorCountItem, "BindingNavigatorCountItem")
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.BindingNavigatorMoveFirstItem, "BindingNavigatorMoveFirstItem")
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.BindingNavigatorMovePreviousItem, "BindingNavigatorMovePreviousItem")
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        resources.ApplyResources(Me.BindingNavigatorSeparator, "BindingNavigatorSeparator")
        '
        'BindingNavigatorPositionItem
        '
        resources.ApplyResources(Me.BindingNavigatorPositionItem, "BindingNavigatorPositionItem")
        Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        resources.ApplyResources(Me.BindingNavigatorSeparator1, "BindingNavigatorSeparator1")
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.BindingNavigatorMoveNextItem, "BindingNavigatorMoveNextItem")
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.BindingNavigatorMoveLastItem, "BindingNavigatorMoveLastItem")
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        '
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        resources.ApplyResources(Me.BindingNavigatorSeparator2, "BindingNavigatorSeparator2")
        '
        'btnSaveTirada
        '
        Me.btnSaveTirada.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.btnSaveTirada, "btnSaveTirada")
        Me.btnSaveTirada.Name = "btnSaveTirada"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        resources.ApplyResources(Me.toolStripSeparator, "toolStripSeparator")
        '
        'AyudaToolStripButton
        '
        Me.AyudaToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.AyudaToolStripButton, "AyudaToolStripButton")
        Me.AyudaToolStripButton.Name = "AyudaToolStripButton"
        '
        'lblArcano
        '
        resources.ApplyResources(Me.lblArcano, "lblArcano")
        Me.lblArcano.BackColor = System.Drawing.Color.Transparent
        Me.lblArcano.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CartaBindingSource, "ARCANO", True))
        Me.lblArcano.ForeColor = System.Drawing.Color.Lime
        Me.lblArcano.Name = "lblArcano"
        '
        'lblSignificado
        '
        resources.ApplyResources(Me.lblSignificado, "lblSignificado")
        Me.lblSignificado.BackColor = System.Drawing.Color.Transparent
        Me.lblSignificado.ForeColor = System.Drawing.Color.DarkRed
        Me.lblSignificado.Name = "lblSignificado"
        '
        'TableAdapterManager1
        '
        Me.TableAdapterManager1.BackupDataSetBeforeUpdate = False
        Me.TableAdapterManager1.CDALITableAdapter = Nothing
        Me.TableAdapterManager1.CLUDUS_TRIUMPHORUMTableAdapter = Me.CLUDUSTRIUMPHORUMTableAdapter
        Me.TableAdapterManager1.TCELESTETableAdapter = Me.TCELESTETableAdapter
        Me.TableAdapterManager1.TCRUZ_CELTATableAdapter = Nothing
        Me.TableAdapterManager1.UpdateOrder = Tarot_2.TAROTDataSetTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
        '
        'CartaBindingNavigator
        '
        Me.CartaBindingNavigator.AddNewItem = Nothing
        Me.CartaBindingNavigator.AllowDrop = True
        resources.ApplyResources(Me.CartaBindingNavigator, "CartaBindingNavigator")
        Me.CartaBindingNavigator.BindingSource = Me.CartaBindingSource
        Me.CartaBindingNavigator.CountItem = Me.ToolStripLabel1
        Me.CartaBindingNavigator.DeleteItem = Nothing
        Me.CartaBindingNavigator.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.CartaBindingNavigator.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator3, Me.btnSaveCarta, Me.ToolStripSeparator4, Me.ToolStripButton6})
        Me.CartaBindingNavigator.MoveFirstItem = Me.ToolStripButton1
        Me.CartaBindingNavigator.MoveLastItem = Me.ToolStripButton4
        Me.CartaBindingNavigator.MoveNextItem = Me.ToolStripButton3
        Me.CartaBindingNavigator.MovePreviousItem = Me.ToolStripButton2
        Me.CartaBindingNavigator.Name = "CartaBindingNavigator"
        Me.CartaBindingNavigator.PositionItem = Me.ToolStripTextBox1
        Me.CartaBindingNavigator.Stretch = True
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        resources.ApplyResources(Me.ToolStripLabel1, "ToolStripLabel1")
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton1, "ToolStripButton1")
        Me.ToolStripButton1.Name = "ToolStripButton1"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton2, "ToolStripButton2")
        Me.ToolStripButton2.Name = "ToolStripButton2"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ToolStripTextBox1
        '
        resources.ApplyResources(Me.ToolStripTextBox1, "ToolStripTextBox1")
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton3, "ToolStripButton3")
        Me.ToolStripButton3.Name = "ToolStripButton3"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton4, "ToolStripButton4")
        Me.ToolStripButton4.Name = "ToolStripButton4"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'btnSaveCarta
        '
        Me.btnSaveCarta.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.btnSaveCarta, "btnSaveCarta")
        Me.btnSaveCarta.Name = "btnSaveCarta"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton6, "ToolStripButton6")
        Me.ToolStripButton6.Name = "ToolStripButton6"
        '
        'frmTirada
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.InfoText
        Me.Controls.Add(Me.pbMonton)
        Me.Controls.Add(Me.CartaBindingNavigator)
        Me.Controls.Add(Me.TiradaBindingNavigator)
        Me.Controls.Add(Me.lblTecla)
        Me.Controls.Add(Me.txtSignificado)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(lblRepresenta)
        Me.Controls.Add(Me.txtExplicacion)
        Me.Controls.Add(Me.lblPosicion)
        Me.Controls.Add(lblExplicacion)
        Me.Controls.Add(Me.txtRepresenta)
        Me.Controls.Add(Me.lblArcano)
        Me.Controls.Add(Me.lblSignificado)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.DarkOrange
        Me.Name = "frmTirada"
        Me.Opacity = 0.85R
        CType(Me.CartaBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAROTDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbMonton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TiradaBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TiradaBindingNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TiradaBindingNavigator.ResumeLayout(False)
        Me.TiradaBindingNavigator.PerformLayout()
        CType(Me.CartaBindingNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CartaBindingNavigator.ResumeLayout(False)
        Me.CartaBindingNavigator.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TAROTDataSet As Tarot_2.TAROTDataSet
    Friend WithEvents pbMonton As System.Windows.Forms.PictureBox
    Friend WithEvents lblPosicion As System.Windows.Forms.Label
    Friend WithEvents txtRepresenta As System.Windows.Forms.TextBox
    Friend WithEvents txtExplicacion As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtSignificado As System.Windows.Forms.TextBox
    Friend WithEvents lblTecla As System.Windows.Forms.Label
    Friend WithEvents TiradaBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents CartaBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents TCELESTETableAdapter As Tarot_2.TAROTDataSetTableAdapters.TCELESTETableAdapter
    Friend WithEvents CLUDUSTRIUMPHORUMTableAdapter As Tarot_2.TAROTDataSetTableAdapters.CLUDUS_TRIUMPHORUMTableAdapter
    Friend WithEvents TiradaBindingNavigator As System.Windows.Forms.BindingNavigator
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblArcano As System.Windows.Forms.Label
    Friend WithEvents lblSignificado As System.Windows.Forms.Label
    Friend WithEvents btnSaveTirada As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AyudaToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents TableAdapterManager1 As Tarot_2.TAROTDataSetTableAdapters.TableAdapterManager
    Friend WithEvents CartaBindingNavigator As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSaveCarta As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
End Class
