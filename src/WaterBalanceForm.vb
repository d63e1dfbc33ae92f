Imports System.Windows.Forms.DataVisualization.Charting

Partial Class WaterBalanceForm

#Region "Declarations"

    ' Public fields
    Public Title As String
    Private capacityText As String
    Public BaseValue As Decimal
    Public UseAbsoluteReserve As Boolean
    Public MonthNames() As String
    Public StartMonth As Integer
    Public IsSaturated As Boolean
    Public Saturation As Decimal
    Public Reserve As Decimal
    Public YearLabels() As String
    Public WiltingPoint As Decimal
    Public FieldCapacityPercent As Decimal
    Public ResultValue As Decimal
    Public SoilName As String
    Public ExportPath As String
    Public SelectedItem As Object
    Public DefaultValue As Object
    Public ExtraData As Object
    Private selectedMonth As Short
    Private monthlyTable As Dictionary(Of String, String)
    Public MonthlyValues As Dictionary(Of String, String)
    Public Records As List(Of MonthlyRecord)

    ' Private field
    Private isInitialized As Boolean
    Private isModified As Boolean
    Private minValue As Decimal
    Private maxValue As Decimal
    Private intervalValue As Decimal
    Private reservePoint As Decimal
    Private reserveRate As Decimal
    Private fieldCapacity As Decimal
    Private monthlyAllocation As Decimal
    Private accumulatedAllocation As Decimal
    Private isCalculated As Boolean
    Private saturationEditing As Boolean
    Private isLoading As Boolean

#End Region

#Region "FormEvents"

    ''' <summary>
    ''' Running the New handler first gives the grid its 12 month rows before anything else reads
    ''' it. Setting a radio button here raises CheckedChanged, so radioButtonGuardado writes the
    ''' same setting straight back.
    ''' </summary>
    Private Sub WaterBalanceForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Me.MenuItemNuevo_Click(sender, e)
        If My.Settings.radioButton Then
            RadioButtonValorAbsolutoReserva.Checked = True
        Else
            RadioButtonTantoPorCientoCDC.Checked = True
        End If
        ' Set last, so TextBoxCDC_LostFocus does not rebuild the chart while the form is still
        ' loading.
        isInitialized = True
    End Sub

    Private Sub TabControl1_Selected(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Selected
        If TabControl1.SelectedTab Is TabPageData Then

        ElseIf TabControl1.SelectedTab Is TabPageGraph Then
            ' The series are rebuilt on every switch to the graph tab, so columns added since the
            ' last visit appear.
            Call Me.DrawGraph()
        End If
    End Sub

    Private Sub DrawGraph()
        ' The series are filled before ApplyGraphOptions runs because that method only loops over
        ' series that already exist. Without it, freshly added series would stay plain lines
        ' whatever the check boxes say.
        Call Me.FillChartSeries(DataGridView.ColumnCount, DataGridView.RowCount)
        Call WaterBalanceForm.FormatChartAxis(ChartISBH, StartMonth)
        Call Me.ApplyGraphOptions(Me, EventArgs.Empty)
    End Sub

    Friend Sub SaveGraph(ByVal fileName As String)
        ' Redrawing first makes the saved image match the current grid, even if the graph tab was
        ' never opened.
        Call Me.DrawGraph()
        ChartISBH.SaveImage(fileName, ChartImageFormat.Png)
    End Sub

    Private Sub DataGridView_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView.Sorted

    End Sub

    Private Sub DataGridView_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DataGridView.CellValidating
        ' Column 0 is never validated.
        If e.ColumnIndex = 0 Then Exit Sub
    End Sub

    Private Sub DataGridView_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView.CellValueChanged

    End Sub

    ''' <summary>
    ''' RowsRemoved also fires inside RemoveRowsFrom, so the remaining rows are renamed after each
    ''' single removal.
    ''' </summary>
    Private Sub DataGridView_UserDeletedRow(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView.UserDeletedRow, DataGridView.RowsRemoved
        ' Mono's grid raises no UserDeletedRow, so RowsRemoved renames too.
        Call RefreshGrid()
    End Sub

    Private Sub DataGridView_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridView.KeyPress
        ' The decimal key is compared with the first character of the current culture's separator,
        ' and that key passes. Digits and control keys such as Backspace also pass; every other
        ' key is swallowed.
        If e.KeyChar = CChar(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) Then
        ElseIf Not IsNumeric(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub DataGridView_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView.EditingControlShowing
        ' Typed keys reach the cell's editing control, not the grid.
        RemoveHandler e.Control.KeyPress, AddressOf DataGridView_KeyPress
        AddHandler e.Control.KeyPress, AddressOf DataGridView_KeyPress
    End Sub

    Private Sub DataGridView_RowHeadersWidthChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView.RowHeadersWidthChanged

    End Sub

    Private Sub ComboBoxMes_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxMes.DropDown

    End Sub

    Private Sub ComboBoxMes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBoxMes.KeyPress
        ' Swallowing every key means the month can only be chosen from the list, not typed.
        e.Handled = True
    End Sub

    Private Sub TextBoxTporCientoSaturacion_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxTporCientoSaturacion.GotFocus
        ' ButtonCalcular_Click refuses to run while this flag is set and the percentage option is
        ' chosen.
        saturationEditing = True
    End Sub

    Private Sub TextBoxTporCientoSaturacion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxTporCientoSaturacion.KeyPress
        If e.KeyChar = CChar(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) Then
        ElseIf Not IsNumeric(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' saturationEditing stays True when focus leaves with non-numeric text, so it is cleared only
    ''' by a numeric value.
    ''' </summary>
    Private Sub TextBoxTporCientoSaturacion_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxTporCientoSaturacion.LostFocus
        ' An empty box is not numeric either, so leaving the box blank also keeps the flag set.
        If Not IsNumeric(TextBoxTporCientoSaturacion.Text) Then
            Exit Sub
        End If

        saturationEditing = False
    End Sub

    Private Sub GroupBoxReserva_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBoxReserva.GotFocus

    End Sub

    Private Sub TextBoxCDC_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxCDC.GotFocus

    End Sub

    Private Sub TextBoxCDC_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxCDC.LostFocus
        ' Skips the chart rebuild until the form is initialized.
        If Not isInitialized Then Exit Sub
        Call Me.FillChartSeries(DataGridView.RowCount, DataGridView.ColumnCount)
        capacityText = TextBoxCDC.Text
    End Sub

    Private Sub radioButtonGuardado() Handles RadioButtonValorAbsolutoReserva.CheckedChanged, RadioButtonTantoPorCientoCDC.CheckedChanged
        Dim valor As Boolean
        ' If neither radio button is checked, valor keeps its default False and is saved the same
        ' as the percentage option.
        If Me.RadioButtonTantoPorCientoCDC.Checked = True Then
            valor = False
        ElseIf Me.RadioButtonValorAbsolutoReserva.Checked = True Then
            valor = True
        Else

        End If
        ' Load reads this saved value back to choose which option starts checked.
        My.Settings.radioButton = valor
        My.Settings.Save()
    End Sub

#End Region

#Region "Listbox And Combobox functions"
    ''' <summary>
    ''' selectedMonth is the 1-based position of the first item equal to the selection, so the third
    ''' item gives 3. With no selection the loop never exits early, and the value becomes
    ''' Items.Count.
    ''' </summary>
    Private Sub ComboBoxMes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxMes.SelectedIndexChanged
        ' A Short counter is enough, because the list holds month names.
        Dim cont As Short = 0
        For Each i As Object In Me.ComboBoxMes.Items
            cont += 1
            If i.Equals(ComboBoxMes.SelectedItem) Then Exit For
        Next
        selectedMonth = cont
        Call Me.RefreshGrid()
    End Sub
#End Region

#Region "FormFunctions"

    ' Names the rows from the first month on, Enero after Diciembre.
    Private Sub RefreshGrid()
        For i As Integer = 0 To DataGridView.RowCount - 1
            ' The index wraps with Mod 12. With selectedMonth = 3, row 0 takes item 2 and row 10
            ' takes (2 + 10) Mod 12 = 0. The combo box needs at least 12 items.
            DataGridView.Rows(i).Cells(0).Value = ComboBoxMes.Items((selectedMonth - 1 + i) Mod 12)
        Next
    End Sub

    Private Sub RemoveRowsFrom(ByVal startIndex As Integer)
        ' Runs RowCount - startIndex times and always removes at startIndex, because each removal
        ' shifts the next row up into that index. Nothing is removed when startIndex >= RowCount.
        For i As Integer = DataGridView.RowCount - 1 To startIndex Step -1
            DataGridView.Rows.RemoveAt(startIndex)
        Next
    End Sub

    ''' <summary>
    ''' Clears every series and adds one line series per grid column from index 1 on, so series i -
    ''' 1 always pairs with column i. Column 0 never gets a series.
    ''' </summary>
    Public Sub FillChartSeries(ByVal startIndex As Integer, ByVal endIndex As Integer)
        ' Clearing first stops repeated calls from stacking duplicate series.
        ChartISBH.Series.Clear()
        For i As Integer = 1 To DataGridView.Columns.Count - 1
            ChartISBH.Series.Add(DataGridView.Columns(i).Name)
            ' Color.FromArgb(Int32) takes alpha from the top byte, which is 0 for small products,
            ' so the outer call forces it opaque. For i = 1, 125789 gives RGB (1, 235, 93); for i
            ' = 2, 251578 gives (3, 214, 186).
            ChartISBH.Series(i - 1).Color = Color.FromArgb(255, Color.FromArgb(i * 125789))
            ChartISBH.Series(i - 1).ChartType = DataVisualization.Charting.SeriesChartType.Line
            For Each row As DataGridViewRow In DataGridView.Rows
                ' Only numeric cells become points, and their X value is the month name in column
                ' 0. Blank or text cells are left out, so a series can have fewer points than the
                ' grid has rows.
                If IsNumeric(row.Cells(i).Value) Then ChartISBH.Series(i - 1).Points.AddXY(row.Cells(0).Value, CDbl(row.Cells(i).Value))
            Next
        Next
    End Sub

#Region "Chart Functions"
    ''' <summary>
    ''' This only touches ChartAreas(0), so the chart must have at least one area.
    ''' </summary>
    Public Shared Sub FormatChartAxis(ByRef targetChart As Chart, ByRef firstMonth As Integer)
        targetChart.ChartAreas(0).AxisY.Minimum = 0
        targetChart.ChartAreas(0).AxisX.Minimum = 0
        targetChart.ChartAreas(0).AxisY.Interval = 10
        ' Hides the label at the end of the Y axis, which starts at 0 and steps by 10.
        targetChart.ChartAreas(0).AxisY.LabelStyle.IsEndLabelVisible = False
        targetChart.ChartAreas(0).CursorY.IsUserEnabled = True
        targetChart.ChartAreas(0).CursorX.IsUserEnabled = True
    End Sub

#End Region

#End Region

#Region "MenuItemsEvents"
    Private Sub MenuItemActivar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemActivar.Click
        ' InputBox returns an empty string when the user cancels, so nothing is passed to
        ' LicenseServer.Activate in that case. The message appears only when Activate returns
        ' False.
        Dim key As String = InputBox("Clave de activación:", "Activar")
        If key <> "" AndAlso Not LicenseServer.Activate(key) Then MessageBox.Show("La clave no es válida.", "Activar")
    End Sub

    Private Sub MenuItemNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemNuevo.Click
        TextBoxCDC.Text = ""
        TextBoxReservaInicioAno.Text = ""
        TextBoxTporCientoSaturacion.Text = ""
        CheckBoxSS.Checked = False
        ' Removing every row and then adding exactly 12 gives one row per month.
        Call Me.RemoveRowsFrom(0)
        DataGridView.Rows.Add(12)
        ' Changing the index raises SelectedIndexChanged, which sets selectedMonth to 1 and
        ' renames the rows. The explicit RefreshGrid below covers the case where the index was
        ' already 0 and no event fires.
        ComboBoxMes.SelectedIndex = 0
        Call Me.RefreshGrid()
        isCalculated = False
    End Sub

    Private Sub MenuItemAbrir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemAbrir.Click
        If AskFile(OpenFileDialog, "Balance|*.txt") Then Call Me.OpenDocument(OpenFileDialog.FileName)
    End Sub

    Private Sub MenuItemGuardarComo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemGuardarComo.Click
        If AskFile(SaveFileDialog, "Balance|*.txt") Then Call Me.SaveDocument(SaveFileDialog.FileName)
    End Sub

    Private Sub MenuItemExportarXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemExportarXML.Click
        ' The XML export serializes Records, which only a calculation fills. The CSV export
        ' instead writes whatever the grid currently shows, so it needs no check.
        If Not isCalculated Then
            MessageBox.Show("Pulse Calcular antes de exportar.", "Exportar XML")
        ElseIf AskFile(SaveFileDialog, "XML|*.xml") Then
            Call Me.ExportXml(SaveFileDialog.FileName)
        End If
    End Sub

    Private Sub MenuItemExportarExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemExportarExcel.Click
        If AskFile(SaveFileDialog, "Excel (CSV)|*.csv") Then Call Me.ExportCsv(SaveFileDialog.FileName)
    End Sub

    Private Shared Function AskFile(ByVal dialog As FileDialog, ByVal filter As String) As Boolean
        ' The filter is reset on every call because one SaveFileDialog is shared by the text, XML,
        ' CSV and PNG saves.
        dialog.Filter = filter
        Return dialog.ShowDialog() = DialogResult.OK
    End Function

    Private Sub MenuItemGuardarGraficoComo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemGuardarGraficoComo.Click
        If AskFile(SaveFileDialog, "PNG|*.png") Then Call Me.SaveGraph(SaveFileDialog.FileName)
    End Sub

    Private Sub MenuItemSalir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemSalir.Click
        Me.Close()
    End Sub

    Private Sub MenuItemManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemManual.Click
        ' The manual is read from the application's startup folder at click time. ReadAllText
        ' throws if Manual.txt is not there.
        MessageBox.Show(IO.File.ReadAllText(IO.Path.Combine(Application.StartupPath, "Manual.txt")), "Manual")
    End Sub

    Private Sub MenuItemBuy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemBuy.Click
        If Not LicenseServer.Purchase() Then MessageBox.Show("La compra no se ha completado.", "Comprar")
    End Sub

    Private Sub MenuItemCreditos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemCreditos.Click
        MessageBox.Show(Application.ProductName & " " & Application.ProductVersion, "Créditos")
    End Sub
#End Region

#Region "FormMethods"

    ' A line of parameters, then each row's P and ETP.
    Friend Sub SaveDocument(ByVal fileName As String)
        Dim lines As New List(Of String)
        ' The fields are written in the order that OpenDocument reads them back by index: CDC
        ' text, absolute-reserve flag, start reserve, saturation percent, SS flag, month index.
        ' For example: 120;True;50;;False;0. The Booleans are written as True/False text, which
        ' CBool parses on load.
        lines.Add(String.Join(";", TextBoxCDC.Text, RadioButtonValorAbsolutoReserva.Checked, TextBoxReservaInicioAno.Text, TextBoxTporCientoSaturacion.Text, CheckBoxSS.Checked, ComboBoxMes.SelectedIndex))
        For Each row As DataGridViewRow In DataGridView.Rows
            ' An empty cell concatenates as an empty string, so a row with only P set is saved as
            ' "45;".
            lines.Add(row.Cells(1).Value & ";" & row.Cells(2).Value)
        Next
        IO.File.WriteAllLines(fileName, lines)
    End Sub

    Friend Sub OpenDocument(ByVal fileName As String)
        Dim lines() As String = IO.File.ReadAllLines(fileName)
        ' The indices 0 to 5 must stay in step with the join order in SaveDocument.
        Dim values() As String = lines(0).Split(";"c)
        TextBoxCDC.Text = values(0)
        RadioButtonValorAbsolutoReserva.Checked = CBool(values(1))
        ' Both buttons are set explicitly so that exactly one of them ends up checked, whatever
        ' was checked before.
        RadioButtonTantoPorCientoCDC.Checked = Not CBool(values(1))
        TextBoxReservaInicioAno.Text = values(2)
        TextBoxTporCientoSaturacion.Text = values(3)
        CheckBoxSS.Checked = CBool(values(4))
        Call Me.RemoveRowsFrom(0)
        For Each line As String In lines.Skip(1)
            ' The leading ";" makes an empty first element, so the stored P and ETP land in
            ' columns 1 and 2, and RefreshGrid fills column 0. For example, "45;30" becomes {"",
            ' "45", "30"}.
            DataGridView.Rows.Add((";" & line).Split(";"c))
        Next
        ' The month is restored only after the rows exist, so the SelectedIndexChanged rename
        ' reaches the loaded rows. The call to RefreshGrid repeats the rename for the case where
        ' the index did not change.
        ComboBoxMes.SelectedIndex = CInt(values(5))
        Call Me.RefreshGrid()
        ' Loaded data has not been calculated, so the XML export stays blocked until Calcular runs
        ' again.
        isCalculated = False
    End Sub

    Friend Sub ExportCsv(ByVal fileName As String)
        Dim lines As New List(Of String)
        ' The header line uses the same ";" separator as the data lines, with one field per grid
        ' column.
        lines.Add(String.Join(";", DataGridView.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText)))
        For Each row As DataGridViewRow In DataGridView.Rows
            ' Every cell is written, including the computed columns, and an empty cell becomes an
            ' empty field.
            lines.Add(String.Join(";", row.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value)))
        Next
        IO.File.WriteAllLines(fileName, lines)
    End Sub

    Friend Sub ExportXml(ByVal fileName As String)
        Using writer As New IO.StreamWriter(fileName)
            ' Records is the list built by the last ButtonCalcular_Click.
            ' MenuItemExportarXML_Click only reaches this point after a calculation.
            Call New Xml.Serialization.XmlSerializer(GetType(List(Of MonthlyRecord))).Serialize(writer, Records)
        End Using
    End Sub

    Private Sub ButtonCalcular_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCalcular.Click
        ' The flag is cleared only when the saturation box loses focus holding a number.
        ' Calculation stops here only if the percentage option would actually use that box.
        If saturationEditing AndAlso RadioButtonTantoPorCientoCDC.Checked Then
            MessageBox.Show("El porcentaje de la CDC no es un número.", "Calcular")
            Exit Sub
        End If
        ' ToNumber turns an empty or non-numeric box into 0 rather than failing.
        fieldCapacity = ToNumber(TextBoxCDC.Text)
        IsSaturated = CheckBoxSS.Checked
        UseAbsoluteReserve = RadioButtonValorAbsolutoReserva.Checked
        Reserve = ToNumber(TextBoxReservaInicioAno.Text)
        Saturation = ToNumber(TextBoxTporCientoSaturacion.Text)
        StartMonth = selectedMonth
        ' The starting reserve is chosen by precedence: saturated soil uses the full CDC, then the
        ' absolute value, then a percentage of the CDC. For example, CDC 120 with saturation 25
        ' gives 25 * 120 / 100 = 30.
        If IsSaturated Then
            reservePoint = fieldCapacity
        ElseIf UseAbsoluteReserve Then
            reservePoint = Reserve
        Else
            reservePoint = Saturation * fieldCapacity / 100
        End If
        Records = New List(Of MonthlyRecord)
        For Each row As DataGridViewRow In DataGridView.Rows
            ' The month comes from column 0, which RefreshGrid fills. P and ETP are read from
            ' columns 1 and 2.
            Dim record As New MonthlyRecord With {.Month = row.Cells(0).Value, .P = ToNumber(row.Cells(1).Value), .ETP = ToNumber(row.Cells(2).Value)}
            ' The value that Calculate returns becomes the starting reserve for the next row, so
            ' rows are processed in grid order and each depends on the one before.
            reservePoint = record.Calculate(reservePoint, fieldCapacity)
            ' SetValues fills the first seven columns in order. P and ETP are written back
            ' unchanged, and R, ETR, D and Ex go into columns 3 to 6.
            row.SetValues(record.Month, row.Cells(1).Value, row.Cells(2).Value, record.R, record.ETR, record.D, record.Ex)
            Records.Add(record)
        Next
        ' This unblocks the XML export until New or Open resets it.
        isCalculated = True
    End Sub

    ' An empty cell or box counts 0.
    Private Shared Function ToNumber(ByVal value As Object) As Decimal
        ' IsNumeric and CDec both follow the current culture, so a value typed with the local
        ' decimal separator converts correctly.
        If IsNumeric(value) Then Return CDec(value)
        Return 0
    End Function

    Private Sub HandleSorted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView.Sorted

    End Sub

    Private Sub ApplyGraphOptions(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGraphRangeArea.CheckedChanged, CheckBoxShowLegend.CheckedChanged, CheckBoxLabelYValues.CheckedChanged
        ' This assumes the chart has at least one legend.
        ChartISBH.Legends(0).Enabled = CheckBoxShowLegend.Checked
        For Each series As Series In ChartISBH.Series
            series.IsValueShownAsLabel = CheckBoxLabelYValues.Checked
            ' This overrides the Line type that FillChartSeries sets, which is why DrawGraph calls
            ' this method after filling the series.
            series.ChartType = If(CheckBoxGraphRangeArea.Checked, SeriesChartType.Area, SeriesChartType.Line)
        Next
    End Sub

#End Region

End Class
