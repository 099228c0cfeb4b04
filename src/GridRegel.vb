''' <summary>
''' Holds one row of text values as public String fields with no behaviour; each field starts as an
''' empty string rather than Nothing until code assigns it.
''' </summary>
Public Class GridRegel
    Public FileNmData As String = ""
    Public FilePdData As String = ""
    Public PrioData As String = ""
    Public atMelding As String = ""
    Public FromData As String = ""
    Public ToData As String = ""
    Public SubjectData As String = ""
    Public DateData As String = ""
    Public NotifData As String = ""
    Public ReadData As String = ""
    Public AntwData As String = ""
    Public EigenData As String = ""
    Public TknSet As String = ""
End Class
