' Stand-in for System.Data.OracleClient (the Oracle client): the types the program uses, over a
' SQLite file through Mono.Data.Sqlite. The program's SQL runs as written; only NVL( and the (+)
' outer-join conditions are rewritten into SQLite's IFNULL( and LEFT JOIN. The connection string
' names the SQLite file.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.OracleClient

    Public Class OracleConnection
        Friend mcnn As New SqliteConnection
        Public Property ConnectionString As String

        Public ReadOnly Property State As ConnectionState
            Get
                Return mcnn.State
            End Get
        End Property

        Public Sub Open()
            mcnn.ConnectionString = ConnectionString
            mcnn.Open()
        End Sub

        Public Sub Close()
            mcnn.Close()
        End Sub
    End Class

    Public Class OracleParameter
        Public Property ParameterName As String
        Public Property Value As Object

        Public Sub New(ByVal strName As String, ByVal objValue As Object)
            ParameterName = strName
            Value = objValue
        End Sub
    End Class

    Public Class OracleCommand
        Implements IDisposable

        Public Property CommandText As String
        Public Property Connection As OracleConnection
        Public ReadOnly Parameters As New List(Of OracleParameter)

        Public Sub New()
        End Sub

        Public Sub New(ByVal strSQL As String, ByVal cnn As OracleConnection)
            CommandText = strSQL
            Connection = cnn
        End Sub

        Private Function FncCommand() As SqliteCommand
            Dim cmd As New SqliteCommand(FncSQL変換(CommandText), Connection.mcnn)
            For Each prm As OracleParameter In Parameters
                cmd.Parameters.AddWithValue(":" & prm.ParameterName.TrimStart(":"c), prm.Value)
            Next
            Return cmd
        End Function

        Public Function ExecuteReader() As OracleDataReader
            Return New OracleDataReader(FncCommand().ExecuteReader())
        End Function

        Public Function ExecuteScalar() As Object
            ' Gives the value as SQLite stores it (a Long for a whole number, for instance), where
            ' the real client gives a Decimal for an Oracle NUMBER column, so callers should
            ' convert rather than cast.
            Return FncCommand().ExecuteScalar()
        End Function

        ''' <summary>
        ''' Dispose does nothing in this stub, while the real OracleCommand is a Component whose
        ''' Dispose releases the command.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ''' <summary>NVL( becomes IFNULL(, and each table with (+) conditions becomes a LEFT JOIN
        ''' on them, in the order of the FROM list.</summary>
        Public Shared Function FncSQL変換(ByVal strSQL As String) As String
            ' Unlike the real client, which sends the SQL to Oracle unchanged, this rewrites it:
            ' FROM A a, B b WHERE a.CD = b.CD(+) AND a.K = :K ORDER BY a.CD becomes FROM A a LEFT
            ' JOIN B b ON a.CD = b.CD WHERE a.K = :K ORDER BY a.CD. The alias is the last word of
            ' each FROM entry and must match the word written before .column(+).
            strSQL = Regex.Replace(strSQL, "\bNVL\s*\(", "IFNULL(", RegexOptions.IgnoreCase)
            If strSQL.IndexOf("(+)") < 0 Then Return strSQL

            Dim m As Match = Regex.Match(strSQL, "^(?<head>.*?\bFROM\b)(?<from>.*?)\bWHERE\b(?<where>.*?)(?<tail>\bGROUP\s+BY\b.*|\bORDER\s+BY\b.*)?$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not m.Success Then Return strSQL

            ' Conditions are split on AND at the top level; the AND of a BETWEEN stays with it.
            Dim lstWhere As New List(Of String)
            For Each strPart As String In Regex.Split(m.Groups("where").Value, "\bAND\b", RegexOptions.IgnoreCase)
                If lstWhere.Count > 0 AndAlso Regex.Matches(lstWhere(lstWhere.Count - 1), "\bBETWEEN\b", RegexOptions.IgnoreCase).Count > Regex.Matches(lstWhere(lstWhere.Count - 1), "\bAND\b", RegexOptions.IgnoreCase).Count Then
                    lstWhere(lstWhere.Count - 1) &= " AND " & strPart
                Else
                    lstWhere.Add(strPart)
                End If
            Next

            Dim dicOn As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
            Dim lstInner As New List(Of String)
            For Each strCond As String In lstWhere
                Dim mOuter As Match = Regex.Match(strCond, "(\w+)\.\w+\s*\(\+\)")
                If mOuter.Success Then
                    Dim strAlias As String = mOuter.Groups(1).Value
                    If Not dicOn.ContainsKey(strAlias) Then dicOn(strAlias) = New List(Of String)
                    dicOn(strAlias).Add(strCond.Replace("(+)", "").Trim)
                ElseIf strCond.Trim <> "" Then
                    lstInner.Add(strCond.Trim)
                End If
            Next

            Dim lstTable As New List(Of String)
            Dim lstJoin As New List(Of String)
            For Each strTable As String In m.Groups("from").Value.Split(","c)
                Dim strWords() As String = strTable.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                Dim strAlias As String = strWords(strWords.Length - 1)
                If dicOn.ContainsKey(strAlias) Then
                    lstJoin.Add(" LEFT JOIN " & strTable.Trim & " ON " & String.Join(" AND ", dicOn(strAlias)))
                Else
                    lstTable.Add(strTable.Trim)
                End If
            Next

            Dim strWhere As String = ""
            If lstInner.Count > 0 Then strWhere = " WHERE " & String.Join(" AND ", lstInner)
            Return m.Groups("head").Value & " " & String.Join(" , ", lstTable) & String.Join("", lstJoin) & strWhere & " " & m.Groups("tail").Value
        End Function
    End Class

    ''' <summary>Reads rows by column name or index, as the program and DataTable.Load do.</summary>
    Public Class OracleDataReader
        Inherits Common.DbDataReader

        Private ReadOnly mdrd As SqliteDataReader

        Friend Sub New(ByVal drd As SqliteDataReader)
            mdrd = drd
        End Sub

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return mdrd.Depth
            End Get
        End Property
        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return mdrd.FieldCount
            End Get
        End Property
        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return mdrd.HasRows
            End Get
        End Property
        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return mdrd.IsClosed
            End Get
        End Property
        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return mdrd.RecordsAffected
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return mdrd(ordinal)
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return mdrd(name)
            End Get
        End Property
        Public Overrides Sub Close()
            mdrd.Close()
        End Sub
        Public Overrides Function GetSchemaTable() As DataTable
            Return mdrd.GetSchemaTable()
        End Function
        Public Overrides Function NextResult() As Boolean
            Return mdrd.NextResult()
        End Function
        Public Overrides Function Read() As Boolean
            Return mdrd.Read()
        End Function
        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return mdrd.GetBoolean(ordinal)
        End Function
        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return mdrd.GetByte(ordinal)
        End Function
        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return mdrd.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return mdrd.GetChar(ordinal)
        End Function
        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return mdrd.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            Return mdrd.GetDataTypeName(ordinal)
        End Function
        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As Date
            Return mdrd.GetDateTime(ordinal)
        End Function
        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return mdrd.GetDecimal(ordinal)
        End Function
        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return mdrd.GetDouble(ordinal)
        End Function
        Public Overrides Function GetEnumerator() As IEnumerator
            Return New Common.DbEnumerator(Me)
        End Function
        ' Expression columns carry no declared type, so each column is read as Object and the
        ' caller converts the value, as it does with Oracle's NUMBER.
        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            Return GetType(Object)
        End Function
        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return mdrd.GetFloat(ordinal)
        End Function
        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Return mdrd.GetGuid(ordinal)
        End Function
        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return mdrd.GetInt16(ordinal)
        End Function
        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return mdrd.GetInt32(ordinal)
        End Function
        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return mdrd.GetInt64(ordinal)
        End Function
        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return mdrd.GetName(ordinal)
        End Function
        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            Return mdrd.GetOrdinal(name)
        End Function
        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return mdrd.GetString(ordinal)
        End Function
        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            Return mdrd.GetValue(ordinal)
        End Function
        Public Overrides Function GetValues(ByVal values() As Object) As Integer
            Return mdrd.GetValues(values)
        End Function
        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return mdrd.IsDBNull(ordinal)
        End Function
    End Class

End Namespace
