' Builds version text for the progress form from the running assembly's version numbers.
Partial Public Class ProgressForm
    Inherits System.Windows.Forms.Form

    Private Function BuildVersionString() As String
        Dim version As Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
        ' Joins major, minor and build with the same decoded separator and leaves out the
        ' revision.
        Return version.Major.ToString() & StringDecoder.DecodeString("", 59042) & version.Minor.ToString() & StringDecoder.DecodeString("", 59042) & version.Build.ToString()
    End Function

End Class
