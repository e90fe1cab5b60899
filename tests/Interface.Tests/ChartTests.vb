Imports System.Drawing
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>View_department_total and View_monthly_report: the grids, charts, saved charts and exports.</summary>
Public Class ChartTests

    ''' <summary>
    ''' Opens the department totals screen and sets the range to 1 July 2014 – 30 June 2015, the
    ''' span every expected grid row and chart point below assumes.
    ''' </summary>
    Private Shared Function OpenTotals() As [Interface].View_department_total
        Ui.Open(Function(h) h.Button5)
        Dim screen = Ui.Screens.View_department_total
        screen.DateTimePicker1.Value = #7/1/2014#
        screen.DateTimePicker2.Value = #6/30/2015#
        Return screen
    End Function

    Private Shared Function OpenMonthly() As [Interface].View_monthly_report
        Ui.Open(Function(h) h.Button6)
        Return Ui.Screens.View_monthly_report
    End Function

    ''' <summary>
    ''' Flattens each point to "label|value", with Y formatted in the invariant culture: no
    ''' thousands separator and no trailing zeros, so 1,800.80 in the grid shows here as 1800.8.
    ''' </summary>
    Private Shared Function Points(series As Series) As String()
        Return series.Points.Select(Function(p) p.AxisLabel & "|" & p.YValues(0).ToString(Globalization.CultureInfo.InvariantCulture)).ToArray()
    End Function

    ''' <summary>Saves through the folder dialog; returns how many pixels of the saved PNG have the first series' colour.</summary>
    Private Shared Function SavedBarPixels(save As Button, name As String) As Integer
        ' A new GUID-named temp folder on each call keeps a PNG left by an earlier run from
        ' passing the checks that follow.
        Ui.FolderAnswer = Path.Combine(Path.GetTempPath(), "charts-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Ui.FolderAnswer)
        save.PerformClick()
        Dim file = Path.Combine(Ui.FolderAnswer, name)
        ' The first four bytes must be the start of the PNG signature (0x89 'P' 'N' 'G'), so a
        ' file of another format under that name fails.
        Assert.Equal({&H89, &H50, &H4E, &H47}, IO.File.ReadAllBytes(file).Take(4).Select(Function(b) CInt(b)))
        Dim count = 0
        Using image As New Bitmap(file)
            ' Only every second column and row is sampled, so the count is roughly a quarter of
            ' the matching pixels; callers need only more than 100. ARGB integers are compared
            ' because Color equality also compares named state, so a pixel from GetPixel never
            ' equals Color.SteelBlue.
            For x = 0 To image.Width - 1 Step 2
                For y = 0 To image.Height - 1 Step 2
                    If image.GetPixel(x, y).ToArgb() = Color.SteelBlue.ToArgb() Then count += 1
                Next
            Next
        End Using
        Return count
    End Function

    ''' <summary>Runs the body with an FY15 award of 2,200,000,000.25 to Smith (Cardiology).</summary>
    Private Shared Sub WithLargeAward(body As Action)
        ' The amount 2,200,000,000.25 is above Int32's 2,147,483,647, so any total held as an int
        ' would overflow or truncate. The delete statement uses the same Document_Number, @p0, as
        ' the insert, so it undoes only this row.
        Ui.WithChange("insert into merged_data_table (Document_Number, PI_Name, Department, Current_Action_Amount, Notice_Date) values (@p0, @p1, @p2, @p3, @p4)",
                      "delete from merged_data_table where Document_Number = @p0", {"DOC-LARGE", "Smith", "Cardiology", "2200000000.25", "2015-02-10"}, body)
    End Sub

    <Fact>
    Public Sub DepartmentTotalsOnOpenCountGrantsPerSponsorType()
        ' Opening the screen alone must fill DataGridView2 with a grant count per sponsor type,
        ' before any button is clicked.
        Ui.Run(Sub() Assert.Equal({"Federal|5", "Foundation|2", "Industry|2"}, Ui.Cells(OpenTotals().DataGridView2)))
    End Sub

    <Fact>
    Public Sub LoadChartShowsDepartmentTotalsAsGridAndBars()
        Ui.Run(Sub()
                   Dim screen = OpenTotals()
                   ' A start of 1 July 2015 falls after the 30 June 2015 end, so Load must refuse
                   ' with the message and leave the chart hidden.
                   screen.DateTimePicker1.Value = #7/1/2015#
                   screen.Button5.PerformClick()
                   Assert.Equal({"End Date cannot be smaller than start date"}, Ui.Messages)
                   Assert.False(screen.Chart1.Visible)
                   screen.DateTimePicker1.Value = #7/1/2014#
                   ' Each case holds a mapping radio button, its grid rows and its chart points.
                   ' The grid shows two decimals and a thousands separator (1,800.80); the chart
                   ' drops both (1800.8).
                   For Each [case] In {(screen.RadioButton1, {"Cardiology|1,750.75", "Oncology|8,200.85", "Oncology Clinical Trials|1,800.80"}, {"Cardiology|1750.75", "Oncology|8200.85", "Oncology Clinical Trials|1800.8"}),
                                       (screen.RadioButton2, {"Internal Medicine|1,750.75", "Internal Medicine Clinical Trials|10,001.65"}, {"Internal Medicine|1750.75", "Internal Medicine Clinical Trials|10001.65"})}
                       [case].Item1.PerformClick()
                       screen.Button5.PerformClick()
                       Assert.Equal([case].Item2, Ui.Cells(screen.DataGridView1))
                       Assert.Equal([case].Item3, Points(screen.Chart1.Series("Amount")))
                   Next
                   ' An exception subtotal equal to the mapping subtotal is added, not merged into it.
                   screen.RadioButton1.PerformClick()
                   ' With Smith also listed as an exception for Cardiology, the Cardiology total
                   ' becomes 1,750.75 + 1,750.75 = 3,501.50.
                   Ui.WithChange("insert into Grant_exception (PI_Name, Grant_Department) values (@p0, @p1)", "delete from Grant_exception where PI_Name = @p0 and Grant_Department = @p1", {"Smith", "Cardiology"},
                                 Sub()
                                     screen.Button5.PerformClick()
                                     Assert.Equal("Cardiology|3,501.50", Ui.Cells(screen.DataGridView1)(0))
                                 End Sub)
                   WithLargeAward(Sub()
                                      screen.Button5.PerformClick()
                                      ' 2,200,000,000.25 + 1,750.75 = 2,200,001,751.00, which the
                                      ' invariant format prints as 2200001751.
                                      Assert.Equal("Cardiology|2200001751", Points(screen.Chart1.Series("Amount"))(0))
                                  End Sub)
               End Sub)
    End Sub

    <Fact>
    Public Sub DepartmentTotalsExportTheTotalsAndTheSponsorTypeCounts()
        Ui.Run(Sub()
                   Dim screen = OpenTotals()
                   screen.Button5.PerformClick()
                   ' Export gives tab-joined lines, header first. The amounts keep the grid's
                   ' formatting, as in "1,750.75".
                   Assert.Equal({"Grant_Department" & vbTab & "Total", "Cardiology" & vbTab & "1,750.75", "Oncology" & vbTab & "8,200.85", "Oncology Clinical Trials" & vbTab & "1,800.80"}, Ui.Export(screen.Button3))
                   ' The designer keeps the sponsor-type grid and its export button hidden.
                   screen.Button1.Visible = True
                   Assert.Equal({"Sponsor_Type" & vbTab & "Total", "Federal" & vbTab & "5", "Foundation" & vbTab & "2", "Industry" & vbTab & "2"}, Ui.Export(screen.Button1))
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveWritesTheDepartmentChartAsPng()
        Ui.Run(Sub()
                   Dim screen = OpenTotals()
                   screen.Button5.PerformClick()
                   ' Button6 saves the department chart; more than 100 sampled SteelBlue pixels
                   ' means bars were drawn into the file.
                   Assert.True(SavedBarPixels(screen.Button6, "Department_Report.png") > 100)
               End Sub)
    End Sub

    <Fact>
    Public Sub MonthlyReportOnOpenListsEachFiscalYearJulyToJune()
        Ui.Run(Sub()
                   Dim screen = OpenMonthly()
                   ' Each grid holds one fiscal year: DataGridView1 is July 2014 – June 2015,
                   ' DataGridView2 the year after and DataGridView3 the year before. Months with
                   ' no amount have no row.
                   Assert.Equal({"July-2014|1500.25", "November-2014|250.50", "December-2014|1800.80", "January-2015|3200.75", "May-2015|5000.10"}, Ui.Cells(screen.DataGridView1))
                   Assert.Equal({"August-2015|4100.40", "January-2016|2100.30", "April-2016|750.35"}, Ui.Cells(screen.DataGridView2))
                   Assert.Equal({"September-2013|1200.45", "March-2014|980.60"}, Ui.Cells(screen.DataGridView3))
               End Sub)
    End Sub

    <Fact>
    Public Sub LoadComparisionDrawsTheThreeYears()
        Ui.Run(Sub()
                   Dim screen = OpenMonthly()
                   ' The second click must replace the series rather than add to them; doubled
                   ' points would make the exact lists below fail.
                   screen.Button4.PerformClick()
                   screen.Button4.PerformClick()
                   Assert.Equal({"Jul|1500.25", "Nov|250.5", "Dec|1800.8", "Jan|3200.75", "May|5000.1"}, Points(screen.Chart1.Series("FY15")))
                   ' Only FY15's points are expected to carry month labels; the FY16 and FY14
                   ' points have empty labels.
                   Assert.Equal({"|4100.4", "|2100.3", "|750.35"}, Points(screen.Chart1.Series("FY16")))
                   Assert.Equal({"|1200.45", "|980.6"}, Points(screen.Chart1.Series("FY14")))
                   WithLargeAward(Sub()
                                      ' The screen is reopened and reloaded because the award is
                                      ' inserted after the first load. Its full amount must appear
                                      ' under Feb in FY15.
                                      OpenMonthly().Button4.PerformClick()
                                      Assert.Contains("Feb|2200000000.25", Points(Ui.Screens.View_monthly_report.Chart1.Series("FY15")))
                                  End Sub)
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveWritesTheMonthlyChartAsPng()
        Ui.Run(Sub()
                   Dim screen = OpenMonthly()
                   screen.Button4.PerformClick()
                   Assert.True(SavedBarPixels(screen.Button5, "Monthly_Report.png") > 100)
                   ' A cancelled dialog saves nothing, not even at the drive's root.
                   Dim root = Path.Combine(Path.GetPathRoot(Environment.CurrentDirectory), "Monthly_Report.png")
                   File.Delete(root)
                   Ui.FolderAnswer = Nothing
                   screen.Button5.PerformClick()
                   Assert.False(File.Exists(root))
               End Sub)
    End Sub

    <Fact>
    Public Sub MonthlyExportsWriteEachYear()
        Ui.Run(Sub()
                   Dim screen = OpenMonthly()
                   ' Button1, Button6 and Button7 export the FY15, FY16 and FY14 grids; only the
                   ' header and the first row of each sheet are compared.
                   For Each [case] In {(screen.Button1, "July-2014" & vbTab & "1500.25"), (screen.Button6, "August-2015" & vbTab & "4100.40"), (screen.Button7, "September-2013" & vbTab & "1200.45")}
                       Dim sheet = Ui.Export([case].Item1)
                       Assert.Equal({"Time_Period" & vbTab & "Total_Amount", [case].Item2}, sheet.Take(2))
                   Next
               End Sub)
    End Sub
End Class
