' Stand-in for Aspose.Cells, a paid spreadsheet library that is not to be used.
' Only what the program calls: a workbook read from an .xls file through ExcelDataReader, its sheets by name,
' and each cell's value (Nothing for an empty cell). The licence is never accepted.
Imports System.IO
Imports ExcelDataReader

Namespace Aspose.Cells
    Public Class License
        ' Accepts no licence file, ever: the library stays unlicensed.
        Public Sub SetLicense(ByVal licenseName As String)
        End Sub
    End Class

    Public Class Workbook
        Private ReadOnly sheets As New List(Of Worksheet)

        Public Sub Open(ByVal fileName As String)
            sheets.Clear()
            ' Only formats that ExcelReaderFactory.CreateReader recognises can be opened here,
            ' whereas Aspose.Cells also reads others, such as CSV.
            Using stream As FileStream = File.OpenRead(fileName), reader As IExcelDataReader = ExcelReaderFactory.CreateReader(stream)
                Do
                    Dim rows As New List(Of Object())
                    While reader.Read()
                        Dim values(reader.FieldCount - 1) As Object
                        For i As Integer = 0 To values.Length - 1
                            values(i) = reader.GetValue(i)
                        Next
                        rows.Add(values)
                    End While
                    sheets.Add(New Worksheet(reader.Name, rows))
                Loop While reader.NextResult()
            End Using
        End Sub

        Public ReadOnly Property Worksheets(ByVal sheetName As String) As Worksheet
            Get
                Return sheets.Find(Function(s) String.Equals(s.Name, sheetName, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    Public Class Worksheet
        Friend Sub New(ByVal name As String, ByVal rows As List(Of Object()))
            Me.Name = name
            Cells = New Cells(rows)
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Cells As Cells
    End Class

    Public Class Cells
        Private ReadOnly data As List(Of Object())

        Friend Sub New(ByVal rows As List(Of Object()))
            data = rows
            Me.Rows = New RowCollection(rows.Count)
        End Sub

        Public ReadOnly Property Rows As RowCollection

        Default Public ReadOnly Property Item(ByVal row As Integer, ByVal column As Integer) As Cell
            Get
                Dim value As Object = Nothing
                If row < data.Count AndAlso column < data(row).Length Then value = data(row)(column)
                Return New Cell(If(TypeOf value Is DBNull, Nothing, value))
            End Get
        End Property
    End Class

    Public Class RowCollection
        Friend Sub New(ByVal count As Integer)
            Me.Count = count
        End Sub

        Public ReadOnly Property Count As Integer
    End Class

    Public Class Cell
        Friend Sub New(ByVal value As Object)
            Me.Value = value
        End Sub

        Public ReadOnly Property Value As Object
    End Class
End Namespace
