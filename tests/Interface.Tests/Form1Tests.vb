Imports System.Linq

''' <summary>VIEW DATA (Form1): the Grant / NIH report.</summary>
Public Class Form1Tests
    ''' <summary>
    ''' The full department lists under RadioButton1 and RadioButton2 when RadioButton5 is chosen in
    ''' the account group; RadioButton3 and RadioButton4 narrow them, as the steps below expect.
    ''' </summary>
    Private Shared ReadOnly GrantAll As String() = {"Cardiology", "Oncology", "Oncology Clinical Trials", "Pediatrics", "Surgery"}
    Private Shared ReadOnly NihAll As String() = {"Internal Medicine", "Internal Medicine Clinical Trials", "Neuroscience", "Surgery"}

    Private Shared Function Open() As [Interface].Form1
        Ui.Open(Function(h) h.Button1)
        Return Ui.Screens.Form1
    End Function

    ''' <summary>Fiscal year 2015, every department, transaction and sponsor type checked.</summary>
    Private Shared Sub ChooseAllOfFy15(screen As [Interface].Form1, ParamArray attributes As String())
        ' Sets the range to 1 July 2014 – 30 June 2015.
        screen.DateTimePicker1.Value = #7/1/2014#
        screen.DateTimePicker2.Value = #6/30/2015#
        ' Setting Checked to the value it already has raises no CheckedChanged event, so the box
        ' is cleared first to make sure that checking it selects every department.
        screen.CheckBox1.Checked = False
        screen.CheckBox1.Checked = True
        screen.CheckBox2.Checked = True
        screen.CheckBox3.Checked = True
        Ui.Check(screen.CheckedListBox4, attributes)
    End Sub

    <Fact>
    Public Sub OnOpenListsTypesAttributesAndGrantDepartments()
        Ui.Run(Sub()
                   Dim screen = Open()
                   Assert.Equal({"Continuation", "New", "Supplement"}, Ui.Items(screen.CheckedListBox2))
                   Assert.Equal({"Federal", "Foundation", "Industry"}, Ui.Items(screen.CheckedListBox3))
                   Dim attributes = Ui.Items(screen.CheckedListBox4)
                   ' The attribute list must hold 37 columns, beginning with Sponsor_Award_Number
                   ' and leaving out dept_original.
                   Assert.Equal(37, attributes.Length)
                   Assert.Equal("Sponsor_Award_Number", attributes(0))
                   Assert.Contains("Department", attributes)
                   Assert.DoesNotContain("dept_original", attributes)
                   Assert.Equal(GrantAll, Ui.Items(screen.CheckedListBox1))
               End Sub)
    End Sub

    <Fact>
    Public Sub DepartmentListFollowsReportAndAccountFilterInAnyOrder()
        Ui.Run(Sub()
                   Dim screen = Open()
                   ' Each click changes only one group, either report or account filter, and keeps
                   ' the other group's choice. The department list must therefore depend on both
                   ' choices, whichever order they are made in.
                   Dim steps = {
                       (screen.RadioButton2, NihAll),
                       (screen.RadioButton3, {"Internal Medicine", "Internal Medicine Clinical Trials", "Neuroscience", "Surgery"}),
                       (screen.RadioButton1, {"Cardiology", "Oncology Clinical Trials", "Pediatrics", "Surgery"}),
                       (screen.RadioButton4, {"Cardiology", "Oncology", "Pediatrics"}),
                       (screen.RadioButton2, {"Internal Medicine", "Internal Medicine Clinical Trials", "Neuroscience"}),
                       (screen.RadioButton5, NihAll),
                       (screen.RadioButton1, GrantAll)}
                   For Each [step] In steps
                       [step].Item1.PerformClick()
                       Assert.Equal([step].Item2, Ui.Items(screen.CheckedListBox1))
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub SelectAllBoxesCheckAndUncheckTheirLists()
        Ui.Run(Sub()
                   Dim screen = Open()
                   Ui.AssertSelectsAll(screen.CheckBox1, screen.CheckedListBox1)
                   Ui.AssertSelectsAll(screen.CheckBox2, screen.CheckedListBox2)
                   Ui.AssertSelectsAll(screen.CheckBox3, screen.CheckedListBox3)
                   Ui.AssertSelectsAll(screen.CheckBox4, screen.CheckedListBox4)
               End Sub)
    End Sub

    <Fact>
    Public Sub LoadRefusesReversedDatesAndEachEmptyList()
        Ui.Run(Sub()
                   Dim screen = Open()
                   ' Each case spoils one input of an otherwise valid setup. The setup is redone
                   ' before every case, which also puts back the start date the first case moved.
                   Dim cases As (Action, String)() = {
                       (Sub() screen.DateTimePicker1.Value = #7/1/2015#, "End Date cannot be smaller than start date"),
                       (Sub() Ui.Check(screen.CheckedListBox4), "You must check at least one item in selection Parameter."),
                       (Sub() screen.CheckBox1.Checked = False, "You must check at least one item in Department Parameter."),
                       (Sub() screen.CheckBox2.Checked = False, "You must check at least one item in Transaction Parameter."),
                       (Sub() screen.CheckBox3.Checked = False, "You must check at least one item in Sponsor Parameter.")}
                   For Each [case] In cases
                       ChooseAllOfFy15(screen, "Sponsor_Award_Number")
                       [case].Item1()
                       ' Messages raised while the setup runs are cleared, so only Load's own
                       ' refusal is counted.
                       Ui.Messages.Clear()
                       screen.Button1.PerformClick()
                       Assert.Equal({[case].Item2}, Ui.Messages)
                       Assert.Null(screen.DataGridView1.DataSource)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub LoadShowsTheQueryAndFillsTheGridForEachReportAndAccountFilter()
        Ui.Run(Sub()
                   Dim screen = Open()
                   ' Each case gives a report radio button, an account radio button and the
                   ' expected rows, in the column order award|amount|department.
                   Dim cases = {
                       (screen.RadioButton1, screen.RadioButton5, {"AW-1001|1750.75|Cardiology", "AW-1002|3200.75|Oncology", "AW-1006|5000.10|Oncology", "AW-1009|1800.80|Oncology Clinical Trials"}),
                       (screen.RadioButton2, screen.RadioButton3, {"AW-1001|1750.75|Internal Medicine", "AW-1009|1800.80|Internal Medicine Clinical Trials"}),
                       (screen.RadioButton1, screen.RadioButton4, {"AW-1002|3200.75|Oncology", "AW-1006|5000.10|Oncology"})}
                   For Each [case] In cases
                       [case].Item1.PerformClick()
                       [case].Item2.PerformClick()
                       ChooseAllOfFy15(screen, "Sponsor_Award_Number", "Current_Action_Amount", "Department")
                       Ui.Messages.Clear()
                       screen.Button1.PerformClick()
                       ' A valid Load first shows the generated SQL as a message, with the checked
                       ' attributes as bracketed columns in list order.
                       Assert.StartsWith("select [Sponsor_Award_Number],[Current_Action_Amount],", Ui.Messages.Single())
                       Assert.Equal([case].Item3, Ui.Cells(screen.DataGridView1))
                   Next
                   ' FY14: Patel's exception row counts, as its department is the row's own; Garcia's does not.
                   screen.RadioButton5.PerformClick()
                   ChooseAllOfFy15(screen, "Sponsor_Award_Number", "Current_Action_Amount", "Department")
                   screen.DateTimePicker1.Value = #7/1/2013#
                   screen.DateTimePicker2.Value = #6/30/2014#
                   screen.Button1.PerformClick()
                   Assert.Equal({"AW-1004|980.60|Pediatrics"}, Ui.Cells(screen.DataGridView1))
                   ' CheckBox4 checks every attribute, so the same single row comes back with all
                   ' 37 columns.
                   screen.CheckBox4.Checked = True
                   screen.Button1.PerformClick()
                   Assert.Equal(37, screen.DataGridView1.ColumnCount)
                   Assert.Single(Ui.Cells(screen.DataGridView1))
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportWritesTheGridToAWorkbook()
        Ui.Run(Sub()
                   Dim screen = Open()
                   ' Notice_Date is expected in the export as yyyy-MM-dd.
                   ChooseAllOfFy15(screen, "Sponsor_Award_Number", "Current_Action_Amount", "Notice_Date")
                   screen.Button1.PerformClick()
                   Dim sheet = Ui.Export(screen.Button2)
                   Assert.Equal({"Sponsor_Award_Number" & vbTab & "Current_Action_Amount" & vbTab & "Notice_Date",
                                 "AW-1001" & vbTab & "1750.75" & vbTab & "2014-11-03",
                                 "AW-1002" & vbTab & "3200.75" & vbTab & "2015-01-10",
                                 "AW-1006" & vbTab & "5000.10" & vbTab & "2015-05-05",
                                 "AW-1009" & vbTab & "1800.80" & vbTab & "2014-12-01"}, sheet)
               End Sub)
    End Sub
End Class
