'*******************************************************************
' Hidden strings: DecodeString hands the text back as it is given
' (hidden texts stay empty; nothing is decoded here).
'*******************************************************************
Friend NotInheritable Class StringDecoder
    Public Shared Function DecodeString(ByVal text As String, ByVal key As Integer) As String
        Return text
    End Function
End Class
