' Fills the schedule control with one row per record of a resource, placed below a given row. Each
' row is built from a header template and a footer template, with their #...# placeholders
' replaced by that record's field values. LoadEvents hands off to PopulateItems when _autoRefresh
' is set. Otherwise it may reload _resourceData through ReloadResourceData, passes the resource's
' joined values to LoadEventData, then walks the matching records in start order while
' LoadProgress counts them. Records can be skipped according to _checkDuplicateEvents or
' _checkActiveEvents, which test _scheduleData, and each inserted row gets its cargo, colours and
' picture before DateFill runs on it.
Partial Public Class ScheduleForm4
    Inherits System.Windows.Forms.Form

    ' Inserts the rows of a resource into the schedule control
    ' Parameters:
    ' insertIndex - Index to insert after
    ' resourceName - Resource name used to find the resource rows and their events
    ' isLoaded - If False the resource data is reloaded first
    Private Function LoadEvents(ByVal insertIndex As Short, ByVal resourceName As String, ByVal isLoaded As Boolean) As Long

        ' With _autoRefresh set, the result comes only from PopulateItems, and none of the
        ' progress, filtering or template work below runs.
        If _autoRefresh Then
            LoadEvents = PopulateItems(insertIndex, resourceName)
            Exit Function
        End If
        Cursor = Cursors.WaitCursor
        Try
            ' AppSettings.Database holds the header and footer templates split at the first tab;
            ' InStr is 1-based, so for "AB" & vbTab & "CD" splitAt is 3, Header is "AB" and
            ' Substring(3) gives Foot "CD".
            Dim splitAt As Integer = InStr(AppSettings.Database, vbTab)
            Dim Header As String = ""
            Dim Foot As String = ""
            If splitAt > 0 Then
                Header = AppSettings.Database.Substring(0, splitAt - 1)
                Foot = AppSettings.Database.Substring(splitAt)
            Else
                Header = AppSettings.Database
                Foot = ""
            End If
            ' Any further tabs inside the footer become line breaks, and surrounding white space
            ' is dropped.
            Foot = Foot.Replace(vbTab, vbCrLf).Trim
            Dim Str As String = ""
            Dim Foo As String = ""
            Dim EvWindows As AxCTSCHEDULELib.AxctSchedule = ScheduleControl
            Dim itemindex As Short

            ' The return value doubles as the count of rows inserted so far, which positions each
            ' new row.
            LoadEvents = 0
            LoadProgress.Enabled = True
            LoadProgress.Visible = True

            If isLoaded = False Then
                ReloadResourceData(resourceName)
            End If

            ' Without any table in _resourceData there is nothing to select from, so an error box
            ' is shown and the function returns 0.
            If _resourceData.Tables.Count = 0 Then
                MessageBox.Show(StringDecoder.DecodeString("", 59507), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If

            ' Single quotes are doubled so the name A'B yields the literal 'A''B' inside the
            ' DataTable.Select filters below.
            Dim resourceFilter As String = Replace(resourceName, "'", "''")

            LoadEventData(AppSettings.JoinColumnValues(_resourceData.Tables(0).Select("Resource = '" & resourceFilter & "'"), "Resource", "", False))
            LoadProgress.Value = 0
            ' GetUpperBound(0) + 1 equals the number of matching records, e.g. 3 for bounds 0 to 2
            ' and 0 for an empty selection, so the bar reaches its maximum on the last record.
            LoadProgress.Maximum = _resourceData.Tables(0).Select("Resource = '" & resourceFilter & "'").GetUpperBound(0) + 1

            ' Records are sorted by StartDateTime, so rows are inserted earliest first.
            Dim DSS() As DataRow = _resourceData.Tables(0).Select("Resource = '" & resourceFilter & "'", "StartDateTime ASC")
            For i As Integer = 0 To DSS.Length - 1
                Dim LV As DataRow = DSS(i)

                LoadProgress.Value += 1
                LoadProgress.Refresh()

                ' Both templates are copied afresh for each record, so replacements made for one
                ' record don't carry over to the next.
                Str = Header & vbCrLf
                Dim strFoot As String = Foot & vbCrLf

                ' ItemVisible set to True means the record is skipped. When neither flag is set,
                ' every record becomes a row, and _checkActiveEvents is tested only when
                ' _checkDuplicateEvents is False.
                Dim ItemVisible As Boolean = False
                If _checkDuplicateEvents Then
                    'Hides the row when the resource has no events
                    If _scheduleData.Tables(0).Select("Resource = '" & Convert.ToString(LV("Resource")).Replace("'", "''") & "'" & JallaTo.modSQL.Filter_Event_SQL).GetUpperBound(0) < 0 Then
                        ItemVisible = True
                    End If
                ElseIf _checkActiveEvents Then
                    'This is supposed to show only on days with events
                    If _scheduleData.Tables(0).Select("Resource = '" & Convert.ToString(LV("Resource")).Replace("'", "''") & "' AND STARTDATETIME >='" & Now.ToString(StringDecoder.DecodeString("", 60209)) & "'" & JallaTo.modSQL.Filter_Event_SQL).GetUpperBound(0) < 0 Then
                        ItemVisible = True
                    End If
                End If

                If Not ItemVisible Then
                    ' Char10ToCRLF is applied to every field except Resource, and the #CON# step
                    ' also turns any tab in the text built so far into a line break.
                    Str = Replace(Str, "#RES#", Convert.ToString(LV("Resource")))
                    Str = Replace(Str, "#LOC#", AppSettings.Char10ToCRLF("" & Convert.ToString(LV("Location")) & ""))
                    Str = Replace(Str, "#DEL#", AppSettings.Char10ToCRLF("" & Convert.ToString(LV("DeliveryTo"))))
                    Str = Replace(Str, "#CON#", AppSettings.Char10ToCRLF("" & Convert.ToString(LV("Contact")))).Replace(vbTab, vbCrLf)
                    Str = Replace(Str, "#FON#", AppSettings.Char10ToCRLF("" & Convert.ToString(LV("Phone1"))))
                    Str = Replace(Str, "#FO2#", AppSettings.Char10ToCRLF("" & Convert.ToString(LV("Phone2"))))
                    Str = Replace(Str, "#FOX#", AppSettings.Char10ToCRLF("" & Convert.ToString(LV("Fax1"))))
                    Str = Replace(Str, "#FX2#", AppSettings.Char10ToCRLF("" & Convert.ToString(LV("Fax2"))))
                    Str = Replace(Str, "#EML#", AppSettings.Char10ToCRLF("" & Convert.ToString(LV("Email"))))
                    Str = Replace(Str, "#CST#", AppSettings.Char10ToCRLF("" & Convert.ToString(LV("Custom1"))))
                    Str = Replace(Str, "#GRP#", AppSettings.Char10ToCRLF("" & Convert.ToString(LV("Rgroup"))))
                    Str = Replace(Str, StringDecoder.DecodeString("", 61057), AppSettings.Char10ToCRLF("" & Convert.ToString(LV(StringDecoder.DecodeString("", 57739)))))
                    Str = Replace(Str, StringDecoder.DecodeString("", 58077), AppSettings.Char10ToCRLF("" & Convert.ToString(LV(StringDecoder.DecodeString("", 57814)))))
                    Str = "" & Str

                    ' The footer gets the same substitutions as the header, starting from its own
                    ' per-record copy.
                    Foo = Replace(strFoot, "#RES#", Convert.ToString(LV("Resource")))
                    Foo = Replace(Foo, "#LOC#", AppSettings.Char10ToCRLF("" & Convert.ToString(LV("Location"))))
                    Foo = Replace(Foo, "#DEL#", AppSettings.Char10ToCRLF("" & Convert.ToString(LV("DeliveryTo"))))
                    Foo = Replace(Foo, "#CON#", AppSettings.Char10ToCRLF("" & Convert.ToString(LV("Contact")))).Replace(vbTab, vbCrLf)
                    Foo = Replace(Foo, "#FON#", AppSettings.Char10ToCRLF("" & Convert.ToString(LV("Phone1"))))
                    Foo = Replace(Foo, "#FO2#", AppSettings.Char10ToCRLF("" & Convert.ToString(LV("Phone2"))))
                    Foo = Replace(Foo, "#FOX#", AppSettings.Char10ToCRLF("" & Convert.ToString(LV("Fax1"))))
                    Foo = Replace(Foo, "#FX2#", AppSettings.Char10ToCRLF("" & Convert.ToString(LV("Fax2"))))
                    Foo = Replace(Foo, "#EML#", AppSettings.Char10ToCRLF("" & Convert.ToString(LV("Email"))))
                    Foo = Replace(Foo, "#CST#", AppSettings.Char10ToCRLF("" & Convert.ToString(LV("Custom1"))))
                    Foo = Replace(Foo, "#GRP#", AppSettings.Char10ToCRLF("" & Convert.ToString(LV("Rgroup"))))
                    Foo = Replace(Foo, StringDecoder.DecodeString("", 61057), AppSettings.Char10ToCRLF("" & Convert.ToString(LV(StringDecoder.DecodeString("", 57739)))))
                    Foo = Replace(Foo, StringDecoder.DecodeString("", 58077), AppSettings.Char10ToCRLF("" & Convert.ToString(LV(StringDecoder.DecodeString("", 57814)))))
                    Foo = "" & Foo

                    ' [DBR] markers become line breaks and </BR> becomes <BR>, then null
                    ' characters and commas are trimmed from both ends.
                    Foo = Foo.Replace("[DBR]", vbCrLf)
                    Foo = Foo.Replace("[DBR]", vbCrLf)
                    Foo = Foo.Replace("[DBR]", vbCrLf)
                    Foo = Foo.Replace("[DBR]", vbCrLf)
                    Foo = Foo.Replace("</BR>", "<BR>")
                    Foo = Foo.Replace("</BR>", "<BR>")
                    Foo = Foo.Trim(vbNullChar.ToCharArray).Trim(",".ToCharArray)

                    ' The row goes to insertIndex + count + 1, so with insertIndex 4 the first row
                    ' lands at 5 and the second at 6, which keeps start order below the anchor
                    ' row; header and footer text are joined by a tab.
                    itemindex = EvWindows.InsertItem(Str & vbTab & Foo, insertIndex + LoadEvents + 1)
                    LoadEvents += 1
                    ' The index returned by InsertItem addresses the new row for cargo, colours,
                    ' picture and DateFill, and the row's cargo holds the resource name.
                    EvWindows.ItemCargo(itemindex) = Convert.ToString(LV("Resource"))
                    EvWindows.ItemBackColor(itemindex) = Convert.ToString(LV("CalendarColor"))
                    EvWindows.ItemForeColor(itemindex) = Convert.ToString(LV("TextColor"))
                    ' ImageIndex is shifted by one and set only when the stored value is 1 or
                    ' more, e.g. 0 gives 1 and is skipped, while 2 gives picture 3.
                    If CShort(LV("ImageIndex")) + 1 > 1 Then EvWindows.CellPicture(itemindex, 1) = CShort(LV("ImageIndex")) + 1

                    DateFill(0, itemindex)

                End If
            Next

            ' The anchor row at insertIndex gets ItemData 1 and picture 9 in cell 1 even when no
            ' rows were inserted.
            EvWindows.ItemData(insertIndex) = 1
            EvWindows.CellPicture(insertIndex, 1) = 9

            EvWindows = Nothing

            LoadProgress.Enabled = False
            LoadProgress.Visible = False
        Catch ex As Exception
            ' Any exception shows a message followed by Err.Description, and the return value then
            ' counts only the rows inserted before the failure.
            MsgBox(StringDecoder.DecodeString("", 61577) & Err.Description)
        End Try
        ' The cursor is restored after both the normal path and the caught-exception path.
        Cursor = Cursors.Arrow

    End Function

End Class
