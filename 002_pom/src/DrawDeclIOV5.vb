''' <summary>
''' The problem that is open: its module and options, the data grid's size, names and values, and
''' the display and textbook settings that every window reads.
''' </summary>
Partial Module DrawDeclIOV5
    ' the problem
    Public yext As String
    Public yext2 As String
    Public submodel As Integer
    Public method As Integer
    Public minmaxtog As Integer
    Public yptitle As String
    Public fName As String
    Public annotation As String
    Public nrows As Integer
    Public ncols As Integer
    Public yrname() As String
    Public ycname() As String
    Public a(,) As Double
    Public f(,) As Object
    Public value1 As Double
    Public value2 As Double
    Public nend As Integer
    Public nodes() As branch
    Public maxnode As Integer
    Public krm(,) As Double
    Public krmPolicy() As Integer
    Public krmUsage(,) As Double
    Public krmItemDes() As String

    ' display options
    Public maxDecimal As Integer
    Public fixed As Boolean
    Public comma As Boolean
    Public leading0 As Boolean
    Public monocolor As Boolean

    ' the program and its textbook
    Public Progname As String
    Public version As Single
    Public programBuild As Integer
    Public booknumber As Integer
    Public bookEdition As Integer
    Public bookname As String
    Public menutype As Integer
    Public Render As Boolean
    Public Taylor As Boolean
    Public Krajewski As Boolean
    Public Eldavex As Boolean
    Public Zalriro As Boolean

    ''' <summary>The first n characters of s; all of s when n is larger, "" when n is below 1.</summary>
    Public Function leftx(ByVal s As String, ByVal n As Integer) As String
        If n < 1 Then Return ""
        Return Microsoft.VisualBasic.Left(s, n)
    End Function

    ''' <summary>The last n characters of s; all of s when n is larger, "" when n is below 1.</summary>
    Public Function rightx(ByVal s As String, ByVal n As Integer) As String
        If n < 1 Then Return ""
        Return Microsoft.VisualBasic.Right(s, n)
    End Function
End Module
