' Lets a user pick principal investigators, a date range, a department mapping (grant or NIH) and
' an account filter, then runs a SQL Server query and shows the result in a grid. A second action
' copies the grid into a new Excel workbook. On load, the form fills the PI list and the column
' list from the database and stores the connection string in a field, which the query button reads
' later, so the load must run first. The query button builds parameterized SQL text from the
' checked items. It returns either per-award detail rows with chosen columns or per-PI department
' totals. The export copies whatever the grid currently holds, cell by cell.
Imports System.Data
Imports System.Data.SqlClient

Public Class PI

    ''' <summary>
    ''' Set from the "research" entry of the application config during load; every query click opens
    ''' a fresh connection from it.
    ''' </summary>
    Dim connectionString As String
    ''' <summary>
    ''' Final SQL text sent to the server; rebuilt on each query click, then extended with the
    ''' account filter in View by PI mode.
    ''' </summary>
    Dim Queryy As String
    ''' <summary>
    ''' First half of the detail query: an outer select of the chosen columns that opens a derived
    ''' table, followed by rows joined through the main mapping table.
    ''' </summary>
    Dim Queryy1 As String
    ''' <summary>
    ''' Second half of the detail query: rows joined through the exception table; it closes the
    ''' derived table under the alias dtt.
    ''' </summary>
    Dim Queryy2 As String

    'declaration for export to excel function
    Dim APP As Microsoft.Office.Interop.Excel.Application
    Dim worksheet As Microsoft.Office.Interop.Excel.Worksheet            'create a worksheet
    Dim workbook As Microsoft.Office.Interop.Excel.Workbook              'create a workbook
    Dim misValue As Object = System.Reflection.Missing.Value             'system uses a default value to represent absence of  value
    Dim excelLocation As String = "U:\temp\123.xlsx"

    ''' <summary>
    ''' Excel handles used by the export button; they are cleared at its end, so the form keeps no
    ''' reference to the workbook afterwards.
    ''' </summary>
    Dim appXL As Microsoft.Office.Interop.Excel.Application
    Dim wbXl As Microsoft.Office.Interop.Excel.Workbook
    Dim shXL As Microsoft.Office.Interop.Excel.Worksheet
    Dim raXL As Microsoft.Office.Interop.Excel.Range
    Private Sub GroupBox3_Enter(sender As Object, e As EventArgs) Handles GroupBox3.Enter

    End Sub

    ''' <summary>
    ''' Fills both checklists when the form opens. Both queries share one connection, which each
    ''' adapter Fill opens and closes on its own.
    ''' </summary>
    Private Sub PI_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        connectionString = ConfigurationManager.ConnectionStrings("research").ConnectionString

        Using con As New SqlConnection(connectionString)
            Using cmd As SqlCommand = con.CreateCommand()
                ' UNION drops duplicate names across the mapping and exception tables, and ORDER
                ' BY sorts the combined set, so each PI appears once in alphabetical order.
                cmd.CommandText = "select PI_name from grant_mapping union select distinct PI_name from grant_exception order by PI_Name"
                cmd.CommandType = CommandType.Text

                Using da As New SqlDataAdapter(cmd)
                    Using dt As New DataTable()
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            For i As Integer = 0 To dt.Rows.Count - 1 Step 1
                                ' Items start unchecked. The item text is later sent as a
                                ' parameter value, so it must match PI_Name in the tables exactly.
                                CheckedListBox1.Items.Add(CStr(dt.Rows(i)("PI_Name")), False)
                            Next
                        End If
                    End Using
                End Using
            End Using


            Using cmd As SqlCommand = con.CreateCommand()
                ' Offers the columns of merged_data_table as output columns, leaving out
                ' dept_original. There is no ORDER BY, so the list follows whatever order the
                ' server returns.
                cmd.CommandText = "SELECT COLUMN_NAME FROM research.INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = 'merged_data_table' and column_name <> 'dept_original'"
                cmd.CommandType = CommandType.Text

                Using da As New SqlDataAdapter(cmd)
                    Using dt As New DataTable()
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            For i As Integer = 0 To dt.Rows.Count - 1 Step 1
                                CheckedListBox4.Items.Add(CStr(dt.Rows(i)("COLUMN_NAME")), False)
                            Next
                        End If
                    End Using
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' View by PI mode shows the column picker and its group so output columns can be chosen.
    ''' </summary>
    Private Sub RadioButton6_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton6.CheckedChanged
        CheckedListBox4.Visible = True
        GroupBox5.Visible = True
    End Sub

    ''' <summary>
    ''' Total mode hides the column picker, because the totals query has a fixed column list.
    ''' </summary>
    Private Sub RadioButton7_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton7.CheckedChanged
        CheckedListBox4.Visible = False
        GroupBox5.Visible = False
    End Sub

    ''' <summary>
    ''' Chooses one of four queries from two radio groups: the mapping source (grant via
    ''' RadioButton1, NIH via RadioButton2) and the mode (detail via RadioButton6, totals via
    ''' RadioButton7). User values go in as parameters; only column names and parameter placeholders
    ''' are spliced into the text. The result replaces the grid's data source.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' attributes for selection start
        Dim columnList As String = ""
        Dim columnItem As Object
        Dim colChecked As Boolean = False
        ' The column list is built only in View by PI mode. In Total mode columnList stays empty and
        ' is never used.
        If RadioButton6.Checked = True Then

            ' CheckedItems follows list order, so output columns appear in the order shown on
            ' screen, not the order they were clicked.
            For Each columnItem In CheckedListBox4.CheckedItems
                ' Department is not selected by that name. It becomes the department column of the
                ' chosen mapping table, which the inner selects expose as Grant_Department or
                ' NIH_Department.
                If columnItem.ToString().Equals("Department") Then
                    colChecked = True
                    If RadioButton1.Checked = True Then
                        columnList = columnList & "Grant_department,"

                    End If
                    If RadioButton2.Checked = True Then
                        columnList = columnList & "NIH_department,"
                    End If
                Else
                    ' Every other name is bracket-quoted with any ']' doubled, so a]b becomes
                    ' [a]]b] and stays a single identifier. The outer select reads from the
                    ' derived table dtt, so each picked name must also appear in the inner select
                    ' lists.
                    colChecked = True
                    columnList = columnList & "[" & columnItem.ToString.Replace("]", "]]") & "],"

                End If
            Next

            If colChecked = True Then
                ' Drops the trailing comma. For example, picking Department and PI_Name in grant
                ' mode gives "Grant_department,[PI_Name]," and then "Grant_department,[PI_Name]".
                columnList = columnList.Substring(0, columnList.LastIndexOf(","))
            End If

        End If
        ' attributes for selection end


        'Getting the Pi_Names from the Checklist' 
        Dim piList As String = "("
        Dim piItem As Object
        Dim piChecked As Boolean = False
        ' Holds the checked names in placeholder order, so index p pairs with @pi plus p when
        ' parameters are bound later.
        Dim piNames As New List(Of String)
        For Each piItem In CheckedListBox1.CheckedItems
            piChecked = True
            ' The number comes from the list count before the name is added, so the first checked
            ' PI is @pi0, the second @pi1, and so on.
            piList = piList & "@pi" & piNames.Count & ", "
            piNames.Add(piItem.ToString)
        Next

        If piChecked = True Then
            ' This turns "(@pi0, @pi1, " into "(@pi0, @pi1)". With no PI checked, piList stays
            ' "(", and every query run is guarded by piChecked so that text never reaches the
            ' server.
            piList = piList.Substring(0, piList.LastIndexOf(","))
            piList = piList & ")"
        End If


        ' Getting dates for queries from date selectors
        Dim startDate As String = DateTimePicker1.Value.ToString("yyyy-MM-dd")
        Dim endDate As String = DateTimePicker2.Value.ToString("yyyy-MM-dd")
        ' A start later than the end is rejected with a message before any query text is built or
        ' run.
        If (DateTimePicker1.Value > DateTimePicker2.Value) Then
            MsgBox(" Date incompatibility")
        Else

            ' Queryy is assembled here only in View by PI mode; the totals branches below build
            ' their own text.
            If (RadioButton6.Checked = True) Then
                If RadioButton1.Checked = True Then

                    ' Grant detail, mapped PIs. Subquery c2 groups rows in the date window by
                    ' award and account, sums the three amounts and takes the latest notice date.
                    ' Joining back on that date keeps the latest row per award and account but
                    ' reports the window totals instead of its own amounts; rows that tie on the
                    ' latest date each come back. Example: actions of 100 and 50 on one award and
                    ' account give one row with the later action's details and an amount of 150.
                    Queryy1 = "select " + columnList + " from (" _
                        & " select c.Sponsor_Award_Number, c.Account_Number,c.KC_Award_Number, c.Document_Number,c.KC_Award_Version, c.PCR_ID, c.Award_Status,c.Award_Type,c.Activity_Type,c.Transaction_Type ," _
                        & "c2.amount As Current_Action_Amount, c2.dc as Direct_Cost, c2.dd as Indirect_direct_cost, c.Notice_Date, c.Project_Title,c.School, gm.Grant_Department,c.PI_Person_ID,c.PI_Name,c.Number_of_COPI," _
                        & "c.Sponsor_Code,c.Sponsor_Acronym,c.Sponsor_Name,c.Sponsor_Type,c.Prime_Sponsor_Code,c.Prime_Sponsor_Acronym,c.Prime_Sponsor_Name,c.Project_Start_Date," _
                        & "c.Current_Period_End_Date,c.Project_End_Date, c.Anticipated_Total, c.Obligated_Amount_To_Date,c.On_Campus_Rate,c.Off_Campus_Rate,c.Max_Account_Number,c.Co_PI_Name,c.Document_Finalized_Date" _
                        & " from merged_data_table c inner join" _
                        & " ( select Sponsor_Award_Number, Account_Number  ,max(Notice_Date) as max_date,sum(Current_Action_Amount) as amount,sum(Direct_Cost) as dc ,sum(Indirect_Direct_Cost) as dd" _
                        & " from merged_data_table" _
                        & " where Notice_Date between @noticestartdate and @noticeenddate" _
                        & " group by Sponsor_Award_Number, Account_Number ) c2" _
                        & " on c2.sponsor_award_number = c.sponsor_award_number and c2.Account_Number = c.Account_Number  and c2.max_date = c.notice_date" _
                        & " inner join Grant_mapping gm on c.PI_Name = gm.PI_Name and gm.PI_name in "

                    ' Same shape as the mapped half, but the exception table's department must
                    ' also equal the row's own Department, so an exception PI only picks up awards
                    ' from that department. Its select list matches the first half column for
                    ' column, as UNION requires.
                    Queryy2 = "select c.Sponsor_Award_Number, c.Account_Number,c.KC_Award_Number, c.Document_Number,c.KC_Award_Version, c.PCR_ID, c.Award_Status,c.Award_Type,c.Activity_Type,c.Transaction_Type ," _
                        & "c2.amount As Current_Action_Amount, c2.dc as Direct_Cost, c2.dd as Indirect_direct_cost, c.Notice_Date, c.Project_Title,c.School, gm.Grant_Department,c.PI_Person_ID,c.PI_Name,c.Number_of_COPI," _
                        & "c.Sponsor_Code,c.Sponsor_Acronym,c.Sponsor_Name,c.Sponsor_Type,c.Prime_Sponsor_Code,c.Prime_Sponsor_Acronym,c.Prime_Sponsor_Name,c.Project_Start_Date," _
                        & "c.Current_Period_End_Date,c.Project_End_Date, c.Anticipated_Total, c.Obligated_Amount_To_Date,c.On_Campus_Rate,c.Off_Campus_Rate,c.Max_Account_Number,c.Co_PI_Name,c.Document_Finalized_Date" _
                        & " from merged_data_table c inner join" _
                        & " ( select Sponsor_Award_Number, Account_Number , max(Notice_Date) as max_date,sum(Current_Action_Amount) as amount,sum(Direct_Cost) as dc ,sum(Indirect_Direct_Cost) as dd" _
                        & " from merged_data_table" _
                        & " where Notice_Date between @noticestartdate and @noticeenddate" _
                        & " group by Sponsor_Award_Number,Account_Number ) c2" _
                        & " on c2.sponsor_award_number = c.sponsor_award_number and c2.Account_Number = c.Account_Number  and c2.max_date = c.notice_date" _
                        & " inner join Grant_exception gm on c.PI_Name = gm.PI_Name and gm.Grant_Department= c.Department and  gm.PI_name in "
                End If
                If RadioButton2.Checked = True Then
                    ' NIH detail: the same as the grant version except the department comes from
                    ' NIH_mapping and is exposed as NIH_Department.
                    Queryy1 = "select " + columnList + " from (" _
                        & " select c.Sponsor_Award_Number, c.Account_Number,c.KC_Award_Number, c.Document_Number,c.KC_Award_Version, c.PCR_ID, c.Award_Status,c.Award_Type,c.Activity_Type,c.Transaction_Type ," _
                        & "c2.amount As Current_Action_Amount, c2.dc as Direct_Cost, c2.dd as Indirect_direct_cost, c.Notice_Date, c.Project_Title,c.School, gm.NIH_Department,c.PI_Person_ID,c.PI_Name,c.Number_of_COPI," _
                        & "c.Sponsor_Code,c.Sponsor_Acronym,c.Sponsor_Name,c.Sponsor_Type,c.Prime_Sponsor_Code,c.Prime_Sponsor_Acronym,c.Prime_Sponsor_Name,c.Project_Start_Date," _
                        & "c.Current_Period_End_Date,c.Project_End_Date, c.Anticipated_Total, c.Obligated_Amount_To_Date,c.On_Campus_Rate,c.Off_Campus_Rate,c.Max_Account_Number,c.Co_PI_Name,c.Document_Finalized_Date" _
                        & " from merged_data_table c inner join" _
                        & " ( select Sponsor_Award_Number, Account_Number  ,max(Notice_Date) as max_date,sum(Current_Action_Amount) as amount,sum(Direct_Cost) as dc ,sum(Indirect_Direct_Cost) as dd" _
                        & " from merged_data_table" _
                        & " where Notice_Date between @noticestartdate and @noticeenddate" _
                        & " group by Sponsor_Award_Number, Account_Number ) c2" _
                        & " on c2.sponsor_award_number = c.sponsor_award_number and c2.Account_Number = c.Account_Number  and c2.max_date = c.notice_date" _
                        & " inner join NIH_mapping gm on c.PI_Name = gm.PI_Name and gm.PI_name in "

                    ' NIH exception half, matched on NIH_Department against the row's Department.
                    Queryy2 = "select c.Sponsor_Award_Number, c.Account_Number,c.KC_Award_Number, c.Document_Number,c.KC_Award_Version, c.PCR_ID, c.Award_Status,c.Award_Type,c.Activity_Type,c.Transaction_Type ," _
                        & "c2.amount As Current_Action_Amount, c2.dc as Direct_Cost, c2.dd as Indirect_direct_cost, c.Notice_Date, c.Project_Title,c.School, gm.NIH_Department,c.PI_Person_ID,c.PI_Name,c.Number_of_COPI," _
                        & "c.Sponsor_Code,c.Sponsor_Acronym,c.Sponsor_Name,c.Sponsor_Type,c.Prime_Sponsor_Code,c.Prime_Sponsor_Acronym,c.Prime_Sponsor_Name,c.Project_Start_Date," _
                        & "c.Current_Period_End_Date,c.Project_End_Date, c.Anticipated_Total, c.Obligated_Amount_To_Date,c.On_Campus_Rate,c.Off_Campus_Rate,c.Max_Account_Number,c.Co_PI_Name,c.Document_Finalized_Date" _
                        & " from merged_data_table c inner join" _
                        & " ( select Sponsor_Award_Number, Account_Number , max(Notice_Date) as max_date,sum(Current_Action_Amount) as amount,sum(Direct_Cost) as dc ,sum(Indirect_Direct_Cost) as dd" _
                        & " from merged_data_table" _
                        & " where Notice_Date between @noticestartdate and @noticeenddate" _
                        & " group by Sponsor_Award_Number,Account_Number ) c2" _
                        & " on c2.sponsor_award_number = c.sponsor_award_number and c2.Account_Number = c.Account_Number  and c2.max_date = c.notice_date" _
                        & " inner join NIH_exception gm on c.PI_Name = gm.PI_Name and gm.NIH_Department= c.Department and  gm.PI_name in "

                End If
                ' The first half ends open inside the derived table. The closing parenthesis and
                ' alias dtt come after the second half, so the outer column list wraps the union
                ' of both halves. UNION also merges rows that are identical in both halves.
                Queryy1 = Queryy1 + piList + " "
                Queryy2 = Queryy2 + piList + " ) dtt"
                Queryy = Queryy1 + " Union " + Queryy2

            End If

            ' The grant block here and the NIH block below differ only in table and column names.
            If RadioButton1.Checked = True Then
                If RadioButton6.Checked = True Then
                    ' Detail needs at least one PI and one column; otherwise the IN list or the
                    ' select list would be empty, so a message is shown instead.
                    If piChecked = True And colChecked = True Then

                        Using con As New SqlConnection(connectionString)
                            Using cmd As SqlCommand = con.CreateCommand()
                                ' The account filter applies to the outer select on dtt. With
                                ' RadioButton5, neither branch adds WHERE or ORDER BY, so all
                                ' accounts come back in no set order.
                                If RadioButton3.Checked = True Then
                                    Queryy = Queryy & " where Account_Number like '51%' order by PI_name"
                                End If
                                If RadioButton4.Checked = True Then
                                    Queryy = Queryy & " where Account_Number not like '51%' order by PI_name"
                                End If
                                cmd.CommandText = Queryy
                                ' AddWithValue types both dates as strings; the server converts
                                ' them when comparing with Notice_Date.
                                cmd.Parameters.AddWithValue("@noticestartdate", startDate)
                                cmd.Parameters.AddWithValue("@noticeenddate", endDate)
                                ' Binds one parameter per placeholder in piList. Names and count
                                ' must stay in step with it, because a placeholder without a
                                ' parameter makes the server reject the command.
                                For p As Integer = 0 To piNames.Count - 1
                                    cmd.Parameters.AddWithValue("@pi" & p, piNames(p))
                                Next
                                cmd.CommandType = CommandType.Text
                                Using da As New SqlDataAdapter(cmd)
                                    Using dt As New DataTable()
                                        ' Fill opens and closes the connection itself; binding the
                                        ' table replaces whatever the grid showed before.
                                        da.Fill(dt)
                                        DataGridView1.DataSource = dt
                                    End Using
                                End Using
                            End Using
                        End Using
                    Else
                        MsgBox("Please select at least one item in checkbox")
                    End If

                End If
                If RadioButton7.Checked = True Then
                    ' Totals need at least one checked PI; no columns are involved.
                    If piChecked = True Then
                        ' The extra AND clause is spliced into both join conditions, so the
                        ' account test applies to each half of the union; RadioButton5 leaves it
                        ' empty.
                        Dim q_extra As String = ""
                        If RadioButton3.Checked = True Then
                            q_extra = " and cd.Account_Number like '51%' "
                        End If
                        If RadioButton4.Checked = True Then
                            q_extra = " and cd.Account_Number not like '51%' "
                        End If
                        If RadioButton5.Checked = True Then
                            q_extra = ""
                        End If

                        ' Sums the three amounts per PI and mapped department over the date
                        ' window. The first half takes PIs from Grant_mapping; the second takes
                        ' them from Grant_Exception, limited to rows whose Department equals the
                        ' exception's department. UNION merges the halves, so identical rows from
                        ' both appear once.
                        Queryy = "select cd.PI_Name,dm.Grant_Department ,sum(cd.Current_Action_Amount) as Current_Action_Amount, sum(cd.Direct_Cost) as Direct_Cost, sum(cd.Indirect_Direct_Cost) as Indirect_Direct_Cost from merged_data_table cd inner join Grant_mapping dm" _
                            & " on dm.PI_Name = cd.PI_Name" _
                            & " and cd.Notice_Date between @noticestartdate and @noticeenddate " _
                            & q_extra _
                            & " and cd.PI_Name in " + piList _
                            & " group by dm.Grant_Department,cd.PI_Name union" _
                            & " select cd.PI_Name,dm.Grant_Department ,sum(cd.Current_Action_Amount) as Current_Action_Amount, sum(cd.Direct_Cost) as Direct_Cost, sum(cd.Indirect_Direct_Cost) as Indirect_Direct_Cost from merged_data_table cd inner join Grant_Exception dm" _
                            & " on dm.PI_Name = cd.PI_Name" _
                            & " and dm.Grant_Department = cd.Department " _
                            & q_extra _
                            & " and Notice_Date between @noticestartdate and @noticeenddate" _
                            & " and dm.PI_Name in " + piList _
                            & " group by dm.Grant_Department,cd.PI_Name"
                        Using con As New SqlConnection(connectionString)
                            Using cmd As SqlCommand = con.CreateCommand()
                                cmd.CommandText = Queryy
                                cmd.Parameters.AddWithValue("@noticestartdate", startDate)
                                cmd.Parameters.AddWithValue("@noticeenddate", endDate)
                                For p As Integer = 0 To piNames.Count - 1
                                    cmd.Parameters.AddWithValue("@pi" & p, piNames(p))
                                Next
                                cmd.CommandType = CommandType.Text
                                Using da As New SqlDataAdapter(cmd)
                                    Using dt As New DataTable()
                                        da.Fill(dt)
                                        DataGridView1.DataSource = dt
                                    End Using
                                End Using
                            End Using
                        End Using
                    Else
                        MsgBox("Please select at least one PI")
                    End If
                End If
            End If

            ' NIH source: the same two modes as the grant block above, run against the NIH tables.
            If RadioButton2.Checked = True Then
                If RadioButton6.Checked = True Then
                    If piChecked = True And colChecked = True Then


                        Using con As New SqlConnection(connectionString)
                            Using cmd As SqlCommand = con.CreateCommand()
                                If RadioButton3.Checked = True Then
                                    Queryy = Queryy & " where Account_Number like '51%' order by PI_name"
                                End If
                                If RadioButton4.Checked = True Then
                                    Queryy = Queryy & " where Account_Number not like '51%' order by PI_name"
                                End If
                                cmd.CommandText = Queryy
                                cmd.Parameters.AddWithValue("@noticestartdate", startDate)
                                cmd.Parameters.AddWithValue("@noticeenddate", endDate)
                                For p As Integer = 0 To piNames.Count - 1
                                    cmd.Parameters.AddWithValue("@pi" & p, piNames(p))
                                Next
                                cmd.CommandType = CommandType.Text
                                Using da As New SqlDataAdapter(cmd)
                                    Using dt As New DataTable()
                                        da.Fill(dt)
                                        DataGridView1.DataSource = dt
                                    End Using
                                End Using
                            End Using
                        End Using
                    Else
                        MsgBox("Please select at least one item in checkbox")
                    End If
                End If
                If RadioButton7.Checked = True Then
                    If piChecked = True Then
                        Dim q_extra As String = ""
                        If RadioButton3.Checked = True Then
                            q_extra = " and cd.Account_Number like '51%' "
                        End If
                        If RadioButton4.Checked = True Then
                            q_extra = " and cd.Account_Number not like '51%' "
                        End If
                        If RadioButton5.Checked = True Then
                            q_extra = ""
                        End If
                        ' NIH totals mirror the grant totals, using NIH_mapping and NIH_Exception
                        ' and grouping by NIH_Department.
                        Queryy = "select cd.PI_Name,dm.NIH_Department ,sum(cd.Current_Action_Amount) as Current_Action_Amount, sum(cd.Direct_Cost) as Direct_Cost, sum(cd.Indirect_Direct_Cost) as Indirect_Direct_Cost from merged_data_table cd inner join NIH_mapping dm" _
                            & " on dm.PI_Name = cd.PI_Name" _
                            & " and cd.Notice_Date between @noticestartdate and @noticeenddate " _
                            & q_extra _
                            & " and cd.PI_Name in " + piList _
                            & " group by dm.NIH_Department,cd.PI_Name union" _
                            & " select cd.PI_Name,dm.NIH_Department ,sum(cd.Current_Action_Amount) as Current_Action_Amount, sum(cd.Direct_Cost) as Direct_Cost, sum(cd.Indirect_Direct_Cost) as Indirect_Direct_Cost from merged_data_table cd inner join NIH_Exception dm" _
                            & " on dm.PI_Name = cd.PI_Name" _
                            & " and dm.NIH_Department = cd.Department " _
                            & q_extra _
                            & " and Notice_Date between @noticestartdate and @noticeenddate" _
                            & " and dm.PI_Name in " + piList _
                            & " group by dm.NIH_Department,cd.PI_Name"

                        Using con As New SqlConnection(connectionString)
                            Using cmd As SqlCommand = con.CreateCommand()
                                cmd.CommandText = Queryy
                                cmd.Parameters.AddWithValue("@noticestartdate", startDate)
                                cmd.Parameters.AddWithValue("@noticeenddate", endDate)
                                For p As Integer = 0 To piNames.Count - 1
                                    cmd.Parameters.AddWithValue("@pi" & p, piNames(p))
                                Next
                                cmd.CommandType = CommandType.Text
                                Using da As New SqlDataAdapter(cmd)
                                    Using dt As New DataTable()
                                        da.Fill(dt)
                                        DataGridView1.DataSource = dt
                                    End Using
                                End Using
                            End Using
                        End Using
                    Else
                        MsgBox("please select atleast one PI")
                    End If

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens a visible new Excel instance and fills the active sheet of a new workbook. Column
    ''' names go in row 1 in bold; grid row i goes to sheet row i + 1, and column j to column j + 1,
    ''' because Excel cells start at 1.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        appXL = CreateObject("Excel.Application")
        appXL.Visible = True
        wbXl = appXL.Workbooks.Add
        shXL = wbXl.ActiveSheet

        'Export Column names to excel

        With DataGridView1
            ' Header text is the grid column's Name; for a grid bound to a query result, that is
            ' the result column name.
            For Each dc As Object In DataGridView1.Columns
                shXL.Cells(1, dc.Index + 1).Columns.AutoFit()
                shXL.Cells(1, dc.Index + 1).Value = dc.Name.ToString()
                shXL.Cells(1, dc.Index + 1).Font.Bold = True
            Next

            'Export data to excel from DataGridView
            Dim iRowCount As Integer = .RowCount
            For i As Integer = 1 To iRowCount
                For j As Integer = 0 To .ColumnCount - 1
                    ' Each cell is written according to its runtime type. A value that matches
                    ' none of the tests, such as a database null or a Boolean, leaves its Excel
                    ' cell empty.
                    If TypeOf (.Rows(i - 1).Cells(j).Value) Is String Then
                        Dim strValue = TryCast(.Rows(i - 1).Cells(j).Value, String)
                        If strValue Is Nothing Then
                            shXL.Cells(i + 1, j + 1).Value = " "
                        Else
                            ' The text format is set before the value, so Excel keeps strings such
                            ' as codes with leading zeros as text instead of converting them to
                            ' numbers or dates.
                            shXL.Cells(i + 1, j + 1).NumberFormat = "@"
                            shXL.Cells(i + 1, j + 1).Value = strValue
                        End If
                    ElseIf TypeOf (.Rows(i - 1).Cells(j).Value) Is Integer Then
                        shXL.Cells(i + 1, j + 1).NumberFormat = "@"
                        Dim iValue As Integer = CInt(.Rows(i - 1).Cells(j).Value)
                        shXL.Cells(i + 1, j + 1).Value = iValue
                    ElseIf TypeOf (.Rows(i - 1).Cells(j).Value) Is Date Then
                        ' Dates are assigned as Date values, so Excel stores them as dates rather
                        ' than text.
                        Dim datevalue As Date = CDate(.Rows(i - 1).Cells(j).Value)
                        shXL.Cells(i + 1, j + 1).Value = datevalue
                    ElseIf TypeOf (.Rows(i - 1).Cells(j).Value) Is DateTime Then
                        Dim datevalue As Date = CDate(.Rows(i - 1).Cells(j).Value)
                        shXL.Cells(i + 1, j + 1).Value = datevalue
                        shXL.Cells(i + 1, j + 1).Alignment = Me.Left
                    ElseIf TypeOf (.Rows(i - 1).Cells(j).Value) Is Decimal Then
                        ' Decimal and Double values go in as numbers with Excel's default format.
                        Dim decValue = CDec(.Rows(i - 1).Cells(j).Value)
                        shXL.Cells(i + 1, j + 1).Value = decValue
                    ElseIf TypeOf (.Rows(i - 1).Cells(j).Value) Is Double Then
                        Dim doubleValue = CDbl(.Rows(i - 1).Cells(j).Value)
                        shXL.Cells(i + 1, j + 1).value = doubleValue
                    End If

                Next
            Next
        End With
        appXL.Visible = True
        ' With UserControl set to True, the Excel window stays open under the user's control after
        ' the references below are released.
        appXL.UserControl = True


        'Perform cleanup task

        raXL = Nothing


        shXL = Nothing
        wbXl = Nothing
        appXL = Nothing
    End Sub

    ''' <summary>
    ''' Returns to the startup form by hiding this one; this instance stays in memory and keeps its
    ''' selections.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Me.Hide()
        startup.Show()

    End Sub

    ''' <summary>
    ''' Ends the application, which closes every open form, including hidden ones.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Hide()
        Application.Exit()

    End Sub
    ''' <summary>
    ''' Select-all for the PI list: checking or unchecking the box sets every PI item to the same
    ''' state.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            For i = 0 To CheckedListBox1.Items.Count - 1
                CheckedListBox1.SetItemChecked(i, True)
            Next i
        Else
            For i = 0 To CheckedListBox1.Items.Count - 1
                CheckedListBox1.SetItemChecked(i, False)
            Next i
        End If
    End Sub

    ''' <summary>
    ''' The same select-all behaviour for the output column list.
    ''' </summary>
    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox4.CheckedChanged
        If CheckBox4.Checked = True Then
            For i = 0 To CheckedListBox4.Items.Count - 1
                CheckedListBox4.SetItemChecked(i, True)
            Next i
        Else
            For i = 0 To CheckedListBox4.Items.Count - 1
                CheckedListBox4.SetItemChecked(i, False)
            Next i
        End If
    End Sub

End Class
