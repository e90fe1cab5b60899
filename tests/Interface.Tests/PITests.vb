Imports System.Linq

''' <summary>The PI report.</summary>
Public Class PITests

    ''' <summary>
    ''' Opens the PI screen with the range 1 July 2014 – 30 June 2015.
    ''' </summary>
    Private Shared Function Open() As [Interface].PI
        Ui.Open(Function(h) h.Button2)
        Dim screen = Ui.Screens.PI
        screen.DateTimePicker1.Value = #7/1/2014#
        screen.DateTimePicker2.Value = #6/30/2015#
        Return screen
    End Function

    <Fact>
    Public Sub OnOpenListsPINamesAndAttributes()
        Ui.Run(Sub()
                   Dim screen = Open()
                   Assert.Equal({"Garcia", "Jones", "Lee", "Patel", "Smith"}, Ui.Items(screen.CheckedListBox1))
                   Assert.Equal(37, screen.CheckedListBox4.Items.Count)
                   Assert.Contains("Department", Ui.Items(screen.CheckedListBox4))
               End Sub)
    End Sub

    <Fact>
    Public Sub ViewByPIShowsTheCheckedPIsRowsForEachReportAndAccountFilter()
        Ui.Run(Sub()
                   Dim screen = Open()
                   ' Each case gives a report radio button, an account radio button, the PIs to
                   ' check and the expected rows, in the column order amount|department|PI.
                   Dim cases = {
                       (screen.RadioButton1, screen.RadioButton5, {"Lee", "Smith"}, {"1750.75|Cardiology|Smith", "1800.80|Oncology Clinical Trials|Lee"}),
                       (screen.RadioButton2, screen.RadioButton3, {"Lee", "Patel", "Smith"}, {"1800.80|Internal Medicine Clinical Trials|Lee", "1750.75|Internal Medicine|Smith"}),
                       (screen.RadioButton1, screen.RadioButton4, {"Jones", "Smith"}, {"3200.75|Oncology|Jones", "5000.10|Oncology|Jones"})}
                   For Each [case] In cases
                       [case].Item1.PerformClick()
                       [case].Item2.PerformClick()
                       Ui.Check(screen.CheckedListBox1, [case].Item3)
                       Ui.Check(screen.CheckedListBox4, "Current_Action_Amount", "Department", "PI_Name")
                       screen.Button1.PerformClick()
                       Dim rows = Ui.Cells(screen.DataGridView1)
                       ' Only the RadioButton5 case returns rows in no fixed order, so those rows
                       ' are sorted before they are compared.
                       If [case].Item2 Is screen.RadioButton5 Then Array.Sort(rows)
                       Assert.Equal([case].Item4, rows)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub ViewByPIRefusesAMissingPIOrColumnAndReversedDates()
        Ui.Run(Sub()
                   Dim screen = Open()
                   ' Three refused clicks in turn: first no PI is checked, then no attribute is
                   ' checked, then the dates are reversed. The messages pile up in that order.
                   Ui.Check(screen.CheckedListBox4, "PI_Name")
                   screen.Button1.PerformClick()
                   Ui.Check(screen.CheckedListBox1, "Smith")
                   Ui.Check(screen.CheckedListBox4)
                   screen.Button1.PerformClick()
                   Ui.Check(screen.CheckedListBox4, "PI_Name")
                   screen.DateTimePicker1.Value = #7/1/2015#
                   screen.Button1.PerformClick()
                   Assert.Equal({"Please select at least one item in checkbox", "Please select at least one item in checkbox", " Date incompatibility"}, Ui.Messages)
                   Assert.Null(screen.DataGridView1.DataSource)
               End Sub)
    End Sub

    <Fact>
    Public Sub ViewTotalSumsPerPIAndDepartment()
        Ui.Run(Sub()
                   Dim screen = Open()
                   ' RadioButton7 switches to totals, which hide the attribute list.
                   screen.RadioButton7.PerformClick()
                   Assert.False(screen.CheckedListBox4.Visible)
                   screen.Button1.PerformClick()
                   screen.RadioButton2.PerformClick()
                   screen.Button1.PerformClick()
                   ' With no PI checked, each report choice shows its own wording of the refusal;
                   ' the texts are compared exactly as written.
                   Assert.Equal({"Please select at least one PI", "please select atleast one PI"}, Ui.Messages)
                   screen.RadioButton1.PerformClick()
                   Ui.Check(screen.CheckedListBox1, "Jones", "Smith")
                   screen.Button1.PerformClick()
                   ' Columns are PI|department|amount|direct|indirect; for Jones, 8,200.85 =
                   ' 3,200.75 + 5,000.10 = 6,400.85 + 1,800.00.
                   Assert.Equal({"Jones|Oncology|8200.85|6400.85|1800.00", "Smith|Cardiology|1750.75|1200.75|550.00"}, Ui.Cells(screen.DataGridView1))
               End Sub)
    End Sub

    <Fact>
    Public Sub SelectAllChecksAndUnchecksPIsAndAttributes()
        Ui.Run(Sub()
                   Dim screen = Open()
                   Ui.AssertSelectsAll(screen.CheckBox1, screen.CheckedListBox1)
                   Ui.AssertSelectsAll(screen.CheckBox4, screen.CheckedListBox4)
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportWritesTheGridToAWorkbook()
        Ui.Run(Sub()
                   Dim screen = Open()
                   screen.RadioButton7.PerformClick()
                   Ui.Check(screen.CheckedListBox1, "Smith")
                   screen.Button1.PerformClick()
                   ' Besides the grid's data, the export carries all five headers of the totals
                   ' grid.
                   Assert.Equal({String.Join(vbTab, "PI_Name", "Grant_Department", "Current_Action_Amount", "Direct_Cost", "Indirect_Direct_Cost"),
                                 String.Join(vbTab, "Smith", "Cardiology", "1750.75", "1200.75", "550.00")}, Ui.Export(screen.Button3))
               End Sub)
    End Sub
End Class
