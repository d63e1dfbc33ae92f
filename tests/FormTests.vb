Public Class FormTests

    Private Shared Function MonthsOf(ByVal form As WaterBalanceForm) As String
        Return String.Join(",", form.DataGridView.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value))
    End Function

    Private Shared Function RowOf(ByVal form As WaterBalanceForm, ByVal index As Integer) As String
        Return String.Join(";", form.DataGridView.Rows(index).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))
    End Function

    ' A wet month that fills the soil, a dry one that draws on the reserve, a dry one with a deficit.
    Friend Shared Function Calculated() As WaterBalanceForm
        Dim form As New WaterBalanceForm()
        form.Show()
        form.TextBoxCDC.Text = "100"
        form.RadioButtonTantoPorCientoCDC.Checked = True
        form.TextBoxTporCientoSaturacion.Text = "50"
        form.DataGridView.Rows(0).SetValues("Enero", "120", "30")
        form.DataGridView.Rows(1).SetValues("Febrero", "10", "60")
        form.DataGridView.Rows(2).SetValues("Marzo", "5", "80")
        form.ButtonCalcular.PerformClick()
        Return form
    End Function

    <Fact>
    Public Sub CalcularWorksTheBalanceDownTheGrid()
        Using form As WaterBalanceForm = Calculated()
            Assert.Equal("Enero;120;30;100;30;0;40", RowOf(form, 0))
            Assert.Equal("Febrero;10;60;50;60;0;0", RowOf(form, 1))
            Assert.Equal("Marzo;5;80;0;55;25;0", RowOf(form, 2))
            Assert.Equal("Abril;;;0;0;0;0", RowOf(form, 3))
            Assert.Equal(12, form.Records.Count)
            Assert.Equal(25D, form.Records(2).D)
            Assert.Equal("Marzo", form.Records(2).Month)
        End Using
    End Sub

    <Fact>
    Public Sub StartingReserveFollowsTheChosenOption()
        Using form As New WaterBalanceForm()
            form.Show()
            form.TextBoxCDC.Text = "100"
            form.TextBoxReservaInicioAno.Text = "30"
            form.TextBoxTporCientoSaturacion.Text = "40"
            form.RadioButtonValorAbsolutoReserva.Checked = True
            form.ButtonCalcular.PerformClick() : Assert.Equal(30D, form.Records(0).R)
            form.RadioButtonTantoPorCientoCDC.Checked = True
            form.ButtonCalcular.PerformClick() : Assert.Equal(40D, form.Records(0).R)
            form.CheckBoxSS.Checked = True
            form.ButtonCalcular.PerformClick() : Assert.Equal(100D, form.Records(0).R)
        End Using
    End Sub

    Private Shared Function Work(ByVal p As Decimal, ByVal etp As Decimal, ByVal reserve As Decimal) As String
        Dim record As New MonthlyRecord With {.P = p, .ETP = etp}
        Return record.Calculate(reserve, 100) & ";" & String.Join(";", record.ETR, record.D, record.Ex)
    End Function

    <Fact>
    Public Sub MonthRuleGivesSurplusReserveOrDeficit()
        Assert.Equal("100;30;0;40", Work(120, 30, 50))
        Assert.Equal("0;70;0;0", Work(20, 70, 50))
        Assert.Equal("0;55;25;0", Work(5, 80, 50))
    End Sub

    <Fact>
    Public Sub RowsAreNamedFromTheFirstMonth()
        Using form As New WaterBalanceForm()
            form.Show()
            Assert.Equal("Enero,Febrero,Marzo,Abril,Mayo,Junio,Julio,Agosto,Septiembre,Octubre,Noviembre,Diciembre", MonthsOf(form))
            form.ComboBoxMes.SelectedIndex = 10
            Assert.StartsWith("Noviembre,Diciembre,Enero,Febrero,", MonthsOf(form))
            form.DataGridView.CurrentCell = form.DataGridView.Rows(1).Cells(1)
            form.DataGridView.Rows(1).Selected = True
            GetType(DataGridView).GetMethod("ProcessDeleteKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.DataGridView, {Keys.Delete})
            Assert.Equal(11, form.DataGridView.RowCount)
            Assert.StartsWith("Noviembre,Diciembre,Enero,", MonthsOf(form))
        End Using
    End Sub

    <Fact>
    Public Sub ReserveOptionIsRestoredByANewForm()
        For Each absolute As Boolean In {True, False}
            Using form As New WaterBalanceForm()
                form.Show()
                If absolute Then form.RadioButtonValorAbsolutoReserva.PerformClick() Else form.RadioButtonTantoPorCientoCDC.PerformClick()
            End Using
            Using form As New WaterBalanceForm()
                form.Show()
                Assert.Equal(absolute, form.RadioButtonValorAbsolutoReserva.Checked)
                Assert.Equal(Not absolute, form.RadioButtonTantoPorCientoCDC.Checked)
            End Using
        Next
    End Sub

End Class
