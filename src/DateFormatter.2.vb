' Records an event for a system exception, optionally adding rendered template text to its notes
' and queuing notifications for resources. SaveScheduleEntry first renders System_Exception.sql
' from the source folder against templateRow through a new DateFormatter instance. It then
' reserves a new ID and sends all Resource_Queue inserts and the Event insert, which share that
' ID, as one list to SQL_Write_DataSet.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports System
Imports System.IO
Imports ICSharpCode.SharpZipLib
Imports System.Web
Imports System.Text
Imports System.Data
Imports System.Data.SqlClient
Imports MySql.Data
Imports MySql.Data.MySqlClient

Partial Public Class DateFormatter


    '===========================================================
    Private Sub SaveScheduleEntry(ByVal eventTypeId As Integer, ByVal owner As String, ByVal title As String, ByVal notes As String, ByVal templateRow As DataRow)
        '===========================================================
        '
        ' Send System exception
        '
        '===========================================================
        Dim nextId As Integer
        Try
            Dim sqlText As String = ""
            Dim extraText As String
            ' If the file is missing, sqlText stays empty, so the template step is skipped and
            ' notes are left as passed in.
            If IO.File.Exists(AppSettings.SourceFolder & "\System_Exception.sql") Then sqlText = IO.File.ReadAllText(AppSettings.SourceFolder & "\System_Exception.sql", System.Text.Encoding.UTF8)
            ' Because the test is Len greater than 1, a file of a single character is also
            ' ignored.
            If Len(sqlText) > 1 Then
                With New DateFormatter
                    extraText = .RenderTemplate("", 0, sqlText, templateRow)
                End With
                notes = notes & vbNewLine & extraText
            End If
        Catch ex As Exception
            ' A template failure only shows a message, and the event is still saved with the
            ' original notes.
            MsgBox("System_Exception: " & Err.Description)
        End Try
        Try
            nextId = JallaTo.modSQL.SQL_Get_NextID(1, 0, 0)
            ' An ID below 1 exits before any statement is queued, so nothing is written.
            If nextId < 1 Then
                MsgBox("Cannot get the next QID", MsgBoxStyle.Critical)
                Exit Sub
            End If

            Dim queue As New ArrayList
            ' The setting must equal the exact text "True"; any other value skips the resource
            ' notification rows.
            If AppSettings.SettingValue("Exception_Notify") = "True" Then
                Dim noDataSet As DataSet = Nothing
                Dim resources As DataSet = JallaTo.modSQL.SQL_Read_DataSet("SELECT * FROM Resource INNER JOIN EventType_Resource_Access ON Resource.ID = EventType_Resource_Access.ID WHERE " &
                                             owner & "EventType_Resource_Access.EventType_ID = " & AppSettings.QuoteSql(title) & ";", noDataSet, False, False, False, False)
                ' Each matching resource adds one Resource_Queue insert keyed by nextId, so two
                ' resources give two inserts ahead of the Event insert.
                For Each resourceRow As DataRow In resources.Tables(0).Select()
                    queue.Add("INSERT INTO `Resource_Queue` (`ID`, `Resource_ID`) VALUES (" & nextId & ", " & CStr(resourceRow("Resource_ID")) & ")")
                Next
                resources = Nothing
            End If
            queue.Add("INSERT INTO `Event` (`QID`, `EventType_ID`, `Title`, `Notes`, `Owner`, `Calling_ID`) VALUES " &
                   "(" & nextId & ", " & eventTypeId & ", " & AppSettings.QuoteSql(title) & ", " & AppSettings.QuoteSql(notes) & ", " & AppSettings.QuoteSql(owner) & ", " & AppSettings.DisplayPage & ");")
            ' A failed write is reported in a message but is not retried.
            If JallaTo.modSQL.SQL_Write_DataSet("", "", queue, Nothing, False) = False Then MsgBox("Could NOT add to the queue", MsgBoxStyle.Critical)
        Catch ex As Exception
            MsgBox("SendException: " & Err.Description)
        End Try
    End Sub

End Class
