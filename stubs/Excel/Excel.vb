' Stand-in for Microsoft Excel (a host program that can't be had here): the interop types the
' forms' exports call, no more. It keeps the cells of each workbook's sheet. When the program hands
' Excel to the user (UserControl = True), it shows each sheet as tab-separated text, row by row, in
' a new file in the folder named by EXCEL_STANDIN_DIR (the temp folder when unset), one file per
' workbook. Quit closes Excel without saving, so those files go.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Microsoft.Office.Interop.Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Private ReadOnly Shown As New List(Of String)
        Private HandedOver As Boolean
        Public Property Visible As Boolean
        Public ReadOnly Property Workbooks As New Workbooks

        ''' <summary>True hands Excel to the user: each workbook's sheet is written to its own new file.</summary>
        Public Property UserControl As Boolean
            Get
                Return HandedOver
            End Get
            Set(value As Boolean)
                HandedOver = value
                If Not value Then Return
                Dim folder = Environment.GetEnvironmentVariable("EXCEL_STANDIN_DIR")
                If String.IsNullOrEmpty(folder) Then folder = Path.GetTempPath()
                Directory.CreateDirectory(folder)
                For Each book In Workbooks.Items
                    Dim name As String
                    Do
                        name = Path.Combine(folder, "workbook-" & DateTime.Now.ToString("yyyyMMdd-HHmmss-fffffff") & ".tsv")
                    Loop While File.Exists(name)
                    File.WriteAllText(name, book.ActiveSheet.ToText(), New UTF8Encoding(False))
                    Shown.Add(name)
                Next
            End Set
        End Property

        ''' <summary>Closes Excel and its workbooks unsaved: the files that showed them go.</summary>
        Public Sub Quit()
            For Each name In Shown
                File.Delete(name)
            Next
            Shown.Clear()
            Workbooks.Items.Clear()
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly Items As New List(Of Workbook)

        Public Function Add() As Workbook
            Dim book As New Workbook
            Items.Add(book)
            Return book
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property ActiveSheet As New Worksheet
    End Class

    Public Class Worksheet
        Friend ReadOnly Values As New Dictionary(Of Tuple(Of Integer, Integer), Object)

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 0, 0)
            End Get
        End Property

        ''' <summary>The used rows and columns, from A1, as lines of tab-separated values.</summary>
        Friend Function ToText() As String
            Dim rows = 0, columns = 0
            For Each key In Values.Keys
                rows = Math.Max(rows, key.Item1)
                columns = Math.Max(columns, key.Item2)
            Next
            Dim text As New StringBuilder
            For r = 1 To rows
                Dim cells As New List(Of String)
                For c = 1 To columns
                    Dim value As Object = Nothing
                    Values.TryGetValue(Tuple.Create(r, c), value)
                    If TypeOf value Is Date Then
                        cells.Add(CDate(value).ToString("yyyy-MM-dd", CultureInfo.InvariantCulture))
                    Else
                        cells.Add(Convert.ToString(value, CultureInfo.InvariantCulture))
                    End If
                Next
                text.Append(String.Join(vbTab, cells)).Append(vbLf)
            Next
            Return text.ToString()
        End Function
    End Class

    ''' <summary>One cell, or the whole sheet when Row is 0.</summary>
    Public Class Range
        Private ReadOnly Sheet As Worksheet
        Private ReadOnly Row As Integer
        Private ReadOnly Column As Integer

        Friend Sub New(sheet As Worksheet, row As Integer, column As Integer)
            Me.Sheet = sheet
            Me.Row = row
            Me.Column = column
        End Sub

        Default Public ReadOnly Property Item(row As Integer, column As Integer) As Range
            Get
                Return New Range(Sheet, row, column)
            End Get
        End Property

        Public Property Value As Object
            Get
                Dim stored As Object = Nothing
                Sheet.Values.TryGetValue(Tuple.Create(Row, Column), stored)
                Return stored
            End Get
            Set(value As Object)
                Sheet.Values(Tuple.Create(Row, Column)) = value
            End Set
        End Property

        Public Property NumberFormat As Object
        Public Property Alignment As Object
        Public ReadOnly Property Font As New Font

        Public ReadOnly Property Columns As Range
            Get
                Return Me
            End Get
        End Property

        Public Sub AutoFit()
        End Sub
    End Class

    Public Class Font
        Public Property Bold As Object
    End Class
End Namespace
