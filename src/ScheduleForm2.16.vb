Imports JallaTo

Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form

    Friend WithEvents FilterTree As TreeView

    Private Sub UpdateSearchState(ByVal sender As Object, ByVal e As System.EventArgs) Handles AllDayCheck.CheckedChanged

        If _allowCollapse = False Then
            SaveButton.Enabled = True
            If AllDayCheck.Checked And AppSettings.DisplayPage = 0 Then
                MsgBox(StringDecoder.DecodeString("", 60850), MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub

    Private Sub EnableSearchButton(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NameBox.TextChanged
        If _allowCollapse = False Then SaveButton.Enabled = True
    End Sub

    Private Sub FilterNumericKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CodeTextBox.KeyPress
        If InStr(1, StringDecoder.DecodeString("", 63446), e.KeyChar) <= 0 And Convert.ToInt32(e.KeyChar) <> 8 Then e.Handled = True
    End Sub

    Private Sub OnTabChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CodeTextBox.LostFocus
        If MainTabs.SelectedIndex = 5 Then
            ShowHistoryTree()
        End If
    End Sub

    Private Sub EnableSearchButtonOnLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CodeTextBox.TextChanged
        SaveButton.Enabled = True
    End Sub

    Private Sub LoadScheduleTree()

        If _expensesDataSet Is Nothing Then

            Dim tn As TreeNode

            Try
                With FilterTree.Nodes

                    .Clear()

                    FilterTree.Visible = False

                    _expensesDataSet = modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 61230), Nothing, False, False, False, False)

                    Dim sr() As DataRow = _expensesDataSet.Tables(0).Select("", StringDecoder.DecodeString("", 61316))
                    Dim sr1 As DataRow
                    Dim z As Integer

                    For z = 0 To sr.Length - 1 Step 1

                        sr1 = sr(z)

                        tn = FilterTree.Nodes.Add(CStr(sr1(StringDecoder.DecodeString("", 57565))), CStr(sr1.Item(StringDecoder.DecodeString("", 61316))))

                        tn.Nodes.Add(StringDecoder.DecodeString("", 60944), AppSettings.FormatText(StringDecoder.DecodeString("", 57891), StringDecoder.DecodeString("", 57523), "", "", "") & StringDecoder.DecodeString("", 63706))

                    Next z


                    If FilterTree.Nodes.Count = 0 Then
                        ClearMenuItem2.Enabled = False
                    End If


                End With
            Catch ex As Exception
                MsgBox(StringDecoder.DecodeString("", 59382) & Err.Description)
            End Try

            FilterTree.Visible = True

        End If

    End Sub

    Private Function ValidateSelection(ByRef SuppIDs As String, ByRef SuppIDr As String) As Boolean

        Try
            Dim i As Integer = 0
            Dim Item As String
            Dim rdata As DataSet
            Dim sdata As DataSet

            For Each Item In _highlightKeys.Split(","c)
                If IsNumeric(Item) Then
                    If CInt(Item) > 0 Then
                        i += 1
                    End If
                End If
            Next Item

            If i > 0 Then

                Dim r, s As DataRow

                Dim Indis As String = StringDecoder.DecodeString("", 60849)

                rdata = modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 59093) & AppSettings.JoinColumnValues(Nothing, Nothing, _highlightKeys, False) & StringDecoder.DecodeString("", 58980), Nothing, False, False, False, False)

                For Each r In rdata.Tables(0).Select()
                    If CInt(r.Item(StringDecoder.DecodeString("", 61298))) >= i Then Indis = Indis & CStr(r.Item(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60849)
                Next r

                Indis = Indis & StringDecoder.DecodeString("", 60849)

                sdata = modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 61559) & AppSettings.JoinColumnValues(Nothing, Nothing, _sourceText, False) & StringDecoder.DecodeString("", 59505), Nothing, False, False, False, False)
                For Each s In sdata.Tables(0).Select(StringDecoder.DecodeString("", 61234))

                    If Not Indis.Contains(StringDecoder.DecodeString("", 60849) & CStr(s.Item(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60849)) Then
                        SuppIDs = AppSettings.FormatText(StringDecoder.DecodeString("", 59965), StringDecoder.DecodeString("", 62902), CStr(s.Item(StringDecoder.DecodeString("", 61316))), "", "")
                        Return True
                    End If

                Next s

                For Each s In sdata.Tables(0).Select(StringDecoder.DecodeString("", 57540))

                    If Not Indis.Contains(StringDecoder.DecodeString("", 60849) & CStr(s.Item(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60849)) Then
                        SuppIDr = AppSettings.FormatText(StringDecoder.DecodeString("", 59965), StringDecoder.DecodeString("", 58538), CStr(s.Item(StringDecoder.DecodeString("", 61316))), "", "")
                        Return True
                    End If

                Next s

            End If

            Return False
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 60739) & Err.Description)
        End Try

    End Function

End Class
