' Builds and runs an award report against a SQL Server database from filters picked on one form,
' shows the rows in a grid and can copy them into a new Excel workbook. Form1_Load fills the
' transaction, sponsor and column checklists from merged_data_table. The radio-button handlers
' refill the department checklist whenever the Grant/NIH choice (RadioButton1/2) or the
' account-prefix choice (RadioButton3/4/5) changes. Button1_Click reads all checklists and radio
' buttons, assembles one parameterised SELECT in the Queryy fields and binds the result to
' DataGridView1, which Button2_Click then reads cell by cell into Excel. Every handler that
' queries creates its own SqlConnection from the "research" connection string, so the state
' carried between handlers is the control contents and the query fields.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports System.Reflection

Public Class Form1
    ''' <summary>
    ''' Read from the application config when the form is created; Form1_Load reads the same entry
    ''' again, and every query handler builds a new SqlConnection from this string.
    ''' </summary>
    Dim connectionString As String = ConfigurationManager.ConnectionStrings("research").ConnectionString
    ''' <summary>
    ''' Queryy receives the complete SQL text, while Queryy1 and Queryy2 hold the two UNION branches
    ''' as Button1_Click assembles it. As fields they keep their last text between clicks and are
    ''' overwritten only when RadioButton1 or RadioButton2 is checked.
    ''' </summary>
    Dim Queryy As String
    Dim Queryy1 As String
    Dim Queryy2 As String
    Dim APP As Microsoft.Office.Interop.Excel.Application
    Dim worksheet As Microsoft.Office.Interop.Excel.Worksheet
    Dim workbook As Microsoft.Office.Interop.Excel.Workbook
    Dim misValue As Object = System.Reflection.Missing.Value
    Dim excelLocation As String = "U:\temp\123.xlsx"


    ''' <summary>
    ''' Excel objects used by Button2_Click, which sets all four to Nothing when an export finishes,
    ''' so they hold nothing between exports.
    ''' </summary>
    Dim appXL As Microsoft.Office.Interop.Excel.Application
    Dim wbXl As Microsoft.Office.Interop.Excel.Workbook
    Dim shXL As Microsoft.Office.Interop.Excel.Worksheet
    Dim raXL As Microsoft.Office.Interop.Excel.Range

    ''' <summary>
    ''' Validates the filters, then builds a query of the form "select &lt;columns&gt; from
    ''' (&lt;mapping branch&gt; Union &lt;exception branch&gt;) dtt where ...". It binds every
    ''' checked department, transaction type and sponsor type as a numbered parameter and shows the
    ''' result in DataGridView1. A failed check shows a message and returns before any connection is
    ''' opened.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim columnList As String = ""
        Dim column As Object
        Dim start_date As String
        Dim end_date As String

        ' Dates reach SQL as yyyy-MM-dd text parameters, so only the date part of each picker is
        ' used and the time of day is dropped.
        start_date = DateTimePicker1.Value.ToString("yyyy-MM-dd")
        end_date = DateTimePicker2.Value.ToString("yyyy-MM-dd")

        ' The checks run in order and only the first failing one is reported; the query work sits
        ' in the final Else, so a reversed date range also ends the handler after its message.
        If (DateTimePicker1.Value > DateTimePicker2.Value) Then
            MsgBox("End Date cannot be smaller than start date")
        ElseIf (CheckedListBox4.CheckedItems.Count < 1) Then
            MsgBox("You must check at least one item in selection Parameter.")
            Exit Sub
        ElseIf (CheckedListBox1.CheckedItems.Count < 1) Then
            MsgBox("You must check at least one item in Department Parameter.")
            Exit Sub
        ElseIf (CheckedListBox2.CheckedItems.Count < 1) Then
            MsgBox("You must check at least one item in Transaction Parameter.")
            Exit Sub
        ElseIf (CheckedListBox3.CheckedItems.Count < 1) Then
            MsgBox("You must check at least one item in Sponsor Parameter.")
            Exit Sub
        Else
            ' Each checked column adds "name," to columnList. The last comma is cut off after the loop.
            For Each column In CheckedListBox4.CheckedItems

                ' The derived table dtt exposes the mapping table's department column,
                ' Grant_Department or NIH_Department, rather than merged_data_table's Department.
                ' A checked "Department" item is therefore replaced by whichever of those matches
                ' the Grant/NIH radio choice.
                If column.ToString.Equals("Department") Then
                    If RadioButton1.Checked Then
                        columnList += "Grant_department,"
                    End If
                    If RadioButton2.Checked Then
                        columnList += "NIH_department,"
                    End If
                Else
                    ' Every other column name is wrapped in brackets with any "]" doubled, so a
                    ' name such as Award]Type becomes [Award]]Type] and stays a single identifier.
                    columnList += "[" + column.ToString.Replace("]", "]]") + "],"
                End If

            Next


            ' Removes the comma left after the last column, e.g. "[PI_Name],[School]," becomes
            ' "[PI_Name],[School]"; this relies on at least one name having been added.
            columnList = columnList.Substring(0, columnList.LastIndexOf(","))

            ' In Grant mode the first branch maps departments through Grant_mapping and the second
            ' through Grant_exception. Queryy1 ends with its "from (" still open, and both strings
            ' end with "in " so the department list can be appended.
            If RadioButton1.Checked = True Then

                ' Subquery c2 groups the rows noticed within the date range (BETWEEN includes both
                ' ends) by Sponsor_Award_Number and Account_Number, keeping the latest Notice_Date
                ' and the sums of the three amounts. Joining back on that date keeps only each
                ' pair's latest row, with its amount columns replaced by the sums. Example:
                ' notices of 100 and then 50 for one pair give one row, the later one, with
                ' Current_Action_Amount 150. Two rows sharing the latest date both survive.
                Queryy1 = "select " & columnList & " from ( select c.Sponsor_Award_Number, c.Account_Number,c.KC_Award_Number, c.Document_Number,c.KC_Award_Version, c.PCR_ID, c.Award_Status,c.Award_Type,c.Activity_Type,c.Transaction_Type ,c2.amount As Current_Action_Amount, c2.dc as Direct_Cost, c2.dd as Indirect_direct_cost, c.Notice_Date, c.Project_Title,c.School, gm.Grant_Department,c.PI_Person_ID,c.PI_Name,c.Number_of_COPI,c.Sponsor_Code,c.Sponsor_Acronym,c.Sponsor_Name,c.Sponsor_Type,c.Prime_Sponsor_Code,c.Prime_Sponsor_Acronym,c.Prime_Sponsor_Name,c.Project_Start_Date,c.Current_Period_End_Date,c.Project_End_Date, c.Anticipated_Total, c.Obligated_Amount_To_Date,c.On_Campus_Rate,c.Off_Campus_Rate,c.Max_Account_Number,c.Co_PI_Name,c.Document_Finalized_Date from merged_data_table c inner join ( select Sponsor_Award_Number, Account_Number  ,max(Notice_Date) as max_date,sum(Current_Action_Amount) as amount,sum(Direct_Cost) as dc ,sum(Indirect_Direct_Cost) as dd from merged_data_table where Notice_Date between @noticestartdate and @noticeenddate group by Sponsor_Award_Number, Account_Number ) c2 on c2.sponsor_award_number = c.sponsor_award_number and c2.Account_Number = c.Account_Number  and c2.max_date = c.notice_date inner join Grant_mapping gm on c.PI_Name = gm.PI_Name and gm.Grant_Department in "
                ' Same aggregation as the inner part of Queryy1, but joined to Grant_exception,
                ' which also requires the exception's department to equal the row's own
                ' Department. A PI listed in both tables can appear in both branches, and UNION
                ' drops rows that come out identical.
                Queryy2 = "select c.Sponsor_Award_Number, c.Account_Number,c.KC_Award_Number, c.Document_Number,c.KC_Award_Version, c.PCR_ID, c.Award_Status,c.Award_Type,c.Activity_Type,c.Transaction_Type ,c2.amount As Current_Action_Amount, c2.dc as Direct_Cost, c2.dd as Indirect_direct_cost, c.Notice_Date, c.Project_Title,c.School, gm.Grant_Department,c.PI_Person_ID,c.PI_Name,c.Number_of_COPI,c.Sponsor_Code,c.Sponsor_Acronym,c.Sponsor_Name,c.Sponsor_Type,c.Prime_Sponsor_Code,c.Prime_Sponsor_Acronym,c.Prime_Sponsor_Name,c.Project_Start_Date,c.Current_Period_End_Date,c.Project_End_Date, c.Anticipated_Total, c.Obligated_Amount_To_Date,c.On_Campus_Rate,c.Off_Campus_Rate,c.Max_Account_Number,c.Co_PI_Name,c.Document_Finalized_Date from merged_data_table c inner join ( select Sponsor_Award_Number, Account_Number , max(Notice_Date) as max_date,sum(Current_Action_Amount) as amount,sum(Direct_Cost) as dc ,sum(Indirect_Direct_Cost) as dd from merged_data_table where Notice_Date between @noticestartdate and @noticeenddate group by Sponsor_Award_Number,Account_Number ) c2 on c2.sponsor_award_number = c.sponsor_award_number and c2.Account_Number = c.Account_Number  and c2.max_date = c.notice_date inner join Grant_exception gm on c.PI_Name = gm.PI_Name and gm.Grant_Department= c.Department and  gm.Grant_Department in "
            End If
            ' NIH mode mirrors the Grant branches using NIH_mapping, NIH_exception and
            ' NIH_Department; the two radio buttons are tested separately, so each pair of strings
            ' is built only when its button is checked.
            If RadioButton2.Checked = True Then

                Queryy1 = "select " & columnList & " from ( select c.Sponsor_Award_Number, c.Account_Number,c.KC_Award_Number, c.Document_Number,c.KC_Award_Version, c.PCR_ID, c.Award_Status,c.Award_Type,c.Activity_Type,c.Transaction_Type ,c2.amount As Current_Action_Amount, c2.dc as Direct_Cost, c2.dd as Indirect_direct_cost, c.Notice_Date, c.Project_Title,c.School, gm.NIH_Department,c.PI_Person_ID,c.PI_Name,c.Number_of_COPI,c.Sponsor_Code,c.Sponsor_Acronym,c.Sponsor_Name,c.Sponsor_Type,c.Prime_Sponsor_Code,c.Prime_Sponsor_Acronym,c.Prime_Sponsor_Name,c.Project_Start_Date,c.Current_Period_End_Date,c.Project_End_Date, c.Anticipated_Total, c.Obligated_Amount_To_Date,c.On_Campus_Rate,c.Off_Campus_Rate,c.Max_Account_Number,c.Co_PI_Name,c.Document_Finalized_Date from merged_data_table c inner join ( select Sponsor_Award_Number, Account_Number  ,max(Notice_Date) as max_date,sum(Current_Action_Amount) as amount,sum(Direct_Cost) as dc ,sum(Indirect_Direct_Cost) as dd from merged_data_table where Notice_Date between @noticestartdate and @noticeenddate group by Sponsor_Award_Number, Account_Number ) c2 on c2.sponsor_award_number = c.sponsor_award_number and c2.Account_Number = c.Account_Number  and c2.max_date = c.notice_date inner join NIH_mapping gm on c.PI_Name = gm.PI_Name and gm.NIH_Department in "
                Queryy2 = "select c.Sponsor_Award_Number, c.Account_Number,c.KC_Award_Number, c.Document_Number,c.KC_Award_Version, c.PCR_ID, c.Award_Status,c.Award_Type,c.Activity_Type,c.Transaction_Type ,c2.amount As Current_Action_Amount, c2.dc as Direct_Cost, c2.dd as Indirect_direct_cost, c.Notice_Date, c.Project_Title,c.School, gm.NIH_Department,c.PI_Person_ID,c.PI_Name,c.Number_of_COPI,c.Sponsor_Code,c.Sponsor_Acronym,c.Sponsor_Name,c.Sponsor_Type,c.Prime_Sponsor_Code,c.Prime_Sponsor_Acronym,c.Prime_Sponsor_Name,c.Project_Start_Date,c.Current_Period_End_Date,c.Project_End_Date, c.Anticipated_Total, c.Obligated_Amount_To_Date,c.On_Campus_Rate,c.Off_Campus_Rate,c.Max_Account_Number,c.Co_PI_Name,c.Document_Finalized_Date from merged_data_table c inner join ( select Sponsor_Award_Number, Account_Number , max(Notice_Date) as max_date,sum(Current_Action_Amount) as amount,sum(Direct_Cost) as dc ,sum(Indirect_Direct_Cost) as dd from merged_data_table where Notice_Date between @noticestartdate and @noticeenddate group by Sponsor_Award_Number,Account_Number ) c2 on c2.sponsor_award_number = c.sponsor_award_number and c2.Account_Number = c.Account_Number  and c2.max_date = c.notice_date inner join NIH_exception gm on c.PI_Name = gm.PI_Name and gm.NIH_Department= c.Department and  gm.NIH_Department in "
            End If

            Dim deptChecked As Integer
            Dim deptList As String = "("
            Dim deptValues As New List(Of String)
            Dim tranValues As New List(Of String)
            Dim sponsorValues As New List(Of String)

            ' deptChecked becomes 1 only when some department is checked, which the validation above
            ' ensures.
            For Each it In CheckedListBox1.CheckedItems
                deptChecked = 1
                ' Each placeholder is numbered by the list's count before its value is added, so
                ' placeholder names and list indices stay aligned. Checking two departments gives
                ' "(@dept0, @dept1, " before trimming, and deptValues(0) is later bound to @dept0.
                deptList = deptList & "@dept" & deptValues.Count & ", "
                deptValues.Add(it.ToString)
            Next

            If deptChecked = 1 Then
                ' LastIndexOf(",") finds the final separator, so the cut drops both it and its
                ' trailing space before ")" closes the list.
                deptList = deptList.Substring(0, deptList.LastIndexOf(","))
                deptList = deptList + ")"

                Queryy1 = Queryy1 & deptList & " "

                ' The same department list feeds both branches, and SQL Server binds one value per
                ' parameter name wherever that name appears. Appending " ) dtt" closes the "from
                ' (" opened in Queryy1 and names the derived table.
                Queryy2 = Queryy2 + deptList & " ) dtt"

                ' UNION, unlike UNION ALL, also removes duplicate rows within and across the two
                ' branches.
                Queryy = Queryy1 & " Union " & Queryy2


                Dim tranChecked As Integer
                Dim tranList As String = "("
                For Each it In CheckedListBox2.CheckedItems
                    tranChecked = 1
                    ' Transaction types get @tran0, @tran1, ... by the same count-then-add
                    ' numbering; the list enters the query only at the final filter step.
                    tranList = tranList & "@tran" & tranValues.Count & ", "
                    tranValues.Add(it.ToString)
                Next

                If tranChecked = 1 Then
                    tranList = tranList.Substring(0, tranList.LastIndexOf(","))
                    tranList = tranList + ")"

                End If

                Dim sponsorChecked As Integer
                Dim sponsorList As String = "("
                For Each it In CheckedListBox3.CheckedItems
                    sponsorChecked = 1
                    ' Sponsor types are numbered the same way as @sponsor0, @sponsor1, ... and
                    ' bound by index in the loop further down.
                    sponsorList = sponsorList & "@sponsor" & sponsorValues.Count & ", "
                    sponsorValues.Add(it.ToString)
                Next

                If sponsorChecked = 1 Then
                    sponsorList = sponsorList.Substring(0, sponsorList.LastIndexOf(","))
                    sponsorList = sponsorList + ")"

                End If


                ' RadioButton3 keeps accounts starting with "51", RadioButton4 keeps the rest, and
                ' RadioButton5 adds no account condition. Each of the three supplies the WHERE
                ' keyword; the first two also leave a trailing "and" that the transaction filter
                ' completes.
                If RadioButton3.Checked = True Then

                    Queryy = Queryy + " Where account_number like '51%' and "

                End If

                If RadioButton4.Checked = True Then

                    Queryy = Queryy + " Where account_number not like '51%' and "

                End If

                If RadioButton5.Checked = True Then


                    Queryy = Queryy + " where "
                End If

                ' tranList already ends with ")", so ")and" is valid SQL. These filters and the sort
                ' use columns of dtt, not the chosen output columns.
                Queryy = Queryy + " transaction_type in " + tranList + "and sponsor_type in " & sponsorList & " order by sponsor_award_number"
            End If

            ' The query runs on a fresh connection, and the Using blocks dispose the command,
            ' adapter and connection even if Fill throws.
            Using con = New SqlConnection(connectionString)
                Using com = con.CreateCommand
                    ' Shows the assembled SQL with its placeholders rather than the bound values,
                    ' and the query runs only after the message is dismissed.
                    MsgBox(Queryy)
                    com.CommandText = Queryy
                    ' Parameter names must match the placeholders in the text exactly; SQL Server
                    ' rejects a command that references an undeclared parameter.
                    com.Parameters.AddWithValue("@noticestartdate", start_date)
                    com.Parameters.AddWithValue("@noticeenddate", end_date)
                    ' Values are bound by the same index used when the placeholders were named, so
                    ' @dept0 receives deptValues(0) and so on.
                    For n As Integer = 0 To deptValues.Count - 1
                        com.Parameters.AddWithValue("@dept" & n, deptValues(n))
                    Next
                    For n As Integer = 0 To tranValues.Count - 1
                        com.Parameters.AddWithValue("@tran" & n, tranValues(n))
                    Next
                    For n As Integer = 0 To sponsorValues.Count - 1
                        com.Parameters.AddWithValue("@sponsor" & n, sponsorValues(n))
                    Next
                    com.CommandType = CommandType.Text
                    Using da = New SqlDataAdapter(com)
                        Using dt = New DataTable
                            ' Fill opens the closed connection itself and closes it again
                            ' afterwards, which is why no Open call appears.
                            da.Fill(dt)
                            ' The grid takes its columns from the outer SELECT, so their names
                            ' follow the checked items in checklist order.
                            DataGridView1.DataSource = dt
                        End Using
                    End Using
                End Using
            End Using

        End If

    End Sub

    ''' <summary>
    ''' Fills the transaction, sponsor and column checklists when the form loads, adding every item
    ''' unchecked. All three commands share one connection, which each Fill opens and closes. The
    ''' department checklist is not filled here; the radio handlers fill it.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        connectionString = ConfigurationManager.ConnectionStrings("research").ConnectionString
        Using con = New SqlConnection(connectionString)
            Using com = con.CreateCommand
                ' Distinct values come back sorted, each cast to String; these exact strings later
                ' become the @tran parameter values.
                com.CommandText = "select distinct Transaction_Type from merged_data_table order by Transaction_type"
                com.CommandType = CommandType.Text
                Using da = New SqlDataAdapter(com)
                    Using dt = New DataTable
                        da.Fill(dt)
                        If (dt.Rows.Count > 0) Then
                            For i = 0 To dt.Rows.Count - 1
                                CheckedListBox2.Items.Add(CType(dt.Rows(i)("Transaction_Type"), String), False)
                            Next
                        End If

                    End Using
                End Using
            End Using
            Using com = con.CreateCommand
                ' Sponsor types come back sorted and later become the @sponsor parameter values in
                ' Button1_Click.
                com.CommandText = "select distinct Sponsor_Type from merged_data_table order by Sponsor_Type"
                com.CommandType = CommandType.Text
                Using da = New SqlDataAdapter(com)
                    Using dt = New DataTable
                        da.Fill(dt)
                        If (dt.Rows.Count > 0) Then
                            For i = 0 To dt.Rows.Count - 1
                                CheckedListBox3.Items.Add(CType(dt.Rows(i)("Sponsor_Type"), String), False)
                            Next
                        End If

                    End Using
                End Using
            End Using

            Using com = con.CreateCommand
                ' Lists the columns of merged_data_table from the research database's
                ' INFORMATION_SCHEMA, leaving out dept_original. With no ORDER BY the server
                ' decides the item order, which in turn sets the order of the report's output
                ' columns.
                com.CommandText = "SELECT COLUMN_NAME FROM research.INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = 'merged_data_table' and column_name <> 'dept_original'"
                com.CommandType = CommandType.Text
                Using da = New SqlDataAdapter(com)
                    Using dt = New DataTable
                        da.Fill(dt)
                        If (dt.Rows.Count > 0) Then
                            For i = 0 To dt.Rows.Count - 1
                                CheckedListBox4.Items.Add(CType(dt.Rows(i)("COLUMN_NAME"), String), False)
                            Next
                        End If

                    End Using
                End Using
            End Using

        End Using

    End Sub


    ''' <summary>
    ''' Runs when RadioButton3 is checked or unchecked, but acts only on the checked case. It
    ''' reloads the department checklist with the departments of PIs who have at least one
    ''' merged_data_table row whose account starts with "51". It uses the Grant tables when
    ''' RadioButton1 is checked and the NIH tables otherwise.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged

        If (RadioButton3.Checked = True) Then



            ' The select-all box is cleared before the list is rebuilt, so it does not claim to
            ' cover the new, all-unchecked items; if it was set, its handler first unchecks the
            ' old items.
            CheckBox1.Checked = False

            If (RadioButton1.Checked = True) Then


                ' Clearing drops all earlier department checks, so departments must be checked
                ' again after every reload.
                CheckedListBox1.Items.Clear()
                Using con = New SqlConnection(connectionString)
                    Using com = con.CreateCommand
                        ' The inner UNION merges PI-department pairs from the mapping and
                        ' exception tables. The join with merged_data_table keeps only pairs whose
                        ' PI has a "51" account, and DISTINCT leaves each department once, sorted.
                        com.CommandText = "Select distinct dm.Grant_Department from (select distinct Grant_department,PI_name from grant_mapping union select distinct Grant_department,PI_Name from grant_exception) dm inner join merged_data_table cd On cd.PI_Name = dm.PI_Name And  cd.Account_Number Like '51%' order by dm.Grant_Department"
                        com.CommandType = CommandType.Text
                        Using da = New SqlDataAdapter(com)
                            Using dt = New DataTable
                                da.Fill(dt)
                                If (dt.Rows.Count > 0) Then

                                    For i = 0 To dt.Rows.Count - 1
                                        CheckedListBox1.Items.Add(CType(dt.Rows(i)("Grant_Department"), String), False)
                                    Next
                                End If

                            End Using
                        End Using
                    End Using

                End Using

            Else

                CheckedListBox1.Items.Clear()
                Using con = New SqlConnection(connectionString)
                    Using com = con.CreateCommand
                        com.CommandText = "Select distinct dm.NIH_Department from (select distinct nih_department,PI_name from nih_mapping union select distinct nih_department,PI_Name from nih_exception) dm inner join merged_data_table cd On cd.PI_Name = dm.PI_Name And  cd.Account_Number Like '51%' order by dm.NIH_Department"
                        com.CommandType = CommandType.Text
                        Using da = New SqlDataAdapter(com)
                            Using dt = New DataTable
                                da.Fill(dt)
                                If (dt.Rows.Count > 0) Then

                                    For i = 0 To dt.Rows.Count - 1
                                        CheckedListBox1.Items.Add(CType(dt.Rows(i)("NIH_Department"), String), False)
                                    Next
                                End If

                            End Using
                        End Using
                    End Using

                End Using

            End If

        End If
    End Sub

    ''' <summary>
    ''' Same reload as RadioButton3's handler with the account condition negated, so departments
    ''' come from PIs having at least one account not starting with "51".
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged
        If RadioButton4.Checked = True Then
            CheckBox1.Checked = False

            If RadioButton1.Checked = True Then
                CheckedListBox1.Items.Clear()
                Using con = New SqlConnection(connectionString)
                    Using com = con.CreateCommand
                        com.CommandText = "Select distinct dm.Grant_Department from (select distinct Grant_department,PI_name from grant_mapping union select distinct Grant_department,PI_Name from grant_exception) dm inner join merged_data_table cd On cd.PI_Name = dm.PI_Name And  cd.Account_Number not Like '51%' order by dm.Grant_Department"
                        com.CommandType = CommandType.Text
                        Using da = New SqlDataAdapter(com)
                            Using dt = New DataTable
                                da.Fill(dt)
                                If (dt.Rows.Count > 0) Then

                                    For i = 0 To dt.Rows.Count - 1
                                        CheckedListBox1.Items.Add(CType(dt.Rows(i)("Grant_Department"), String), False)
                                    Next
                                End If

                            End Using
                        End Using
                    End Using

                End Using


            Else
                CheckedListBox1.Items.Clear()
                Using con = New SqlConnection(connectionString)
                    Using com = con.CreateCommand
                        com.CommandText = "Select distinct dm.NIH_Department from (select distinct nih_department,PI_name from nih_mapping union select distinct nih_department,PI_Name from nih_exception) dm inner join merged_data_table cd On cd.PI_Name = dm.PI_Name And  cd.Account_Number not Like '51%' order by dm.NIH_Department"
                        com.CommandType = CommandType.Text
                        Using da = New SqlDataAdapter(com)
                            Using dt = New DataTable
                                da.Fill(dt)
                                If (dt.Rows.Count > 0) Then

                                    For i = 0 To dt.Rows.Count - 1
                                        CheckedListBox1.Items.Add(CType(dt.Rows(i)("NIH_Department"), String), False)
                                    Next
                                End If

                            End Using
                        End Using
                    End Using

                End Using

            End If

        End If

    End Sub

    ''' <summary>
    ''' Reloads departments with no account condition, from the mapping and exception tables alone,
    ''' so it can list departments whose PIs have no rows in merged_data_table. Unlike the
    ''' RadioButton3 and RadioButton4 handlers, it leaves CheckBox1 unchanged.
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton5.CheckedChanged
        If RadioButton5.Checked = True Then

            If RadioButton1.Checked = True Then
                CheckedListBox1.Items.Clear()
                Using con = New SqlConnection(connectionString)
                    Using com = con.CreateCommand
                        com.CommandText = "Select distinct Grant_Department from (select distinct Grant_department,PI_name from grant_mapping union select distinct Grant_department,PI_Name from grant_exception) dd order by Grant_Department"
                        com.CommandType = CommandType.Text
                        Using da = New SqlDataAdapter(com)
                            Using dt = New DataTable
                                da.Fill(dt)
                                If (dt.Rows.Count > 0) Then

                                    For i = 0 To dt.Rows.Count - 1

                                        CheckedListBox1.Items.Add(CType(dt.Rows(i)("Grant_Department"), String), False)
                                    Next
                                End If

                            End Using
                        End Using
                    End Using

                End Using

            Else
                CheckedListBox1.Items.Clear()
                Using con = New SqlConnection(connectionString)
                    Using com = con.CreateCommand
                        com.CommandText = "Select distinct NIH_Department from (select distinct nih_department,PI_name from nih_mapping union select distinct nih_department,PI_Name from nih_exception) dd order by NIH_Department"
                        com.CommandType = CommandType.Text
                        Using da = New SqlDataAdapter(com)
                            Using dt = New DataTable
                                da.Fill(dt)
                                If (dt.Rows.Count > 0) Then

                                    For i = 0 To dt.Rows.Count - 1
                                        CheckedListBox1.Items.Add(CType(dt.Rows(i)("NIH_Department"), String), False)
                                    Next

                                End If

                            End Using
                        End Using
                    End Using

                End Using
            End If


        End If

    End Sub

    Private Sub RadioButton6_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton6.CheckedChanged

    End Sub

    ''' <summary>
    ''' Select-all for the department checklist: checks or unchecks every current item by index, and
    ''' items added later are not affected.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then


            For i = 0 To CheckedListBox1.Items.Count - 1
                CheckedListBox1.SetItemChecked(i, True)
            Next

        Else

            For i = 0 To CheckedListBox1.Items.Count - 1
                CheckedListBox1.SetItemChecked(i, False)
            Next


        End If
    End Sub

    ''' <summary>
    ''' Select-all for the transaction checklist, using the same index loop as CheckBox1.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then


            For i = 0 To CheckedListBox2.Items.Count - 1
                CheckedListBox2.SetItemChecked(i, True)
            Next

        Else

            For i = 0 To CheckedListBox2.Items.Count - 1
                CheckedListBox2.SetItemChecked(i, False)
            Next


        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)

        Application.Exit()
    End Sub

    ''' <summary>
    ''' Shows the startup form's default instance and then closes this form.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        startup.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies DataGridView1 into a new, visible Excel workbook. Row 1 holds the column names in
    ''' bold, grid row index i goes to sheet row i + 2, and each value is written according to its
    ''' .NET type.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        'Export As Spreadsheet
        appXL = CreateObject("Excel.Application")
        appXL.Visible = True
        wbXl = appXL.Workbooks.Add
        shXL = wbXl.ActiveSheet

        With DataGridView1
            For Each column In DataGridView1.Columns
                ' Excel cells are 1-based, so grid column index 0 lands in sheet column 1.
                shXL.Cells(1, column.Index + 1).Columns.AutoFit()
                shXL.Cells(1, column.Index + 1).Value = column.Name.ToString
                shXL.Cells(1, column.Index + 1).Font.Bold = True


            Next
            ' The row counter starts at 1, so row - 1 is the grid index and row + 1 is the sheet
            ' row below the header; grid row 0 becomes sheet row 2.
            For row As Integer = 1 To .RowCount
                For column As Integer = 0 To .ColumnCount - 1
                    ' Strings are stored with the text format "@", so Excel keeps values such as
                    ' leading-zero codes as written instead of turning them into numbers or dates.
                    If TypeOf .Rows(row - 1).Cells(column).Value Is String Then
                        Dim strValue As String = TryCast(.Rows(row - 1).Cells(column).Value, String)
                        If (strValue Is Nothing) Then
                            shXL.Cells(row + 1, column + 1).Value = " "
                        Else
                            shXL.Cells(row + 1, column + 1).NumberFormat = "@"
                            shXL.Cells(row + 1, column + 1).Value = strValue
                        End If


                    ElseIf TypeOf .Rows(row - 1).Cells(column).Value Is System.Int32 Then
                        ' Integers also get the text format before the value is written.
                        shXL.Cells(row + 1, column + 1).NumberFormat = "@"
                        Dim intValue As Integer = CType(.Rows(row - 1).Cells(column).Value, Integer)

                        shXL.Cells(row + 1, column + 1).Value = intValue
                    ElseIf TypeOf .Rows(row - 1).Cells(column).Value Is System.DateTime Then
                        ' Dates are written as Date values, so Excel stores them as dates rather
                        ' than as text.
                        Dim item As Date = CType(.Rows(row - 1).Cells(column).Value, Date)
                        shXL.Cells(row + 1, column + 1).Value = item
                    ElseIf TypeOf .Rows(row - 1).Cells(column).Value Is System.DateTime Then
                        Dim value As Date = CType(.Rows(row - 1).Cells(column).Value, Date)
                        shXL.Cells(row + 1, column + 1).Value = value
                        shXL.Cells(row + 1, column + 1).Alignment = Left
                    ElseIf TypeOf .Rows(row - 1).Cells(column).Value Is System.Decimal Then
                        Dim value As Decimal = CType(.Rows(row - 1).Cells(column).Value, Decimal)
                        shXL.Cells(row + 1, column + 1).Value = value
                    ElseIf TypeOf .Rows(row - 1).Cells(column).Value Is System.Double Then
                        Dim doubleValue As Double = CType(.Rows(row - 1).Cells(column).Value, Double)
                        shXL.Cells(row + 1, column + 1).value = doubleValue
                    End If

                Next

            Next


        End With


        ' With UserControl set to True, Excel stays open under the user's control after this code
        ' drops its references.
        appXL.Visible = True
        appXL.UserControl = True

        ' Clearing the fields releases this form's references to the Excel objects, while the
        ' workbook stays open in Excel.
        raXL = Nothing
        shXL = Nothing
        wbXl = Nothing
        appXL = Nothing


    End Sub

    ''' <summary>
    ''' Ends the whole application, closing all of its forms.
    ''' </summary>
    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click

        Application.Exit()
    End Sub

    ''' <summary>
    ''' Reloads the Grant department list for whichever account filter (RadioButton3, 4 or 5) is
    ''' checked. It does not test RadioButton1's own state, so it also runs, and loads Grant
    ''' departments, when RadioButton1 becomes unchecked.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        If (RadioButton3.Checked = True) Then


            CheckedListBox1.Items.Clear()
            Using con = New SqlConnection(connectionString)
                Using com = con.CreateCommand
                    com.CommandText = "Select distinct dm.Grant_Department from (select distinct Grant_department,PI_name from grant_mapping union select distinct Grant_department,PI_Name from grant_exception) dm inner join merged_data_table cd On cd.PI_Name = dm.PI_Name And  cd.Account_Number Like '51%' order by dm.Grant_Department"
                    com.CommandType = CommandType.Text
                    Using da = New SqlDataAdapter(com)
                        Using dt = New DataTable
                            da.Fill(dt)
                            If (dt.Rows.Count > 0) Then

                                For i = 0 To dt.Rows.Count - 1
                                    CheckedListBox1.Items.Add(CType(dt.Rows(i)("Grant_Department"), String), False)
                                Next
                            End If

                        End Using
                    End Using
                End Using

            End Using

        End If

        ' Same as RadioButton4's own reload: departments of PIs with an account not starting with
        ' "51".
        If RadioButton4.Checked = True Then


            CheckedListBox1.Items.Clear()
            Using con = New SqlConnection(connectionString)
                Using com = con.CreateCommand
                    com.CommandText = "Select distinct dm.Grant_Department from (select distinct Grant_department,PI_name from grant_mapping union select distinct Grant_department,PI_Name from grant_exception) dm inner join merged_data_table cd On cd.PI_Name = dm.PI_Name And  cd.Account_Number not Like '51%' order by dm.Grant_Department"
                    com.CommandType = CommandType.Text
                    Using da = New SqlDataAdapter(com)
                        Using dt = New DataTable
                            da.Fill(dt)
                            If (dt.Rows.Count > 0) Then

                                For i = 0 To dt.Rows.Count - 1
                                    CheckedListBox1.Items.Add(CType(dt.Rows(i)("Grant_Department"), String), False)
                                Next
                            End If

                        End Using
                    End Using
                End Using

            End Using

        End If

        ' With no account filter, every department in the Grant mapping and exception tables is
        ' listed.
        If RadioButton5.Checked = True Then

            CheckedListBox1.Items.Clear()
            Using con = New SqlConnection(connectionString)
                Using com = con.CreateCommand
                    com.CommandText = "Select distinct Grant_Department from (select distinct Grant_department,PI_name from grant_mapping union select distinct Grant_department,PI_Name from grant_exception) dd order by Grant_Department"
                    com.CommandType = CommandType.Text
                    Using da = New SqlDataAdapter(com)
                        Using dt = New DataTable
                            da.Fill(dt)
                            If (dt.Rows.Count > 0) Then

                                For i = 0 To dt.Rows.Count - 1
                                    CheckedListBox1.Items.Add(CType(dt.Rows(i)("Grant_Department"), String), False)
                                Next
                            End If

                        End Using
                    End Using
                End Using

            End Using

        End If



    End Sub

    ''' <summary>
    ''' NIH counterpart of RadioButton1's handler; it likewise does not test its own state and picks
    ''' its query from whichever account filter is checked.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton3.Checked = True Then


            CheckedListBox1.Items.Clear()
            Using con = New SqlConnection(connectionString)
                Using com = con.CreateCommand
                    com.CommandText = "Select distinct dm.NIH_Department from (select distinct nih_department,PI_name from nih_mapping union select distinct nih_department,PI_Name from nih_exception) dm inner join merged_data_table cd On cd.PI_Name = dm.PI_Name And  cd.Account_Number Like '51%' order by dm.NIH_Department"
                    com.CommandType = CommandType.Text
                    Using da = New SqlDataAdapter(com)
                        Using dt = New DataTable
                            da.Fill(dt)
                            If (dt.Rows.Count > 0) Then

                                For i = 0 To dt.Rows.Count - 1
                                    CheckedListBox1.Items.Add(CType(dt.Rows(i)("NIH_Department"), String), False)
                                Next
                            End If

                        End Using
                    End Using
                End Using

            End Using

        End If


        If RadioButton4.Checked = True Then


            CheckedListBox1.Items.Clear()
            Using con = New SqlConnection(connectionString)
                Using com = con.CreateCommand
                    com.CommandText = "Select distinct dm.NIH_Department from (select distinct nih_department,PI_name from nih_mapping union select distinct nih_department,PI_Name from nih_exception) dm inner join merged_data_table cd On cd.PI_Name = dm.PI_Name And  cd.Account_Number not Like '51%' order by dm.NIH_Department"
                    com.CommandType = CommandType.Text
                    Using da = New SqlDataAdapter(com)
                        Using dt = New DataTable
                            da.Fill(dt)
                            If (dt.Rows.Count > 0) Then

                                For i = 0 To dt.Rows.Count - 1
                                    CheckedListBox1.Items.Add(CType(dt.Rows(i)("NIH_Department"), String), False)
                                Next
                            End If

                        End Using
                    End Using
                End Using

            End Using

        End If


        If RadioButton5.Checked = True Then

            CheckedListBox1.Items.Clear()
            Using con = New SqlConnection(connectionString)
                Using com = con.CreateCommand
                    com.CommandText = "Select distinct NIH_Department from (select distinct nih_department,PI_name from nih_mapping union select distinct nih_department,PI_Name from nih_exception) dd order by NIH_Department"
                    com.CommandType = CommandType.Text
                    Using da = New SqlDataAdapter(com)
                        Using dt = New DataTable
                            da.Fill(dt)
                            If (dt.Rows.Count > 0) Then

                                For i = 0 To dt.Rows.Count - 1
                                    CheckedListBox1.Items.Add(CType(dt.Rows(i)("NIH_Department"), String), False)
                                Next
                            End If

                        End Using
                    End Using
                End Using

            End Using

        End If

    End Sub

    Private Sub RadioButton7_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton7.CheckedChanged

    End Sub

    ''' <summary>
    ''' Select-all for the sponsor checklist, using the same index loop as CheckBox1.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked = True Then


            For i = 0 To CheckedListBox3.Items.Count - 1
                CheckedListBox3.SetItemChecked(i, True)
            Next

        Else

            For i = 0 To CheckedListBox3.Items.Count - 1
                CheckedListBox3.SetItemChecked(i, False)
            Next


        End If
    End Sub

    ''' <summary>
    ''' Select-all for the column checklist; every checked name is then bracketed and selected from
    ''' dtt by Button1_Click.
    ''' </summary>
    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox4.CheckedChanged
        If CheckBox4.Checked = True Then


            For i = 0 To CheckedListBox4.Items.Count - 1
                CheckedListBox4.SetItemChecked(i, True)
            Next

        Else

            For i = 0 To CheckedListBox4.Items.Count - 1
                CheckedListBox4.SetItemChecked(i, False)
            Next


        End If
    End Sub

    Private Sub CheckedListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CheckedListBox1.SelectedIndexChanged

    End Sub


End Class
