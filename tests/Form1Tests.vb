' The jobs of ../shared/PROJECT.md, through Form1 as the program opens it.
Public Class Form1Tests
    <Fact>
    Public Sub StartOffersTheLastFourYearsAndTheVersion()
        Using form As New QuariRa.Form1
            form.Show()
            Dim year = Date.Now.Year
            Assert.Equal(New Object() {year, year - 1, year - 2, year - 3}, form.yearDate.Items.Cast(Of Object).ToArray())
            Assert.Equal(year.ToString, form.yearDate.Text)
            Assert.Equal("1.0.0.0", form.versionLabel.Text)
        End Using
    End Sub
End Class
