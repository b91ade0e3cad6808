' Writes one row per call into the ExceptionLog table through modDataBase.InsertInLogDatabase,
' with the program, function, numeric log type, message and local time. Text values are escaped
' with MySqlHelper, and any failure is swallowed.
Imports MySql.Data.MySqlClient

Module modLogDB
    Public Enum LogType
        Exception = 0
        Programmfehler = 1
    End Enum

    Public Sub LogDB(ByVal Programm As String, ByVal Funktion As String, ByVal logType As LogType, ByVal Message As String)
        Try

            Message = Message.Replace("'", ":")
            Dim sql As String
            ' Date and time parts are not zero-padded, so minute 5 appears as ":5:".
            Dim heute As String = Now.Year & "-" & Now.Month & "-" & Now.Day & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second
            sql = "INSERT INTO ExceptionLog" & _
                             " (Programm, Funktion, logType, Message,Datum )" & _
                             " Values " & _
                             "( '" & SqlText(Programm) & "', " & _
                             "'" & SqlText(Funktion) & "', " & _
                             "'" & logType & "', " & _
                             "'" & SqlText(Message) & "', " & _
                             "'" & heute & "'  )"

            modDataBase.InsertInLogDatabase(sql)


        Catch ex As Exception

        End Try
    End Sub

    Private Function SqlText(ByVal value As String) As String
        ' Nothing becomes an empty string, so the SQL concatenation still works.
        If value Is Nothing Then Return ""
        Return MySqlHelper.EscapeString(value)
    End Function
End Module
