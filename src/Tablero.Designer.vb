Partial Class Tablero
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Tablero))
        Me.pbMonton = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblPosiciones = New System.Windows.Forms.Label()
        Me.mnuPrincipal = New System.Windows.Forms.MenuStrip()
        Me.mnuTarot = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTarotAbrir = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTarotGuardar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTarotGuardarComo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTarotImprimir = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTarotImpresion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTarotSalir = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBaraja = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBarajaImportar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuBarajaDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBarajaDali = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTablero = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTableroEfecto = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTableroIntepretacion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTableroNumero = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTableroCentrar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTableroCentrarHorizontal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTableroCentrarVertical = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTableroAlinear = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTableroAlinearVertical = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTableroAlinearHorizontal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTableroMover = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTableroMoverIzquierda = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTableroMoverDerecha = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTableroFondo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFondoEstablecer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTirada = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTiradaDiseño = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShared = New System.Windows.Forms.ToolStripMenuItem()
        Me.SendEmailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PublishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTiradaCentrarAlCargar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTiradaCeleste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTiradaCruzCelta = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIdioma = New System.Windows.Forms.ToolStripMenuItem()
        Me.EspañolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FrancésToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JaponesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AyudaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAyudaContenido = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAyudaIndice = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAyudaBuscar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSendLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.AcercadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuYX = New System.Windows.Forms.ToolStripTextBox()
        Me.mnuRun = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCartas = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCartaAlinear = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEliminar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.DefinirPosicionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblEstado = New System.Windows.Forms.Label()
        Me.tmrParpadeo = New System.Windows.Forms.Timer(Me.components)
        Me.tmrRun = New System.Windows.Forms.Timer(Me.components)
        Me.TarotDataSet1 = New Tarot_2.TAROTDataSet()
        Me.BindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TableAdapterManager1 = New Tarot_2.TAROTDataSetTableAdapters.TableAdapterManager()
        Me.TCRUZ_CELTATableAdapter = New Tarot_2.TAROTDataSetTableAdapters.TCRUZ_CELTATableAdapter()
        Me.TCELESTETableAdapter = New Tarot_2.TAROTDataSetTableAdapters.TCELESTETableAdapter()
        CType(Me.pbMonton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPrincipal.SuspendLayout()
        Me.mnuCartas.SuspendLayout()
        CType(Me.TarotDataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbMonton
        '
        Me.pbMonton.BackColor = System.Drawing.Color.Transparent
        Me.pbMonton.BackgroundImage = My.Resources.Resources.LUDUSTRIUMPHORUMMONTON
        resources.ApplyResources(Me.pbMonton, "pbMonton")
        Me.pbMonton.Name = "pbMonton"
        Me.pbMonton.TabStop = False
        Me.pbMonton.Tag = "pbMonton"
        Me.ToolTip1.SetToolTip(Me.pbMonton, resources.GetString("pbMonton.ToolTip"))
        '
        'ToolTip1
        '
        Me.ToolTip1.ForeColor = System.Drawing.Color.DarkOrange
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Ludus Triumphorum"
        '
        'lblPosiciones
        '
        resources.ApplyResources(Me.lblPosiciones, "lblPosiciones")
        Me.lblPosiciones.BackColor = System.Drawing.Color.Transparent
        Me.lblPosiciones.ForeColor = System.Drawing.Color.DarkOrange
        Me.lblPosiciones.Name = "lblPosiciones"
        Me.ToolTip1.SetToolTip(Me.lblPosiciones, resources.GetString("lblPosiciones.ToolTip"))
        '
        'mnuPrincipal
        '
        resources.ApplyResources(Me.mnuPrincipal, "mnuPrincipal")
        Me.mnuPrincipal.BackColor = System.Drawing.SystemColors.MenuBar
        Me.mnuPrincipal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTarot, Me.mnuBaraja, Me.mnuTablero, Me.mnuTirada, Me.mnuIdioma, Me.AyudaToolStripMenuItem, Me.mnuYX, Me.mnuRun})
        Me.mnuPrincipal.Name = "mnuPrincipal"
        Me.mnuPrincipal.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'mnuTarot
        '
        Me.mnuTarot.BackColor = System.Drawing.Color.Transparent
        Me.mnuTarot.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTarotAbrir, Me.ToolStripSeparator17, Me.mnuTarotGuardar, Me.mnuTarotGuardarComo, Me.ToolStripSeparator1, Me.mnuTarotImprimir, Me.mnuTarotImpresion, Me.ToolStripSeparator2, Me.mnuTarotSalir})
        Me.mnuTarot.Name = "mnuTarot"
        resources.ApplyResources(Me.mnuTarot, "mnuTarot")
        '
        'mnuTarotAbrir
        '
        resources.ApplyResources(Me.mnuTarotAbrir, "mnuTarotAbrir")
        Me.mnuTarotAbrir.Name = "mnuTarotAbrir"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        resources.ApplyResources(Me.ToolStripSeparator17, "ToolStripSeparator17")
        '
        'mnuTarotGuardar
        '
        resources.ApplyResources(Me.mnuTarotGuardar, "mnuTarotGuardar")
        Me.mnuTarotGuardar.BackColor = System.Drawing.SystemColors.Control
        Me.mnuTarotGuardar.Name = "mnuTarotGuardar"
        '
        'mnuTarotGuardarComo
        '
        Me.mnuTarotGuardarComo.Name = "mnuTarotGuardarComo"
        resources.ApplyResources(Me.mnuTarotGuardarComo, "mnuTarotGuardarComo")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'mnuTarotImprimir
        '
        resources.ApplyResources(Me.mnuTarotImprimir, "mnuTarotImprimir")
        Me.mnuTarotImprimir.Name = "mnuTarotImprimir"
        '
        'mnuTarotImpresion
        '
        resources.ApplyResources(Me.mnuTarotImpresion, "mnuTarotImpresion")
        Me.mnuTarotImpresion.Name = "mnuTarotImpresion"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'mnuTarotSalir
        '
        Me.mnuTarotSalir.Name = "mnuTarotSalir"
        resources.ApplyResources(Me.mnuTarotSalir, "mnuTarotSalir")
        '
        'mnuBaraja
        '
        Me.mnuBaraja.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBarajaImportar, Me.ToolStripSeparator16, Me.mnuBarajaDefault, Me.mnuBarajaDali})
        Me.mnuBaraja.Name = "mnuBaraja"
        resources.ApplyResources(Me.mnuBaraja, "mnuBaraja")
        '
        'mnuBarajaImportar
        '
        Me.mnuBarajaImportar.Name = "mnuBarajaImportar"
        resources.ApplyResources(Me.mnuBarajaImportar, "mnuBarajaImportar")
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        resources.ApplyResources(Me.ToolStripSeparator16, "ToolStripSeparator16")
        '
        'mnuBarajaDefault
        '
        Me.mnuBarajaDefault.Checked = True
        Me.mnuBarajaDefault.CheckOnClick = True
        Me.mnuBarajaDefault.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuBarajaDefault.Name = "mnuBarajaDefault"
        resources.ApplyResources(Me.mnuBarajaDefault, "mnuBarajaDefault")
        Me.mnuBarajaDefault.Tag = "LUDUS TRIUMPHORUM"
        '
        'mnuBarajaDali
        '
        Me.mnuBarajaDali.CheckOnClick = True
        Me.mnuBarajaDali.Name = "mnuBarajaDali"
        resources.ApplyResources(Me.mnuBarajaDali, "mnuBarajaDali")
        Me.mnuBarajaDali.Tag = "DALI"
        '
        'mnuTablero
        '
        Me.mnuTablero.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTableroEfecto, Me.ToolStripSeparator11, Me.mnuTableroIntepretacion, Me.ToolStripSeparator10, Me.mnuTableroNumero, Me.ToolStripSeparator12, Me.mnuTableroCentrar, Me.mnuTableroAlinear, Me.mnuTableroMover, Me.ToolStripSeparator13, Me.mnuTableroFondo})
        Me.mnuTablero.Name = "mnuTablero"
        resources.ApplyResources(Me.mnuTablero, "mnuTablero")
        '
        'mnuTableroEfecto
        '
        Me.mnuTableroEfecto.Checked = True
        Me.mnuTableroEfecto.CheckOnClick = True
        Me.mnuTableroEfecto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuTableroEfecto.Name = "mnuTableroEfecto"
        resources.ApplyResources(Me.mnuTableroEfecto, "mnuTableroEfecto")
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        resources.ApplyResources(Me.ToolStripSeparator11, "ToolStripSeparator11")
        '
        'mnuTableroIntepretacion
        '
        Me.mnuTableroIntepretacion.Checked = True
        Me.mnuTableroIntepretacion.CheckOnClick = True
        Me.mnuTableroIntepretacion.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuTableroIntepretacion.Name = "mnuTableroIntepretacion"
        resources.ApplyResources(Me.mnuTableroIntepretacion, "mnuTableroIntepretacion")
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
        '
        'mnuTableroNumero
        '
        Me.mnuTableroNumero.Checked = True
        Me.mnuTableroNumero.CheckOnClick = True
        Me.mnuTableroNumero.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuTableroNumero.Name = "mnuTableroNumero"
        resources.ApplyResources(Me.mnuTableroNumero, "mnuTableroNumero")
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        resources.ApplyResources(Me.ToolStripSeparator12, "ToolStripSeparator12")
        '
        'mnuTableroCentrar
        '
        Me.mnuTableroCentrar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTableroCentrarHorizontal, Me.mnuTableroCentrarVertical})
        Me.mnuTableroCentrar.Name = "mnuTableroCentrar"
        resources.ApplyResources(Me.mnuTableroCentrar, "mnuTableroCentrar")
        '
        'mnuTableroCentrarHorizontal
        '
        resources.ApplyResources(Me.mnuTableroCentrarHorizontal, "mnuTableroCentrarHorizontal")
        Me.mnuTableroCentrarHorizontal.Name = "mnuTableroCentrarHorizontal"
        '
        'mnuTableroCentrarVertical
        '
        resources.ApplyResources(Me.mnuTableroCentrarVertical, "mnuTableroCentrarVertical")
        Me.mnuTableroCentrarVertical.Name = "mnuTableroCentrarVertical"
        '
        'mnuTableroAlinear
        '
        Me.mnuTableroAlinear.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTableroAlinearVertical, Me.mnuTableroAlinearHorizontal})
        Me.mnuTableroAlinear.Name = "mnuTableroAlinear"
        resources.ApplyResources(Me.mnuTableroAlinear, "mnuTableroAlinear")
        '
        'mnuTableroAlinearVertical
        '
        Me.mnuTableroAlinearVertical.Name = "mnuTableroAlinearVertical"
        resources.ApplyResources(Me.mnuTableroAlinearVertical, "mnuTableroAlinearVertical")
        '
        'mnuTableroAlinearHorizontal
        '
        Me.mnuTableroAlinearHorizontal.Name = "mnuTableroAlinearHorizontal"
        resources.ApplyResources(Me.mnuTableroAlinearHorizontal, "mnuTableroAlinearHorizontal")
        '
        'mnuTableroMover
        '
        Me.mnuTableroMover.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTableroMoverIzquierda, Me.mnuTableroMoverDerecha})
        Me.mnuTableroMover.Name = "mnuTableroMover"
        resources.ApplyResources(Me.mnuTableroMover, "mnuTableroMover")
        '
        'mnuTableroMoverIzquierda
        '
        Me.mnuTableroMoverIzquierda.Name = "mnuTableroMoverIzquierda"
        resources.ApplyResources(Me.mnuTableroMoverIzquierda, "mnuTableroMoverIzquierda")
        '
        'mnuTableroMoverDerecha
        '
        Me.mnuTableroMoverDerecha.Name = "mnuTableroMoverDerecha"
        resources.ApplyResources(Me.mnuTableroMoverDerecha, "mnuTableroMoverDerecha")
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        resources.ApplyResources(Me.ToolStripSeparator13, "ToolStripSeparator13")
        '
        'mnuTableroFondo
        '
        Me.mnuTableroFondo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFondoEstablecer})
        Me.mnuTableroFondo.Name = "mnuTableroFondo"
        resources.ApplyResources(Me.mnuTableroFondo, "mnuTableroFondo")
        '
        'mnuFondoEstablecer
        '
        Me.mnuFondoEstablecer.Checked = True
        Me.mnuFondoEstablecer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuFondoEstablecer.Name = "mnuFondoEstablecer"
        resources.ApplyResources(Me.mnuFondoEstablecer, "mnuFondoEstablecer")
        '
        'mnuTirada
        '
        Me.mnuTirada.CheckOnClick = True
        Me.mnuTirada.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator8, Me.mnuTiradaDiseño, Me.ToolStripSeparator9, Me.mnuShared, Me.ToolStripSeparator15, Me.mnuTiradaCentrarAlCargar, Me.ToolStripSeparator14, Me.mnuTiradaCeleste, Me.mnuTiradaCruzCelta})
        Me.mnuTirada.Name = "mnuTirada"
        resources.ApplyResources(Me.mnuTirada, "mnuTirada")
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'mnuTiradaDiseño
        '
        Me.mnuTiradaDiseño.AccessibleRole = System.Windows.Forms.AccessibleRole.MenuItem
        resources.ApplyResources(Me.mnuTiradaDiseño, "mnuTiradaDiseño")
        Me.mnuTiradaDiseño.Name = "mnuTiradaDiseño"
        Me.mnuTiradaDiseño.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'mnuShared
        '
        Me.mnuShared.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SendEmailToolStripMenuItem, Me.PublishToolStripMenuItem, Me.ClipboardToolStripMenuItem})
        resources.ApplyResources(Me.mnuShared, "mnuShared")
        Me.mnuShared.Name = "mnuShared"
        '
        'SendEmailToolStripMenuItem
        '
        Me.SendEmailToolStripMenuItem.Name = "SendEmailToolStripMenuItem"
        resources.ApplyResources(Me.SendEmailToolStripMenuItem, "SendEmailToolStripMenuItem")
        '
        'PublishToolStripMenuItem
        '
        Me.PublishToolStripMenuItem.Name = "PublishToolStripMenuItem"
        resources.ApplyResources(Me.PublishToolStripMenuItem, "PublishToolStripMenuItem")
        '
        'ClipboardToolStripMenuItem
        '
        Me.ClipboardToolStripMenuItem.Name = "ClipboardToolStripMenuItem"
        resources.ApplyResources(Me.ClipboardToolStripMenuItem, "ClipboardToolStripMenuItem")
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        resources.ApplyResources(Me.ToolStripSeparator15, "ToolStripSeparator15")
        '
        'mnuTiradaCentrarAlCargar
        '
        Me.mnuTiradaCentrarAlCargar.Checked = True
        Me.mnuTiradaCentrarAlCargar.CheckOnClick = True
        Me.mnuTiradaCentrarAlCargar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuTiradaCentrarAlCargar.Name = "mnuTiradaCentrarAlCargar"
        resources.ApplyResources(Me.mnuTiradaCentrarAlCargar, "mnuTiradaCentrarAlCargar")
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        resources.ApplyResources(Me.ToolStripSeparator14, "ToolStripSeparator14")
        '
        'mnuTiradaCeleste
        '
        Me.mnuTiradaCeleste.CheckOnClick = True
        Me.mnuTiradaCeleste.Name = "mnuTiradaCeleste"
        resources.ApplyResources(Me.mnuTiradaCeleste, "mnuTiradaCeleste")
        Me.mnuTiradaCeleste.Tag = "CELESTE"
        '
        'mnuTiradaCruzCelta
        '
        Me.mnuTiradaCruzCelta.CheckOnClick = True
        Me.mnuTiradaCruzCelta.Name = "mnuTiradaCruzCelta"
        resources.ApplyResources(Me.mnuTiradaCruzCelta, "mnuTiradaCruzCelta")
        Me.mnuTiradaCruzCelta.Tag = "CRUZ CELTA"
        '
        'mnuIdioma
        '
        Me.mnuIdioma.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EspañolToolStripMenuItem, Me.EnglishToolStripMenuItem, Me.FrancésToolStripMenuItem, Me.JaponesToolStripMenuItem})
        Me.mnuIdioma.Name = "mnuIdioma"
        resources.ApplyResources(Me.mnuIdioma, "mnuIdioma")
        '
        'EspañolToolStripMenuItem
        '
        Me.EspañolToolStripMenuItem.Checked = True
        Me.EspañolToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.EspañolToolStripMenuItem.Name = "EspañolToolStripMenuItem"
        resources.ApplyResources(Me.EspañolToolStripMenuItem, "EspañolToolStripMenuItem")
        '
        'EnglishToolStripMenuItem
        '
        Me.EnglishToolStripMenuItem.Name = "EnglishToolStripMenuItem"
        resources.ApplyResources(Me.EnglishToolStripMenuItem, "EnglishToolStripMenuItem")
        '
        'FrancésToolStripMenuItem
        '
        Me.FrancésToolStripMenuItem.Name = "FrancésToolStripMenuItem"
        resources.ApplyResources(Me.FrancésToolStripMenuItem, "FrancésToolStripMenuItem")
        '
        'JaponesToolStripMenuItem
        '
        Me.JaponesToolStripMenuItem.Name = "JaponesToolStripMenuItem"
        resources.ApplyResources(Me.JaponesToolStripMenuItem, "JaponesToolStripMenuItem")
        '
        'AyudaToolStripMenuItem
        '
        Me.AyudaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BuyToolStripMenuItem, Me.toolStripSeparator5, Me.mnuAyudaContenido, Me.mnuAyudaIndice, Me.mnuAyudaBuscar, Me.ToolStripSeparator4, Me.mnuSendLog, Me.ToolStripSeparator3, Me.AcercadeToolStripMenuItem})
        Me.AyudaToolStripMenuItem.Name = "AyudaToolStripMenuItem"
        resources.ApplyResources(Me.AyudaToolStripMenuItem, "AyudaToolStripMenuItem")
        '
        'BuyToolStripMenuItem
        '
        Me.BuyToolStripMenuItem.Name = "BuyToolStripMenuItem"
        resources.ApplyResources(Me.BuyToolStripMenuItem, "BuyToolStripMenuItem")
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        resources.ApplyResources(Me.toolStripSeparator5, "toolStripSeparator5")
        '
        'mnuAyudaContenido
        '
        Me.mnuAyudaContenido.Name = "mnuAyudaContenido"
        resources.ApplyResources(Me.mnuAyudaContenido, "mnuAyudaContenido")
        '
        'mnuAyudaIndice
        '
        Me.mnuAyudaIndice.Name = "mnuAyudaIndice"
        resources.ApplyResources(Me.mnuAyudaIndice, "mnuAyudaIndice")
        '
        'mnuAyudaBuscar
        '
        Me.mnuAyudaBuscar.Name = "mnuAyudaBuscar"
        resources.ApplyResources(Me.mnuAyudaBuscar, "mnuAyudaBuscar")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'mnuSendLog
        '
        Me.mnuSendLog.CheckOnClick = True
        Me.mnuSendLog.Name = "mnuSendLog"
        resources.ApplyResources(Me.mnuSendLog, "mnuSendLog")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'AcercadeToolStripMenuItem
        '
        Me.AcercadeToolStripMenuItem.Name = "AcercadeToolStripMenuItem"
        resources.ApplyResources(Me.AcercadeToolStripMenuItem, "AcercadeToolStripMenuItem")
        '
        'mnuYX
        '
        Me.mnuYX.AccessibleRole = System.Windows.Forms.AccessibleRole.Indicator
        Me.mnuYX.BackColor = System.Drawing.SystemColors.Desktop
        Me.mnuYX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.mnuYX, "mnuYX")
        Me.mnuYX.ForeColor = System.Drawing.Color.DarkOrange
        Me.mnuYX.Name = "mnuYX"
        Me.mnuYX.ReadOnly = True
        '
        'mnuRun
        '
        Me.mnuRun.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.mnuRun, "mnuRun")
        Me.mnuRun.ForeColor = System.Drawing.Color.DarkGreen
        Me.mnuRun.Name = "mnuRun"
        '
        'mnuCartas
        '
        Me.mnuCartas.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCartaAlinear, Me.ToolStripSeparator6, Me.mnuEliminar, Me.ToolStripSeparator7, Me.DefinirPosicionToolStripMenuItem})
        Me.mnuCartas.Name = "mnuCarta"
        resources.ApplyResources(Me.mnuCartas, "mnuCartas")
        '
        'mnuCartaAlinear
        '
        Me.mnuCartaAlinear.Name = "mnuCartaAlinear"
        resources.ApplyResources(Me.mnuCartaAlinear, "mnuCartaAlinear")
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'mnuEliminar
        '
        Me.mnuEliminar.Name = "mnuEliminar"
        resources.ApplyResources(Me.mnuEliminar, "mnuEliminar")
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'DefinirPosicionToolStripMenuItem
        '
        Me.DefinirPosicionToolStripMenuItem.Name = "DefinirPosicionToolStripMenuItem"
        resources.ApplyResources(Me.DefinirPosicionToolStripMenuItem, "DefinirPosicionToolStripMenuItem")
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.ForeColor = System.Drawing.Color.Orange
        Me.Label2.Name = "Label2"
        '
        'lblEstado
        '
        Me.lblEstado.BackColor = System.Drawing.Color.Black
        Me.lblEstado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblEstado.CausesValidation = False
        resources.ApplyResources(Me.lblEstado, "lblEstado")
        Me.lblEstado.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblEstado.ForeColor = System.Drawing.Color.DarkOrange
        Me.lblEstado.Name = "lblEstado"
        Me.lblEstado.UseCompatibleTextRendering = True
        '
        'tmrParpadeo
        '
        Me.tmrParpadeo.Interval = 1000
        '
        'tmrRun
        '
        Me.tmrRun.Enabled = True
        Me.tmrRun.Interval = 50
        '
        'TarotDataSet1
        '
        Me.TarotDataSet1.DataSetName = "TAROTDataSet"
        Me.TarotDataSet1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'BindingSource
        '
        Me.BindingSource.DataMember = "TCRUZ CELTA"
        Me.BindingSource.DataSource = Me.TarotDataSet1
        '
        'TableAdapterManager1
        '
        Me.TableAdapterManager1.BackupDataSetBeforeUpdate = False
        Me.TableAdapterManager1.CDALITableAdapter = Nothing
        Me.TableAdapterManager1.CLUDUS_TRIUMPHORUMTableAdapter = Nothing
        Me.TableAdapterManager1.Connection = Nothing
        Me.TableAdapterManager1.TCELESTETableAdapter = Nothing
        Me.TableAdapterManager1.TCRUZ_CELTATableAdapter = Nothing
        Me.TableAdapterManager1.UpdateOrder = Tarot_2.TAROTDataSetTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
        '
        'TCRUZ_CELTATableAdapter
        '
        Me.TCRUZ_CELTATableAdapter.ClearBeforeFill = True
        '
        'TCELESTETableAdapter
        '
        Me.TCELESTETableAdapter.ClearBeforeFill = True
        '
        'Tablero
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.BackgroundImage = My.Resources.Resources.fondo
        Me.Controls.Add(Me.lblEstado)
        Me.Controls.Add(Me.lblPosiciones)
        Me.Controls.Add(Me.pbMonton)
        Me.Controls.Add(Me.mnuPrincipal)
        Me.Controls.Add(Me.Label2)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.DarkOrange
        Me.MainMenuStrip = Me.mnuPrincipal
        Me.Name = "Tablero"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.pbMonton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPrincipal.ResumeLayout(False)
        Me.mnuPrincipal.PerformLayout()
        Me.mnuCartas.ResumeLayout(False)
        CType(Me.TarotDataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
