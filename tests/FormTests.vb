Public Class FormTests

    Private Shared Function MonthsOf(ByVal form As WaterBalanceForm) As String
        Return String.Join(",", form.DataGridView.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value))
    End Function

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
