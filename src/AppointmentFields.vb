'******************************************
'** Field names of the appointments table
'** (see sql_create.txt) that the editor
'** reads a record by
'******************************************
Partial Public Class ScheduleForm2

    Private Const LOADAPPOINTMENTRESOURCES As String = "SELECT * FROM appointment_resources WHERE Appointment_Id = "
    Private Const LOADAPPOINTMENTCONTACTS As String = "SELECT * FROM appointment_contacts WHERE Appointment_Id = "
    Private Const LOADAPPOINTMENTRESOURCESSEPARATECHARACTER As String = ","
    Private Const RESOURCENUMBER As String = "Resource_Id"
    Private Const CONTACTNUMBER As String = "Contact_Id"
    Private Const OTHERRESOURCENUMBERS As String = "Resources"
    Private Const OTHERCONTACTNUMBERS As String = "Contacts"
    Private Const ALPHAKEY1 As String = "AlphaKey1"
    Private Const ALPHAKEY2 As String = "AlphaKey2"
    Private Const ALPHAKEY5 As String = "AlphaKey5"
    Private Const ALPHAKEY6 As String = "AlphaKey6"
    Private Const ALPHAKEY8 As String = "AlphaKey8"
    Private Const Alpha4LABEL As String = "AlphaKey4"
    Private Const AlphaA_LABEL As String = "AlphaKeyA"
    Private Const Alpha10LABEL As String = "AlphaKey10"
    Private Const TIMEZONECODE As String = "TimeZoneCode"
    Private Const STARTDATE As String = "BeginDate"
    Private Const ENDDATE As String = "EndDate"
    Private Const BACKCOLOR As String = "BackColor"
    Private Const FORECOLOR As String = "ForeColor"
    Private Const APPOINTMENTTYPENUMBER As String = "AppointmentType"
    Private Const SUBJECT As String = "Subject"
    Private Const REPEAT As String = "RepeatRule"
    Private Const EMAILTRIGGER As String = "EmailTrigger"
    Private Const TEXTMESSAGE As String = "TextMessage"
    Private Const OTHERPHONENUMBER As String = "OtherPhone"
    Private Const FIXEDREMINDER As String = "FixedReminder"
    Private Const TEMPERATURE As String = "Temperature"
    Private Const PRIORITY As String = "Priority"
    Private Const PHONE As String = "Phone"
    Private Const SEPARATETIMES As String = "SeparateTimes"
    Private Const SEQUENCENUMBER As String = "SequenceNumber"
    Private Const NOOFRECURRANCES As String = "NoOfRecurrances"
    Private Const INTERVALNUMBER As String = "IntervalNumber"
    Private Const DURATIONTYPENUMBER As String = "DurationType"
    Private Const WEBLINK As String = "WebLink"
    Private Const BENUMBERS As String = "BENumbers"

End Class
