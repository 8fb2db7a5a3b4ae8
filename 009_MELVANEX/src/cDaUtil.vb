Imports System.Data.OleDb
Imports System.Data.SqlClient

''' <summary>
''' Database Access static function 
''' </summary>
Public Class cDaUtil

    '##############
    #Region " Variable "

#Region "Fixed Object Variable"

    ''' <summary>
    ''' Both prefixes hold the same provider text, so the bitness branch in CreateConnectionString
    ''' yields the same string either way.
    ''' </summary>
    Private Const access32 As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
    Private Const access64 As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="

#End Region

#Region "Public Variable"
    ''' <summary>
    ''' Default date for testing 
    ''' </summary>
    Public Shared DefaultDate As Date = #1/1/2000#

    ''' <summary>
    ''' Database Type Description
    ''' </summary>
    Public Shared DBType_Microsoft_Access As String = "Microsoft Access Database File"
    ''' <summary>
    ''' Database Type Description
    ''' </summary>
    Public Shared DBType_Microsoft_SQL As String = "Microsoft SQL Server"
    ''' <summary>
    ''' Database Type Description
    ''' </summary>
    Public Shared DBType_Oracle_Database As String = "Oracle Database"
#End Region

#End Region

    '##############
    #Region " Database Class"
    ''' <summary>
    ''' Check is data value or is it DB null then return input default value
    ''' </summary>
    ''' <param name="pValue">Data value for checking</param>
    ''' <param name="pDefault">Default value</param>
    ''' <returns>return default value if input value is null</returns>
    <Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetDataValue(ByVal pValue As Object, ByVal pDefault As Object) As Object
        ' Nothing and DBNull both count as missing, so an unset variable and a database null both
        ' return pDefault.
        If (pValue Is Nothing) Or IsDBNull(pValue) Then
            GetDataValue = pDefault
        Else
            GetDataValue = pValue
        End If
    End Function

    ''' <summary>
    ''' Get same field value from science dr row to fill on destination data row 
    ''' </summary>
    ''' <remarks>
    '''THis function will get data value from xdrSrc only on same field name of xdrDest
    ''' </remarks>
    <Diagnostics.DebuggerStepThrough()> _
    Public Shared Sub CopySameFieldName(ByVal xdrSrc As DataRow, ByVal xdrDest As DataRow)
        ' Between BeginEdit and EndEdit, constraint checks and row-change events are deferred, so
        ' they run once for the whole copy.
        xdrDest.BeginEdit()

        ' Only destination columns that also exist in the source are written. Other destination
        ' columns keep their values, and extra source columns are ignored.
        For Each xdc As DataColumn In xdrDest.Table.Columns
            If xdrSrc.Table.Columns.Contains(xdc.ColumnName) Then
                xdrDest.Item(xdc.ColumnName) = xdrSrc.Item(xdc.ColumnName)
            End If
        Next
        xdrDest.EndEdit()
    End Sub

    ''' <summary>
    ''' Get double field value from expression Field1+Field2 or Field1*filed2 
    ''' </summary>
    ''' <param name="xdr">value row data</param>
    ''' <param name="xExpression">simple math expression use field in formula Field1+Field2 ...General support for Field1(+-*/) Field2 the operator symbo need input support only (+ - * /)</param>
    ''' <returns>Return devision value </returns>
    <Diagnostics.DebuggerStepThrough()> _
    Public Shared Function FieldExpression(ByRef xdr As DataRow, ByVal xExpression As String) As Double
        Dim xCS As Integer = 0
        Dim xOperType As String = ""

        ' Operators are tried in the order + - * /, and only the first kind found splits the text,
        ' so one operator per expression. The index must be above 0, so a leading minus sign is
        ' never taken as the operator.
        If xExpression.IndexOf("+") > 0 Then
            xCS = xExpression.IndexOf("+")
            xOperType = "+"
        ElseIf xExpression.Length > 0 AndAlso xExpression.IndexOf("-", 1) > 0 Then
            xCS = xExpression.IndexOf("-", 1)
            xOperType = "-"
        ElseIf xExpression.IndexOf("*") > 0 Then
            xCS = xExpression.IndexOf("*")
            xOperType = "*"
        ElseIf xExpression.IndexOf("/") > 0 Then
            xCS = xExpression.IndexOf("/")
            xOperType = "/"
        End If

        ' When no operator is found, the result is 0.
        If xCS <= 0 Then
            Return 0
        End If
        Dim xExL As String = xExpression.Substring(0, xCS).Trim
        Dim XExR As String = xExpression.Substring(xCS + 1).Trim
        Dim xValue1, xValue2 As Double
        ' A "$" prefix names a column in xdr, and a DBNull there counts as 0. Other text goes
        ' through Val, so "12kg" reads as 12. Example: "$Qty*2.5" with Qty = 4 gives 10.
        If xExL.Substring(0, 1) = "$" Then
            xValue1 = GetDataValue(xdr.Item(xExL.Substring(1)), 0)
        Else
            xValue1 = Val(xExL)
        End If
        If XExR.Substring(0, 1) = "$" Then
            xValue2 = GetDataValue(xdr.Item(XExR.Substring(1)), 0)
        Else
            xValue2 = Val(XExR)
        End If

        Dim xResult As Double = 0
        Select Case xOperType
            Case "+"
                xResult = xValue1 + xValue2
            Case "-"
                xResult = xValue1 - xValue2
            Case "*"
                xResult = xValue1 * xValue2
            Case "/"
                ' Division by zero leaves the result at 0 instead of infinity.
                If xValue2 <> 0 Then
                    xResult = xValue1 / xValue2
                End If
        End Select

        Return xResult


    End Function

    ''' <summary>
    ''' Get Database Type List in string array
    ''' </summary>
    ''' <returns>The string array of database Type list</returns>
    Public Shared Function GetDBTypeList() As String()
        Dim xResult() As String = New String() {DBType_Microsoft_Access, DBType_Microsoft_SQL, DBType_Oracle_Database}
        GetDBTypeList = xResult
    End Function

    ''' <summary>
    ''' Create Connection String by data type
    ''' </summary>
    ''' <param name="xServer">Server IP or database file path </param>
    ''' <param name="xDBtype">Database type discription in white character </param>
    ''' <param name="xDBName">Database name for Esquire DB name will be empty string </param>
    ''' <param name="xUser">User name for access to database </param>
    ''' <param name="xPwd">Password for access to database </param>
    ''' <returns>Connection string for Open Connection </returns>
    Public Shared Function CreateConnectionString(ByVal xServer As String, ByVal xDBtype As String, ByVal xDBName As String, ByVal xUser As String, ByVal xPwd As String) As String
        Dim xResult As String = ""

        ' Matches against the Shared DBType_ fields at run time. Any other text, including a
        ' different letter case, returns "".
        Select Case xDBtype
            Case DBType_Microsoft_Access
                If System.Environment.Is64BitOperatingSystem = False Then
                    xResult = access32 & xServer & ";Persist Security Info=False"
                Else
                    xResult = access64 & xServer & ";Persist Security Info=False"
                End If
                ' Access gets credentials only when a user name is given. SQL Server and Oracle
                ' always include User ID and Password, even when they are empty.
                If xUser.Length > 0 Then xResult = xResult & ";User ID=" & xUser & ";Password=" & xPwd

            Case DBType_Microsoft_SQL
                xResult = "Provider=SQLOLEDB.1;Data Source=" & xServer & ";Initial Catalog=" & xDBName & ";User ID=" & xUser & ";Password=" & xPwd & ";Persist Security Info=False"

            Case DBType_Oracle_Database

                xResult = "Provider=MSDAORA;Data Source=" & xServer & ";User ID=" & xUser & ";Password=" & xPwd & ";Persist Security Info=False"

            Case Else
                xResult = ""

        End Select
        Return xResult
    End Function

    ''' <summary>
    ''' Acts as a ceiling. The extra check is needed because CInt rounds half to even: 2.5 gives
    ''' CInt 2, then 3; 3.5 gives 4 and stays 4; -2.3 gives -2. Values outside the Integer range
    ''' throw OverflowException.
    ''' </summary>
    Public Shared Function Roundup(ByVal x As Double) As Integer
        Dim tSaveVal As Integer
        tSaveVal = CInt(x)
        Roundup = tSaveVal
        If x > tSaveVal Then
            Roundup = tSaveVal + 1
        End If
    End Function

    Public Shared Function IsKeyRealNumberKey(ByVal xChar As Char) As Boolean
        If ((xChar >= "0"c) AndAlso (xChar <= "9"c)) Then
            Return True
        ElseIf (((xChar = ChrW(46)) OrElse (xChar = vbBack)) OrElse (xChar = Chr(45))) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function IsKeyDigitKey(ByVal xChar As Char) As Boolean
        If ((xChar >= "0"c) AndAlso (xChar <= "9"c)) Then
            Return True
        ElseIf (xChar = vbBack) Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region
End Class
