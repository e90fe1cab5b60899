Imports System.Linq

''' <summary>The search screen.</summary>
Public Class SearchTests

    ''' <summary>
    ''' Must run inside Ui.Run. Ui.Open disposes any other open screen, shows the Home Page and
    ''' clicks its Button3, so the default search instance it returns is the one just shown.
    ''' </summary>
    Private Shared Function Open() As [Interface].search
        Ui.Open(Function(h) h.Button3)
        Return Ui.Screens.search
    End Function

    <Fact>
    Public Sub OnOpenSuggestsPINamesAwardNumbersAndSponsorTypes()
        Ui.Run(Sub()
                   Dim screen = Open()
                   ' The name suggestions are sorted before comparing, so the test checks only the
                   ' set of five names and not the order the screen loaded them in.
                   Assert.Equal({"Garcia", "Jones", "Lee", "Patel", "Smith"}, screen.TextBox1.AutoCompleteCustomSource.Cast(Of String)().OrderBy(Function(t) t))
                   ' Award numbers are checked by count and one sample only.
                   Assert.Equal(9, screen.TextBox2.AutoCompleteCustomSource.Count)
                   Assert.Contains("AW-1006", screen.TextBox2.AutoCompleteCustomSource.Cast(Of String)())
                   Assert.Equal({"Federal", "Foundation", "Industry"}, screen.TextBox3.AutoCompleteCustomSource.Cast(Of String)().OrderBy(Function(t) t))
               End Sub)
    End Sub

    <Fact>
    Public Sub EachSearchShowsEveryColumnOfTheMatchingRows()
        Ui.Run(Sub()
                   Dim screen = Open()
                   ' Each case gives the box to fill, its search button, the text to search for,
                   ' and the award numbers expected in the first column in row order. Smith
                   ' matches two rows of AW-1001. Nobody matches none, which checks that the rows
                   ' of the previous case are gone.
                   Dim cases = {(screen.TextBox1, screen.Button3, "Smith", {"AW-1001", "AW-1001", "AW-1008"}),
                                (screen.TextBox2, screen.Button4, "AW-1002", {"AW-1002"}),
                                (screen.TextBox3, screen.Button5, "Industry", {"AW-1003", "AW-1007"}),
                                (screen.TextBox1, screen.Button3, "Nobody", New String() {})}
                   For Each [case] In cases
                       [case].Item1.Text = [case].Item3
                       [case].Item2.PerformClick()
                       ' The count stays 38 even for the empty result.
                       Assert.Equal(38, screen.DataGridView1.ColumnCount)
                       ' Ui.Cells joins each row's cells with "|", so the first part of each row
                       ' is its first column.
                       Assert.Equal([case].Item4, Ui.Cells(screen.DataGridView1).Select(Function(r) r.Split("|"c)(0)))
                   Next
                   Assert.True(screen.Button6.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportWritesTheGridToAWorkbook()
        Ui.Run(Sub()
                   Dim screen = Open()
                   screen.TextBox2.Text = "AW-1002"
                   screen.Button4.PerformClick()
                   Dim sheet = Ui.Export(screen.Button6)
                   Assert.Equal(2, sheet.Length)
                   Assert.StartsWith("Sponsor_Award_Number" & vbTab & "Account_Number" & vbTab, sheet(0))
                   Assert.StartsWith("AW-1002" & vbTab & "42-2001" & vbTab & "KC-0003" & vbTab & "DOC-0003" & vbTab & "1" & vbTab, sheet(1))
                   ' Of the amounts checked, 800.00 is 3200.75 less 2400.75.
                   Assert.Contains(vbTab & "3200.75" & vbTab & "2400.75" & vbTab & "800.00" & vbTab & "2015-01-10" & vbTab, sheet(1))
               End Sub)
    End Sub
End Class
