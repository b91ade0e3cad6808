''' <summary>
''' Writes log rows as SQL INSERT text into the ExceptionLog table through InsertInLogDatabase.
''' Quotes become colons and backslashes are doubled before the values are placed in the statement.
''' logType goes in as its number (Exception 0, Programmfehler 1). The timestamp parts are not
''' zero-padded, so 9:05:03 becomes 9:5:3. Any failure is swallowed.
''' </summary>
Module modLogDB

    Public Enum LogType
        Exception
        Programmfehler
    End Enum

    Private Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("\", "\\").Replace("'", ":")
    End Function

    Public Sub LogDB(ByVal Programm As String, ByVal Funktion As String, _
                  ByVal logType As LogType, ByVal Message As String)
        Try
            Message = Message.Replace("'", ":")
            Message = SqlText(Message)
            Programm = SqlText(Programm)
            Funktion = SqlText(Funktion)

            Dim Datum As String = Now.Year & "-" & Now.Month & "-" & Now.Day & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second
            Dim sqlString As String

            sqlString = "INSERT INTO ExceptionLog (Programm, Funktion, logType, Message,Datum ) " & _
                        "Values ( '" & Programm & "', '" & Funktion & "', '" & logType & "', '" & Message & "', '" & Datum & "'  )"
            InsertInLogDatabase(sqlString)
        Catch ex As Exception

        End Try
    End Sub


End Module
