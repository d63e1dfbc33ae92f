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
        Me.DataGridView = New System.Windows.Forms.DataGridView()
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
    Friend WithEvents MenuItemExportarE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemExportarXML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ChartISBH As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents MenuItemGuardarGraficoComo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBoxGraphRangeArea As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxShowLegend As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxLabelYValues As System.Windows.Forms.CheckBox

End Class
