''' <summary>
''' Each test shows a WaterBalanceForm, fills its text boxes, option buttons and grid rows, then
''' clicks its buttons or menu items or calls its document methods. Results are read back as grid
''' rows joined with ";" through RowOf, or from the form's Records list. Calculated supplies a
''' three-month scenario that several tests reuse. Saved and exported files go to temporary paths.
''' </summary>
Public Class FormTests

    Private Shared Function RowOf(ByVal form As WaterBalanceForm, ByVal index As Integer) As String
        ' An empty cell joins as an empty string, so a blank row of seven columns reads as the
        ' month name followed by six semicolons.
        Return String.Join(";", form.DataGridView.Rows(index).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))
    End Function

    Private Shared Function Shown() As WaterBalanceForm
        Shown = New WaterBalanceForm()
        ' Show raises the form's Load event, so handlers tied to it have run before a test touches
        ' the controls.
        Shown.Show()
    End Function

    ' A wet month that fills the soil, a dry one that draws on the reserve, a dry one with a deficit.
    Private Shared Function Calculated() As WaterBalanceForm
        ' Field capacity is 100 and the start is 50% saturation, so January begins with a reserve
        ' of 50.
        Calculated = Shown()
        With Calculated
            .TextBoxCDC.Text = "100"
            .RadioButtonTantoPorCientoCDC.Checked = True
            .TextBoxTporCientoSaturacion.Text = "50"
            .DataGridView.Rows(0).SetValues("Enero", "120", "30")
            .DataGridView.Rows(1).SetValues("Febrero", "10", "60")
            .DataGridView.Rows(2).SetValues("Marzo", "5", "80")
            .ButtonCalcular.PerformClick()
        End With
    End Function

    <Fact>
    Public Sub CalcularWorksTheBalanceDownTheGrid()
        Using form As WaterBalanceForm = Calculated()
            ' These values match MonthlyRecord.Calculate with a previous reserve of 50. January
            ' has a balance of 50+120-30=140, giving R=min(140,100)=100, ETR=30 and Ex=140-100=40.
            ' February has 100+10-60=50, giving R=50 and ETR=60. March has 50+5-80=-25, giving
            ' R=0, ETR=min(80,55)=55 and D=80-55=25.
            Assert.Equal("Enero;120;30;100;30;0;40", RowOf(form, 0))
            Assert.Equal("Febrero;10;60;50;60;0;0", RowOf(form, 1))
            Assert.Equal("Marzo;5;80;0;55;25;0", RowOf(form, 2))
            Assert.Equal("Abril;;;0;0;0;0", RowOf(form, 3))
            ' Only three rows hold data, yet there is one record for each of the twelve rows.
            Assert.Equal(12, form.Records.Count)
            Assert.Equal(25D, form.Records(2).D)
        End Using
    End Sub

    <Fact>
    Public Sub StartingReserveFollowsTheChosenOption()
        Using form As WaterBalanceForm = Shown()
            form.TextBoxCDC.Text = "100"
            form.TextBoxReservaInicioAno.Text = "30"
            form.RadioButtonValorAbsolutoReserva.Checked = True
            form.ButtonCalcular.PerformClick() : Assert.Equal(30D, form.Records(0).R)
            form.CheckBoxSS.Checked = True
            ' With CheckBoxSS checked, the expected starting reserve becomes the field capacity of
            ' 100 instead of the absolute 30. With P and ETP empty, R simply carries the starting
            ' reserve.
            form.ButtonCalcular.PerformClick() : Assert.Equal(100D, form.Records(0).R)
        End Using
    End Sub

    <Fact>
    Public Sub RowsAreNamedFromTheFirstMonth()
        Using form As WaterBalanceForm = Shown()
            Assert.Equal("Diciembre;;;;;;", RowOf(form, 11))
            ' Index 10 makes the eleventh month the first row, so row 2 wraps round to Enero.
            form.ComboBoxMes.SelectedIndex = 10
            Assert.Equal("Enero;;;;;;", RowOf(form, 2))
            form.DataGridView.Rows(1).Selected = True
            ' Reflection calls the grid's non-public delete-key handler as a Delete key press
            ' would. Afterwards the names are expected to be derived again from the first month,
            ' so row 1 reads Diciembre rather than the shifted Enero.
            GetType(DataGridView).GetMethod("ProcessDeleteKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.DataGridView, {Keys.Delete})
            Assert.Equal("Diciembre;;;;;;", RowOf(form, 1))
            Assert.Equal(11, form.DataGridView.RowCount)
        End Using
    End Sub

    <Fact>
    Public Sub ReserveOptionIsRestoredByANewForm()
        Using form As WaterBalanceForm = Shown()
            form.RadioButtonValorAbsolutoReserva.PerformClick()
        End Using
        Using form As WaterBalanceForm = Shown()
            ' A second form starts with the option that was clicked on the first one.
            Assert.True(form.RadioButtonValorAbsolutoReserva.Checked And Not form.RadioButtonTantoPorCientoCDC.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub OpenGivesBackWhatGuardarComoWrote()
        Dim file As String = IO.Path.GetTempFileName()
        Using form As WaterBalanceForm = Calculated()
            ' Moving the first month to index 2 renames the third row, which holds March's data,
            ' to Mayo before saving.
            form.ComboBoxMes.SelectedIndex = 2
            form.CheckBoxSS.Checked = True
            form.SaveDocument(file)
        End Using
        Using form As WaterBalanceForm = Shown()
            form.OpenDocument(file)
            Assert.Equal("100;50", form.TextBoxCDC.Text & ";" & form.TextBoxTporCientoSaturacion.Text)
            Assert.True(form.RadioButtonTantoPorCientoCDC.Checked And form.CheckBoxSS.Checked)
            ' Only the inputs come back from the file; the calculated columns are expected to be
            ' empty.
            Assert.Equal("Mayo;5;80;;;;", RowOf(form, 2))
        End Using
    End Sub

    <Fact>
    Public Sub NuevoEmptiesTheFormAndSalirClosesIt()
        Using form As WaterBalanceForm = Calculated()
            form.ComboBoxMes.SelectedIndex = 4
            form.DataGridView.Rows.RemoveAt(0)
            ' Nuevo is expected to restore twelve rows from Enero to Diciembre and clear the text
            ' boxes, even after a row was deleted and the first month changed.
            form.MenuItemNuevo.PerformClick()
            Assert.Equal("Enero;;;;;;", RowOf(form, 0))
            Assert.Equal("Diciembre;;;;;;", RowOf(form, 11))
            Assert.Equal("", form.TextBoxCDC.Text & form.TextBoxTporCientoSaturacion.Text)
            form.MenuItemSalir.PerformClick()
            Assert.True(form.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub ExportsWriteTheCalculatedMonths()
        Dim file As String = IO.Path.GetTempFileName()
        Using form As WaterBalanceForm = Calculated()
            form.ExportCsv(file)
            Dim lines() As String = IO.File.ReadAllLines(file)
            ' One header line plus one line for each of the 12 months gives 13 lines.
            Assert.Equal(13, lines.Length)
            Assert.Equal("Mes;P;ETP;R;ETR;D;Ex", lines(0))
            Assert.Equal("Marzo;5;80;0;55;25;0", lines(3))
            form.ExportXml(file)
            Dim months = XDocument.Load(file).Root.Elements()
            Assert.Equal(12, months.Count)
            Assert.Equal("25", months(2).Element("D").Value)
        End Using
    End Sub

    <Fact>
    Public Sub GraphTabDrawsTheGridWithTheOptions()
        Using form As WaterBalanceForm = Calculated()
            form.TabControl1.SelectedTab = form.TabPageGraph
            ' The legend option takes effect at once. Switching the tab away and back is then
            ' needed before the series are expected to reflect the other options.
            form.CheckBoxGraphRangeArea.Checked = True
            form.CheckBoxShowLegend.Checked = False
            form.CheckBoxLabelYValues.Checked = True
            Assert.False(form.ChartISBH.Legends(0).Enabled)
            form.TabControl1.SelectedTab = form.TabPageData
            form.TabControl1.SelectedTab = form.TabPageGraph
            Dim series = form.ChartISBH.Series
            Assert.Equal("P,ETP,R,ETR,D,Ex", String.Join(",", series.Select(Function(s) s.Name)))
            ' P has points only for the three filled months, while Ex has a point for all twelve.
            Assert.Equal("3,12", series(0).Points.Count & "," & series(5).Points.Count)
            Assert.Equal("Marzo 25", series(4).Points(2).AxisLabel & " " & series(4).Points(2).YValues(0))
            Assert.True(series.All(Function(s) s.ChartType = SeriesChartType.Area And s.IsValueShownAsLabel))
        End Using
    End Sub

    <Fact>
    Public Sub GuardarGraficoWritesAPng()
        Dim file As String = IO.Path.GetTempFileName()
        Using form As WaterBalanceForm = Calculated()
            form.SaveGraph(file)
            ' A PNG file begins with a fixed signature whose bytes 1 to 3 are the ASCII letters
            ' PNG.
            Assert.Equal("PNG", Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(file), 1, 3))
        End Using
    End Sub

End Class
