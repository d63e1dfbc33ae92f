<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WaterBalanceForm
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainMenu = New MenuStrip()
        Me.MenuItemArchivo = New ToolStripMenuItem()
        Me.MenuItemNuevo = New ToolStripMenuItem()
        Me.MenuItemAbrir = New ToolStripMenuItem()
        Me.toolStripSeparator = New ToolStripSeparator()
        Me.MenuItemGuardarComo = New ToolStripMenuItem()
        Me.MenuItemGuardarGraficoComo = New ToolStripMenuItem()
        Me.MenuItemExportar = New ToolStripMenuItem()
        Me.MenuItemExportarExcel = New ToolStripMenuItem()
        Me.MenuItemExportarXML = New ToolStripMenuItem()
        Me.toolStripSeparator1 = New ToolStripSeparator()
        Me.MenuItemSalir = New ToolStripMenuItem()
        Me.MenuItemAyuda = New ToolStripMenuItem()
        Me.MenuItemManual = New ToolStripMenuItem()
        Me.MenuItemBuy = New ToolStripMenuItem()
        Me.MenuItemActivar = New ToolStripMenuItem()
        Me.toolStripSeparator5 = New ToolStripSeparator()
        Me.MenuItemCreditos = New ToolStripMenuItem()
        Me.TabControl1 = New TabControl()
        Me.TabPageData = New TabPage()
        Me.TabPageGraph = New TabPage()
        Me.LabelHeader = New Label()
        Me.DataGridView = New DataGridView()
        Me.LabelCapacidadCampo = New Label()
        Me.TextBoxCDC = New TextBox()
        Me.GroupBoxReserva = New GroupBox()
        Me.RadioButtonValorAbsolutoReserva = New RadioButton()
        Me.LabelValorAbsoluto = New Label()
        Me.TextBoxReservaInicioAno = New TextBox()
        Me.RadioButtonTantoPorCientoCDC = New RadioButton()
        Me.LabelTantoporcientoCDC = New Label()
        Me.TextBoxTporCientoSaturacion = New TextBox()
        Me.CheckBoxSS = New CheckBox()
        Me.LabelPrimerMes = New Label()
        Me.ComboBoxMes = New ComboBox()
        Me.ButtonCalcular = New Button()
        Me.TextBoxDebugger = New TextBox()
        Me.ChartISBH = New DataVisualization.Charting.Chart()
        Me.CheckBoxGraphRangeArea = New CheckBox()
        Me.CheckBoxShowLegend = New CheckBox()
        Me.CheckBoxLabelYValues = New CheckBox()
        Me.OpenFileDialog = New OpenFileDialog()
        Me.SaveFileDialog = New SaveFileDialog()
        Me.MainMenu.Items.AddRange(New ToolStripItem() {Me.MenuItemArchivo, Me.MenuItemAyuda})
        Me.MenuItemArchivo.DropDownItems.AddRange(New ToolStripItem() {Me.MenuItemNuevo, Me.MenuItemAbrir, Me.toolStripSeparator, Me.MenuItemGuardarComo, Me.MenuItemGuardarGraficoComo, Me.MenuItemExportar, Me.toolStripSeparator1, Me.MenuItemSalir})
        Me.MenuItemArchivo.Text = "Archivo"
        Me.MenuItemNuevo.Text = "Nuevo"
        Me.MenuItemAbrir.Text = "Abrir..."
        Me.MenuItemGuardarComo.Text = "Guardar como..."
        Me.MenuItemGuardarGraficoComo.Text = "Guardar gráfico como..."
        Me.MenuItemExportar.DropDownItems.AddRange(New ToolStripItem() {Me.MenuItemExportarExcel, Me.MenuItemExportarXML})
        Me.MenuItemExportar.Text = "Exportar"
        Me.MenuItemExportarExcel.Text = "Excel (CSV)..."
        Me.MenuItemExportarXML.Text = "XML..."
        Me.MenuItemSalir.Text = "Salir"
        Me.MenuItemAyuda.DropDownItems.AddRange(New ToolStripItem() {Me.MenuItemManual, Me.MenuItemBuy, Me.MenuItemActivar, Me.toolStripSeparator5, Me.MenuItemCreditos})
        Me.MenuItemAyuda.Text = "Ayuda"
        Me.MenuItemManual.Text = "Manual"
        Me.MenuItemBuy.Text = "Comprar"
        Me.MenuItemActivar.Text = "Activar..."
        Me.MenuItemCreditos.Text = "Créditos"
        Me.TabControl1.Controls.Add(Me.TabPageData)
        Me.TabControl1.Controls.Add(Me.TabPageGraph)
        Me.TabControl1.Dock = DockStyle.Fill
        Me.TabPageData.Controls.AddRange(New Control() {Me.LabelHeader, Me.DataGridView, Me.LabelCapacidadCampo, Me.TextBoxCDC, Me.GroupBoxReserva, Me.CheckBoxSS, Me.LabelPrimerMes, Me.ComboBoxMes, Me.ButtonCalcular, Me.TextBoxDebugger})
        Me.TabPageData.Text = "Datos"
        Me.LabelHeader.AutoSize = True
        Me.LabelHeader.Location = New Point(10, 10)
        Me.LabelHeader.Text = "Escriba P y ETP de cada mes (mm) y pulse Calcular."
        Me.DataGridView.AllowUserToAddRows = False
        Me.DataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView.Columns.Add("Mes", "Mes")
        Me.DataGridView.Columns.Add("P", "P")
        Me.DataGridView.Columns.Add("ETP", "ETP")
        Me.DataGridView.Columns.Add("R", "R")
        Me.DataGridView.Columns.Add("ETR", "ETR")
        Me.DataGridView.Columns.Add("D", "D")
        Me.DataGridView.Columns.Add("Ex", "Ex")
        Me.DataGridView.Columns(0).ReadOnly = True
        Me.DataGridView.Columns(3).ReadOnly = True
        Me.DataGridView.Columns(4).ReadOnly = True
        Me.DataGridView.Columns(5).ReadOnly = True
        Me.DataGridView.Columns(6).ReadOnly = True
        Me.DataGridView.Location = New Point(10, 35)
        Me.DataGridView.Size = New Size(470, 340)
        Me.LabelCapacidadCampo.AutoSize = True
        Me.LabelCapacidadCampo.Location = New Point(490, 38)
        Me.LabelCapacidadCampo.Text = "Capacidad de campo (mm):"
        Me.TextBoxCDC.Location = New Point(650, 35)
        Me.GroupBoxReserva.Controls.AddRange(New Control() {Me.RadioButtonValorAbsolutoReserva, Me.TextBoxReservaInicioAno, Me.LabelValorAbsoluto, Me.RadioButtonTantoPorCientoCDC, Me.TextBoxTporCientoSaturacion, Me.LabelTantoporcientoCDC})
        Me.GroupBoxReserva.Location = New Point(490, 70)
        Me.GroupBoxReserva.Size = New Size(285, 85)
        Me.GroupBoxReserva.Text = "Reserva al inicio"
        Me.RadioButtonValorAbsolutoReserva.AutoSize = True
        Me.RadioButtonValorAbsolutoReserva.Location = New Point(10, 22)
        Me.RadioButtonValorAbsolutoReserva.Text = "Valor absoluto"
        Me.TextBoxReservaInicioAno.Location = New Point(160, 20)
        Me.LabelValorAbsoluto.AutoSize = True
        Me.LabelValorAbsoluto.Location = New Point(262, 23)
        Me.LabelValorAbsoluto.Text = "mm"
        Me.RadioButtonTantoPorCientoCDC.AutoSize = True
        Me.RadioButtonTantoPorCientoCDC.Location = New Point(10, 52)
        Me.RadioButtonTantoPorCientoCDC.Text = "Porcentaje de la CDC"
        Me.TextBoxTporCientoSaturacion.Location = New Point(160, 50)
        Me.LabelTantoporcientoCDC.AutoSize = True
        Me.LabelTantoporcientoCDC.Location = New Point(262, 53)
        Me.LabelTantoporcientoCDC.Text = "%"
        Me.CheckBoxSS.AutoSize = True
        Me.CheckBoxSS.Location = New Point(490, 165)
        Me.CheckBoxSS.Text = "Suelo saturado"
        Me.LabelPrimerMes.AutoSize = True
        Me.LabelPrimerMes.Location = New Point(490, 198)
        Me.LabelPrimerMes.Text = "Primer mes:"
        Me.ComboBoxMes.Items.AddRange(New Object() {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"})
        Me.ComboBoxMes.Location = New Point(650, 195)
        Me.ButtonCalcular.Location = New Point(490, 235)
        Me.ButtonCalcular.Text = "Calcular"
        Me.TextBoxDebugger.Visible = False
        Me.TabPageGraph.Controls.AddRange(New Control() {Me.ChartISBH, Me.CheckBoxGraphRangeArea, Me.CheckBoxShowLegend, Me.CheckBoxLabelYValues})
        Me.TabPageGraph.Text = "Gráfico"
        Me.ChartISBH.ChartAreas.Add(New DataVisualization.Charting.ChartArea())
        Me.ChartISBH.Legends.Add(New DataVisualization.Charting.Legend())
        Me.ChartISBH.Location = New Point(10, 35)
        Me.ChartISBH.Size = New Size(765, 340)
        Me.CheckBoxGraphRangeArea.Location = New Point(10, 5)
        Me.CheckBoxGraphRangeArea.Text = "Área"
        Me.CheckBoxShowLegend.Checked = True
        Me.CheckBoxShowLegend.Location = New Point(120, 5)
        Me.CheckBoxShowLegend.Text = "Leyenda"
        Me.CheckBoxLabelYValues.Location = New Point(230, 5)
        Me.CheckBoxLabelYValues.Text = "Valores"
        Me.ClientSize = New Size(790, 435)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.MainMenu)
        Me.MainMenuStrip = Me.MainMenu
        Me.Text = "Balance hídrico"
    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPageData As System.Windows.Forms.TabPage
    Friend WithEvents TabPageGraph As System.Windows.Forms.TabPage
    Friend WithEvents TextBoxDebugger As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxCDC As System.Windows.Forms.TextBox
    Friend WithEvents LabelHeader As System.Windows.Forms.Label
    Friend WithEvents DataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents CheckBoxSS As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxReserva As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonValorAbsolutoReserva As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonTantoPorCientoCDC As System.Windows.Forms.RadioButton
    Friend WithEvents LabelValorAbsoluto As System.Windows.Forms.Label
    Friend WithEvents TextBoxReservaInicioAno As System.Windows.Forms.TextBox
    Friend WithEvents LabelTantoporcientoCDC As System.Windows.Forms.Label
    Friend WithEvents TextBoxTporCientoSaturacion As System.Windows.Forms.TextBox
    Friend WithEvents LabelPrimerMes As System.Windows.Forms.Label
    Friend WithEvents ComboBoxMes As System.Windows.Forms.ComboBox
    Friend WithEvents LabelCapacidadCampo As System.Windows.Forms.Label
    Friend WithEvents ButtonCalcular As System.Windows.Forms.Button
    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuItemArchivo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemNuevo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemAbrir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemGuardarComo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemExportar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemSalir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemAyuda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemManual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemBuy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemActivar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemCreditos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemExportarExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemExportarXML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ChartISBH As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents MenuItemGuardarGraficoComo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBoxGraphRangeArea As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxShowLegend As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxLabelYValues As System.Windows.Forms.CheckBox

End Class
