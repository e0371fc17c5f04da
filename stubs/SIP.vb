' Stand-in for the phone's soft input panel, which this machine does not have: Visible only keeps
' what the forms asked for.
Public Class SIP
    Public Shared Property Visible As Boolean
End Class
