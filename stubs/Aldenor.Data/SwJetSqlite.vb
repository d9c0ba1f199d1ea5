' Stand-in for the Jet / SQL Server engines behind Aldenor.Data, ADODB, ADOX and dao: opens the named
' file (or <Initial Catalog>.db for a SQL Server connection string) as an SQLite database through
' Mono.Data.Sqlite, and makes the Jet SQL the program passes run there unchanged in its text.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Aldenor.Data

    Friend NotInheritable Class SwJetSqlite

        Private Shared mblnFunctionsRegistered As Boolean

        ''' <summary>Turns a path as the code spells it (backslashes, any case) into one this machine opens.</summary>
        Friend Shared Function LocalPath(ByVal strPath As String) As String
            If Path.DirectorySeparatorChar = "\"c OrElse strPath Is Nothing Then Return strPath
            strPath = Aldenor.IO.SwFile.NativePath(strPath)
            ' Each part is matched to the name on disk, exactly or else without regard to case, as on Windows.
            Dim strFound As String = If(strPath.StartsWith("/") OrElse strPath.StartsWith("\"), "/", "")
            For Each strPart As String In strPath.Replace("\"c, "/"c).Split("/"c)
                If strPart = "" Then Continue For
                Dim strDir As String = If(strFound = "", ".", strFound)
                Dim strName As String = strPart
                If Directory.Exists(strDir) Then
                    Dim astrNames() As String = Directory.GetFileSystemEntries(strDir).Select(Function(e) Path.GetFileName(e)).ToArray()
                    If Not astrNames.Contains(strPart) Then
                        Dim strMatch As String = astrNames.FirstOrDefault(Function(n) String.Compare(n, strPart, True) = 0)
                        If strMatch IsNot Nothing Then strName = strMatch
                    End If
                End If
                strFound = If(strFound = "", strName, If(strFound.EndsWith("/"), strFound & strName, strFound & "/" & strName))
            Next
            Return strFound
        End Function

        ''' <summary>Value of one key of a connection string ("" when absent).</summary>
        Friend Shared Function ConnectionStringValue(ByVal strConnection As String, ByVal strKey As String) As String
            For Each strPart As String In strConnection.Split(";"c)
                Dim intEq As Integer = strPart.IndexOf("="c)
                If intEq > 0 AndAlso String.Compare(strPart.Substring(0, intEq).Trim, strKey, True) = 0 Then
                    Return strPart.Substring(intEq + 1).Trim.Trim(""""c, "'"c)
                End If
            Next
            Return ""
        End Function

        ''' <summary>The SQLite file a SQL Server catalog stands in for: SqlServerDataFolder\Catalog.db.</summary>
        Friend Shared Function SqlServerCatalogFile(ByVal strConnection As String) As String
            Dim strFolder As String = System.Configuration.ConfigurationManager.AppSettings("SqlServerDataFolder")
            If String.IsNullOrEmpty(strFolder) Then strFolder = AppDomain.CurrentDomain.BaseDirectory
            Dim strCatalog As String = ConnectionStringValue(strConnection, "Initial Catalog")
            If strCatalog = "" Then strCatalog = ConnectionStringValue(strConnection, "Database")
            Return Path.Combine(LocalPath(strFolder), strCatalog & ".db")
        End Function

        ''' <summary>Opens an existing database file; a missing file is an error, as with Jet, unless blnCreate (an empty database).</summary>
        Friend Shared Function OpenFile(ByVal strFile As String, Optional ByVal blnCreate As Boolean = False) As SqliteConnection
            RegisterFunctions()
            Dim strLocal As String = LocalPath(strFile)
            If Not blnCreate AndAlso Not File.Exists(strLocal) Then
                Throw New FileNotFoundException("Could not find file '" & strFile & "'.", strFile)
            End If
            Return OpenConnection("Data Source=" & strLocal & ";Version=3;FailIfMissing=" & (Not blnCreate).ToString & ";")
        End Function

        ''' <summary>An empty database in memory (the tables of an Excel workbook).</summary>
        Friend Shared Function OpenMemory() As SqliteConnection
            RegisterFunctions()
            Return OpenConnection("Data Source=:memory:;Version=3;")
        End Function

        Private Shared Function OpenConnection(ByVal strConnection As String) As SqliteConnection
            Dim cn As New SqliteConnection(strConnection)
            cn.Open()
            Using cmd As SqliteCommand = cn.CreateCommand()
                ' Columns of a SELECT * over a join are named Table.Column; ToDataTable shortens the unique ones.
                cmd.CommandText = "PRAGMA full_column_names=1; PRAGMA short_column_names=0;"
                cmd.ExecuteNonQuery()
            End Using
            Return cn
        End Function

        Private Shared Sub RegisterFunctions()
            If mblnFunctionsRegistered Then Return
            SqliteFunction.RegisterFunction(GetType(JetCInt))
            SqliteFunction.RegisterFunction(GetType(JetRight))
            mblnFunctionsRegistered = True
        End Sub

        ''' <summary>Rewrites the Jet constructs SQLite lacks, outside quoted text only.</summary>
        Friend Shared Function ToSqlite(ByVal strSql As String) As String
            Dim sb As New StringBuilder
            Dim intStart As Integer = 0
            Dim intPos As Integer = 0
            While intPos < strSql.Length
                Dim chOpen As Char = strSql(intPos)
                If chOpen = "'"c OrElse chOpen = """"c OrElse chOpen = "["c Then
                    sb.Append(RewritePlain(strSql.Substring(intStart, intPos - intStart)))
                    Dim chClose As Char = If(chOpen = "["c, "]"c, chOpen)
                    Dim intEnd As Integer = strSql.IndexOf(chClose, intPos + 1)
                    ' A doubled quote inside a literal stays part of it.
                    While intEnd >= 0 AndAlso chClose <> "]"c AndAlso intEnd + 1 < strSql.Length AndAlso strSql(intEnd + 1) = chClose
                        intEnd = strSql.IndexOf(chClose, intEnd + 2)
                    End While
                    If intEnd < 0 Then intEnd = strSql.Length - 1
                    sb.Append(strSql.Substring(intPos, intEnd - intPos + 1))
                    intPos = intEnd + 1
                    intStart = intPos
                Else
                    intPos += 1
                End If
            End While
            sb.Append(RewritePlain(strSql.Substring(intStart)))
            Return sb.ToString()
        End Function

        Private Shared Function RewritePlain(ByVal strPlain As String) As String
            strPlain = Regex.Replace(strPlain, "\bDELETE\s+\*\s*FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
            strPlain = Regex.Replace(strPlain, "\bDROP\s+PROCEDURE\b", "DROP VIEW", RegexOptions.IgnoreCase)
            strPlain = Regex.Replace(strPlain, "\bRight\s*\(", "[Right](", RegexOptions.IgnoreCase)
            strPlain = Regex.Replace(strPlain, "#([^#]+)#", AddressOf JetDateLiteral)
            Return strPlain.Replace("&", "||")
        End Function

        Private Shared Function JetDateLiteral(ByVal m As Match) As String
            Dim dt As Date
            If Date.TryParse(m.Groups(1).Value, CultureInfo.InvariantCulture, DateTimeStyles.None, dt) Then
                Return "'" & SqliteDate(dt) & "'"
            End If
            Return m.Value
        End Function

        ''' <summary>Dates are stored as text that sorts and compares in date order.</summary>
        Friend Shared Function SqliteDate(ByVal dt As Date) As String
            Return dt.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>A command for strSql; values given are bound, in order, to its ? marks (dates as stored here, booleans 0/1).</summary>
        Friend Shared Function CreateCommand(ByVal cn As SqliteConnection, ByVal strSql As String, ByVal ParamArray objValues() As Object) As SqliteCommand
            Dim cmd As SqliteCommand = cn.CreateCommand()
            cmd.CommandText = ToSqlite(strSql)
            For Each objValue As Object In objValues
                If TypeOf objValue Is Date Then objValue = SqliteDate(CDate(objValue))
                If TypeOf objValue Is Boolean Then objValue = If(CBool(objValue), 1, 0)
                cmd.Parameters.Add(New SqliteParameter With {.Value = If(objValue, DBNull.Value)})
            Next
            Return cmd
        End Function

        ''' <summary>Runs a query (values bound to its ? marks) into a DataTable named as Jet names its columns.</summary>
        Friend Shared Function ToDataTable(ByVal cn As SqliteConnection, ByVal strSql As String, ByVal strTableName As String, ByVal ParamArray objParameters() As Object) As DataTable
            Dim dt As New DataTable(If(strTableName, ""))
            Using cmd As SqliteCommand = CreateCommand(cn, strSql, objParameters)
                Using rdr As SqliteDataReader = cmd.ExecuteReader()
                    Dim intCount As Integer = rdr.FieldCount
                    Dim strNames(intCount - 1) As String
                    For i As Integer = 0 To intCount - 1
                        strNames(i) = rdr.GetName(i)
                    Next
                    For i As Integer = 0 To intCount - 1
                        Dim strName As String = JetColumnName(strNames, i)
                        Dim strBase As String = strName
                        Dim intSuffix As Integer = 1
                        While dt.Columns.Contains(strName)
                            strName = strBase & intSuffix.ToString
                            intSuffix += 1
                        End While
                        Dim typColumn As Type = GetType(Object)
                        If rdr.GetDataTypeName(i) <> "" Then typColumn = rdr.GetFieldType(i)
                        dt.Columns.Add(strName, typColumn)
                    Next
                    dt.BeginLoadData()
                    While rdr.Read()
                        Dim objValues(intCount - 1) As Object
                        For i As Integer = 0 To intCount - 1
                            objValues(i) = ReadValue(rdr, i, dt.Columns(i).DataType)
                        Next
                        dt.Rows.Add(objValues)
                    End While
                    dt.EndLoadData()
                End Using
            End Using
            dt.AcceptChanges()
            Return dt
        End Function

        Private Shared Function ReadValue(ByVal rdr As SqliteDataReader, ByVal i As Integer, ByVal typColumn As Type) As Object
            If rdr.IsDBNull(i) Then Return DBNull.Value
            Dim objValue As Object
            Try
                objValue = rdr.GetValue(i)
            Catch ex As Exception
                ' A stored value that does not fit the declared type (e.g. "" in a date column) reads as Null.
                Return DBNull.Value
            End Try
            If typColumn Is GetType(Object) OrElse objValue Is Nothing OrElse typColumn.IsInstanceOfType(objValue) Then Return objValue
            Try
                Return Convert.ChangeType(objValue, typColumn, CultureInfo.InvariantCulture)
            Catch ex As Exception
                Return DBNull.Value
            End Try
        End Function

        ''' <summary>"Table.Column" stays qualified only when another result column has the same name.</summary>
        Private Shared Function JetColumnName(ByVal strNames() As String, ByVal i As Integer) As String
            Dim strShort As String = ShortName(strNames(i))
            For j As Integer = 0 To strNames.Length - 1
                If j <> i AndAlso String.Compare(ShortName(strNames(j)), strShort, True) = 0 Then Return strNames(i)
            Next
            Return strShort
        End Function

        Private Shared Function ShortName(ByVal strName As String) As String
            Dim intDot As Integer = strName.LastIndexOf("."c)
            If intDot < 0 Then Return strName
            Return strName.Substring(intDot + 1)
        End Function

        ''' <summary>Message text of a failed call, as the callers show it.</summary>
        Friend Shared Function ErrorText(ByVal ex As Exception) As String
            Dim strMsg As String = ex.Message
            ' Mono.Data.Sqlite prefixes "SQLite error" on a line of its own.
            If strMsg.StartsWith("SQLite error") Then strMsg = strMsg.Substring(12).Trim
            Return strMsg
        End Function

    End Class

    ''' <summary>Jet CInt: rounds to the nearest integer, halves to even.</summary>
    <SqliteFunction(Name:="CINT", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetCInt
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args(0) Is Nothing OrElse IsDBNull(args(0)) Then Return DBNull.Value
            Dim dbl As Double
            If Not Double.TryParse(Convert.ToString(args(0), CultureInfo.InvariantCulture), NumberStyles.Float, CultureInfo.InvariantCulture, dbl) Then Return DBNull.Value
            Return CLng(System.Math.Round(dbl, MidpointRounding.ToEven))
        End Function
    End Class

    ''' <summary>Jet Right(text, n).</summary>
    <SqliteFunction(Name:="Right", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetRight
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args(0) Is Nothing OrElse IsDBNull(args(0)) Then Return DBNull.Value
            Dim str As String = Convert.ToString(args(0), CultureInfo.InvariantCulture)
            Dim intLen As Integer = Convert.ToInt32(args(1))
            If intLen >= str.Length Then Return str
            Return str.Substring(str.Length - intLen)
        End Function
    End Class

End Namespace
