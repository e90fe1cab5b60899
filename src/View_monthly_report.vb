' Loads three twelve-month windows of monthly summed amounts from a SQL Server table into three
' grids when the form loads. It then lets the user copy any grid into a new Excel workbook, plot
' all three on one chart and save that chart as a PNG. The grids are the shared state: Load fills
' them, and the export and chart handlers read rows and cells back from them, so those handlers
' depend on Load having bound data first. The chart handler reads the first column as text and the
' second as a decimal, matching the two columns the queries return. The export handlers share the
' appXL, wbXl and shXL fields only for the length of one click.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Public Class View_monthly_report
    ''' <summary>
    ''' Set once in Load and reused for all three queries.
    ''' </summary>
    Dim connectionString As String
    Dim Queryy As String
    ''' <summary>
    ''' Declared only, so no Excel instance starts with the form; each export creates its own.
    ''' </summary>
    Dim APP As Excel.Application
    Dim worksheet As Excel.Worksheet
    Dim workbook As Excel.Workbook
    Dim misValue As Object = System.Reflection.Missing.Value
    Dim excelLocation As String = "U:\temp\123.xlsx"
    ''' <summary>
    ''' These three fields are set at the start of an export click and reset to Nothing at its end,
    ''' so they hold nothing between clicks.
    ''' </summary>
    Dim appXL As Excel.Application
    Dim wbXl As Excel.Workbook
    Dim shXL As Excel.Worksheet
    Dim raXL As Excel.Range

    ''' <summary>
    ''' Runs three queries in turn, each on its own connection, and binds one result table per grid.
    ''' DataGridView3 gets the earliest window, DataGridView1 the middle one and DataGridView2 the
    ''' latest.
    ''' </summary>
    Private Sub View_monthly_report_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' If the config has no "research" entry, the indexer returns Nothing and this line throws
        ' before any query runs.
        connectionString = ConfigurationManager.ConnectionStrings("research").ConnectionString


        Using myConnection As New SqlConnection(connectionString)
            Using myCommand As SqlCommand = myConnection.CreateCommand()
                ' Time_Period is the month name, a hyphen and the year. Rows are grouped by month
                ' and year, then sorted by year and by month number, which is recovered by casting
                ' the month name plus ' 1900' to a date. For example, 'August 1900' gives 8 and
                ' 'July 1900' gives 7, so July precedes August instead of following it
                ' alphabetically, and the window runs July to December and then January to June.
                myCommand.CommandText = "select Convert(nvarchar(50),DATENAME(MONTH, Notice_Date))+'-'+Convert(nvarchar(50),DATENAME(YEAR, Notice_Date)) as Time_Period, SUM(Current_Action_Amount) AS Total_Amount FROM merged_data_table where Notice_Date between '2014-07-01' and '2015-06-30' GROUP BY DATENAME(month, Notice_Date), DATENAME(YEAR, Notice_Date) order by DATENAME(YEAR, Notice_Date),DATEPART(MONTH,CAST(DATENAME(month, Notice_Date)+ ' 1900' AS DATETIME)) asc"
                myCommand.CommandType = CommandType.Text

                Using da As New SqlDataAdapter(myCommand)
                    Using dt As New DataTable()
                        ' Fill opens and closes the connection itself, so no explicit Open call is
                        ' needed.
                        da.Fill(dt)
                        DataGridView1.DataSource = dt
                    End Using
                End Using
            End Using
        End Using



        Using myConnection As New SqlConnection(connectionString)
            Using myCommand As SqlCommand = myConnection.CreateCommand()
                ' Same query as above over the following twelve-month window; this grid feeds the
                ' FY16 series.
                myCommand.CommandText = "select Convert(nvarchar(50),DATENAME(MONTH, Notice_Date))+'-'+Convert(nvarchar(50),DATENAME(YEAR, Notice_Date)) as Time_Period, SUM(Current_Action_Amount) AS Total_Amount FROM merged_data_table where Notice_Date between '2015-07-01' and '2016-06-30' GROUP BY DATENAME(month, Notice_Date), DATENAME(YEAR, Notice_Date) order by DATENAME(YEAR, Notice_Date),DATEPART(MONTH,CAST(DATENAME(month, Notice_Date)+ ' 1900' AS DATETIME)) asc"
                myCommand.CommandType = CommandType.Text

                Using da As New SqlDataAdapter(myCommand)
                    Using dt As New DataTable()
                        da.Fill(dt)
                        DataGridView2.DataSource = dt
                    End Using
                End Using
            End Using
        End Using

        Using myConnection As New SqlConnection(connectionString)
            Using myCommand As SqlCommand = myConnection.CreateCommand()
                ' Same query over the preceding twelve-month window; this grid feeds the FY14
                ' series.
                myCommand.CommandText = "select Convert(nvarchar(50),DATENAME(MONTH, Notice_Date))+'-'+Convert(nvarchar(50),DATENAME(YEAR, Notice_Date)) as Time_Period, SUM(Current_Action_Amount) AS Total_Amount FROM merged_data_table where Notice_Date between '2013-07-01' and '2014-06-30' GROUP BY DATENAME(month, Notice_Date), DATENAME(YEAR, Notice_Date) order by DATENAME(YEAR, Notice_Date),DATEPART(MONTH,CAST(DATENAME(month, Notice_Date)+ ' 1900' AS DATETIME)) asc"
                myCommand.CommandType = CommandType.Text

                Using da As New SqlDataAdapter(myCommand)
                    Using dt As New DataTable()
                        da.Fill(dt)
                        DataGridView3.DataSource = dt
                    End Using
                End Using
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Copies DataGridView1 into a fresh worksheet. Row 1 holds the column names in bold. Grid row
    ''' i goes to sheet row i + 1 and grid column j to sheet column j + 1, so grid cell (0, 0) lands
    ''' on A2.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Start Excel and get Application object.
        appXL = CreateObject("Excel.Application")
        appXL.Visible = True

        ' Add a new workbook.
        wbXl = appXL.Workbooks.Add
        shXL = wbXl.ActiveSheet

        With DataGridView1
            For Each dc As Object In .Columns
                shXL.Cells(1, dc.Index + 1).Columns.AutoFit
                shXL.Cells(1, dc.Index + 1).Value = dc.Name.ToString()
                shXL.Cells(1, dc.Index + 1).Font.Bold = True
            Next

            Dim iRowCount As Integer = .RowCount
            For i = 1 To iRowCount
                For j = 0 To .ColumnCount - 1
                    ' The type checks run in order. A cell matching none of them, such as DBNull
                    ' from a SUM over only null amounts, leaves its sheet cell empty.
                    If TypeOf .Rows(i - 1).Cells(j).Value Is String Then
                        Dim StringData As String = TryCast(.Rows(i - 1).Cells(j).Value, String)
                        If StringData Is Nothing Then
                            shXL.Cells(i + 1, j + 1).Value = " "
                        Else
                            ' The "@" format marks the cell as text, so a period label is stored
                            ' as written instead of being reinterpreted by Excel.
                            shXL.Cells(i + 1, j + 1).NumberFormat = "@"
                            shXL.Cells(i + 1, j + 1).Value = StringData
                        End If

                    ElseIf TypeOf .Rows(i - 1).Cells(j).Value Is Integer Then
                        shXL.Cells(i + 1, j + 1).NumberFormat = "@"
                        Dim IntData As Integer = CInt(.Rows(i - 1).Cells(j).Value)
                        shXL.Cells(i + 1, j + 1).Value = IntData

                    ElseIf TypeOf .Rows(i - 1).Cells(j).Value Is DateTime Then
                        Dim DateData As DateTime = CDate(.Rows(i - 1).Cells(j).Value)

                        shXL.Cells(i + 1, j + 1).Value = DateData

                    ElseIf TypeOf .Rows(i - 1).Cells(j).Value Is DateTime Then
                        'A Date value.
                        Dim DateData As DateTime = CDate(.Rows(i - 1).Cells(j).Value)
                        shXL.Cells(i + 1, j + 1).Value = DateData
                        shXL.Cells(i + 1, j + 1).Alignment = Me.Left
                    ElseIf (TypeOf .Rows(i - 1).Cells(j).Value Is Decimal) Then
                        'A Decimal value.
                        Dim DeciData As Decimal = CDec(.Rows(i - 1).Cells(j).Value)
                        ' The summed amount is written as a number here, so Excel can total or
                        ' chart it.
                        shXL.Cells(i + 1, j + 1).Value = DeciData
                    End If
                Next
            Next
        End With

        appXL.Visible = True
        ' With UserControl set, the Excel instance stays open for the user after this method drops
        ' its references below.
        appXL.UserControl = True

        ' release object references.
        raXL = Nothing
        shXL = Nothing
        wbXl = Nothing
        appXL = Nothing

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Hides rather than closes this form, so its grids keep their data if it is shown again.
        Me.Hide()
        startup.Show()

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Ends the whole application, closing every open form, not only this one.
        Application.Exit()
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Draws all three years on one chart. The points of an earlier click are cleared first, so a
    ''' repeated click redraws the same bars.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Chart1.Visible = True
        ' Button5 becomes visible along with the chart, so the save option appears once a chart
        ' has been drawn.
        Button5.Visible = True
        For Each series In Chart1.Series
            series.Points.Clear()
        Next

        Dim sum As Decimal = 0
        With DataGridView1
            For i = 1 To .RowCount
                ' TryCast gives Nothing for a non-string cell, and CDec throws on DBNull. Every
                ' row therefore needs a period label and an amount, or this loop fails partway
                ' through.
                Dim period As String = TryCast(.Rows(i - 1).Cells(0).Value, String)
                Dim amount As Decimal = CDec(.Rows(i - 1).Cells(1).Value)
                sum = sum + amount
                ' Only FY15 supplies X labels: the first three letters of the period, so
                ' "September-" plus a year gives "Sep". The other series pass an empty label and
                ' are matched to these months only by position. All three grids must therefore
                ' list the same months in the same order.
                Chart1.Series("FY15").Points.AddXY(period.Substring(0, 3), amount)

            Next
            ' #VALY{C} is the chart keyword for the point's Y value in currency format, so
            ' hovering over a bar shows its amount.
            Chart1.Series("FY15").ToolTip = "Amount = #VALY{C}"
        End With

        With DataGridView2
            For i = 1 To .RowCount
                Dim amount As Decimal = CDec(.Rows(i - 1).Cells(1).Value)
                sum = sum + amount
                ' DataGridView2 holds the latest window, hence the FY16 series.
                Chart1.Series("FY16").Points.AddXY("", amount)

            Next
            Chart1.Series("FY16").ToolTip = "Amount = #VALY{C}"

        End With

        With DataGridView3
            For i = 1 To .RowCount
                Dim amount As Decimal = CDec(.Rows(i - 1).Cells(1).Value)
                sum = sum + amount
                ' DataGridView3 holds the earliest window, hence the FY14 series.
                Chart1.Series("FY14").Points.AddXY("", amount)

            Next
            Chart1.Series("FY14").ToolTip = "Amount = #VALY{C}"
        End With


    End Sub

    Private Sub FolderBrowserDialog1_HelpRequest(sender As Object, e As EventArgs) Handles FolderBrowserDialog1.HelpRequest

    End Sub

    ''' <summary>
    ''' Saves the chart as Monthly_Report.png in a folder the user picks. Cancelling the dialog
    ''' returns without writing anything.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim FolderSelected As New FolderBrowserDialog
        If FolderSelected.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim path As String

        path = FolderSelected.SelectedPath

        Chart1.SaveImage(path & "\Monthly_Report.png", System.Drawing.Imaging.ImageFormat.Png)


    End Sub

    ''' <summary>
    ''' Same export as Button1_Click, reading DataGridView2 instead.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' Start Excel and get Application object.
        appXL = CreateObject("Excel.Application")
        appXL.Visible = True

        ' Add a new workbook.
        wbXl = appXL.Workbooks.Add
        shXL = wbXl.ActiveSheet

        With DataGridView2
            For Each dc As Object In .Columns
                shXL.Cells(1, dc.Index + 1).Columns.AutoFit
                shXL.Cells(1, dc.Index + 1).Value = dc.Name.ToString()
                shXL.Cells(1, dc.Index + 1).Font.Bold = True
            Next

            Dim iRowCount As Integer = .RowCount
            ' Sheet row i + 1 receives grid row i - 1 shifted down one, leaving row 1 for the
            ' headers written above.
            For i = 1 To iRowCount
                For j = 0 To .ColumnCount - 1
                    If TypeOf .Rows(i - 1).Cells(j).Value Is String Then
                        Dim StringData As String = TryCast(.Rows(i - 1).Cells(j).Value, String)
                        If StringData Is Nothing Then
                            shXL.Cells(i + 1, j + 1).Value = " "
                        Else
                            shXL.Cells(i + 1, j + 1).NumberFormat = "@"
                            shXL.Cells(i + 1, j + 1).Value = StringData
                        End If

                    ElseIf TypeOf .Rows(i - 1).Cells(j).Value Is Integer Then
                        ' As in the other exports, Integer cells get the text format before their
                        ' value is written.
                        shXL.Cells(i + 1, j + 1).NumberFormat = "@"
                        Dim IntData As Integer = CInt(.Rows(i - 1).Cells(j).Value)
                        shXL.Cells(i + 1, j + 1).Value = IntData

                    ElseIf TypeOf .Rows(i - 1).Cells(j).Value Is DateTime Then
                        Dim DateData As DateTime = CDate(.Rows(i - 1).Cells(j).Value)

                        shXL.Cells(i + 1, j + 1).Value = DateData

                    ElseIf TypeOf .Rows(i - 1).Cells(j).Value Is DateTime Then
                        'A Date value.
                        Dim DateData As DateTime = CDate(.Rows(i - 1).Cells(j).Value)
                        shXL.Cells(i + 1, j + 1).Value = DateData
                        shXL.Cells(i + 1, j + 1).Alignment = Me.Left
                    ElseIf (TypeOf .Rows(i - 1).Cells(j).Value Is Decimal) Then
                        'A Decimal value.
                        Dim DeciData As Decimal = CDec(.Rows(i - 1).Cells(j).Value)

                        ' Decimal amounts, the usual type of Total_Amount, are written here as
                        ' numbers.
                        shXL.Cells(i + 1, j + 1).Value = DeciData
                    End If
                Next
            Next
        End With

        appXL.Visible = True
        appXL.UserControl = True

        ' release object references.
        raXL = Nothing
        shXL = Nothing
        wbXl = Nothing
        ' Dropping the references here keeps the form from holding this Excel instance between
        ' clicks.
        appXL = Nothing

    End Sub

    Private Sub Chart1_Click(sender As Object, e As EventArgs) Handles Chart1.Click

    End Sub

    ''' <summary>
    ''' Same export as Button1_Click, reading DataGridView3, the earliest window.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' Start Excel and get Application object.
        appXL = CreateObject("Excel.Application")
        appXL.Visible = True

        ' Add a new workbook.
        wbXl = appXL.Workbooks.Add
        shXL = wbXl.ActiveSheet

        With DataGridView3
            For Each dc As Object In .Columns
                shXL.Cells(1, dc.Index + 1).Columns.AutoFit
                shXL.Cells(1, dc.Index + 1).Value = dc.Name.ToString()
                shXL.Cells(1, dc.Index + 1).Font.Bold = True
            Next

            Dim iRowCount As Integer = .RowCount
            For i = 1 To iRowCount
                For j = 0 To .ColumnCount - 1
                    If TypeOf .Rows(i - 1).Cells(j).Value Is String Then
                        Dim StringData As String = TryCast(.Rows(i - 1).Cells(j).Value, String)
                        If StringData Is Nothing Then
                            shXL.Cells(i + 1, j + 1).Value = " "
                        Else
                            ' Text format keeps the period label exactly as the query built it.
                            shXL.Cells(i + 1, j + 1).NumberFormat = "@"
                            shXL.Cells(i + 1, j + 1).Value = StringData
                        End If

                    ElseIf TypeOf .Rows(i - 1).Cells(j).Value Is Integer Then
                        shXL.Cells(i + 1, j + 1).NumberFormat = "@"
                        Dim IntData As Integer = CInt(.Rows(i - 1).Cells(j).Value)
                        shXL.Cells(i + 1, j + 1).Value = IntData

                    ElseIf TypeOf .Rows(i - 1).Cells(j).Value Is DateTime Then
                        Dim DateData As DateTime = CDate(.Rows(i - 1).Cells(j).Value)

                        shXL.Cells(i + 1, j + 1).Value = DateData

                    ElseIf TypeOf .Rows(i - 1).Cells(j).Value Is DateTime Then
                        'A Date value.
                        Dim DateData As DateTime = CDate(.Rows(i - 1).Cells(j).Value)
                        shXL.Cells(i + 1, j + 1).Value = DateData
                        shXL.Cells(i + 1, j + 1).Alignment = Me.Left
                    ElseIf (TypeOf .Rows(i - 1).Cells(j).Value Is Decimal) Then
                        'A Decimal value.
                        Dim DeciData As Decimal = CDec(.Rows(i - 1).Cells(j).Value)
                        ' Decimal amounts are written as numbers, so they can be summed in Excel.
                        shXL.Cells(i + 1, j + 1).Value = DeciData
                    End If
                Next
            Next
        End With

        appXL.Visible = True
        ' UserControl leaves this Excel instance open for the user after the references below are
        ' cleared.
        appXL.UserControl = True

        ' release object references.
        raXL = Nothing
        shXL = Nothing
        wbXl = Nothing
        appXL = Nothing
    End Sub
End Class
