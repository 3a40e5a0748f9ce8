' Stand-in for EGIS.ShapeFileLib: ShapeFile (reads an ESRI .shp file), ShapeFileEnumerator
' (walks its shapes as parts of points), DbfReader (reads the attribute table in the .dbf file),
' RenderSettings (which opens that table), ShapeType and PointD. Only reading is supported.

Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Text

Namespace EGIS.ShapeFileLib

    ''' <summary>Shape types as numbered in the ESRI shapefile format.</summary>
    Public Enum ShapeType
        NullShape = 0
        Point = 1
        PolyLine = 3
        Polygon = 5
        MultiPoint = 8
        PointZ = 11
        PolyLineZ = 13
        PolygonZ = 15
        MultiPointZ = 18
        PointM = 21
        PolyLineM = 23
        PolygonM = 25
        MultiPointM = 28
        MultiPatch = 31
    End Enum

    ''' <summary>A point with double coordinates.</summary>
    Public Structure PointD
        Public Sub New(x As Double, y As Double)
            Me.X = x
            Me.Y = y
        End Sub
        Public Property X As Double
        Public Property Y As Double
        Public Overrides Function ToString() As String
            Return "{X=" & X & ", Y=" & Y & "}"
        End Function
    End Structure

    ''' <summary>Reads the records of a dBase (.dbf) attribute table.</summary>
    Public Class DbfReader
        Implements IDisposable

        Private ReadOnly _names As String()
        Private ReadOnly _lengths As Integer()
        Private ReadOnly _recordCount As Integer
        Private ReadOnly _headerLength As Integer
        Private ReadOnly _recordLength As Integer
        Private ReadOnly _data As Byte()
        Private ReadOnly _encoding As Encoding

        Public Sub New(filePath As String)
            Dim dbf As String = Path.ChangeExtension(filePath, ".dbf")
            _data = File.ReadAllBytes(dbf)
            _encoding = CodePageOf(dbf)
            _recordCount = BitConverter.ToInt32(_data, 4)
            _headerLength = BitConverter.ToInt16(_data, 8)
            _recordLength = BitConverter.ToInt16(_data, 10)
            Dim names As New List(Of String), lengths As New List(Of Integer)
            Dim pos As Integer = 32
            Do While pos + 32 <= _headerLength AndAlso _data(pos) <> &HD
                Dim nameLen As Integer = Array.IndexOf(_data, CByte(0), pos, 11) - pos
                If nameLen < 0 Then nameLen = 11
                names.Add(Encoding.ASCII.GetString(_data, pos, nameLen).Trim())
                lengths.Add(_data(pos + 16))
                pos += 32
            Loop
            _names = names.ToArray()
            _lengths = lengths.ToArray()
        End Sub

        ''' <summary>The text encoding named by a .cpg file beside the table, else the system's ANSI one.</summary>
        Private Shared Function CodePageOf(dbf As String) As Encoding
            Dim cpg As String = Path.ChangeExtension(dbf, ".cpg")
            If File.Exists(cpg) Then
                Dim name As String = File.ReadAllText(cpg).Trim()
                Try
                    If name.Equals("UTF-8", StringComparison.OrdinalIgnoreCase) OrElse name = "65001" Then Return New UTF8Encoding(False)
                    Dim cp As Integer
                    If Integer.TryParse(name, cp) Then Return Encoding.GetEncoding(cp)
                    Return Encoding.GetEncoding(name)
                Catch ex As ArgumentException
                End Try
            End If
            Return Encoding.Default
        End Function

        Public ReadOnly Property RecordCount As Integer
            Get
                Return _recordCount
            End Get
        End Property

        Public Function GetFieldNames() As String()
            Return DirectCast(_names.Clone(), String())
        End Function

        ''' <summary>The values of one record (0-based), trimmed, in field order.</summary>
        Public Function GetFields(recordNumber As Integer) As String()
            If recordNumber < 0 OrElse recordNumber >= _recordCount Then Throw New ArgumentOutOfRangeException(NameOf(recordNumber))
            Dim pos As Integer = _headerLength + recordNumber * _recordLength + 1
            Dim values(_names.Length - 1) As String
            For i As Integer = 0 To _names.Length - 1
                Dim len As Integer = Math.Min(_lengths(i), Math.Max(0, _data.Length - pos))
                values(i) = _encoding.GetString(_data, pos, len).Trim(" "c, ChrW(0))
                pos += _lengths(i)
            Next
            Return values
        End Function

        Public Function GetField(recordNumber As Integer, fieldIndex As Integer) As String
            Return GetFields(recordNumber)(fieldIndex)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>How a shapefile is drawn; it opens the file's attribute table.</summary>
    Public Class RenderSettings
        Public Sub New(shapeFilePath As String, fieldName As String, font As Font)
            Me.FieldName = fieldName
            Me.Font = font
            DbfReader = New DbfReader(shapeFilePath)
        End Sub

        Public ReadOnly Property DbfReader As DbfReader
        Public Property FieldName As String
        Public Property Font As Font
        Public Property FillColor As Color = Color.FromArgb(252, 252, 252)
        Public Property OutlineColor As Color = Color.FromArgb(150, 150, 150)
        Public Property PenWidthScale As Single = 1
    End Class

    ''' <summary>One shape: its parts of points and, for Z types, their Z values.</summary>
    Friend Class ShapeRecord
        Public Parts As New List(Of PointD())
        Public ZValues As New List(Of Double())
    End Class

    ''' <summary>An ESRI shapefile read into memory.</summary>
    Public Class ShapeFile
        Implements IDisposable

        Private ReadOnly _records As New List(Of ShapeRecord)
        Private _filePath As String = ""

        Public Sub New()
        End Sub

        Public Sub New(path As String)
            LoadFromFile(path)
        End Sub

        Public ReadOnly Property ShapeType As ShapeType
        Public ReadOnly Property Extent As RectangleF
        Public Property RenderSettings As RenderSettings

        ''' <summary>The path the shapefile was loaded from.</summary>
        Public ReadOnly Property FilePath As String
            Get
                Return _filePath
            End Get
        End Property

        Public ReadOnly Property RecordCount As Integer
            Get
                Return _records.Count
            End Get
        End Property

        Private Shared Function BigEndianInt(b As Byte(), pos As Integer) As Integer
            Return (CInt(b(pos)) << 24) Or (CInt(b(pos + 1)) << 16) Or (CInt(b(pos + 2)) << 8) Or b(pos + 3)
        End Function

        ''' <summary>Reads the .shp file (the given path with its extension set to .shp).</summary>
        Public Sub LoadFromFile(path As String)
            Dim shp As String = IO.Path.ChangeExtension(path, ".shp")
            Dim data As Byte() = File.ReadAllBytes(shp)
            If data.Length < 100 OrElse BigEndianInt(data, 0) <> 9994 Then Throw New InvalidDataException("'" & shp & "' is not a shapefile.")
            _records.Clear()
            _ShapeType = CType(BitConverter.ToInt32(data, 32), ShapeType)
            Dim xmin As Double = BitConverter.ToDouble(data, 36), ymin As Double = BitConverter.ToDouble(data, 44)
            Dim xmax As Double = BitConverter.ToDouble(data, 52), ymax As Double = BitConverter.ToDouble(data, 60)
            _Extent = New RectangleF(CSng(xmin), CSng(ymin), CSng(xmax - xmin), CSng(ymax - ymin))
            Dim fileEnd As Integer = Math.Min(data.Length, BigEndianInt(data, 24) * 2)
            Dim pos As Integer = 100
            Do While pos + 12 <= fileEnd
                Dim contentLength As Integer = BigEndianInt(data, pos + 4) * 2
                Dim content As Integer = pos + 8
                _records.Add(ReadRecord(data, content, Math.Min(contentLength, fileEnd - content)))
                pos = content + contentLength
            Loop
            _filePath = path
        End Sub

        Private Shared Function ReadRecord(b As Byte(), pos As Integer, length As Integer) As ShapeRecord
            Dim rec As New ShapeRecord()
            If length < 4 Then Return rec
            Dim recordEnd As Integer = pos + length
            Dim type As ShapeType = CType(BitConverter.ToInt32(b, pos), ShapeType)
            pos += 4
            Select Case type
                Case ShapeType.Point, ShapeType.PointM, ShapeType.PointZ
                    rec.Parts.Add({New PointD(BitConverter.ToDouble(b, pos), BitConverter.ToDouble(b, pos + 8))})
                    If type = ShapeType.PointZ Then rec.ZValues.Add({BitConverter.ToDouble(b, pos + 16)})
                Case ShapeType.MultiPoint, ShapeType.MultiPointM, ShapeType.MultiPointZ
                    pos += 32
                    Dim n As Integer = BitConverter.ToInt32(b, pos)
                    pos += 4
                    Dim pts(n - 1) As PointD
                    For i As Integer = 0 To n - 1
                        pts(i) = New PointD(BitConverter.ToDouble(b, pos + 16 * i), BitConverter.ToDouble(b, pos + 16 * i + 8))
                    Next
                    rec.Parts.Add(pts)
                    pos += 16 * n
                    If type = ShapeType.MultiPointZ Then rec.ZValues.Add(ReadDoubles(b, pos + 16, n, recordEnd))
                Case ShapeType.PolyLine, ShapeType.Polygon, ShapeType.PolyLineM, ShapeType.PolygonM, ShapeType.PolyLineZ, ShapeType.PolygonZ
                    pos += 32
                    Dim numParts As Integer = BitConverter.ToInt32(b, pos)
                    Dim numPoints As Integer = BitConverter.ToInt32(b, pos + 4)
                    pos += 8
                    Dim starts(numParts) As Integer
                    For i As Integer = 0 To numParts - 1
                        starts(i) = BitConverter.ToInt32(b, pos + 4 * i)
                    Next
                    starts(numParts) = numPoints
                    pos += 4 * numParts
                    Dim pointsAt As Integer = pos
                    Dim zAt As Integer = pointsAt + 16 * numPoints + 16
                    For p As Integer = 0 To numParts - 1
                        Dim count As Integer = starts(p + 1) - starts(p)
                        Dim pts(count - 1) As PointD
                        For i As Integer = 0 To count - 1
                            Dim at As Integer = pointsAt + 16 * (starts(p) + i)
                            pts(i) = New PointD(BitConverter.ToDouble(b, at), BitConverter.ToDouble(b, at + 8))
                        Next
                        rec.Parts.Add(pts)
                        If type = ShapeType.PolyLineZ OrElse type = ShapeType.PolygonZ Then
                            rec.ZValues.Add(ReadDoubles(b, zAt + 8 * starts(p), count, recordEnd))
                        End If
                    Next
            End Select
            Return rec
        End Function

        Private Shared Function ReadDoubles(b As Byte(), pos As Integer, count As Integer, recordEnd As Integer) As Double()
            Dim values(count - 1) As Double
            For i As Integer = 0 To count - 1
                values(i) = If(pos + 8 * i + 8 <= recordEnd, BitConverter.ToDouble(b, pos + 8 * i), Double.NaN)
            Next
            Return values
        End Function

        Friend Function GetRecord(index As Integer) As ShapeRecord
            Return _records(index)
        End Function

        ''' <summary>Walks every shape of the file from the first.</summary>
        Public Function GetShapeFileEnumerator() As ShapeFileEnumerator
            Return New ShapeFileEnumerator(Me)
        End Function

        Public Sub Close()
            _records.Clear()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    ''' <summary>Walks the shapes of a ShapeFile; Current holds the current shape's parts.</summary>
    Public Class ShapeFileEnumerator
        Implements IEnumerator(Of ReadOnlyCollection(Of PointD()))

        Private ReadOnly _file As ShapeFile
        Private _index As Integer = -1

        Friend Sub New(file As ShapeFile)
            _file = file
        End Sub

        ''' <summary>The 0-based index of the current shape (and of its attribute record).</summary>
        Public ReadOnly Property CurrentShapeIndex As Integer
            Get
                Return _index
            End Get
        End Property

        Public ReadOnly Property Current As ReadOnlyCollection(Of PointD()) Implements IEnumerator(Of ReadOnlyCollection(Of PointD())).Current
            Get
                Return _file.GetRecord(_index).Parts.AsReadOnly()
            End Get
        End Property

        Private ReadOnly Property Current1 As Object Implements IEnumerator.Current
            Get
                Return Current
            End Get
        End Property

        ''' <summary>The Z values of the current shape's parts (empty for types without Z).</summary>
        Public Function GetCurrentZValues() As ReadOnlyCollection(Of Double())
            Return _file.GetRecord(_index).ZValues.AsReadOnly()
        End Function

        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            If _index + 1 >= _file.RecordCount Then Return False
            _index += 1
            Return True
        End Function

        Public Sub Reset() Implements IEnumerator.Reset
            _index = -1
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
