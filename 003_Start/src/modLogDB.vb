' Records a program, function, log type and message as one row of the ExceptionLog table, building
' the INSERT text and handing it to InsertInLogDatabase. Every failure is caught, so logging never
' throws back to its caller.
Imports System
Imports System.Drawing.Image
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6


Module modLogDB
    Public Enum LogType
        Exception
        Programmfehler

    End Enum
    Sub LogDB(ByVal Programm As String, ByVal Funktion As String, ByVal logType As LogType, ByVal Message As String)
        Dim Command As String
        Dim TimeFormatted As String
        Try
            ' Apostrophes become colons so the message cannot close the quoted SQL literal.
            Message = Message.Replace("'", ":")
            ' Parts have no leading zeros: 09:05:03 is written as "9:5:3".
            TimeFormatted = Now.Year & "-" & Now.Month & "-" & Now.Day & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second
            ' The enum is written as its number: Exception is 0, Programmfehler 1.
            Command = "INSERT INTO ExceptionLog (Programm, Funktion, logType, Message,Datum ) Values ( '" & Programm & "', '" & Funktion & "', '" & logType & "', '" & Message & "', '" & TimeFormatted & "'  )"
            InsertInLogDatabase(Command)

        Catch ex As Exception
        End Try
    End Sub

End Module
