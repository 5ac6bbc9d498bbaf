' Renders a text template into finished output by replacing placeholder tokens with values from a
' template data row, from rows fetched through SQL_Read_DataSet, from AppSettings values and from
' dates, counts and prices worked out here. The template text comes from the PrintTemplateText
' argument or from the file at PrintTemplate, and the row comes from dtr_PrintTemplates or from a
' query keyed by CustomPrintTemplates_ID. Replacement runs as one long fixed sequence of passes
' over a single string, so a value written by an early pass can still be matched by a later one.
' Nested regions are cut out with ExtractAndRemoveSpan, ExtractAndRemoveBlock and
' ExtractAndRemoveSegment, rendered by recursive calls to RenderTemplate and spliced back in. A
' sentinel token is appended at the start and stripped at the end, and any exception is returned
' as an error message string rather than thrown.
#Region "Imports"

Imports Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports System
Imports System.IO
Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms

Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core

Imports JallaTo

#End Region

Partial Public Class DateFormatter

#Region "Print Templates"

    ''' <summary>
    ''' Returns the rendered text, an empty string when there is no template or no data row, or an
    ''' error message when any step throws. CustomPrintTemplates_ID is used only to load the row
    ''' when dtr_PrintTemplates is Nothing. The same function is called recursively further down to
    ''' render the nested regions.
    ''' </summary>
    Public Function RenderTemplate(ByVal PrintTemplate As String, _
                                   ByVal CustomPrintTemplates_ID As Integer, _
                                   Optional ByVal PrintTemplateText As String = "", _
                                   Optional ByVal dtr_PrintTemplates As DataRow = Nothing) _
                                   As String

        '11.2.19 This function is used to populates print templates with data

        If Len(PrintTemplateText) = 0 And Len(PrintTemplate) = 0 Then

            Return ""

        End If

        '11.2.19 If there is no data regarding the template, then read from SQL
        If dtr_PrintTemplates Is Nothing Then

            ' The query is a decoded prefix followed by the integer ID, so the interpolated part
            ' can only ever be digits.
            Dim str_SQL As String = StringDecoder.DecodeString("", 58268) & CStr(CustomPrintTemplates_ID) & ""
            ' Select() with no filter returns every row of the first table as an array; only the
            ' first element is used below.
            Dim dtr_TemplateRows() As DataRow = SQL_Read_DataSet(str_SQL, Nothing, False, False, False, False).Tables(0).Select()

            ' An upper bound of -1 means the query returned no rows, and then dtr_PrintTemplates
            ' stays Nothing.
            If dtr_TemplateRows.GetUpperBound(0) >= 0 Then dtr_PrintTemplates = dtr_TemplateRows(0)

        End If

        '11.2.19 Break this function if there is no data regarding this template
        If dtr_PrintTemplates Is Nothing Then

            ' Reached when the caller passed no row and the lookup by ID found none.
            Return "" 'nothing to replace

        End If

        ' Everything from here on is inside the Try, so a missing file, a missing column, a DBNull
        ' handed to CDate or Convert.ToInt32, or a bad Substring range all end in the Catch and
        ' come back as message text.
        Try

            Dim str_Output As String
            Dim str_FirstDate As String
            Dim str_PrintTemplate As String
            Dim str_Columns As String
            Dim str_SecondaryColumns As String
            Dim str_Filter As String
            Dim str_PrimaryKeysList_Array() As String
            Dim intI As Integer
            Dim int_PrimaryKeys_ID As Integer
            Dim dtr_Primary() As DataRow
            Dim dtr_Secondary() As DataRow
            Dim str_Value As String
            Dim str_Value2 As String
            Dim clr_Color As Color
            Dim str_Color As String
            Dim str_TimeZone_Array() As String
            Dim dt_Start As Date
            Dim dt_End As Date
            Dim str_Offset As String
            Dim str_OffsetEnd As String
            Dim int_WeekNumber As Integer
            Dim lng_Minutes As Long
            Dim str_PrintHistory_Array() As String
            Dim str_GroupNames As String
            Dim str_GroupName As String
            Dim bln_IsName As Boolean
            Dim int_GroupCount As Integer
            Dim int_Start As Integer
            Dim int_Length As Integer
            Dim dbl_Price As Double
            Dim int_Count As Integer
            Dim int_Counts() As Integer
            Dim str_Items_Array() As String
            Dim dbl_ExtrasTotal As Double
            Dim dtr_Extras() As DataRow
            Dim str_Quantities_Array() As String
            Dim str_Rates_Array() As String
            Dim dbl_Rate As Double
            Dim str_Span As String
            Dim str_Block As String
            Dim str_Segment As String

            ' str_Output only collects the finished template further down, and the nested-region
            ' passes work on it rather than on str_PrintTemplate.
            str_Output = ""
            str_FirstDate = ""

            '11.2.19 Read the incoming template
            If Len(PrintTemplateText) > 0 Then

                ' Inline text takes precedence, and a file is read only when no text was supplied.
                str_PrintTemplate = PrintTemplateText

            Else

                Dim oread As System.IO.StreamReader
                ' File.OpenText reads the file as UTF-8, and a relative path resolves against the
                ' process's current directory.
                oread = IO.File.OpenText(PrintTemplate)
                str_PrintTemplate = oread.ReadToEnd
                oread.Dispose()

            End If

            ' A sentinel token is appended so that it is present throughout every replacement
            ' pass, and it is removed again just before the result is returned, so it never
            ' reaches the caller.
            str_PrintTemplate = str_PrintTemplate & StringDecoder.DecodeString("", 60661)

            ' The primary-record pass runs only when its trigger token appears in the template, so
            ' templates without it make no extra query.
            If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 58612)) Then

                str_Columns = ""

                ' Each check adds one column fragment to str_Columns only if its placeholder
                ' occurs, so the query selects just the columns the template needs; the fragments
                ' are appended in the order of these checks.
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 61186)) Then str_Columns = str_Columns & StringDecoder.DecodeString("", 61189)
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 62840)) Then str_Columns = str_Columns & StringDecoder.DecodeString("", 60101)
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 63311)) Then str_Columns = str_Columns & StringDecoder.DecodeString("", 63330)
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 61724)) Then str_Columns = str_Columns & StringDecoder.DecodeString("", 62778)
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 58411)) Then str_Columns = str_Columns & StringDecoder.DecodeString("", 61375)
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 62365)) Then str_Columns = str_Columns & StringDecoder.DecodeString("", 61725)
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 60247)) Then str_Columns = str_Columns & StringDecoder.DecodeString("", 62792)
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 60715)) Then str_Columns = str_Columns & StringDecoder.DecodeString("", 61175)
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 57486)) Then str_Columns = str_Columns & StringDecoder.DecodeString("", 63121)
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 62281)) Then str_Columns = str_Columns & StringDecoder.DecodeString("", 60649)
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 57535)) Then str_Columns = str_Columns & StringDecoder.DecodeString("", 62770)
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 63007)) Then str_Columns = str_Columns & StringDecoder.DecodeString("", 60122)

                ' The row's key list is a comma-separated string, and the first numeric entry
                ' found becomes the ID of the primary record.
                str_PrimaryKeysList_Array = CStr(dtr_PrintTemplates(StringDecoder.DecodeString("", 62566))).Split(","c)

                ' The loop runs to one below the upper bound, so the final comma-separated element
                ' is never examined; if no earlier element is numeric, int_PrimaryKeys_ID keeps
                ' its default of 0 and the query runs with 0.
                For intI = 0 To str_PrimaryKeysList_Array.GetUpperBound(0) - 1

                    If IsNumeric(str_PrimaryKeysList_Array(intI)) Then

                        int_PrimaryKeys_ID = CInt(str_PrimaryKeysList_Array(intI))
                        Exit For

                    End If

                Next

                ' The SQL is assembled from a decoded prefix, the gathered column list, a decoded
                ' middle part and the integer ID, and only the first returned row is used.
                dtr_Primary = SQL_Read_DataSet(StringDecoder.DecodeString("", 59389) & str_Columns & StringDecoder.DecodeString("", 61872) & CStr(int_PrimaryKeys_ID) & "", Nothing, False, False, False, False).Tables(0).Select()

                ' When no primary record comes back, the primary placeholders are left in the text
                ' unchanged.
                If dtr_Primary.GetUpperBound(0) >= 0 Then

                    ' The record's ID placeholder is replaced on every run, while the other fields
                    ' are replaced only when their placeholder is present.
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63045), Convert.ToString(dtr_Primary(0)(StringDecoder.DecodeString("", 58281))))

                    ' Convert.ToString turns DBNull into an empty string, and each value is passed
                    ' through AppSettings.CleanValue before it is inserted.
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 61186)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61186), AppSettings.CleanValue("" & Convert.ToString(dtr_Primary(0)(StringDecoder.DecodeString("", 61316)))))
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 62840)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 62840), AppSettings.CleanValue("" & Convert.ToString(dtr_Primary(0)(StringDecoder.DecodeString("", 63501)))))
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 63311)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63311), AppSettings.CleanValue("" & Convert.ToString(dtr_Primary(0)(StringDecoder.DecodeString("", 60542)))))
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 61724)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61724), AppSettings.CleanValue("" & Convert.ToString(dtr_Primary(0)(StringDecoder.DecodeString("", 62508)))))
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 58411)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58411), AppSettings.CleanValue("" & Convert.ToString(dtr_Primary(0)(StringDecoder.DecodeString("", 58488)))))
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 62365)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 62365), AppSettings.CleanValue("" & Convert.ToString(dtr_Primary(0)(StringDecoder.DecodeString("", 59205)))))
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 60247)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 60247), AppSettings.CleanValue("" & Convert.ToString(dtr_Primary(0)(StringDecoder.DecodeString("", 62828)))))
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 60715)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 60715), AppSettings.CleanValue("" & Convert.ToString(dtr_Primary(0)(StringDecoder.DecodeString("", 58466)))))
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 57486)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 57486), AppSettings.CleanValue("" & Convert.ToString(dtr_Primary(0)(StringDecoder.DecodeString("", 59435)))))
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 62281)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 62281), AppSettings.CleanValue("" & Convert.ToString(dtr_Primary(0)(StringDecoder.DecodeString("", 61322)))))
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 57535)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 57535), AppSettings.CleanValue("" & Convert.ToString(dtr_Primary(0)(StringDecoder.DecodeString("", 57739)))))
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 63007)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63007), AppSettings.CleanValue("" & Convert.ToString(dtr_Primary(0)(StringDecoder.DecodeString("", 57814)))))

                End If

            End If

            ' The secondary-record pass mirrors the primary one with its own set of placeholder
            ' tokens, but it uses the same column fragments, so the same fields are read from a
            ' different row.
            If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 60442)) Then

                str_SecondaryColumns = ""

                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 58699)) Then str_SecondaryColumns = str_SecondaryColumns & StringDecoder.DecodeString("", 61189)
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 61562)) Then str_SecondaryColumns = str_SecondaryColumns & StringDecoder.DecodeString("", 60101)
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 58398)) Then str_SecondaryColumns = str_SecondaryColumns & StringDecoder.DecodeString("", 63330)
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 63667)) Then str_SecondaryColumns = str_SecondaryColumns & StringDecoder.DecodeString("", 62778)
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 61322)) Then str_SecondaryColumns = str_SecondaryColumns & StringDecoder.DecodeString("", 61375)
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 59884)) Then str_SecondaryColumns = str_SecondaryColumns & StringDecoder.DecodeString("", 61725)
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 63298)) Then str_SecondaryColumns = str_SecondaryColumns & StringDecoder.DecodeString("", 62792)
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 61192)) Then str_SecondaryColumns = str_SecondaryColumns & StringDecoder.DecodeString("", 61175)
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 59592)) Then str_SecondaryColumns = str_SecondaryColumns & StringDecoder.DecodeString("", 63121)
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 61080)) Then str_SecondaryColumns = str_SecondaryColumns & StringDecoder.DecodeString("", 60649)
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 62236)) Then str_SecondaryColumns = str_SecondaryColumns & StringDecoder.DecodeString("", 62770)
                If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 58610)) Then str_SecondaryColumns = str_SecondaryColumns & StringDecoder.DecodeString("", 60122)

                ' A numeric setting value is put behind a decoded filter prefix; any other value,
                ' including an empty one, falls back to a fixed decoded filter.
                str_Filter = AppSettings.SettingValue(StringDecoder.DecodeString("", 63339))

                If IsNumeric(str_Filter) Then
                    str_Filter = StringDecoder.DecodeString("", 62837) & str_Filter
                Else
                    str_Filter = StringDecoder.DecodeString("", 60755)
                End If

                ' The secondary query restricts on the row's key list expanded by
                ' AppSettings.JoinColumnValues and then appends the filter, and only the first
                ' matching row is used.
                dtr_Secondary = SQL_Read_DataSet(StringDecoder.DecodeString("", 59389) & str_SecondaryColumns & StringDecoder.DecodeString("", 57771) & _
                                                 AppSettings.JoinColumnValues(Nothing, Nothing, CStr(dtr_PrintTemplates(StringDecoder.DecodeString("", 62566))), False) & _
                                                 StringDecoder.DecodeString("", 60715) & str_Filter & StringDecoder.DecodeString("", 63589), _
                                                 Nothing, False, False, False, False).Tables(0).Select()

                If dtr_Secondary.GetUpperBound(0) >= 0 Then

                    ' The secondary record's ID is written into its own placeholder before the
                    ' optional fields are filled.
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58072), Convert.ToString(dtr_Secondary(0)(StringDecoder.DecodeString("", 58281))))

                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 58699)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58699), AppSettings.CleanValue("" & Convert.ToString(dtr_Secondary(0)(StringDecoder.DecodeString("", 61316)))))
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 61562)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61562), AppSettings.CleanValue("" & Convert.ToString(dtr_Secondary(0)(StringDecoder.DecodeString("", 63501)))))
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 58398)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58398), AppSettings.CleanValue("" & Convert.ToString(dtr_Secondary(0)(StringDecoder.DecodeString("", 60542)))))
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 63667)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63667), AppSettings.CleanValue("" & Convert.ToString(dtr_Secondary(0)(StringDecoder.DecodeString("", 62508)))))
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 61322)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61322), AppSettings.CleanValue("" & Convert.ToString(dtr_Secondary(0)(StringDecoder.DecodeString("", 58488)))))
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 59884)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59884), AppSettings.CleanValue("" & Convert.ToString(dtr_Secondary(0)(StringDecoder.DecodeString("", 59205)))))
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 63298)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63298), AppSettings.CleanValue("" & Convert.ToString(dtr_Secondary(0)(StringDecoder.DecodeString("", 62828)))))
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 61192)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61192), AppSettings.CleanValue("" & Convert.ToString(dtr_Secondary(0)(StringDecoder.DecodeString("", 58466)))))
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 59592)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59592), AppSettings.CleanValue("" & Convert.ToString(dtr_Secondary(0)(StringDecoder.DecodeString("", 59435)))))
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 61080)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61080), AppSettings.CleanValue("" & Convert.ToString(dtr_Secondary(0)(StringDecoder.DecodeString("", 61322)))))
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 62236)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 62236), AppSettings.CleanValue("" & Convert.ToString(dtr_Secondary(0)(StringDecoder.DecodeString("", 57739)))))
                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 58610)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58610), AppSettings.CleanValue("" & Convert.ToString(dtr_Secondary(0)(StringDecoder.DecodeString("", 57814)))))

                Else

                    ' With no secondary row, every secondary placeholder is blanked so that none
                    ' of them survives into the output.
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58072), "")
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58699), "")
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61562), "")
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58398), "")
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63667), "")
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61322), "")
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59884), "")
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63298), "")
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61192), "")
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59592), "")
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61080), "")
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 62236), "")
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58610), "")

                End If

            End If

            ' This placeholder is filled from an INI-style setting read through
            ' AppSettings.IniValue with two decoded keys.
            If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 57931)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 57931), AppSettings.IniValue(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 58943)))

            ' These placeholders are replaced unconditionally; Replace simply does nothing when a
            ' token is absent, so no Contains test is needed here.
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 62243), AppSettings.Recipient)
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59275), "" & Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 58281))))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 57469), "" & AppSettings.CleanValue(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 59729)))))

            ' The length check guards Substring(24, 1), which reads the 25th character and would
            ' throw on a shorter string.
            If Len(AppSettings.Comment) > 24 Then

                ' This writes into the DataRow itself, so the cleared column affects every later
                ' use in this call and is also visible to the caller who passed the row in.
                If AppSettings.Comment.Substring(24, 1) = StringDecoder.DecodeString("", 57356) Then dtr_PrintTemplates(StringDecoder.DecodeString("", 58421)) = ""

            End If

            ' The plain cleaned value of the column goes in first, and the next three blocks
            ' derive variants of the same column.
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 62158), "" & AppSettings.CleanValue(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 58421)))))

            ' This variant swaps one substring for a decoded replacement and deletes another
            ' before it fills its own placeholder.
            str_Value = AppSettings.CleanValue(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 58421))))
            str_Value = Replace(str_Value, StringDecoder.DecodeString("", 61925), StringDecoder.DecodeString("", 60062))
            str_Value = Replace(str_Value, StringDecoder.DecodeString("", 58055), "")
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58782), str_Value)

            ' This variant is the same as the one above except for the replacement used for the
            ' first substring.
            str_Value = AppSettings.CleanValue(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 58421))))
            str_Value = Replace(str_Value, StringDecoder.DecodeString("", 61925), StringDecoder.DecodeString("", 57628))
            str_Value = Replace(str_Value, StringDecoder.DecodeString("", 58055), "")
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58626), str_Value)

            ' Here three different substrings are all mapped to the same replacement, applied in
            ' this order.
            str_Value = AppSettings.CleanValue(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 58421))))
            str_Value = Replace(str_Value, StringDecoder.DecodeString("", 60622), StringDecoder.DecodeString("", 61422))
            str_Value = Replace(str_Value, StringDecoder.DecodeString("", 61925), StringDecoder.DecodeString("", 61422))
            str_Value = Replace(str_Value, StringDecoder.DecodeString("", 58055), StringDecoder.DecodeString("", 61422))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 60591), str_Value)

            ' Both colour placeholders are filled only when the trigger token is present, which
            ' avoids the conversions, and any DBNull failure they could cause, for templates
            ' without colours.
            If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 60321)) Then

                ' ColorTranslator.FromOle reads the stored integer as an OLE colour with red in
                ' the low byte, so a stored 255 gives pure red, and ToHtml then produces an HTML
                ' colour string for it.
                clr_Color = ColorTranslator.FromOle(Convert.ToInt32(dtr_PrintTemplates(StringDecoder.DecodeString("", 62441))))
                str_Color = ColorTranslator.ToHtml(clr_Color)
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 57746), str_Color)

                clr_Color = ColorTranslator.FromOle(Convert.ToInt32(dtr_PrintTemplates(StringDecoder.DecodeString("", 57706))))
                str_Color = ColorTranslator.ToHtml(clr_Color)
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63237), str_Color)

            End If

            ' Time-zone placeholders are filled only when the shared time-zone table has been
            ' loaded; otherwise they are blanked just after this block.
            If Not Global_DataTable_TimeZones Is Nothing Then

                ' A decoded suffix is appended to the stored time-zone field before it is split on
                ' commas, and element 4 is then read; the access throws if the combined string has
                ' fewer than five parts.
                str_TimeZone_Array = (CStr(dtr_PrintTemplates(StringDecoder.DecodeString("", 63266))) & StringDecoder.DecodeString("", 58927)).Split(","c)

                ' Both time-zone placeholders depend on element 4 being numeric, and a non-numeric
                ' value leaves both to be blanked below.
                If IsNumeric(str_TimeZone_Array(4)) Then

                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 60149)) Then

                        ' The token is substituted only for a positive value; zero or negative
                        ' values leave the placeholder to be removed below.
                        If CDbl(str_TimeZone_Array(4)) > 0 Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 60149), StringDecoder.DecodeString("", 58228))

                    End If

                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 61014)) Then

                        ' The time-zone table is filtered by a decoded expression ending in
                        ' element 4, and only the first matching row's trimmed value is used.
                        For Each dtr_TimeZone As DataRow In Global_DataTable_TimeZones.Select(StringDecoder.DecodeString("", 61053) & str_TimeZone_Array(4))

                            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61014), CStr(dtr_TimeZone(StringDecoder.DecodeString("", 58440))).Trim)
                            Exit For

                        Next

                    End If

                End If

            End If

            ' Any time-zone placeholder still present at this point, because there was no table,
            ' no numeric value or no match, is removed.
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61014), "")
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 60149), "")

            ' CDate throws on DBNull, so both date columns must hold values for any template to
            ' render.
            dt_Start = CDate(dtr_PrintTemplates(StringDecoder.DecodeString("", 58441)))
            dt_End = CDate(dtr_PrintTemplates(StringDecoder.DecodeString("", 61984)))

            ' This first date group uses the stored dates exactly as they are, with no time-zone
            ' adjustment.
            If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 59359)) Then

                ' Date-and-time values are written as the short date, a decoded separator and the
                ' time formatted with the pattern held in AppSettings.DataFolder; the value is
                ' round-tripped through a string before that formatting.
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 62580), FormatDateTime(CDate(Convert.ToString(dt_Start)), DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & CDate(Convert.ToString(dt_Start)).ToString(AppSettings.DataFolder))
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 60275), FormatDateTime(CDate(Convert.ToString(dt_End)), DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & CDate(Convert.ToString(dt_End)).ToString(AppSettings.DataFolder))
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58661), FormatDateTime(dt_Start, DateFormat.ShortDate))
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61285), FormatDateTime(dt_End, DateFormat.ShortDate))
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58346), Format(dt_Start, AppSettings.DataFolder))
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58842), Format(dt_End, AppSettings.DataFolder))

            End If

            ' This group re-reads the stored dates through AppSettings.AdjustForTimeZone with one
            ' set of flags; it overwrites dt_Start and dt_End, which the next group recomputes
            ' anyway.
            If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 60198)) Then

                ' The row's time-zone field is passed as the second argument, so the adjustment
                ' depends on the same field used for the time-zone placeholders above.
                dt_Start = AppSettings.AdjustForTimeZone(CDate(dtr_PrintTemplates(StringDecoder.DecodeString("", 58441))), CStr(dtr_PrintTemplates(StringDecoder.DecodeString("", 63266))), False, False, True, False, True)
                dt_End = AppSettings.AdjustForTimeZone(CDate(dtr_PrintTemplates(StringDecoder.DecodeString("", 61984))), CStr(dtr_PrintTemplates(StringDecoder.DecodeString("", 63266))), False, False, True, False, True)

                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59630), FormatDateTime(CDate(Convert.ToString(dt_Start)), DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & CDate(Convert.ToString(dt_Start)).ToString(AppSettings.DataFolder))
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58272), FormatDateTime(CDate(Convert.ToString(dt_End)), DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & CDate(Convert.ToString(dt_End)).ToString(AppSettings.DataFolder))
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61281), FormatDateTime(dt_Start, DateFormat.ShortDate))
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61310), FormatDateTime(dt_End, DateFormat.ShortDate))
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58807), Format(dt_Start, AppSettings.DataFolder))
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58483), Format(dt_End, AppSettings.DataFolder))

            End If

            ' This group always runs and uses a different flag combination for AdjustForTimeZone,
            ' so its placeholders can differ from the two groups above for the same row.
            dt_Start = AppSettings.AdjustForTimeZone(CDate(dtr_PrintTemplates(StringDecoder.DecodeString("", 58441))), CStr(dtr_PrintTemplates(StringDecoder.DecodeString("", 63266))), True, True, False, True, False)
            dt_End = AppSettings.AdjustForTimeZone(CDate(dtr_PrintTemplates(StringDecoder.DecodeString("", 61984))), CStr(dtr_PrintTemplates(StringDecoder.DecodeString("", 63266))), True, True, False, True, False)

            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63010), FormatDateTime(CDate(Convert.ToString(dt_Start)), DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & CDate(Convert.ToString(dt_Start)).ToString(AppSettings.DataFolder))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63272), FormatDateTime(CDate(Convert.ToString(dt_End)), DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & CDate(Convert.ToString(dt_End)).ToString(AppSettings.DataFolder))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 60368), FormatDateTime(dt_Start, DateFormat.ShortDate))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 60797), FormatDateTime(dt_End, DateFormat.ShortDate))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58325), Format(dt_Start, AppSettings.DataFolder))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 62056), Format(dt_End, AppSettings.DataFolder))
            ' These two placeholders use a single decoded format string instead of the
            ' short-date-plus-time form.
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58758), dt_Start.ToString(StringDecoder.DecodeString("", 57507)))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61192), dt_End.ToString(StringDecoder.DecodeString("", 57507)))

            If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 58492)) Then

                str_Offset = ""

                ' Each pass handles one offset tag after the start date, and Replace rewrites
                ' every identical tag at once; the loop ends only when no opening token is left.
                Do While str_PrintTemplate.Contains(StringDecoder.DecodeString("", 57670))

                    ' IndexOf gives a zero-based position, and +18 skips past the opening token,
                    ' so this relies on that token being 18 characters long; 25 characters are
                    ' then taken, which must fit before the end of the text.
                    str_Offset = str_PrintTemplate.Substring(str_PrintTemplate.IndexOf(StringDecoder.DecodeString("", 57670)) + 18, 25)
                    ' The offset is the text up to the closing token, so the number plus the
                    ' closing token must lie within those 25 characters.
                    str_Offset = str_Offset.Substring(0, str_Offset.IndexOf(StringDecoder.DecodeString("", 59505)))

                    ' The offset is read as minutes added to the stored start date: an offset of
                    ' 90 applied to a start at ten o'clock renders half past eleven. A non-integer
                    ' offset makes CInt throw, which ends in the Catch.
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 57670) & str_Offset & StringDecoder.DecodeString("", 59505), _
                                                FormatDateTime(DateAdd(DateInterval.Minute, CInt(str_Offset), CDate(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 58441))))), DateFormat.ShortDate) & _
                                                StringDecoder.DecodeString("", 61491) & _
                                                DateAdd(DateInterval.Minute, CInt(str_Offset), CDate(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 58441))))).ToString(AppSettings.DataFolder))

                Loop

            End If

            If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 57568)) Then

                str_OffsetEnd = ""

                Do While str_PrintTemplate.Contains(StringDecoder.DecodeString("", 62548))

                    ' This works like the start-offset loop, but the opening token is 16
                    ' characters long and the minutes are added to the stored end date.
                    str_OffsetEnd = str_PrintTemplate.Substring(str_PrintTemplate.IndexOf(StringDecoder.DecodeString("", 62548)) + 16, 25)
                    str_OffsetEnd = str_OffsetEnd.Substring(0, str_OffsetEnd.IndexOf(StringDecoder.DecodeString("", 59505)))

                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 62548) & str_OffsetEnd & StringDecoder.DecodeString("", 59505), _
                                                FormatDateTime(DateAdd(DateInterval.Minute, CInt(str_OffsetEnd), CDate(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 61984))))), DateFormat.ShortDate) & _
                                                StringDecoder.DecodeString("", 61491) & _
                                                DateAdd(DateInterval.Minute, CInt(str_OffsetEnd), CDate(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 61984))))).ToString(AppSettings.DataFolder))

                Loop

            End If

            ' The week number is taken from the stored start date, not from the time-zone-adjusted
            ' one.
            If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 59420)) Then

                int_WeekNumber = 0

                ' When the setting matches the decoded token, weeks start on Monday and week 1 is
                ' the first week with four days in the new year; otherwise weeks start on Sunday
                ' and week 1 is the week containing the first of January.
                If AppSettings.SettingValue(StringDecoder.DecodeString("", 60660)) = StringDecoder.DecodeString("", 60944) Then

                    int_WeekNumber = DatePart(DateInterval.WeekOfYear, CDate(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 58441)))), FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays)

                    If int_WeekNumber = 51 Or int_WeekNumber = 52 Or int_WeekNumber = 53 Or int_WeekNumber = 54 Then

                        If DatePart(DateInterval.WeekOfYear, CDate(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 58441)))), FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays) = 2 Then int_WeekNumber = 1

                    End If

                Else

                    ' Under the Sunday and first-of-January rule, DatePart can return 54, for
                    ' example for the last day of a leap year that starts on a Saturday, since
                    ' that final Sunday begins a 54th week.
                    int_WeekNumber = DatePart(DateInterval.WeekOfYear, CDate(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 58441)))), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)

                    ' Values above 53 wrap around, so that 54 becomes 1.
                    If int_WeekNumber > 53 Then int_WeekNumber = int_WeekNumber - 53

                    If int_WeekNumber = 51 Or int_WeekNumber = 52 Or int_WeekNumber = 53 Or int_WeekNumber = 54 Then

                        If DatePart(DateInterval.WeekOfYear, CDate(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 58441)))), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) = 2 Then int_WeekNumber = 1

                    End If

                End If

                ' The result is written as a plain integer, or 0 if neither branch set it.
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59420), CStr(int_WeekNumber))

            End If

            ' lng_Minutes is reset here because the duration block below may skip it, and the
            ' extras block sets it again independently.
            lng_Minutes = 0

            If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 60835)) Then

                ' Unless the setting equals the decoded token, duration is the plain minute
                ' difference between the stored start and end; otherwise ScheduleEngine works out
                ' the available minutes for the key list.
                If AppSettings.SettingValue(StringDecoder.DecodeString("", 62393)) <> StringDecoder.DecodeString("", 61084) Then

                    lng_Minutes = DateDiff(DateInterval.Minute, CDate(dtr_PrintTemplates(StringDecoder.DecodeString("", 58441))), CDate(dtr_PrintTemplates(StringDecoder.DecodeString("", 61984))))

                Else

                    Dim obj_ScheduleEngine As ScheduleEngine = New ScheduleEngine
                    lng_Minutes = obj_ScheduleEngine.GetAvailableMinutes(CDate(dtr_PrintTemplates(StringDecoder.DecodeString("", 58441))), CDate(dtr_PrintTemplates(StringDecoder.DecodeString("", 61984))), CStr(dtr_PrintTemplates(StringDecoder.DecodeString("", 62566))), False, DateTime.MinValue, DateTime.MinValue)
                    obj_ScheduleEngine = Nothing

                End If

                ' The same minute count feeds three placeholders; a start at nine and end at half
                ' past ten gives 90, then "1.5" as hours, then FormatDuration of 5400.
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 60952), CStr(lng_Minutes))
                ' lng_Minutes / 60 is floating-point division, so CStr uses the current culture's
                ' decimal separator and may print fractions such as 1.5.
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 62992), CStr(lng_Minutes / 60))
                ' FormatDuration is given seconds, hence the multiplication by 60.
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 60835), AppSettings.FormatDuration(lng_Minutes * 60))

            End If

            ' These two placeholders are always removed without any value.
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 62869), "")
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 62983), "")
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 62458), "" & Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 60046))))

            If InStr(CStr(dtr_PrintTemplates(StringDecoder.DecodeString("", 63724))), StringDecoder.DecodeString("", 57386)) > 0 Then
            Else
            End If

            ' The print-history field is extended by a decoded suffix before it is split on '|',
            ' and elements 0 to 4 are read afterwards.
            str_PrintHistory_Array = (Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 63724))) & StringDecoder.DecodeString("", 60143)).Split("|"c)

            ' A non-numeric count is treated as the first print: the count is set to a decoded
            ' token and element 2 to the current date in short form.
            If Not IsNumeric(str_PrintHistory_Array(1)) Then

                str_PrintHistory_Array(1) = StringDecoder.DecodeString("", 61084)
                str_PrintHistory_Array(2) = FormatDateShort(Now)

            Else

                ' A numeric count is incremented for display only; the array is local and is not
                ' written back to the row.
                str_PrintHistory_Array(1) = CStr(CInt(str_PrintHistory_Array(1)) + 1)

            End If

            ' Element 0 fills two different placeholders, and elements 1 to 4 fill one each.
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63087), str_PrintHistory_Array(0))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63529), str_PrintHistory_Array(0))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63137), str_PrintHistory_Array(1))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61240), str_PrintHistory_Array(2))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63025), str_PrintHistory_Array(3))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63527), str_PrintHistory_Array(4))
            ' This column's value is inserted as is, with no cleaning.
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58568), "" & Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 58305))))

            str_GroupNames = ""

            ' Group names and group counts are filled only when either group prefix token appears;
            ' the placeholders are built per group as prefix, group ID and closing token.
            If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 59392)) Or str_PrintTemplate.Contains(StringDecoder.DecodeString("", 58503)) Then

                str_GroupName = ""

                ' Every row of the shared group table is checked, so the cost grows with the
                ' number of groups even when only one placeholder is used.
                For Each dtr_Group As DataRow In Global_DataTable_Groups.Select()

                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 59392) & CStr(dtr_Group(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60178)) Then

                        ' The '|'-separated field alternates a name and a member list; bln_IsName
                        ' tracks which half of the pair the current part is, starting as False so
                        ' the first part is taken as a name.
                        For Each str_Part_Name As String In AppSettings.CleanValue(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 62642)))).Split("|"c)

                            If Not bln_IsName Then

                                str_GroupName = str_Part_Name
                                bln_IsName = True

                            Else

                                bln_IsName = False

                                ' A name is appended only when its member list contains the group
                                ' ID wrapped in the delimiter token on both sides, so an ID of 3
                                ' does not match inside 13 or 31.
                                If str_Part_Name.Contains(StringDecoder.DecodeString("", 60849) & CStr(dtr_Group(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60849)) Then str_GroupNames = str_GroupNames & str_GroupName

                            End If

                        Next

                        ' A result of one character or less is treated as empty, and the
                        ' placeholder is then only cleared below.
                        If Len(str_GroupNames) > 1 Then

                            ' At most one leading delimiter and then one leading separator are
                            ' trimmed from the joined names, each only once.
                            If str_GroupNames.Substring(0, 1) = StringDecoder.DecodeString("", 60849) Then str_GroupNames = str_GroupNames.Substring(1)
                            If str_GroupNames.Substring(0, 1) = StringDecoder.DecodeString("", 61491) Then str_GroupNames = str_GroupNames.Substring(1)

                            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59392) & CStr(dtr_Group(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60178), str_GroupNames)

                        End If

                        ' The accumulator and the pair state are reset before the next group so
                        ' that names do not carry over.
                        str_GroupNames = ""
                        bln_IsName = False

                        ' This removes the placeholder when it was not already replaced above.
                        str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59392) & CStr(dtr_Group(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60178), "")

                    End If

                Next

                ' The count pass starts with fresh state, independent of the name pass above.
                str_GroupNames = ""
                bln_IsName = False
                int_GroupCount = 0

                For Each dtr_CountGroup As DataRow In Global_DataTable_Groups.Select()

                    If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 58503) & CStr(dtr_CountGroup(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60178)) Then

                        int_GroupCount = 0

                        ' This walks the same name and member pairs as the name pass, but skips
                        ' the names and only counts matches.
                        For Each str_Part_Count As String In AppSettings.CleanValue(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 62642)))).Split("|"c)

                            If Not bln_IsName Then

                                bln_IsName = True

                            Else

                                bln_IsName = False

                                ' Each member list that contains the delimited group ID adds one,
                                ' so a group listed in two pairs counts 2.
                                If str_Part_Count.Contains(StringDecoder.DecodeString("", 60849) & CStr(dtr_CountGroup(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60849)) Then int_GroupCount = int_GroupCount + 1

                            End If

                        Next

                        str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58503) & CStr(dtr_CountGroup(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60178), CStr(int_GroupCount))

                        ' bln_IsName is reset so the next group's walk starts on a name part
                        ' again.
                        bln_IsName = False

                    End If

                Next

            End If

            ' Both placeholders render the same field through AppSettings.NormalizeSegments,
            ' differing only in the Boolean flag passed.
            If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 62098)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 62098), AppSettings.NormalizeSegments(CStr(dtr_PrintTemplates(StringDecoder.DecodeString("", 62642))), True))

            If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 57600)) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 57600), AppSettings.NormalizeSegments(CStr(dtr_PrintTemplates(StringDecoder.DecodeString("", 62642))), False))

            ' These columns are inserted raw, with no cleaning or formatting.
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59397), "" & Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 62566))))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63523), "" & Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 61173))))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 60033), "" & Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 62739))))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63424), "" & Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 59195))))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58731), "" & Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 59127))))

            If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 58335)) Then

                ' Each pass resolves one conditional tag by testing whether the ID inside it
                ' appears in the key list; Replace rewrites every identical tag at once, so the
                ' loop ends when no opening token remains.
                Do While InStr(str_PrintTemplate, StringDecoder.DecodeString("", 58335)) >= 1

                    ' InStr is one-based, while String.Substring below is zero-based, so int_Start
                    ' points one character past the start of the opening token.
                    int_Start = InStr(str_PrintTemplate, StringDecoder.DecodeString("", 58335))
                    ' With the opening token at zero-based index p and the closing token at index
                    ' c, this gives c - p - 22, so the inner text runs from p + 22 to c - 1, which
                    ' assumes the opening token is 22 characters long.
                    int_Length = InStr(str_PrintTemplate.Substring(int_Start), StringDecoder.DecodeString("", 61060)) - 22

                    ' The key list is given a decoded prefix, and the inner ID is wrapped in the
                    ' delimiter token on both sides, so only whole entries match.
                    If int_Start > 0 And int_Start > 0 And _
                       InStr(StringDecoder.DecodeString("", 58359) & CStr(dtr_PrintTemplates(StringDecoder.DecodeString("", 62566))), _
                             StringDecoder.DecodeString("", 60849) & str_PrintTemplate.Substring(int_Start + 21, int_Length) & StringDecoder.DecodeString("", 60849)) >= 1 Then

                        ' A tag whose ID is in the key list becomes one decoded token, and any
                        ' other tag becomes the other one.
                        str_PrintTemplate = str_PrintTemplate.Replace(StringDecoder.DecodeString("", 58335) & str_PrintTemplate.Substring(int_Start + 21, int_Length) & StringDecoder.DecodeString("", 61060), StringDecoder.DecodeString("", 61084))

                    Else

                        str_PrintTemplate = str_PrintTemplate.Replace(StringDecoder.DecodeString("", 58335) & str_PrintTemplate.Substring(int_Start + 21, int_Length) & StringDecoder.DecodeString("", 61060), StringDecoder.DecodeString("", 60944))

                    End If

                Loop

            End If

            dbl_Price = 0

            ' A non-numeric or null price leaves dbl_Price at 0 instead of throwing.
            If IsNumeric(dtr_PrintTemplates(StringDecoder.DecodeString("", 63539))) Then dbl_Price = CDbl(dtr_PrintTemplates(StringDecoder.DecodeString("", 63539)))

            ' The price is formatted with a decoded numeric format string, which is reused for the
            ' extras and the grand total below.
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59540), "" & dbl_Price.ToString(StringDecoder.DecodeString("", 58454)))

            If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 63164)) Then

                int_Count = 0

                ' This counts only the numeric entries of the comma-separated key list, so
                ' "12,x,7" gives 2.
                For Each str_Key As String In CStr(dtr_PrintTemplates(StringDecoder.DecodeString("", 62566))).Split(","c)

                    If IsNumeric(str_Key) Then int_Count = int_Count + 1

                Next

                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63164), "" & CStr(int_Count))

            End If

            If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 63281)) Then

                ' New Integer(5) gives six slots, indices 0 to 5: slot 0 is the total and slots 1
                ' to 5 are the categories.
                int_Counts = New Integer(5) {}

                str_Items_Array = CStr(dtr_PrintTemplates(StringDecoder.DecodeString("", 60432))).Split(","c)

                For Each str_Item As String In str_Items_Array

                    ' The ElseIf chain puts each item in the first category whose token it
                    ' contains, so no item is counted twice; items with no match are left out of
                    ' the total as well.
                    If str_Item.Contains(StringDecoder.DecodeString("", 60503)) Then

                        int_Counts(0) += 1
                        int_Counts(1) += 1

                    ElseIf str_Item.Contains(StringDecoder.DecodeString("", 59032)) Then

                        int_Counts(0) += 1
                        int_Counts(2) += 1

                    ElseIf str_Item.Contains(StringDecoder.DecodeString("", 62566)) Then

                        int_Counts(0) += 1
                        int_Counts(3) += 1

                    ElseIf str_Item.Contains(StringDecoder.DecodeString("", 58608)) Then

                        int_Counts(0) += 1
                        int_Counts(4) += 1

                    ElseIf str_Item.Contains(StringDecoder.DecodeString("", 58826)) Then

                        int_Counts(0) += 1
                        int_Counts(5) += 1

                    End If

                Next

                str_Items_Array = Nothing

                ' For example, two items of the first category and one of the third give slot 1 =
                ' 2, slot 3 = 1 and a total of 3.
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 62082), "" & CStr(int_Counts(1)))
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63665), "" & CStr(int_Counts(2)))
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63486), "" & CStr(int_Counts(3)))
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 60973), "" & CStr(int_Counts(4)))
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63300), "" & CStr(int_Counts(5)))
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59043), "" & CStr(int_Counts(0)))

            End If

            ' dbl_ExtrasTotal starts at 0 so that the total placeholder below can use it even when
            ' the extras block is skipped.
            dbl_ExtrasTotal = 0

            If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 62272)) Then

                ' lng_Minutes is cleared so that a flat or quantity extra never reuses a duration
                ' from the block above.
                lng_Minutes = 0

                ' The extras query is built from a decoded prefix, the expanded key list and a
                ' decoded closing part, and every returned row is summed.
                dtr_Extras = SQL_Read_DataSet(StringDecoder.DecodeString("", 57534) & AppSettings.JoinColumnValues(Nothing, Nothing, Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 62566))), False) & StringDecoder.DecodeString("", 59505), _
                                              Nothing, False, False, False, False).Tables(0).Select()

                If dtr_Extras.GetUpperBound(0) >= 0 Then

                    For Each dtr_Extra As DataRow In dtr_Extras

                        ' Each extra's type column chooses one of four pricing rules; any type
                        ' outside these four adds nothing.
                        If Convert.ToString(dtr_Extra(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 60944) Then

                            ' A flat extra adds its price rounded to cents; CInt rounds halves to
                            ' even, so a price of 0.125 adds 0.12.
                            dbl_ExtrasTotal += CInt(CDbl(dtr_Extra(StringDecoder.DecodeString("", 63539))) * 100) / 100

                        ElseIf Convert.ToString(dtr_Extra(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 61084) Then

                            ' An hourly extra uses the same choice between plain duration and
                            ' ScheduleEngine as the duration placeholder, and the duration is
                            ' recomputed for each hourly extra.
                            If AppSettings.SettingValue(StringDecoder.DecodeString("", 62393)) <> StringDecoder.DecodeString("", 61084) Then

                                lng_Minutes = DateDiff(DateInterval.Minute, CDate(dtr_PrintTemplates(StringDecoder.DecodeString("", 58441))), CDate(dtr_PrintTemplates(StringDecoder.DecodeString("", 61984))))

                            Else

                                Dim obj_HourlyEngine As ScheduleEngine = New ScheduleEngine
                                lng_Minutes = obj_HourlyEngine.GetAvailableMinutes(CDate(dtr_PrintTemplates(StringDecoder.DecodeString("", 58441))), CDate(dtr_PrintTemplates(StringDecoder.DecodeString("", 61984))), CStr(dtr_PrintTemplates(StringDecoder.DecodeString("", 62566))), False, DateTime.MinValue, DateTime.MinValue)
                                obj_HourlyEngine = Nothing

                            End If

                            ' The price is multiplied by hours before rounding, so a price of 10
                            ' over 90 minutes adds 15.
                            dbl_ExtrasTotal += CInt(CDbl(dtr_Extra(StringDecoder.DecodeString("", 63539))) * (lng_Minutes / 60) * 100) / 100

                        ElseIf Convert.ToString(dtr_Extra(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 58278) Then

                            ' A quantity extra looks up its own entry in the row's comma-separated
                            ' item list by the extra's ID.
                            str_Quantities_Array = CStr(dtr_PrintTemplates(StringDecoder.DecodeString("", 60432))).Split(","c)

                            For Each str_Quantity As String In str_Quantities_Array

                                ' The entry must contain the ID followed by one decoded token and
                                ' must not contain it followed by the other, which separates this
                                ' extra from a look-alike entry.
                                If str_Quantity.Contains(CStr(dtr_Extra(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 57386)) And _
                                   Not str_Quantity.Contains(CStr(dtr_Extra(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 62945)) Then

                                    ' InStr's one-based result used as a zero-based index starts
                                    ' the substring just after the first character of the match,
                                    ' which is the number when that token is one character long.
                                    If IsNumeric(str_Quantity.Substring(InStr(str_Quantity, StringDecoder.DecodeString("", 57386)))) Then

                                        ' The price times the quantity is rounded to cents, and
                                        ' only the first matching entry counts, so 2.5 with a
                                        ' quantity of 3 adds 7.5.
                                        dbl_ExtrasTotal += CInt(CDbl(dtr_Extra(StringDecoder.DecodeString("", 63539))) * CInt(str_Quantity.Substring(InStr(str_Quantity, StringDecoder.DecodeString("", 57386)))) * 100) / 100
                                        Exit For

                                    End If

                                End If

                            Next

                            str_Quantities_Array = Nothing

                        ElseIf Convert.ToString(dtr_Extra(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 62026) Then

                            ' A rate extra combines both rules: the price times the quantity found
                            ' in the item list, then times the duration in hours.
                            str_Rates_Array = CStr(dtr_PrintTemplates(StringDecoder.DecodeString("", 60432))).Split(","c)
                            dbl_Rate = 0

                            For Each str_Rate As String In str_Rates_Array

                                If str_Rate.Contains(CStr(dtr_Extra(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 57386)) And _
                                   Not str_Rate.Contains(CStr(dtr_Extra(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 62945)) Then

                                    If IsNumeric(str_Rate.Substring(InStr(str_Rate, StringDecoder.DecodeString("", 57386)))) Then

                                        ' dbl_Rate holds the price times the quantity before the
                                        ' duration is applied.
                                        dbl_Rate = CDbl(dtr_Extra(StringDecoder.DecodeString("", 63539))) * CInt(str_Rate.Substring(InStr(str_Rate, StringDecoder.DecodeString("", 57386))))

                                        If AppSettings.SettingValue(StringDecoder.DecodeString("", 62393)) <> StringDecoder.DecodeString("", 61084) Then

                                            lng_Minutes = DateDiff(DateInterval.Minute, CDate(dtr_PrintTemplates(StringDecoder.DecodeString("", 58441))), CDate(dtr_PrintTemplates(StringDecoder.DecodeString("", 61984))))

                                        Else

                                            Dim obj_RateEngine As ScheduleEngine = New ScheduleEngine
                                            lng_Minutes = obj_RateEngine.GetAvailableMinutes(CDate(dtr_PrintTemplates(StringDecoder.DecodeString("", 58441))), CDate(dtr_PrintTemplates(StringDecoder.DecodeString("", 61984))), CStr(dtr_PrintTemplates(StringDecoder.DecodeString("", 62566))), False, DateTime.MinValue, DateTime.MinValue)
                                            obj_RateEngine = Nothing

                                        End If

                                        ' For example, a price of 10 with a quantity of 2 over 90
                                        ' minutes adds 10 × 2 × 1.5 = 30.
                                        dbl_ExtrasTotal += CInt(dbl_Rate * (lng_Minutes / 60) * 100) / 100
                                        Exit For

                                    End If

                                End If

                            Next

                            str_Rates_Array = Nothing

                        End If

                    Next

                End If

                dtr_Extras = Nothing

            End If

            ' The extras total is written even when no extras were found, so its placeholder shows
            ' the formatted zero.
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 62272), "" & dbl_ExtrasTotal.ToString(StringDecoder.DecodeString("", 58454)))
            ' The grand total is the parsed price plus the extras, formatted with the same pattern
            ' as each part.
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59144), "" & (dbl_Price + dbl_ExtrasTotal).ToString(StringDecoder.DecodeString("", 58454)))
            ' This column's value is inserted with one decoded substring removed from it.
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63731), Replace("" & Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 63501))), StringDecoder.DecodeString("", 61234), ""))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58669), "" & Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 57794))))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59164), "" & Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 58607))))

            ' CBool throws on DBNull or on text it cannot parse, so this column must hold a
            ' Boolean-like value.
            If CBool(dtr_PrintTemplates(StringDecoder.DecodeString("", 58607))) Then
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63088), StringDecoder.DecodeString("", 58607))
            Else
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63088), "")
            End If

            ' AppSettings.BackupFileName is placed between two decoded tokens before it is
            ' inserted.
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59153), StringDecoder.DecodeString("", 59769) & AppSettings.BackupFileName & StringDecoder.DecodeString("", 61049))

            If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 57643)) Then

                ' The column's value decides which of two fixed AppSettings.FormatText renderings
                ' replaces the placeholder.
                If CStr(dtr_PrintTemplates(StringDecoder.DecodeString("", 58291))) = StringDecoder.DecodeString("", 61084) Then
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 57643), AppSettings.FormatText(StringDecoder.DecodeString("", 61699), StringDecoder.DecodeString("", 61745), "", "", ""))
                Else
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 57643), AppSettings.FormatText(StringDecoder.DecodeString("", 62146), StringDecoder.DecodeString("", 57523), "", "", ""))
                End If

            End If

            If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 60828)) Then

                ' This works like the block above, but keyed on a different column.
                If CStr(dtr_PrintTemplates(StringDecoder.DecodeString("", 57706))) = StringDecoder.DecodeString("", 61084) Then
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 60828), AppSettings.FormatText(StringDecoder.DecodeString("", 61699), StringDecoder.DecodeString("", 61745), "", "", ""))
                Else
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 60828), AppSettings.FormatText(StringDecoder.DecodeString("", 62146), StringDecoder.DecodeString("", 57523), "", "", ""))
                End If

            End If

            ' These columns are inserted as stored, with no cleaning.
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59029), "" & Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 61544))))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 57704), "" & Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 59680))))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58914), "" & Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 61160))))
            ' The next placeholder uses the same cleaned value with one further substring swapped.
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 57359), "" & AppSettings.CleanValue(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 57677)))))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59653), "" & AppSettings.CleanValue(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 57677)))).Replace(StringDecoder.DecodeString("", 60622), StringDecoder.DecodeString("", 61422)))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59893), "" & Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 58291))))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61616), "" & Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 57706))))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 58333), "" & Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 57811))))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63233), "" & Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 59993))))
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63330), "" & Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 59138))))

            ' These two variants repeat the variant logic used for the earlier column, here
            ' applied to a second text column.
            str_Value2 = AppSettings.CleanValue(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 57677))))
            str_Value2 = Replace(str_Value2, StringDecoder.DecodeString("", 61925), StringDecoder.DecodeString("", 60062))
            str_Value2 = Replace(str_Value2, StringDecoder.DecodeString("", 58055), "")
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 60844), str_Value2)

            str_Value2 = AppSettings.CleanValue(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 57677))))
            str_Value2 = Replace(str_Value2, StringDecoder.DecodeString("", 61925), StringDecoder.DecodeString("", 57628))
            str_Value2 = Replace(str_Value2, StringDecoder.DecodeString("", 58055), "")
            str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59735), str_Value2)

            If str_PrintTemplate.Contains(StringDecoder.DecodeString("", 59090)) Then

                ' A value of one character or less counts as empty, and the placeholder is then
                ' removed; longer values go through FormatEntryList.
                If Len(CStr(dtr_PrintTemplates(StringDecoder.DecodeString("", 61344)))) > 1 Then
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59090), FormatEntryList(CStr(dtr_PrintTemplates(StringDecoder.DecodeString("", 61344)))))
                Else
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59090), "")
                End If

            End If

            ' The long-date placeholders are replaced only when the decoded trigger token is
            ' present, and both use the stored, unadjusted dates.
            If InStr(str_PrintTemplate, StringDecoder.DecodeString("", 62018)) > 0 Then

                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61158), FormatDateLong(CDate(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 58441))))))
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 63621), FormatDateLong(CDate(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 61984))))))

            End If

            If InStr(str_PrintTemplate, StringDecoder.DecodeString("", 60140)) > 0 Then

                ' The column's Boolean value chooses which of two decoded tokens replaces the
                ' placeholder.
                If CBool(dtr_PrintTemplates(StringDecoder.DecodeString("", 57794))) Then
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61301), StringDecoder.DecodeString("", 57794))
                Else
                    str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61301), StringDecoder.DecodeString("", 58526))
                End If

                ' Short-form stored dates go through FormatDateShort, the same helper used for the
                ' print-history date.
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61134), FormatDateShort(CDate(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 58441))))))
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59310), FormatDateShort(CDate(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 61984))))))

                If InStr(str_FirstDate, StringDecoder.DecodeString("", 60849)) > 0 Then

                    str_FirstDate = str_FirstDate.Substring(0, InStr(str_FirstDate, StringDecoder.DecodeString("", 60849)) - 1)

                    If IsDate(str_FirstDate) Then str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 59084), FormatDateShort(CDate(str_FirstDate)))

                End If

                ' This placeholder is always cleared within this block.
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 62570), "")

                ' All three substrings of this column are mapped to the same decoded token, which
                ' flattens the value for a single-line context.
                str_Value = AppSettings.CleanValue(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 58421))))
                str_Value = Replace(str_Value, StringDecoder.DecodeString("", 60622), StringDecoder.DecodeString("", 63121))
                str_Value = Replace(str_Value, StringDecoder.DecodeString("", 58055), StringDecoder.DecodeString("", 63121))
                str_Value = Replace(str_Value, StringDecoder.DecodeString("", 61925), StringDecoder.DecodeString("", 63121))
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61957), str_Value)

                ' The same flattening is applied to the second text column.
                str_Value = AppSettings.CleanValue(Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 57677))))
                str_Value = Replace(str_Value, StringDecoder.DecodeString("", 60622), StringDecoder.DecodeString("", 63121))
                str_Value = Replace(str_Value, StringDecoder.DecodeString("", 58055), StringDecoder.DecodeString("", 63121))
                str_Value = Replace(str_Value, StringDecoder.DecodeString("", 61925), StringDecoder.DecodeString("", 63121))
                str_PrintTemplate = Replace(str_PrintTemplate, StringDecoder.DecodeString("", 61909), str_Value)

            End If

            ' str_Output is empty at this point, so it simply takes the fully substituted
            ' template; the nested-region passes below work on it.
            str_Output = str_Output & str_PrintTemplate

            ' Each pass relies on ExtractAndRemoveSpan removing the opening marker from
            ' str_Output; if the marker stays, the loop never ends.
            Do While InStr(str_Output, StringDecoder.DecodeString("", 62248)) >= 1

                If InStr(str_Output, StringDecoder.DecodeString("", 62248)) >= 1 Then

                    str_Span = ExtractAndRemoveSpan(str_Output)
                    ' The extracted span is rendered by a recursive call that reuses the current
                    ' row, so it sees the same data as the outer template.
                    str_Span = RenderTemplate("" & Convert.ToString(dtr_PrintTemplates(StringDecoder.DecodeString("", 62566))), str_Span, dtr_PrintTemplates)
                    ' The rendered span replaces a decoded marker token in str_Output.
                    str_Output = Replace(str_Output, StringDecoder.DecodeString("", 58744), str_Span)

                End If

            Loop

            ' Whether a block is present is checked on str_PrintTemplate, but the block is cut
            ' from str_Output, and only one block is handled per call.
            If InStr(str_PrintTemplate, StringDecoder.DecodeString("", 58784)) >= 1 Then

                str_Block = ExtractAndRemoveBlock(str_Output)
                ' The block is rendered as inline text with the row's own ID and no row object, so
                ' the recursive call reloads the row through its own query.
                str_Block = RenderTemplate("", CInt(dtr_PrintTemplates(StringDecoder.DecodeString("", 58281))), str_Block)
                str_Output = Replace(str_Output, StringDecoder.DecodeString("", 61395), str_Block)

            End If

            ' Only one segment is handled per call, in the same way as the block above.
            If InStr(str_PrintTemplate, StringDecoder.DecodeString("", 59663)) >= 1 Then

                str_Segment = ExtractAndRemoveSegment(str_Output)
                str_Segment = RenderTemplate("", CInt(dtr_PrintTemplates(StringDecoder.DecodeString("", 58281))), str_Segment)
                str_Output = Replace(str_Output, StringDecoder.DecodeString("", 61251), str_Segment)

            End If

            ' Removing the sentinel added at the start means no trace of it reaches the caller;
            ' recursive results have already stripped their own.
            str_Output = str_Output.Replace(StringDecoder.DecodeString("", 60661), "")

            Return str_Output

        Catch ex As Exception

            ' Callers get the error text as an ordinary string and must check its content to tell
            ' a failure from a rendered template.
            Return "Error while processing: " & Err.Description

        End Try

    End Function

#End Region

End Class
