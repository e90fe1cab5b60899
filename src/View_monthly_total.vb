' Shows spending totals from the CleanDataView view in a form: a grand total when the form loads,
' a total for a chosen date range, and, for the departments the user checks, one total per
' department in a grid that can be sent to Excel. The Load handler must run first, because it
' reads the connection string that every later query uses and fills the department list that the
' filter reads. The two radio buttons only switch which controls are visible. The range button
' then reads the current dates and checked items to build its queries.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.Reflection


Public Class View_monthly_total

    ''' <summary>
    ''' Set once in the Load handler from the "research" entry in the configuration file; every
    ''' query in the form opens a new connection with it.
    ''' </summary>
    Dim connectionString As String
    ''' <summary>
    ''' Rebuilt on each range click, so a department filter never carries over from an earlier
    ''' search.
    ''' </summary>
    Dim Queryy As String
    Dim Queryy1 As String
    Private APP As Excel.Application
    Private worksheet As Excel.Worksheet, workbook As Excel.Workbook
    Private misValue As Object = Missing.Value
    Private appXL As Excel.Application
    Private wbXl As Excel.Workbook
    Private shXL As Excel.Worksheet
    Private raXL As Excel.Range
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ''exit the program 
        Application.Exit()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        startup.Show()
        Me.Close()
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Dates go in as yyyy-MM-dd strings, and SQL's BETWEEN includes both ends, so picking the
        ' same day twice still matches notices on that day.
        Dim start_dat As String = DateTimePicker1.Value.ToString("yyyy-MM-dd")
        Dim end_dat As String = DateTimePicker2.Value.ToString("yyyy-MM-dd")
        Label7.Visible = True
        Label8.Visible = True
        ' Style 1 of CONVERT on money gives commas and two decimals, so 1234567.5 shows as
        ' "1,234,567.50"; the result is text, not a number.
        Queryy1 = "SELECT CONVERT(varchar, CAST(SUM(Current_Action_Amount) AS money), 1) FROM CleanDataView where Notice_Date between @noticestartdate and @noticeenddate"

        ''''IF SELECTED ALL DEPARTMENTS 
        If (RadioButton1.Checked = True) Then
            Label7.Visible = True
            Label8.Visible = True

        End If
        If (RadioButton2.Checked = True) Then
            Label7.Visible = False
            Label8.Visible = False
            DataGridView1.Visible = True
            Button3.Visible = True
            Dim depart_values As New List(Of String)
            Dim deptChecked = 0
            Dim selecteditems As String = "("
            For Each item In CheckedListBox1.CheckedItems
                deptChecked = 1
                If (item.ToString.IndexOf("'") > 0) Then
                    MsgBox(item.ToString)
                End If
                ' Department names never enter the SQL text; each one gets a numbered placeholder,
                ' and its value is bound later under the same index.
                selecteditems = selecteditems + "@depart" & depart_values.Count & ", "
                depart_values.Add(item.ToString)

            Next

            ' With nothing checked, deptChecked stays 0, no "in ()" clause is built, and the grid
            ' keeps its previous data.
            If (deptChecked = 1) Then
                ' With two items checked, the string is "(@depart0, @depart1, "; cutting at the
                ' last comma gives "(@depart0, @depart1", and the next line closes it as " and
                ' Department in (@depart0, @depart1)".
                selecteditems = selecteditems.Substring(0, selecteditems.LastIndexOf(","))
                selecteditems = " and Department in " + selecteditems + ")"
                Queryy = "SELECT Department,CONVERT(varchar, CAST(SUM(Current_Action_Amount) AS money), 1) AS TotalCost FROM CleanDataView where Notice_Date between @noticestartdate and @noticeenddate"
                Queryy = Queryy & selecteditems & " group by Department"
                Using depart_con As New SqlConnection(connectionString)
                    Using depart_com As SqlCommand = depart_con.CreateCommand()
                        depart_com.CommandText = Queryy
                        depart_com.Parameters.AddWithValue("@noticestartdate", start_dat)
                        depart_com.Parameters.AddWithValue("@noticeenddate", end_dat)
                        ' The loop runs over the same list and in the same order as the
                        ' placeholder loop, so @departN always gets the Nth checked name.
                        For p = 0 To depart_values.Count - 1
                            depart_com.Parameters.AddWithValue("@depart" & p, depart_values(p))
                        Next
                        depart_com.CommandType = CommandType.Text
                        Using depart_sda As New SqlDataAdapter(depart_com)
                            Using depart_dt As New DataTable
                                depart_sda.Fill(depart_dt)
                                ' The grid is bound to the table, which still holds its rows after
                                ' the Using block, and shows one TotalCost row per department that
                                ' had notices in the range.
                                DataGridView1.DataSource = depart_dt
                            End Using
                        End Using
                    End Using
                End Using
            End If
        End If

        ''run the query  for total cost bydate ..yes or no is always given.( but if no then display a table else not).
        Using con As New SqlConnection(connectionString)
            Using com As SqlCommand = con.CreateCommand()
                com.CommandText = Queryy1
                com.Parameters.AddWithValue("@noticestartdate", start_dat)
                com.Parameters.AddWithValue("@noticeenddate", end_dat)
                com.CommandType = CommandType.Text
                Try
                    con.Open()
                    ' When no notice falls in the range, SUM returns NULL, and Convert.ToString
                    ' turns DBNull into an empty string, so the label goes blank rather than
                    ' showing zero.
                    Label8.Text = Convert.ToString(com.ExecuteScalar())
                Catch ex As Exception
                    ' On failure Label8 is cleared, so no earlier total stands for this range.
                    Label8.Text = ""
                    MsgBox(ex.Message)
                End Try
            End Using
        End Using
    End Sub

    Private Sub View_monthly_total_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Throws at once if the "research" entry is missing from the configuration file, before
        ' any control is filled.
        connectionString = ConfigurationManager.ConnectionStrings("research").ConnectionString
        Using con As New SqlConnection(connectionString)
            Dim cmd As New SqlCommand("select CONVERT(varchar, CAST(SUM(Current_Action_Amount) AS money), 1) from CleanDataView", con)
            Try
                con.Open()
                ' Uses the same money formatting as the range queries, but with no date filter, so
                ' it shows the total over every row.
                Label5.Text = Convert.ToString(cmd.ExecuteScalar())
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End Using

        Using depart_con As New SqlConnection(connectionString)
            Using depart_com As SqlCommand = depart_con.CreateCommand()
                depart_com.CommandText = "select distinct Department from CleanDataView order by Department"
                depart_com.CommandType = CommandType.Text
                Using depart_sda As New SqlDataAdapter(depart_com)
                    Using depart_dt As New DataTable
                        depart_sda.Fill(depart_dt)
                        If depart_dt.Rows.Count > 0 Then
                            For i = 0 To depart_dt.Rows.Count - 1
                                ' Names are added unchecked, in the sorted order of the query;
                                ' their text is later passed as the @departN values.
                                CheckedListBox1.Items.Add(CStr(depart_dt.Rows(i).Item("Department")), False)
                            Next
                        End If
                    End Using
                End Using
            End Using
        End Using
    End Sub

    Private Sub Label6_Click(sender As Object, e As EventArgs) Handles Label6.Click

    End Sub

    Private Sub Label5_Click(sender As Object, e As EventArgs) Handles Label5.Click

    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        If (RadioButton1.Checked = True) Then
            CheckedListBox1.Visible = False
            CheckBox1.Visible = False
            DataGridView1.Visible = False
            Button3.Visible = False
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If (RadioButton2.Checked = True) Then

            CheckedListBox1.Visible = True
            CheckBox1.Visible = True
            Label7.Visible = False
            Label8.Visible = False
            Button3.Visible = False
        End If
    End Sub

    Private Sub Label8_Click(sender As Object, e As EventArgs) Handles Label8.Click

    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        ' Sets every item to match the box, so unchecking it also clears any items the user ticked
        ' by hand.
        If (CheckBox1.Checked = True) Then
            For ind = 0 To CheckedListBox1.Items.Count - 1
                CheckedListBox1.SetItemChecked(ind, True)
            Next
        Else
            For ind = 0 To CheckedListBox1.Items.Count - 1
                CheckedListBox1.SetItemChecked(ind, False)
            Next
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ''export to excel
        appXL = CreateObject("Excel.Application")
        appXL.Visible = True
        wbXl = appXL.Workbooks.Add()
        ' Writes into the first sheet of a new, visible workbook, so the user watches it fill and
        ' keeps the file.
        shXL = wbXl.ActiveSheet
        With DataGridView1
            For Each column In .Columns
                ' Add column headers, making the text bold
                shXL.Cells(1, column.Index + 1).Value = column.Name.ToString
                shXL.Cells(1, column.Index + 1).Font.Bold = True
            Next
            ' Grid row r-1 goes to sheet row r+1, below the header row.
            For r = 1 To .RowCount
                For c = 0 To .ColumnCount - 1
                    If TypeOf DataGridView1.Rows(r - 1).Cells(c).Value Is String Then
                        ' Text format keeps a value such as "1,234.50" as text, so Excel does not
                        ' convert it to a number.
                        shXL.Cells(r + 1, c + 1).NumberFormat = "@"
                        shXL.Cells(r + 1, c + 1).Value = DataGridView1.Rows(r - 1).Cells(c).Value
                    Else
                        ' Any cell whose value is not a string is written as a single space.
                        shXL.Cells(r + 1, c + 1).Value = " "
                    End If
                Next
            Next
        End With

        appXL.Visible = True
        ' UserControl hands Excel to the user, so it stays open after this form drops its
        ' references.
        appXL.UserControl = True
        raXL = Nothing
        shXL = Nothing
        wbXl = Nothing
        appXL = Nothing
    End Sub
End Class
