''' <summary>View_monthly_total: totals over all rows, a date range, or per department.</summary>
Public Class MonthlyTotalTests

    ''' <summary>
    ''' Opens the screen, then sets 1 July 2014 – 30 June 2015 as the range that Yes and No use.
    ''' </summary>
    Private Shared Function Open() As [Interface].View_monthly_total
        Ui.Open(Function(h) h.Button7)
        Dim screen = Ui.Screens.View_monthly_total
        screen.DateTimePicker1.Value = #7/1/2014#
        screen.DateTimePicker2.Value = #6/30/2015#
        Return screen
    End Function

    <Fact>
    Public Sub OnOpenShowsTheTotalAndTheDepartments()
        Ui.Run(Sub()
                   Dim screen = Open()
                   ' 20,884.50 is the sum of the three fiscal years' monthly amounts, 11,752.40 +
                   ' 6,951.05 + 2,181.05, so the opening total does not depend on the range.
                   Assert.Equal("20,884.50", screen.Label5.Text)
                   Assert.Equal({"Cardiology", "Internal Medicine Clinical Trials", "Neuroscience", "Oncology", "Oncology Clinical Trials", "Pediatrics"}, Ui.Items(screen.CheckedListBox1))
               End Sub)
    End Sub

    <Fact>
    Public Sub YesShowsTheTotalOfTheDateRange()
        Ui.Run(Sub()
                   Dim screen = Open()
                   screen.RadioButton1.PerformClick()
                   screen.Button2.PerformClick()
                   ' 11,752.40 = 1,500.25 + 250.50 + 1,800.80 + 3,200.75 + 5,000.10, the July 2014
                   ' – June 2015 months only.
                   Assert.Equal("11,752.40", screen.Label8.Text)
                   Assert.True(screen.Label8.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub NoShowsTheCheckedDepartmentsTotalsAndKeepsThemWithNoneChecked()
        Ui.Run(Sub()
                   Dim screen = Open()
                   screen.RadioButton2.PerformClick()
                   Ui.Check(screen.CheckedListBox1, "Cardiology", "Oncology")
                   screen.Button2.PerformClick()
                   Dim totals = {"Cardiology|1,750.75", "Oncology|3,200.75"}
                   Assert.Equal(totals, Ui.Cells(screen.DataGridView1))
                   ' With no department checked, Button2 must leave the earlier totals in the grid
                   ' rather than empty it.
                   Ui.Check(screen.CheckedListBox1)
                   screen.Button2.PerformClick()
                   Assert.Equal(totals, Ui.Cells(screen.DataGridView1))
               End Sub)
    End Sub

    <Fact>
    Public Sub SelectAllChecksAndUnchecksTheDepartments()
        Ui.Run(Sub()
                   Dim screen = Open()
                   screen.RadioButton2.PerformClick()
                   Ui.AssertSelectsAll(screen.CheckBox1, screen.CheckedListBox1)
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportWritesTheGridToAWorkbook()
        Ui.Run(Sub()
                   Dim screen = Open()
                   screen.RadioButton2.PerformClick()
                   Ui.Check(screen.CheckedListBox1, "Oncology Clinical Trials")
                   screen.Button2.PerformClick()
                   ' The TotalCost column keeps the grid's formatting, as in "1,800.80".
                   Assert.Equal({"Department" & vbTab & "TotalCost", "Oncology Clinical Trials" & vbTab & "1,800.80"}, Ui.Export(screen.Button3))
               End Sub)
    End Sub
End Class
