' Lets the user pick a department, listed by either its grant department or its NIH department,
' and view the action amounts recorded for it in a SQL Server database. The load handler reads the
' connection string that every query uses, and the RadioButton1 change handler fills ComboBox1
' with department names. Button1 then either lists per-PI sums in DataGridView1 or puts a single
' department total in Label1. Which one depends on the radio-button choices and on whether the
' department name ends in "Clinical Trials". Button3 copies whatever the grid currently holds into
' a new Excel workbook through COM automation, so it exports the rows of the last per-PI query.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop

Public Class View_Department_Amount
    Dim connectionString As String
    Dim Queryy As String
    Dim APP As Excel.Application

    Dim worksheet As Excel.Worksheet
    Dim workbook As Excel.Workbook
    ' missing value can be used to represent a NULL value
    Dim misValue As Object = Reflection.Missing.Value

    'location of file to be exported
    Dim excelLocation As String = "U:\temp\123.xlsx"


    ''' <summary>
    ''' COM references to the Excel application, workbook and sheet used by the export in
    ''' Button3_Click; they are set there and cleared to Nothing at its end, so they carry no state
    ''' from one export to the next.
    ''' </summary>
    Dim appXL As Excel.Application
    Dim wbXl As Excel.Workbook
    Dim shXL As Excel.Worksheet
    Dim raXL As Excel.Range


    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub View_Department_Amount_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Every query in the form builds its connection from this value, so the other handlers
        ' rely on Load having run first; if there is no "research" entry the indexer returns
        ' Nothing and this line throws.
        connectionString = ConfigurationManager.ConnectionStrings("research").ConnectionString

    End Sub
    ''' <summary>
    ''' Fills ComboBox1 with the distinct department names from PI_Department_Mapping, taking
    ''' Grant_Department when RadioButton1 is checked and NIH_Department when RadioButton2 is
    ''' checked. The handler is wired only to RadioButton1, so the second block runs only when that
    ''' button's change event fires while RadioButton2 is already checked.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        ' The adapter's Fill opens and closes this connection itself, so it is never opened
        ' explicitly here.
        Dim conn As New SqlConnection(connectionString)

        If RadioButton1.Checked = True Then
            Dim query As String = "select distinct Grant_Department from PI_Department_Mapping"
            Dim adptr As New SqlDataAdapter(query, conn)
            Dim ds1 As New DataSet
            adptr.Fill(ds1, "PI_Department_Mapping")
            With ComboBox1
                .DataSource = ds1.Tables("PI_Department_Mapping")
                .DisplayMember = "Grant_Department"
                ' With an empty ValueMember the list carries no separate value, and Button1 reads
                ' the chosen department from ComboBox1.Text instead.
                .ValueMember = ""
                ' Selects the first department so Button1 has a name to query; if the table has no
                ' rows there is no item at index 0 and this assignment throws.
                .SelectedIndex = 0
            End With
        End If
        If RadioButton2.Checked = True Then
            Dim query As String = "select distinct NIH_Department from PI_Department_Mapping"
            Dim adptr As New SqlDataAdapter(query, conn)
            Dim ds As New DataSet
            adptr.Fill(ds, "PI_Department_Mapping")
            With ComboBox1
                .DataSource = ds.Tables("PI_Department_Mapping")
                .DisplayMember = "NIH_Department"
                .ValueMember = ""
                .SelectedIndex = 0
            End With
        End If

    End Sub

    ''' <summary>
    ''' Runs the report for the department named in ComboBox1.Text. RadioButton1 or RadioButton2
    ''' decides whether the name is matched against the Grant or the NIH department column.
    ''' RadioButton4 shows per-PI sums in the grid, while RadioButton3 hides the grid and export
    ''' button and shows one total in Label1. For totals, names ending in "Clinical Trials" are read
    ''' from the clinical views and all other names from the non-clinical views.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If RadioButton1.Checked = True Then
            If RadioButton4.Checked = True Then
                ' Clearing the old binding first means a query that throws leaves an empty grid
                ' rather than the previous department's rows.
                DataGridView1.DataSource = Nothing
                DataGridView1.Visible = True
                Button3.Visible = True
                Label1.Visible = False
                Label2.Visible = False
                ' Both branches of this test run the same per-PI query; only the RadioButton3
                ' totals below depend on the "Clinical Trials" suffix.
                If ComboBox1.Text.EndsWith("Clinical Trials") = True Then
                    Using con1 As New SqlConnection(connectionString)
                        Using cmd1 As SqlCommand = con1.CreateCommand()

                            ' Joins each mapping row to CleanDataView on both department and PI
                            ' name, then sums Current_Action_Amount per PI. For example, a PI with
                            ' two matching rows of 100 and 250 appears once with Action_Amount
                            ' 350, and a PI with no matching rows is dropped by the inner join.
                            cmd1.CommandText = "select dm.PI_Name, dm.Grant_Department,sum(cd.Current_Action_Amount) AS Action_Amount from PI_Department_mapping dm inner join CleanDataView cd on cd.Department = dm.Grant_Department and cd.PI_Name = dm.PI_Name and dm.Grant_Department = @department  group by dm.PI_Name,dm.Grant_Department order by dm.PI_Name"
                            cmd1.Parameters.AddWithValue("@department", ComboBox1.Text)
                            cmd1.CommandType = CommandType.Text
                            Using da As New SqlDataAdapter(cmd1)
                                Using dt As New DataTable()
                                    da.Fill(dt)
                                    ' The grid stays bound to this table after the Using block
                                    ' ends, and Button3 later reads the rows back through the
                                    ' grid.
                                    DataGridView1.DataSource = dt
                                End Using
                            End Using
                        End Using
                    End Using
                Else
                    Using con1 As New SqlConnection(connectionString)
                        Using cmd1 As SqlCommand = con1.CreateCommand()

                            cmd1.CommandText = "select dm.PI_Name, dm.Grant_Department,sum(cd.Current_Action_Amount) as Action_Amount from PI_Department_mapping dm inner join CleanDataView cd on cd.Department = dm.Grant_Department and cd.PI_Name = dm.PI_Name and dm.Grant_Department = @department  group by dm.PI_Name,dm.Grant_Department order by dm.PI_Name"
                            cmd1.Parameters.AddWithValue("@department", ComboBox1.Text)
                            cmd1.CommandType = CommandType.Text
                            Using da As New SqlDataAdapter(cmd1)
                                Using dt As New DataTable()
                                    da.Fill(dt)
                                    DataGridView1.DataSource = dt
                                End Using
                            End Using
                        End Using
                    End Using
                End If
            End If
            If RadioButton3.Checked = True Then
                DataGridView1.Visible = False

                Button3.Visible = False

                Label1.Visible = True
                Label2.Visible = True
                ' A name ending in "Clinical Trials" reads GrantClinicalTotal; any other name
                ' reads GrantnonClinicalTotal.
                If ComboBox1.Text.EndsWith("Clinical Trials") = True Then
                    Using con2 As New SqlConnection(connectionString)
                        Using cmd2 As SqlCommand = con2.CreateCommand()

                            ' Grouping by the one filtered department yields at most one row; when
                            ' no row matches, nothing comes back and ExecuteScalar returns
                            ' Nothing.
                            cmd2.CommandText = "select sum(Action_Amount) from GrantClinicalTotal where Grant_Department = @department group by Grant_Department"
                            cmd2.Parameters.AddWithValue("@department", ComboBox1.Text)
                            cmd2.CommandType = CommandType.Text
                            Try
                                con2.Open()
                                ' Convert.ToString turns both Nothing and a database NULL into an
                                ' empty string, which the next test treats as no amount.
                                Dim total As String = Convert.ToString(cmd2.ExecuteScalar())
                                If total = "" Then

                                    ' The Decimal zero is converted to the text "0", so a
                                    ' department with no total shows 0 rather than a blank label.
                                    Label1.Text = 0D
                                Else
                                    Label1.Text = total
                                End If

                            Catch ex As Exception
                                ' On failure Label1 is cleared, so no earlier total stands for this
                                ' department, and the message is shown.
                                Label1.Text = ""
                                MsgBox(ex.Message)
                            End Try
                        End Using
                    End Using
                Else
                    Using con2 As New SqlConnection(connectionString)
                        Using cmd2 As SqlCommand = con2.CreateCommand()

                            cmd2.CommandText = "select sum(Action_Amount) from GrantnonClinicalTotal where Grant_Department = @department group by Grant_Department"
                            cmd2.Parameters.AddWithValue("@department", ComboBox1.Text)
                            cmd2.CommandType = CommandType.Text
                            Try
                                con2.Open()
                                Dim total As String = Convert.ToString(cmd2.ExecuteScalar())
                                If total = "" Then

                                    Label1.Text = 0D
                                Else
                                    Label1.Text = total
                                End If

                            Catch ex As Exception
                                Label1.Text = ""
                                MsgBox(ex.Message)
                            End Try
                        End Using
                    End Using
                End If
            End If
        End If
        ' Mirrors the RadioButton1 block but filters on NIH_Department and reads the NIH total
        ' views; the two radio buttons are tested independently, so if both were checked both
        ' reports would run and the second would overwrite the first.
        If RadioButton2.Checked = True Then
            If RadioButton4.Checked = True Then
                DataGridView1.DataSource = Nothing
                DataGridView1.Visible = True
                Button3.Visible = True
                Label1.Visible = False
                Label2.Visible = False
                If ComboBox1.Text.EndsWith("Clinical Trials") = True Then
                    Using con1 As New SqlConnection(connectionString)
                        Using cmd1 As SqlCommand = con1.CreateCommand()

                            ' Same join as the grant version, but CleanDataView.Department is
                            ' matched against NIH_Department.
                            cmd1.CommandText = "select dm.PI_Name, dm.NIH_Department,sum(cd.Current_Action_Amount) as Action_Amount from PI_Department_mapping dm inner join CleanDataView cd on cd.Department = dm.NIH_Department and cd.PI_Name = dm.PI_Name and dm.NIH_Department = @department  group by dm.PI_Name,dm.NIH_Department order by dm.PI_Name"
                            cmd1.Parameters.AddWithValue("@department", ComboBox1.Text)
                            cmd1.CommandType = CommandType.Text
                            Using da As New SqlDataAdapter(cmd1)
                                Using dt As New DataTable()
                                    da.Fill(dt)
                                    DataGridView1.DataSource = dt
                                End Using
                            End Using
                        End Using
                    End Using
                Else
                    Using con1 As New SqlConnection(connectionString)
                        Using cmd1 As SqlCommand = con1.CreateCommand()

                            cmd1.CommandText = "select dm.PI_Name, dm.NIH_Department,sum(cd.Current_Action_Amount) as Action_amount from PI_Department_mapping dm inner join CleanDataView cd on cd.Department = dm.NIH_Department and cd.PI_Name = dm.PI_Name and dm.NIH_Department = @department  group by dm.PI_Name,dm.NIH_Department order by dm.PI_Name"
                            cmd1.Parameters.AddWithValue("@department", ComboBox1.Text)
                            cmd1.CommandType = CommandType.Text
                            Using da As New SqlDataAdapter(cmd1)
                                Using dt As New DataTable()
                                    da.Fill(dt)
                                    DataGridView1.DataSource = dt
                                End Using
                            End Using
                        End Using
                    End Using
                End If
            End If
            If RadioButton3.Checked = True Then
                DataGridView1.Visible = False
                Button3.Visible = False
                Label1.Visible = True
                Label2.Visible = True
                If ComboBox1.Text.EndsWith("Clinical Trials") = True Then
                    Using con2 As New SqlConnection(connectionString)
                        Using cmd2 As SqlCommand = con2.CreateCommand()

                            ' NIHClinicalTotal and NIHnonClinicalTotal are filtered by
                            ' NIH_Department, the same column ComboBox1 is filled from when
                            ' RadioButton2 is checked.
                            cmd2.CommandText = "select sum(Action_Amount) from NIHClinicalTotal where NIH_Department = @department group by NIH_Department"
                            cmd2.Parameters.AddWithValue("@department", ComboBox1.Text)
                            cmd2.CommandType = CommandType.Text
                            Try
                                con2.Open()
                                Dim total As String = Convert.ToString(cmd2.ExecuteScalar())
                                If total = "" Then

                                    Label1.Text = 0D
                                Else
                                    Label1.Text = total
                                End If

                            Catch ex As Exception
                                Label1.Text = ""
                                MsgBox(ex.Message)
                            End Try
                        End Using
                    End Using
                Else
                    Using con2 As New SqlConnection(connectionString)
                        Using cmd2 As SqlCommand = con2.CreateCommand()

                            cmd2.CommandText = "select sum(Action_Amount) from NIHnonClinicalTotal where NIH_Department = @department group by NIH_Department"
                            cmd2.Parameters.AddWithValue("@department", ComboBox1.Text)
                            cmd2.CommandType = CommandType.Text
                            Try
                                con2.Open()
                                Dim total As String = Convert.ToString(cmd2.ExecuteScalar())
                                If total = "" Then

                                    Label1.Text = 0D
                                Else
                                    Label1.Text = total
                                End If

                            Catch ex As Exception
                                Label1.Text = ""
                                MsgBox(ex.Message)
                            End Try
                        End Using
                    End Using
                End If
            End If
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        startup.Show()
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Ends the whole application, closing every open form rather than just this one.
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Copies the grid into a new, visible Excel workbook. Column names go in sheet row 1 in bold,
    ''' and grid row r-1 goes to sheet row r+1, so grid row 0 lands on row 2 and grid column 0 on
    ''' sheet column 1. Each cell is written according to the runtime type of its value.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        'instantiate application to excel
        appXL = CreateObject("Excel.Application")

        appXL.Visible = True

        'instantiate a new workbook
        wbXl = appXL.Workbooks.Add

        'instantiate worsheet
        shXL = wbXl.ActiveSheet

        'add column headers to excel sheet
        For Each col In DataGridView1.Columns
            shXL.Cells(1, col.Index + 1).Columns.AutoFit()
            ' Writes the column's Name; for columns generated from the query's DataTable, this is
            ' the SQL column name, such as Action_Amount.
            shXL.Cells(1, col.Index + 1).Value = col.Name.ToString
            shXL.Cells(1, col.Index + 1).Font.Bold = True
        Next

        'get the number of rows in gridview
        Dim rc As Integer = DataGridView1.RowCount

        'loop for each row
        For r As Integer = 1 To rc

            'loop for each column
            For c As Integer = 0 To DataGridView1.ColumnCount - 1

                'if cell contains string type
                If TypeOf (DataGridView1.Rows(r - 1).Cells(c).Value) Is String Then

                    'cast cell to string,
                    Dim content As String
                    ' Besides this String branch, only Integer, Date and Decimal values are
                    ' written; any other type, such as Double, Long or a DBNull from a NULL sum,
                    ' matches none of the tests, and its sheet cell stays empty.
                    content = TryCast(DataGridView1.Rows(r - 1).Cells(c).Value, String)

                    'write cell content to the sheet
                    If content Is Nothing Then
                        shXL.Cells(r + 1, c + 1).Value = " "
                    Else
                        'store cell as string(text)
                        shXL.Cells(r + 1, c + 1).NumberFormat = "@"

                        'write cell content as string
                        shXL.Cells(r + 1, c + 1).Value = content
                    End If

                ElseIf TypeOf (DataGridView1.Rows(r - 1).Cells(c).Value) Is Integer Then


                    'store cell as string(text)
                    shXL.Cells(r + 1, c + 1).NumberFormat = "@"

                    ' The "@" format set above makes Excel store the Integer as text rather than
                    ' as a number.
                    Dim content As Integer
                    content = DataGridView1.Rows(r - 1).Cells(c).Value

                    'write cell content as string
                    shXL.Cells(r + 1, c + 1).Value = content


                ElseIf TypeOf (DataGridView1.Rows(r - 1).Cells(c).Value) Is Date Then

                    ' Dates get no text format, so Excel keeps them as date values.
                    Dim content As Date
                    content = DataGridView1.Rows(r - 1).Cells(c).Value

                    'write cell content
                    shXL.Cells(r + 1, c + 1).Value = content


                ElseIf TypeOf (DataGridView1.Rows(r - 1).Cells(c).Value) Is Date Then

                    Dim content As Date
                    content = DataGridView1.Rows(r - 1).Cells(c).Value

                    'write cell content
                    shXL.Cells(r + 1, c + 1).Value = content

                    'adjust format
                    shXL.Cells(r + 1, c + 1).Alignment = Left


                ElseIf TypeOf (DataGridView1.Rows(r - 1).Cells(c).Value) Is Decimal Then
                    'store cell as string(text)
                    shXL.Cells(r + 1, c + 1).NumberFormat = "@"

                    ' The "@" format set just above means Excel treats the Decimal as text, so
                    ' amounts in this column will not add up in formulas until they are converted
                    ' back to numbers.
                    Dim content As Decimal
                    content = DataGridView1.Rows(r - 1).Cells(c).Value

                    'write cell content as string
                    shXL.Cells(r + 1, c + 1).Value = content

                End If
            Next

        Next

        appXL.Visible = True
        ' UserControl = True hands the Excel instance to the user, so it stays open after the
        ' references below are dropped.
        appXL.UserControl = True

        'clean-up
        raXL = Nothing
        ' Dropping these references ends the form's hold on the COM objects; nothing is saved
        ' here, so the exported data exists only in the open Excel window.
        shXL = Nothing
        wbXl = Nothing

        appXL = Nothing

    End Sub

    ''' <summary>
    ''' Changing the selection runs no query; the report is produced only when Button1 is clicked.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub
End Class
