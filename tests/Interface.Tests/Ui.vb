Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Diagnostics
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The tests' harness: it starts the SQL Server stand-in with db/research.sql on the port of the
''' tests' App.config, runs every test body on one UI thread (the forms' default instances belong to
''' the thread that makes them), and answers the modal message boxes and folder dialogs that a
''' click opens, so no test hangs.
''' </summary>
Public NotInheritable Class Ui
    ''' <summary>The texts of the message boxes answered, oldest first.</summary>
    Public Shared ReadOnly Messages As New List(Of String)
    ''' <summary>The folder that a folder dialog is answered with; Nothing cancels the dialog.</summary>
    Public Shared FolderAnswer As String
    Private Shared ReadOnly Server As Process = StartServer()
    Private Shared ReadOnly Pump As New MessagePump

    ''' <summary>
    ''' The UI thread's message loop, run as the program runs it, with a main form (a hidden one). An
    ''' EXIT button ends it with Application.Exit, and it starts again for the next test.
    ''' </summary>
    Private Class MessagePump
        Public Form As Form
        Public Ended As Integer
        Public Stopping As Boolean
        Public ReadOnly Ready As New ManualResetEvent(False)

        Public Sub New()
            Dim thread As New Thread(
                Sub()
                    Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
                    AddHandler timer.Tick, AddressOf AnswerDialogs
                    timer.Start()
                    Do
                        Dim main As New Form With {.ShowInTaskbar = False, .StartPosition = FormStartPosition.Manual, .Location = New Drawing.Point(-3000, -3000), .Size = New Drawing.Size(1, 1), .FormBorderStyle = FormBorderStyle.None}
                        main.Handle.ToInt64()
                        Form = main
                        Ready.Set()
                        Application.Run(main)
                        Ended += 1
                    Loop Until Stopping
                End Sub)
            thread.SetApartmentState(ApartmentState.STA)
            thread.IsBackground = True
            thread.Start()
            Ready.WaitOne()
        End Sub
    End Class

    Private Shared Function StartServer() As Process
        Dim root = AppDomain.CurrentDomain.BaseDirectory
        While Not File.Exists(Path.Combine(root, "db", "research.sql"))
            root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Dim port = New SqlConnectionStringBuilder(ConfigurationManager.ConnectionStrings("research").ConnectionString).DataSource.Split(","c)(1)
        Dim server = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" ""{1}"" {2}", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SqlServer.exe"), Path.Combine(root, "db", "research.sql"), port)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        server.StandardOutput.ReadLine()
        AddHandler AppDomain.CurrentDomain.DomainUnload,
            Sub()
                Run(Sub()
                        Pump.Stopping = True
                        Application.Exit()
                    End Sub)
                server.Kill()
            End Sub
        Return server
    End Function

    ''' <summary>How often the message loop has ended, as Application.Exit ends the program's.</summary>
    Public Shared ReadOnly Property Ended As Integer
        Get
            Return Pump.Ended
        End Get
    End Property

    ''' <summary>Runs the body on the UI thread and rethrows what it throws.</summary>
    Public Shared Sub Run(body As Action)
        Dim failure As Exception = Nothing
        Pump.Ready.WaitOne()
        Pump.Form.Invoke(Sub()
                             Try
                                 Messages.Clear()
                                 body()
                             Catch ex As Exception
                                 failure = ex
                             End Try
                             If Not Application.OpenForms.Cast(Of Form)().Contains(Pump.Form) Then Pump.Ready.Reset()
                         End Sub)
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>The program's own forms, as its code names them.</summary>
    Friend Shared ReadOnly Property Screens As Global.Interface.My.MyProject.MyForms
        Get
            Return Global.Interface.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>Shows the Home Page with no screen open, then clicks its button for a screen.</summary>
    Friend Shared Sub Open(button As Func(Of Global.Interface.startup, Button))
        For Each shown In Application.OpenForms.Cast(Of Form)().ToList()
            If Not TypeOf shown Is Global.Interface.startup AndAlso shown IsNot Pump.Form Then shown.Dispose()
        Next
        Screens.startup.Show()
        button(Screens.startup).PerformClick()
    End Sub

    Private Shared Sub AnswerDialogs(sender As Object, e As EventArgs)
        For Each dialog In Application.OpenForms.Cast(Of Form)().ToList()
            Select Case dialog.GetType().Name
                Case "MessageBoxForm"
                    Messages.Add(CStr(Field(dialog, "msgbox_text")))
                    dialog.DialogResult = DialogResult.OK
                Case "DialogForm"
                    Dim folders = TryCast(Field(dialog, "owner"), FolderBrowserDialog)
                    If folders IsNot Nothing Then folders.SelectedPath = FolderAnswer
                    dialog.DialogResult = If(FolderAnswer Is Nothing, DialogResult.Cancel, DialogResult.OK)
            End Select
        Next
    End Sub

    Private Shared Function Field(target As Object, name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    ''' <summary>Sets a private field of a form, as a connection string that its load set.</summary>
    Public Shared Sub SetField(target As Object, name As String, value As Object)
        target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(target, value)
    End Sub

    ''' <summary>Runs the body with one statement's change in the database (values bound as @p0, @p1 ...), then the undo statement.</summary>
    Public Shared Sub WithChange(change As String, undo As String, values As String(), body As Action)
        Dim run = Sub(statement As String)
                      Using connection As New SqlConnection(ConfigurationManager.ConnectionStrings("research").ConnectionString)
                          Using command As New SqlCommand(statement, connection)
                              For i = 0 To values.Length - 1
                                  command.Parameters.AddWithValue("@p" & i, values(i))
                              Next
                              connection.Open()
                              command.ExecuteNonQuery()
                          End Using
                      End Using
                  End Sub
        run(change)
        Try
            body()
        Finally
            run(undo)
        End Try
    End Sub

    ''' <summary>Runs an export with the Excel stand-in writing into a new folder; returns the sheet's lines.</summary>
    Public Shared Function Export(button As Button) As String()
        Dim folder = Path.Combine(Path.GetTempPath(), "excel-" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("EXCEL_STANDIN_DIR", folder)
        button.PerformClick()
        Return File.ReadAllText(Directory.GetFiles(folder).Single()).TrimEnd(ChrW(10)).Split(ChrW(10))
    End Function

    ''' <summary>The items of a list, as text.</summary>
    Public Shared Function Items(list As ListControl) As String()
        Dim all = If(TypeOf list Is ListBox, CType(list, ListBox).Items.Cast(Of Object)(), CType(list, ComboBox).Items.Cast(Of Object)())
        Return all.Select(Function(item) list.GetItemText(item)).ToArray()
    End Function

    ''' <summary>Checks the named items of a checked list, the others unchecked.</summary>
    Public Shared Sub Check(list As CheckedListBox, ParamArray names As String())
        For i = 0 To list.Items.Count - 1
            list.SetItemChecked(i, names.Contains(list.Items(i).ToString()))
        Next
    End Sub

    ''' <summary>Checks, then unchecks a Select all box, and asserts that its list follows.</summary>
    Public Shared Sub AssertSelectsAll(box As CheckBox, list As CheckedListBox)
        box.Checked = True
        Assert.Equal(list.Items.Count, list.CheckedItems.Count)
        box.Checked = False
        Assert.Empty(list.CheckedItems)
    End Sub

    ''' <summary>The grid's cells as text, row by row (the new-row line left out), joined by "|".</summary>
    Public Shared Function Cells(grid As DataGridView) As String()
        Return grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) Convert.ToString(c.Value, Globalization.CultureInfo.InvariantCulture)))).ToArray()
    End Function
End Class
