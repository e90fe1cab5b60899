' Reports per-department funding totals from a SQL Server database and exports them to Excel or a
' chart image. Loading the form reads the "research" connection string and fills DataGridView2
' with record counts per Sponsor_Type. Button5 runs a query bounded by two dates, using either
' grant or NIH mappings as chosen by the radio buttons; it loads the result into DataGridView1 and
' plots it on Chart1. Button3 copies DataGridView1 and Button1 copies DataGridView2 into a new
' Excel workbook, with a bold header row first. Button6 saves the chart as a PNG. Button5 uses the
' connection string stored by Load, so it relies on the form having loaded first.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Public Class View_department_total
    ''' <summary>
    ''' Set once in the Load handler and reused by Button5's query, which opens its own connection.
    ''' </summary>
    Dim connectionString As String
    Dim Queryy As String
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs)

    End Sub

    Dim APP As Microsoft.Office.Interop.Excel.Application
    Dim worksheet As Microsoft.Office.Interop.Excel.Worksheet
    Dim workbook As Microsoft.Office.Interop.Excel.Workbook
    Dim misValue As Object = System.Reflection.Missing.Value
    Dim excelLocation As String = "U:\temp\123.xlsx"
    ''' <summary>
    ''' Shared by both Excel export handlers; each handler assigns these fresh and sets them back to
    ''' Nothing at the end.
    ''' </summary>
    Dim appXL As Microsoft.Office.Interop.Excel.Application
    Dim wbXl As Microsoft.Office.Interop.Excel.Workbook
    Dim shXL As Microsoft.Office.Interop.Excel.Worksheet
    Dim raXL As Microsoft.Office.Interop.Excel.Range
    Private Sub View_department_total_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' create sql connnections
        connectionString = ConfigurationManager.ConnectionStrings("research").ConnectionString

        DataGridView1.AutoResizeColumns()

        Using connection As New SqlConnection(connectionString)
            Using command As SqlCommand = connection.CreateCommand()

                ' COUNT(Sponsor_Type) skips NULL values, so a group of NULL sponsor types appears
                ' with a Total of 0.
                command.CommandText = "select Sponsor_Type, count(Sponsor_Type) as Total from CleanData123 group by Sponsor_Type;"
                command.CommandType = CommandType.Text

                Using adapter As New SqlDataAdapter(command)
                    Using table As New DataTable()
                        adapter.Fill(table)
                        DataGridView2.DataSource = table
                    End Using
                End Using

            End Using

        End Using

        ' Resized after binding, so column widths fit the loaded data.
        DataGridView2.AutoResizeColumns()
        DataGridView1.AutoResizeColumns()

    End Sub


    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        ' Creating a New Excel Application
        appXL = CreateObject("Excel.Application")
        appXL.Visible = True

        ' Adding new WorkBook in Excel Application
        wbXl = appXL.Workbooks.Add

        ' Working with newly added Workbook
        shXL = wbXl.ActiveSheet

        With DataGridView1
            ' Variable for iterating the Grid Columns
            Dim colIndex As Integer

            For Each col In DataGridView1.Columns        ' Trying to take the column dynamically
                ' Headers use each column's Name, not its HeaderText. Excel cells are 1-based, so
                ' grid column 0 goes to sheet column 1.
                shXL.Cells(1, col.Index + 1).Value = col.Name.ToString()     ' Taking values to Excel Application
                shXL.Cells(1, col.Index + 1).Font.Bold = True
            Next

            ' Starting the Export to Excel.
            For rwIndex = 1 To .RowCount                                                   ' Outer Loop for iterating the Rows
                For colIndex = 0 To .ColumnCount - 1                                          ' Inner Loop for iterating the Column
                    ' TryCast returns Nothing for any value that is not a String, and such cells
                    ' are written as a single space. Button5's query returns both columns as text
                    ' (Total is converted to varchar), so they pass through.
                    Dim stringValue = TryCast(.Rows(rwIndex - 1).Cells(colIndex).Value, String)

                    If stringValue Is Nothing Then
                        shXL.Cells(rwIndex + 1, colIndex + 1).Value = " "
                    Else
                        ' Text format "@" stops Excel from reparsing values such as "1,234.50" as
                        ' numbers. Grid row 0 lands on sheet row 2, below the header.
                        shXL.Cells(rwIndex + 1, colIndex + 1).NumberFormat = "@"
                        shXL.Cells(rwIndex + 1, colIndex + 1).Value = stringValue
                    End If

                Next
            Next

            ' Releasing the Resources
            appXL.Visible = True
            ' Leaves the workbook open for the user to save; clearing the fields below drops only
            ' this form's references.
            appXL.UserControl = True

            raXL = Nothing
            shXL = Nothing
            wbXl = Nothing
            appXL = Nothing

        End With
    End Sub

    Private Sub Button1_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' Creating a New Excel Application
        appXL = CreateObject("Excel.Application")
        appXL.Visible = True


        ' Adding new WorkBook in Excel Application
        wbXl = appXL.Workbooks.Add
        ' Working with newly added Workbook
        shXL = wbXl.ActiveSheet

        With DataGridView2


            ' Variable for iterating the Grid Columns
            Dim colIndex As Integer


            For Each colu In DataGridView2.Columns
                shXL.Cells(1, colu.Index + 1).Value = colu.Name.ToString()     ' Taking values to Excel Application
                shXL.Cells(1, colu.Index + 1).Font.Bold = True
            Next

            ' Starting the Export to Excel.
            For rwIndex = 1 To .RowCount                                                   ' Outer Loop for iterating the Rows
                For colIndex = 0 To .ColumnCount - 1                                          ' Inner Loop for iterating the Column
                    ' DataGridView2 holds Sponsor_Type strings and COUNT results, which arrive as
                    ' Int32. Values of any other type, such as DBNull, leave the cell empty.
                    If TypeOf .Rows(rwIndex - 1).Cells(colIndex).Value Is String Then
                        Dim stringValue = TryCast(.Rows(rwIndex - 1).Cells(colIndex).Value, String)
                        If stringValue Is Nothing Then
                            shXL.Cells(rwIndex + 1, colIndex + 1).Value = " "
                        Else
                            shXL.Cells(rwIndex + 1, colIndex + 1).NumberFormat = "@"
                            shXL.Cells(rwIndex + 1, colIndex + 1).Value = stringValue
                        End If
                    End If

                    If TypeOf .Rows(rwIndex - 1).Cells(colIndex).Value Is Int32 Then
                        ' The count is formatted as text before it is written, so Excel shows it
                        ' left-aligned as text rather than as a number.
                        shXL.Cells(rwIndex + 1, colIndex + 1).NumberFormat = "@"
                        Dim intValue As Integer = .Rows(rwIndex - 1).Cells(colIndex).Value
                        shXL.Cells(rwIndex + 1, colIndex + 1).Value = intValue
                    End If


                Next
            Next

            ' Releasing the Resources
            appXL.Visible = True
            appXL.UserControl = True

            raXL = Nothing
            shXL = Nothing
            wbXl = Nothing
            appXL = Nothing

        End With
    End Sub
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        ' Opens the startup form before closing this one, so the user returns to it.
        startup.Show()
        Me.Close()

    End Sub

    Private Sub Button2_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        ' Ends the whole application, not just this form.
        Application.Exit()

    End Sub


    Private Sub Button5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button5.Click
        ' Cleared first so that running the report again replaces the points instead of adding to
        ' them.
        Chart1.Series("Amount").Points.Clear()
        Dim CommandText As String = ""
        ' The dates are sent as yyyy-MM-dd strings; SQL Server converts them when it compares them
        ' with notice_date in the BETWEEN clauses.
        Dim StartDate = DateTimePicker1.Value.ToString("yyyy-MM-dd")
        Dim EndDate = DateTimePicker2.Value.ToString("yyyy-MM-dd")
        ' Compares the full DateTime values, time of day included. If the order is wrong, nothing
        ' is queried and the grid and chart stay as they were.
        If DateTimePicker1.Value > DateTimePicker2.Value Then
            MsgBox("End Date cannot be smaller than start date")

        Else
            ' If neither radio button is checked, CommandText remains the empty string assigned
            ' above.
            If RadioButton1.Checked = True Then
                ' The grant mapping subtotal and the exception subtotal are added per department
                ' in the outer query. Exception rows count only where the mapped department equals
                ' the record's own Department. UNION ALL keeps both subtotals even when they are
                ' equal.
                CommandText = "select Grant_Department, CONVERT(varchar, CAST(SUM(Total) AS money), 1) As Total from ( select gm.Grant_Department, SUM(md.Current_Action_Amount) As Total from grant_mapping gm inner join merged_data_table md on gm.PI_name = md.PI_name and md.notice_date between @noticestartdate and @noticeenddate group by gm.Grant_Department UNION ALL select gm.Grant_Department, SUM(md.Current_Action_Amount) As Total from Grant_Exception gm inner join merged_data_table md on gm.PI_name = md.PI_name and gm.Grant_Department=md.Department and md.notice_date between @noticestartdate and @noticeenddate group by gm.Grant_Department) cd group by Grant_department"

            End If
            If RadioButton2.Checked = True Then
                ' Same shape as the grant query, but built on the NIH_mapping and NIh_exception
                ' tables and grouped by NIH_Department.
                CommandText = "select NIH_Department, CONVERT(varchar, CAST(SUM(Total) AS money), 1) As Total from ( select gm.NIH_Department, SUM(md.Current_Action_Amount) As Total from NIH_mapping gm inner join merged_data_table md on gm.PI_name = md.PI_name and md.notice_date between @noticestartdate and @noticeenddate group by gm.NIH_Department UNION ALL select gm.NIH_Department, SUM(md.Current_Action_Amount) As Total from NIh_exception gm inner join merged_data_table md on gm.PI_name = md.PI_name and gm.NIH_Department=md.Department and md.notice_date between @noticestartdate and @noticeenddate group by gm.NIH_Department) cd group by NIH_Department"

            End If


            Using connection As New SqlConnection(connectionString)
                Using command As SqlCommand = connection.CreateCommand()

                    command.CommandText = CommandText
                    ' Both parameters are used in both halves of the UNION ALL, so one pair of
                    ' values bounds both the mapping and the exception subtotals.
                    command.Parameters.AddWithValue("@noticestartdate", StartDate)
                    command.Parameters.AddWithValue("@noticeenddate", EndDate)
                    command.CommandType = CommandType.Text

                    Using adapter As New SqlDataAdapter(command)
                        Using table As New DataTable()
                            adapter.Fill(table)
                            DataGridView1.DataSource = table
                        End Using
                    End Using

                End Using

            End Using

            ' The result controls and the export and save buttons are shown only after a query has
            ' run, so Button3 and Button6 always have data to work on.
            DataGridView1.Visible = True
            Chart1.Visible = True
            Button6.Visible = True
            Button3.Visible = True


            ' Display the total of each column
            Dim G1total As Decimal = 0
            ' Column 0 is the department and column 1 is the money-formatted text Total.
            For g As Integer = 1 To DataGridView1.RowCount
                Dim Department As String = TryCast(DataGridView1.Rows(g - 1).Cells(0).Value, String)
                ' The formatted text is converted implicitly to Decimal. For example, "1,234.50"
                ' becomes 1234.50 where the current culture uses a comma for thousands and a
                ' period for decimals.
                Dim Amount As Decimal = DataGridView1.Rows(g - 1).Cells(1).Value

                G1total += Amount
                ' One chart point per grid row: X is the department name, Y is the amount.
                Chart1.Series("Amount").Points.AddXY(Department, Amount)
            Next

            ' #VALX and #VALY{C} are chart keywords that fill each tooltip with the point's
            ' department and its amount in currency format.
            Chart1.Series("Amount").ToolTip = " Department = " & "#VALX" & vbCrLf & "Amount = " & "#VALY{C}"
        End If


    End Sub

    Private Sub Button6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button6.Click
        Dim fbd As New FolderBrowserDialog

        ' Get result from dialog
        Dim result As DialogResult = fbd.ShowDialog()
        ' Cancelling the dialog skips the save. Otherwise the chart is written as
        ' Department_Report.png in the chosen folder, replacing any file of that name.
        If result <> DialogResult.OK Then
            Exit Sub
        End If

        ' Get directory path
        Dim path As String = fbd.SelectedPath

        ' Save

        Chart1.SaveImage(path & "\Department_Report.png", System.Drawing.Imaging.ImageFormat.Png)
    End Sub
End Class
