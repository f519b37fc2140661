' Stand-in for the Jet OLE DB provider, which Mono does not have: the types of System.Data.OleDb
' that geb calls, handing the work on to SQLite through Mono.Data.Sqlite. The .mdb files named in
' Data Source are SQLite files.
Imports System.IO
Imports System.Text
Imports Mono.Data.Sqlite

Namespace System.Data.OleDb

    Public Class OleDbConnection
        Public Property ConnectionString As String
        Friend Verbindung As SqliteConnection

        Public Sub Open()
            Dim Datei As String = ""
            For Each Teil As String In ConnectionString.Split(";"c)
                Dim Paar() As String = Teil.Split(New Char() {"="c}, 2)
                ' Only the Data Source key is read here, so Provider and any other keys in the
                ' connection string are ignored, whereas the real OleDbConnection passes them on
                ' to the named OLE DB provider.
                If Paar.Length = 2 AndAlso Paar(0).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then
                    Datei = Paar(1).Trim().Replace("\"c, Path.DirectorySeparatorChar)
                End If
            Next
            Verbindung = New SqliteConnection("Data Source=" & Datei & ";FailIfMissing=True")
            Verbindung.Open()
        End Sub

        Public Sub Close()
            If Verbindung IsNot Nothing Then
                Verbindung.Close()
                Verbindung = Nothing
            End If
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Friend Werte As New Collections.Generic.List(Of Object)

        Public Sub Clear()
            Werte.Clear()
        End Sub

        ' Jet binds the ? placeholders by position; the name is not used.
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            ' This is a Sub here and returns nothing, whereas the real
            ' OleDbParameterCollection.AddWithValue returns the OleDbParameter it adds.
            Werte.Add(value)
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Private Function Befehl() As SqliteCommand
            Dim sql As New StringBuilder
            Dim inText As Boolean = False
            Dim n As Integer = 0
            Dim i As Integer = 0
            While i < CommandText.Length
                Dim c As Char = CommandText(i)
                If c = "'"c Then
                    inText = Not inText
                ElseIf Not inText AndAlso c = "?"c Then
                    n += 1
                    sql.Append("@p" & n)
                    i += 1
                    Continue While
                ElseIf Not inText AndAlso Char.IsLetter(c) AndAlso (i = 0 OrElse Not (Char.IsLetterOrDigit(CommandText(i - 1)) OrElse CommandText(i - 1) = "["c)) Then
                    ' Jet accepts the bare column name index, SQLite only as [index].
                    Dim Wortende As Integer = i
                    While Wortende < CommandText.Length AndAlso Char.IsLetterOrDigit(CommandText(Wortende))
                        Wortende += 1
                    End While
                    Dim Wort As String = CommandText.Substring(i, Wortende - i)
                    sql.Append(If(Wort.Equals("index", StringComparison.OrdinalIgnoreCase), "[" & Wort & "]", Wort))
                    i = Wortende
                    Continue While
                End If
                sql.Append(c)
                i += 1
            End While
            Dim Kommando As New SqliteCommand(sql.ToString(), Connection.Verbindung)
            For k As Integer = 1 To n
                Kommando.Parameters.AddWithValue("@p" & k, Parameters.Werte(k - 1))
            Next
            Return Kommando
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Befehl().ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Befehl().ExecuteNonQuery()
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly Leser As SqliteDataReader

        Friend Sub New(ByVal Leser As SqliteDataReader)
            Me.Leser = Leser
        End Sub

        Public Function Read() As Boolean
            Return Leser.Read()
        End Function

        Public Sub Close()
            Leser.Close()
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return Leser.HasRows
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Leser(name)
            End Get
        End Property
    End Class

End Namespace
