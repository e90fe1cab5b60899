' Loads distinct values from three columns of SQL Server tables into autocomplete lists for three
' text boxes, lets the user filter merged_data_table by one of those values, shows the rows in a
' grid, and exports the grid to a new Excel workbook. The Load handler reads the "research"
' connection string into a field and reuses one connection for three readers in turn. Each search
' button opens its own connection from that field, binds the result to DataGridView1 and reveals
' the export button. Export reads whatever the grid holds from the last search.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop.Excel

Public Class search
    Dim APP As Microsoft.Office.Interop.Excel.Application
    Dim worksheet As Microsoft.Office.Interop.Excel.Worksheet
    Dim workbook As Microsoft.Office.Interop.Excel.Workbook
    Dim misValue As Object = System.Reflection.Missing.Value
    Dim excelLocation As String = "U:\temp\123.xlsx"
    ''' <summary>
    ''' These Excel references are set only by Button6_Click, which clears them all to Nothing when
    ''' it finishes.
    ''' </summary>
    Dim appXL As Application
    Dim wbXl As Workbook
    Dim shXL As Worksheet
    Dim raXL As Range
    ''' <summary>
    ''' Filled in search_Load; the three search handlers build their connections from it, so they
    ''' depend on Load having run first.
    ''' </summary>
    Dim connectionString As String
    Dim Queryy As String
    Private Sub search_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' If the config has no entry named research, the indexer returns Nothing and this line
        ' throws before any box is filled.
        connectionString = ConfigurationManager.ConnectionStrings("research").ConnectionString

        Dim connection As New SqlConnection(connectionString)
        ' Open sits outside the Try blocks, so a failed connection leaves the Load handler with an
        ' exception instead of showing the message box.
        connection.Open()

        Dim command As New SqlCommand("select distinct PI_Name from Almost_PI_Department_mapping", connection)
        Dim items As New List(Of String)
        Dim col As New AutoCompleteStringCollection
        Try
            Using dr As SqlDataReader = command.ExecuteReader()
                While dr.Read
                    ' A NULL name comes back as DBNull, whose ToString is an empty string, so it
                    ' becomes an empty suggestion.
                    items.Add(dr("PI_Name").ToString())
                End While
                ' The reader must be closed before the next ExecuteReader on this connection,
                ' because the connection allows only one open reader at a time. Using closes it
                ' after an error too.
                dr.Close()
            End Using
        Catch ex As SqlClient.SqlException
            ' After a read error the list keeps only the rows read before the failure, and the box
            ' is still wired to that partial or empty list.
            MessageBox.Show("There was an error accessing your data. DETAIL: " & ex.ToString())
        End Try
        col.AddRange(items.ToArray)
        TextBox1.AutoCompleteCustomSource = col
        TextBox1.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        TextBox1.AutoCompleteSource = AutoCompleteSource.CustomSource

        ' Same pattern as the first block, reusing the still-open connection, this time for award
        ' numbers in merged_data_table.
        Dim command1 As New SqlCommand("select distinct Sponsor_Award_Number from merged_data_table", connection)
        Dim items1 As New List(Of String)
        Dim col1 As New AutoCompleteStringCollection
        Try
            Using dr1 As SqlDataReader = command1.ExecuteReader()
                While dr1.Read
                    items1.Add(dr1("Sponsor_Award_Number").ToString())
                End While
                dr1.Close()
            End Using
        Catch ex As SqlClient.SqlException
            MessageBox.Show("There was an error accessing your data. DETAIL: " & ex.ToString())
        End Try
        col1.AddRange(items1.ToArray)
        TextBox2.AutoCompleteCustomSource = col1
        TextBox2.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        TextBox2.AutoCompleteSource = AutoCompleteSource.CustomSource

        Dim command2 As New SqlCommand("select distinct Sponsor_Type from merged_data_table", connection)
        Dim items2 As New List(Of String)
        Dim col2 As New AutoCompleteStringCollection
        Try
            Using dr2 As SqlDataReader = command2.ExecuteReader()
                While dr2.Read
                    items2.Add(dr2("Sponsor_Type").ToString())
                End While
                dr2.Close()
            End Using
        Catch ex As SqlClient.SqlException
            MessageBox.Show("There was an error accessing your data. DETAIL: " & ex.ToString())
        End Try
        col2.AddRange(items2.ToArray)
        TextBox3.AutoCompleteCustomSource = col2
        TextBox3.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        TextBox3.AutoCompleteSource = AutoCompleteSource.CustomSource
        ' Closes the shared connection once all three lists are built; the search handlers never
        ' use it.
        connection.Close()
    End Sub



    Private Sub Button2_Click(sender As Object, e As EventArgs) _
    Handles Button2.Click
        ' Hide rather than Close keeps this instance and its grid contents for when it is shown
        ' again.
        Me.Hide()
        startup.Show()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) _
        Handles Button1.Click
        Me.Close()
        ' Exit ends the message loop for every open form, including hidden ones such as startup.
        System.Windows.Forms.Application.Exit()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Button6.Visible = True
        DataGridView1.Visible = True

        Using sqlConnection1 As New SqlConnection(connectionString)
            Using sqlCommand1 As SqlCommand = sqlConnection1.CreateCommand()
                sqlCommand1.CommandText = "Select * from merged_data_table where PI_Name = @PIname"
                ' The match is exact equality on the typed text; an empty box matches only
                ' empty-string names, never NULL ones.
                sqlCommand1.Parameters.AddWithValue("@PIname", TextBox1.Text)
                sqlCommand1.CommandType = CommandType.Text
                Using sda As New SqlDataAdapter(sqlCommand1)
                    Using dt As New DataTable()

                        ' Fill opens the closed connection itself and closes it again after
                        ' reading, so no explicit Open is needed.
                        sda.Fill(dt)
                        ' Replacing DataSource discards the previous search's rows, so the export
                        ' always reflects the most recent search.
                        DataGridView1.DataSource = dt
                    End Using
                End Using
            End Using

        End Using
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        DataGridView1.Visible = True
        Button6.Visible = True

        Using sqlConnection1 As New SqlConnection(connectionString)
            Using sqlCommand1 As SqlCommand = sqlConnection1.CreateCommand()
                sqlCommand1.CommandText = "Select * from merged_data_table where Sponsor_Award_Number = @SponsorAward"
                ' Same lookup as Button3_Click, keyed on the award number box.
                sqlCommand1.Parameters.AddWithValue("@SponsorAward", TextBox2.Text)
                sqlCommand1.CommandType = CommandType.Text
                Using sda As New SqlDataAdapter(sqlCommand1)
                    Using dt As New DataTable()

                        sda.Fill(dt)
                        DataGridView1.DataSource = dt
                    End Using
                End Using
            End Using

        End Using
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        DataGridView1.Visible = True
        Button6.Visible = True

        Using sqlConnection1 As New SqlConnection(connectionString)
            Using sqlCommand1 As SqlCommand = sqlConnection1.CreateCommand()
                sqlCommand1.CommandText = "Select * from merged_data_table where Sponsor_Type = @SponsorType"
                ' Same lookup as Button3_Click, keyed on the sponsor type box.
                sqlCommand1.Parameters.AddWithValue("@SponsorType", TextBox3.Text)
                sqlCommand1.CommandType = CommandType.Text
                Using sda As New SqlDataAdapter(sqlCommand1)
                    Using dt As New DataTable()

                        sda.Fill(dt)
                        DataGridView1.DataSource = dt
                    End Using
                End Using
            End Using

        End Using
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' Excel is started late-bound and made visible at once, so the user watches the cells
        ' fill.
        appXL = CreateObject("Excel.Application")
        appXL.Visible = True
        wbXl = appXL.Workbooks.Add
        shXL = wbXl.ActiveSheet

        With DataGridView1
            'To Add Column Headers.
            For Each clmn As Object In DataGridView1.Columns

                shXL.Cells(1, clmn.Index + 1).columns.autofit
                shXL.Cells(1, clmn.Index + 1).Value = clmn.Name.ToString
                'To Make the Column Headers Bold.
                shXL.Cells(1, clmn.Index + 1).Font.Bold = True
            Next

            Dim k As Integer
            ' Grid row k-1 goes to Excel row k+1 below the header: the first grid row (index 0)
            ' has k = 1 and is written to row 2.
            For k = 1 To (.RowCount)
                Dim j As Integer
                For j = 0 To (.ColumnCount - 1)
                    ' Strings get the text format "@" before the value is written, so Excel keeps
                    ' them exactly as read instead of turning numeric-looking text into numbers or
                    ' dates.
                    If TypeOf .Rows(k - 1).Cells(j).Value Is String Then
                        Dim value = TryCast(.Rows(k - 1).Cells(j).Value, String)
                        If value Is Nothing Then
                            shXL.Cells(k + 1, j + 1).Value = " "
                        Else
                            shXL.Cells(k + 1, j + 1).numberformat = "@"
                            shXL.Cells(k + 1, j + 1).Value = value
                        End If

                    End If


                    ' Int32 values are also written into text-formatted cells, while DateTime
                    ' values get no format and Excel applies its own date display.
                    If TypeOf .Rows(k - 1).Cells(j).Value Is Int32 Then
                        shXL.Cells(k + 1, j + 1).numberformat = "@"
                        Dim value = CType(.Rows(k - 1).Cells(j).Value, Int32)
                        shXL.Cells(k + 1, j + 1).Value = value
                    ElseIf TypeOf .Rows(k - 1).Cells(j).Value Is DateTime Then
                        Dim Value = CType(.Rows(k - 1).Cells(j).Value, DateTime)
                        shXL.Cells(k + 1, j + 1).Value = Value
                    Else
                        If TypeOf .Rows(k - 1).Cells(j).Value Is DateTime Then
                            Dim value = CType(.Rows(k - 1).Cells(j).Value, DateTime)
                            shXL.Cells(k + 1, j + 1).value = value
                            shXL.Cells(k + 1, j + 1).alignment = Left
                        Else
                            ' Decimal values are text-formatted like integers; any other type,
                            ' including DBNull, leaves the cell blank.
                            If TypeOf .Rows(k - 1).Cells(j).Value Is Decimal Then
                                shXL.Cells(k + 1, j + 1).numberformat = "@"
                                Dim value = CType(.Rows(k - 1).Cells(j).Value, Decimal)
                                shXL.Cells(k + 1, j + 1).Value = value
                            End If
                        End If

                    End If

                Next
            Next


        End With
        appXL.Visible = True
        ' UserControl hands the Excel instance to the user, so it stays open with the unsaved
        ' workbook after this method releases its references.
        appXL.UserControl = True
        ' Clearing the fields drops the form's references to the Excel objects; each export sets
        ' them afresh.
        raXL = Nothing
        shXL = Nothing
        wbXl = Nothing
        appXL = Nothing
    End Sub
End Class
