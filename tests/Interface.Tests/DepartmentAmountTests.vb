''' <summary>View_Department_Amount: a department's total, or its amounts per PI.</summary>
Public Class DepartmentAmountTests
    ''' <summary>
    ''' Departments expected in the combo box under RadioButton1; Nih holds those expected under
    ''' RadioButton2.
    ''' </summary>
    Private Shared ReadOnly Grant As String() = {"Cardiology", "Oncology", "Oncology Clinical Trials", "Pediatrics"}
    Private Shared ReadOnly Nih As String() = {"Internal Medicine", "Internal Medicine Clinical Trials", "Neuroscience"}

    Private Shared Function Open() As [Interface].View_Department_Amount
        Ui.Open(Function(h) h.Button4)
        Return Ui.Screens.View_Department_Amount
    End Function

    ''' <summary>
    ''' Selects by position in the combo's item list. A name that is not listed gives IndexOf -1,
    ''' which clears the selection rather than failing.
    ''' </summary>
    Private Shared Sub Choose(screen As [Interface].View_Department_Amount, department As String)
        screen.ComboBox1.SelectedIndex = Array.IndexOf(Ui.Items(screen.ComboBox1), department)
    End Sub

    <Fact>
    Public Sub DepartmentListFollowsTheChosenMappingFromTheFirstClick()
        Ui.Run(Sub()
                   Dim screen = Open()
                   ' Starting with RadioButton2 checks that the list follows the very first click,
                   ' not only a later switch between the two.
                   screen.RadioButton2.PerformClick()
                   Assert.Equal(Nih, Ui.Items(screen.ComboBox1))
                   screen.RadioButton1.PerformClick()
                   Assert.Equal(Grant, Ui.Items(screen.ComboBox1))
                   screen.RadioButton2.PerformClick()
                   Assert.Equal(Nih, Ui.Items(screen.ComboBox1))
               End Sub)
    End Sub

    <Fact>
    Public Sub ViewTotalShowsTheClinicalOrNonClinicalTotalAndZeroWithoutRows()
        Ui.Run(Sub()
                   Dim screen = Open()
                   screen.RadioButton3.PerformClick()
                   ' Each case gives a mapping, a department and the expected Label1 text.
                   ' Internal Medicine under RadioButton2 has no matching rows, so it must show
                   ' "0" rather than blank.
                   For Each [case] In {(screen.RadioButton1, "Oncology Clinical Trials", "5901.20"), (screen.RadioButton1, "Cardiology", "2501.10"),
                                       (screen.RadioButton2, "Internal Medicine Clinical Trials", "5000.10"), (screen.RadioButton2, "Neuroscience", "2100.30"),
                                       (screen.RadioButton2, "Internal Medicine", "0")}
                       [case].Item1.PerformClick()
                       Choose(screen, [case].Item2)
                       screen.Button1.PerformClick()
                       Assert.Equal([case].Item3, screen.Label1.Text)
                   Next
                   Assert.True(screen.Label1.Visible)
                   ' With the database out of reach, the earlier total gives way to the error.
                   Ui.SetField(screen, "connectionString", "Data Source=127.0.0.1,1;Connect Timeout=2;User ID=report_user;Password=report")
                   screen.Button1.PerformClick()
                   ' On failure Label1 is emptied instead of keeping the last total, 2100.30 for
                   ' Neuroscience, and exactly one message is shown.
                   Assert.Equal("", screen.Label1.Text)
                   Assert.Single(Ui.Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub ViewByPINameListsTheDepartmentsAmountsPerPI()
        Ui.Run(Sub()
                   Dim screen = Open()
                   screen.RadioButton4.PerformClick()
                   ' Each case expects exactly one PI row for the chosen department, in the column
                   ' order PI|department|amount.
                   For Each [case] In {(screen.RadioButton1, "Cardiology", "Smith|Cardiology|2501.10"), (screen.RadioButton2, "Internal Medicine Clinical Trials", "Jones|Internal Medicine Clinical Trials|5000.10")}
                       [case].Item1.PerformClick()
                       Choose(screen, [case].Item2)
                       screen.Button1.PerformClick()
                       Assert.Equal({[case].Item3}, Ui.Cells(screen.DataGridView1))
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportWritesTheGridToAWorkbook()
        Ui.Run(Sub()
                   Dim screen = Open()
                   screen.RadioButton4.PerformClick()
                   screen.RadioButton1.PerformClick()
                   Choose(screen, "Oncology Clinical Trials")
                   screen.Button1.PerformClick()
                   ' The sheet is the grid's header plus one tab-joined line per row.
                   Assert.Equal({"PI_Name" & vbTab & "Grant_Department" & vbTab & "Action_Amount", "Lee" & vbTab & "Oncology Clinical Trials" & vbTab & "5901.20"}, Ui.Export(screen.Button3))
               End Sub)
    End Sub
End Class
